' Edits one sales document series. The constructors and shared factory functions either build a
' new SerieVenta with defaults for each kind of document or load an existing one into the
' controls, then size the form and set inicializado last. Once inicializado is True, the control
' change handlers copy each edit into the field m, and guardar inserts or updates it. Print
' formats follow a separate path: upload and remove write to m and call m.update at once, the
' download buttons write m's formats or the stored originals to .rst files, and actualizarBotones
' decides which of those buttons are usable.
Imports DORSANIA.Dal
Imports DORSANIA.General.Modelos

Namespace Gui
Public Class EditarSerieVenta
    Inherits FormEdicion

    ''' <summary>
    ''' Series being edited. It is Nothing until a constructor or factory assigns it, so
    ''' llenarCombos, whose SelectedIndex assignments raise the change handlers, must run while
    ''' inicializado is still False.
    ''' </summary>
    Private m As SerieVenta

    ''' <summary>
    ''' Constructor with no setup of its own; the factory functions start from it and then do the
    ''' sizing, combo filling and loading that the other constructors do themselves.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Builds a new invoice or receipt series from the flags through inicializar. Order matters:
    ''' the combos are filled before m exists, and inicializado is set last so that the combo fills
    ''' and the cbbFrase assignment do not write back into m.
    ''' </summary>
    Public Sub New(ByVal cambiaria As Boolean, ByVal recibo As Boolean, ByVal donacion As Boolean, ByVal reciboVenta As Boolean)
        Me.InitializeComponent()
        Me.Size = New Size(505, 370)
        Me.nuevo_registro = True
        Me.llenarCombos()
        Me.inicializar(cambiaria, recibo, donacion, reciboVenta)
        ' Only an electronic receipt (recibo without reciboVenta) gets the phrase row, and the
        ' form grows from 370 to 395 high to fit it. mostrarDetalle leaves that size alone because
        ' the series is electronic.
        If recibo And Not reciboVenta Then
            Me.Size = New Size(505, 395)
            labelFrase.Visible = True
            cbbFrase.Visible = True
            ' The value is set on m and mirrored into the combo while inicializado is False, so
            ' cbbFrase_SelectedIndexChanged does not overwrite it.
            m.frase_recibo = "6"
            cbbFrase.SelectedValue = m.frase_recibo
        End If
        Me.mostrarDetalle()
        ' The title is recomputed from m and the new-record flag here, after each edit to the
        ' series or the address, and after saving.
        Me.Text = m(Me.nuevo_registro)
        Me.Icon = My.Resources.caja
        Me.inicializado = True
    End Sub

    ''' <summary>
    ''' Opens a FYDUCA series. The default id Integer.MinValue means a new record with pre-printed
    ''' defaults (100 lines, no ticket); any other id loads that series into the controls.
    ''' </summary>
    Public Shared Function FYDUCA(Optional ByVal id As Integer = Integer.MinValue) As EditarSerieVenta
        Dim res As New EditarSerieVenta
        res.Size = New Size(505, 370)
        ' Parsed as res.nuevo_registro = (id = Integer.MinValue): a comparison, not a chained
        ' assignment.
        res.nuevo_registro = id = Integer.MinValue
        res.llenarCombos()
        If res.nuevo_registro Then
            res.m = New SerieVenta(Integer.MinValue)
            res.m.cambiaria = False
            res.m.donacion = False
            res.m.tipo = SerieVenta.Tipos.FYDUCA
            res.m.tipo_documento = TiposDocumento.FYDUCA
            res.m.es_electronica = False
            res.m.imprimir_ticket = False
            res.m.lineas = 100
        Else
            res.m = New SerieVenta(id)
            res.cargarDatos(res.m)
        End If
        res.mostrarDetalle()
        res.actualizarBotones()
        res.Text = res.m(res.nuevo_registro)
        res.Icon = My.Resources.caja
        res.inicializado = True
        Return res
    End Function

    ''' <summary>
    ''' Same pattern as FYDUCA, but a new DTO2989 series is electronic with tickets and 1000 lines.
    ''' mostrarDetalle therefore keeps the narrow layout, and the detail format buttons stay off
    ''' once the series is saved.
    ''' </summary>
    Public Shared Function DTO2989(Optional ByVal id As Integer = Integer.MinValue) As EditarSerieVenta
        Dim res As New EditarSerieVenta
        res.Size = New Size(505, 370)
        res.nuevo_registro = id = Integer.MinValue
        res.llenarCombos()
        If res.nuevo_registro Then
            res.m = New SerieVenta(Integer.MinValue)
            res.m.frase_recibo = "11"
            res.m.cambiaria = False
            res.m.donacion = False
            res.m.tipo = SerieVenta.Tipos.DTO2989
            res.m.tipo_documento = TiposDocumento.DTO2989
            res.m.es_electronica = True
            res.m.imprimir_ticket = True
            res.m.lineas = 1000
        Else
            res.m = New SerieVenta(id)
            res.cargarDatos(res.m)
        End If
        res.mostrarDetalle()
        res.actualizarBotones()
        res.Text = res.m(res.nuevo_registro)
        res.Icon = My.Resources.caja
        res.inicializado = True
        Return res
    End Function

    ''' <summary>
    ''' A new series of sales credit notes, electronic (NCRE) or pre-printed. Like the other new
    ''' series, an electronic one has 1000 lines and no detail format.
    ''' </summary>
    Public Shared Function NotaCredito(ByVal electronica As Boolean) As EditarSerieVenta
        Dim res As New EditarSerieVenta
        res.Size = New Size(505, 370)
        res.nuevo_registro = True
        res.llenarCombos()
        res.m = New SerieVenta(Integer.MinValue)
        res.m.cambiaria = False
        res.m.donacion = False
        res.m.tipo = SerieVenta.Tipos.NotaCredito
        res.m.tipo_documento = TiposDocumento.NotaCreditoVenta
        res.m.es_electronica = electronica
        ' Ticket printing follows the electronic flag, so a pre-printed credit note gets the wide
        ' layout with the detail group from mostrarDetalle.
        res.m.imprimir_ticket = electronica
        res.m.lineas = If(electronica, 1000, 100)
        res.mostrarDetalle()
        res.actualizarBotones()
        res.Text = res.m(res.nuevo_registro)
        res.Icon = My.Resources.caja
        res.inicializado = True
        Return res
    End Function

    ''' <summary>
    ''' A new series of special invoices (purchases, tipo 21), printed with its own layout
    ''' (Compra.template); like the other pre-printed series it has 100 lines.
    ''' </summary>
    Public Shared Function FacturaEspecial() As EditarSerieVenta
        Dim res As New EditarSerieVenta
        res.Size = New Size(505, 370)
        res.nuevo_registro = True
        res.llenarCombos()
        res.m = New SerieVenta(Integer.MinValue)
        res.m.cambiaria = False
        res.m.donacion = False
        res.m.tipo = SerieVenta.Tipos.FacturaEspecial
        res.m.tipo_documento = TiposDocumento.FacturaEspecial
        res.m.es_electronica = False
        res.m.imprimir_ticket = False
        res.m.lineas = 100
        res.mostrarDetalle()
        res.actualizarBotones()
        res.Text = res.m(res.nuevo_registro)
        res.Icon = My.Resources.caja
        res.inicializado = True
        Return res
    End Function

    ''' <summary>
    ''' Opens an existing series and, unlike the factory paths, also stores the id in the form. The
    ''' phrase row is shown only for an electronic receipt series, matching what the flag
    ''' constructor does for new ones.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        Me.InitializeComponent()
        Me.Size = New Size(505, 370)
        Me.id = id
        Me.nuevo_registro = False
        Me.llenarCombos()
        m = New SerieVenta(id)
        Me.cargarDatos(m)
        If m.tipo_documento = TiposDocumento.ReciboVenta And m.es_electronica Then
            Me.Size = New Size(505, 395)
            labelFrase.Visible = True
            cbbFrase.Visible = True
        End If
        Me.mostrarDetalle()
        Me.actualizarBotones()
        Me.Text = m(Me.nuevo_registro)
        Me.Icon = My.Resources.caja
        Me.inicializado = True
    End Sub

    ''' <summary>
    ''' Fills a new m from the constructor flags. A receipt with reciboVenta is non-electronic with
    ''' 100 lines, like the other pre-printed series. Every other combination is electronic with 1000
    ''' lines.
    ''' </summary>
    Private Sub inicializar(ByVal cambiaria As Boolean, ByVal recibo As Boolean, ByVal donacion As Boolean, ByVal reciboVenta As Boolean)
        ' Integer.MinValue marks the series as not yet stored, as in the factory functions.
        m = New SerieVenta(Integer.MinValue)
        m.cambiaria = cambiaria
        m.donacion = donacion
        If recibo Then
            m.tipo = SerieVenta.Tipos.Recibo
            m.tipo_documento = TiposDocumento.ReciboVenta
            If reciboVenta Then
                m.es_electronica = False
                m.imprimir_ticket = False
                m.lineas = 100
            Else
                m.es_electronica = True
                m.lineas = 1000
                m.imprimir_ticket = True
            End If
        Else
            m.es_electronica = True
            m.imprimir_ticket = True
            m.lineas = 1000
            m.tipo = SerieVenta.Tipos.Factura
            m.tipo_documento = TiposDocumento.FacturaVenta
        End If
    End Sub

    ''' <summary>
    ''' Copies the stored series into the controls. The parameter shadows the field, and the change
    ''' handlers do not write back because inicializado is still False. Saving is disabled here; of
    ''' the handlers in this form, only numericLineas_ValueChanged turns it back on.
    ''' </summary>
    Private Sub cargarDatos(ByVal m As SerieVenta)
        Me.btnGuardar.Enabled = False
        With m
            txtSerie.Text = .serie
            chkInactiva.Checked = .inactiva
            ' Zero, negative or Integer.MinValue values show as a blank box, and
            ' txtEstablecimiento_TextChanged reads blank text back as Integer.MinValue.
            If .establecimiento > 0 Then
                txtEstablecimiento.Text = .establecimiento.ToString()
            Else
                txtEstablecimiento.Text = String.Empty
            End If
            txtDireccion.Text = Utilidades.nz_string(.direccion_fiscal)
            ' Integer.MinValue (no warehouse) is shown as the combo entry with value -1.
            ' cbbBodega_SelectedIndexChanged maps -1 back, so the pair round-trips.
            If .bodega = Integer.MinValue Then
                cbbBodega.SelectedValue = -1
            Else
                cbbBodega.SelectedValue = Utilidades.nz_integer(.bodega)
            End If
            numericLineas.Value = .lineas
            cbbFrase.SelectedValue = .frase_recibo
        End With
    End Sub

    ''' <summary>
    ''' Pre-printed series use a detail format, so their form widens from 505 to 625 and the save
    ''' and close buttons move to x 160 and 327. Electronic series keep the size that was already
    ''' set.
    ''' </summary>
    Private Sub mostrarDetalle()
        If Not m.es_electronica Then
            grDetalle.Visible = True
            Me.Size = New Size(625, 370)
            btnGuardar.Location = New Point(160, btnGuardar.Location.Y)
            btnCerrar.Location = New Point(327, btnCerrar.Location.Y)
        End If
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex raises SelectedIndexChanged. The handlers ignore it because this runs
    ''' before inicializado is set and, in the constructors, before m exists.
    ''' </summary>
    Private Sub llenarCombos()
        With cbbBodega
            .DataSource = Bodega.listaBusqueda("Cualquiera")
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .SelectedIndex = 0
        End With
        With cbbFrase
            .DataSource = SerieVenta.frasesDonacion()
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .SelectedIndex = 0
        End With
    End Sub

    Protected Overrides Sub guardar()
        ' m.serie is filled only by txtSerie_TextChanged, so a new series whose box was never
        ' typed in fails here.
        If String.IsNullOrEmpty(m.serie) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Serie"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtSerie.Focus()
        Else
            Try
                If Me.nuevo_registro Then
                    ' After a successful insert the form switches to edit mode. The id comes back
                    ' from m, and actualizarBotones runs after the flag flips so the format
                    ' buttons become available.
                    m.insert()
                    Me.nuevo_registro = False
                    id = m.id
                    Me.actualizarBotones()
                Else
                    m.update()
                End If
                ' Raised after both insert and update, with the stored id.
                OnActualizado(m.id)
                Me.Text = m(Me.nuevo_registro)
                Me.reset(txtSerie)
            Catch ex As LlaveDuplicadaException
                MessageBox.Show("La serie ya existe, por favor ingrese una distinta.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtSerie.Focus()
                txtSerie.SelectAll()
            End Try
        End If
    End Sub

    Private Sub txtSerie_TextChanged(sender As Object, e As EventArgs) Handles txtSerie.TextChanged
        If inicializado Then
            m.serie = txtSerie.Text
            Me.Text = m(Me.nuevo_registro)
        End If
    End Sub

    Private Sub txtDireccion_TextChanged(sender As Object, e As EventArgs) Handles txtDireccion.TextChanged
        If inicializado Then
            m.direccion_fiscal = txtDireccion.Text
            Me.Text = m(Me.nuevo_registro)
        End If
    End Sub

    Private Sub cbbBodega_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbBodega.SelectedIndexChanged
        If inicializado Then
            ' -1 is the combo's value for no warehouse. Example: picking it stores
            ' Integer.MinValue, while picking id 3 stores 3.
            If Utilidades.nz_integer(cbbBodega.SelectedValue) = -1 Then
                m.bodega = Integer.MinValue
            Else
                m.bodega = Utilidades.nz_integer(cbbBodega.SelectedValue)
            End If
        End If
    End Sub


    Private Sub cbbFrase_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbFrase.SelectedIndexChanged
        If inicializado Then
            ' Stored as text, matching the string values assigned to frase_recibo in the flag
            ' constructor and in DTO2989.
            m.frase_recibo = Utilidades.nz_string(cbbFrase.SelectedValue)
        End If
    End Sub

    Private Sub txtEstablecimiento_TextChanged(sender As Object, e As EventArgs) Handles txtEstablecimiento.TextChanged
        If inicializado Then
            ' Example: '' stores Integer.MinValue, ' 12 ' stores 12 after trimming, and 'abc'
            ' shows the message and leaves the previous value in m.
            If String.IsNullOrEmpty(txtEstablecimiento.Text) Then
                m.establecimiento = Integer.MinValue
                Return
            End If
            If Not IsNumeric(txtEstablecimiento.Text.Trim()) Then
                MessageBox.Show("Por favor ingrese un número mayor que cero o deje la casilla en blanco para usar el establecimiento configurado en Parámetros Generales.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtEstablecimiento.Focus()
                txtEstablecimiento.SelectAll()
            Else
                m.establecimiento = Utilidades.nz_integer(txtEstablecimiento.Text.Trim())
            End If
        End If
    End Sub

    Private Sub chkInactiva_CheckedChanged(sender As Object, e As EventArgs) Handles chkInactiva.CheckedChanged
        If inicializado Then
            m.inactiva = chkInactiva.Checked
        End If
    End Sub

    Private Sub numericLineas_ValueChanged(sender As Object, e As EventArgs) Handles numericLineas.ValueChanged
        If inicializado Then
            ' Changing the line count is what re-enables saving after cargarDatos disabled it.
            m.lineas = CInt(numericLineas.Value)
            btnGuardar.Enabled = True
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' With no stored series every format button is off, because uploads and removals call m.update
    ''' rather than insert.
    ''' </summary>
    Private Sub actualizarBotones()
        If Me.nuevo_registro Then
            btnSubir.Enabled = False
            btnBajar.Enabled = False
            btnQuitar.Enabled = False
            btnOriginal.Enabled = False
            btnSubirDetalle.Enabled = False
            btnBajarDetalle.Enabled = False
            btnOriginalDetalle.Enabled = False
            btnQuitarDetalle.Enabled = False
        Else
            ' For a saved series the main format can always be uploaded or its original
            ' downloaded; download and remove need an existing format.
            Dim es_electronica As Boolean = m.es_electronica
            Dim existeFormato As Boolean = m.tieneFormato
            Dim existeFormatoDetalle As Boolean = m.tieneFormatoDetalle
            Dim puedeTenerFormatosDetalle As Boolean = Not es_electronica
            Dim formatoCompleto As Boolean = es_electronica

            btnSubir.Enabled = True
            btnBajar.Enabled = existeFormato
            btnOriginal.Enabled = True
            btnQuitar.Enabled = existeFormato

            ' Electronic series have no detail format. For a pre-printed one formatoCompleto is
            ' False, so the detail upload and original buttons follow puedeTenerFormatosDetalle
            ' (True), and download and remove follow existeFormatoDetalle.
            If es_electronica Then
                btnSubirDetalle.Enabled = False
                btnBajarDetalle.Enabled = False
                btnOriginalDetalle.Enabled = False
                btnQuitarDetalle.Enabled = False
            Else
                If formatoCompleto Then
                    btnSubirDetalle.Enabled = False
                    btnBajarDetalle.Enabled = False
                    btnOriginalDetalle.Enabled = False
                    btnQuitarDetalle.Enabled = False
                Else
                    btnSubirDetalle.Enabled = puedeTenerFormatosDetalle
                    btnBajarDetalle.Enabled = existeFormatoDetalle
                    btnOriginalDetalle.Enabled = puedeTenerFormatosDetalle
                    btnQuitarDetalle.Enabled = existeFormatoDetalle
                End If
            End If
        End If
    End Sub

    Private Sub subirArchivo(ByVal archivo As String, Optional detalle As Boolean = False)
        ' The whole file is stored as text in the main or detail format and saved straight away
        ' with m.update, without going through guardar. The button refresh then reflects the new
        ' format.
        Dim formato As String = IO.File.ReadAllText(archivo)
        If Not detalle Then
            m.formato = formato
        Else
            m.formato_detalle = formato
        End If
        m.update()
        Me.actualizarBotones()
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Writes the format currently held in m, which is whatever the last upload, removal or load
    ''' left there.
    ''' </summary>
    Private Sub bajarArchivo(ByVal archivo As String, Optional detalle As Boolean = False)
        Dim formato As String
        If Not detalle Then
            formato = m.formato
        Else
            formato = m.formato_detalle
        End If
        IO.File.WriteAllText(archivo, formato)
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub bajarArchivoOriginal(ByVal archivo As String, Optional detalle As Boolean = False)
        Dim TipoDoc As String = ""
        Dim sql As String
        ' Maps the type and electronic flag to the tipodoc key in the formatos table. Example: an
        ' electronic NotaCredito reads 'notas_fel', and a pre-printed Factura reads
        ' 'facturas_venta'. Types without a Case keep TipoDoc as it was initialised.
        Select Case m.tipo
            Case SerieVenta.Tipos.Factura
                If Not m.es_electronica Then
                    TipoDoc = "facturas_venta"
                Else
                    TipoDoc = "facturas_fel"
                End If
            Case SerieVenta.Tipos.Recibo
                TipoDoc = "recibos_venta"
            Case SerieVenta.Tipos.NotaCredito
                If Not m.es_electronica Then
                    TipoDoc = "notas_venta"
                Else
                    TipoDoc = "notas_fel"
                End If
        End Select
        ' The detail flag picks the formato_detalle_original column instead of formato_original
        ' from the same row.
        If Not detalle Then
            sql = String.Format("SELECT formato_original FROM formatos WHERE tipodoc='{0}'", TipoDoc)
        Else
            sql = String.Format("SELECT formato_detalle_original FROM formatos WHERE tipodoc='{0}'", TipoDoc)
        End If
        ' The single scalar value the query returns is written to the chosen file.
        Dim formato As String = Utilidades.nz_string(Pg.Query.scalar(sql))
        IO.File.WriteAllText(archivo, formato)
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnSubir_Click(sender As Object, e As EventArgs) Handles btnSubir.Click
        Dim dlgAbrir As New OpenFileDialog
        dlgAbrir.Title = Application.ProductName
        dlgAbrir.InitialDirectory = Application.StartupPath
        dlgAbrir.Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
        dlgAbrir.RestoreDirectory = True
        ' The upload runs only on OK. btnSubirDetalle_Click repeats the same dialog setup with
        ' detalle True.
        If dlgAbrir.ShowDialog = Windows.Forms.DialogResult.OK Then
            subirArchivo(dlgAbrir.FileName, False)
        End If
    End Sub

    Private Sub btnSubirDetalle_Click(sender As Object, e As EventArgs) Handles btnSubirDetalle.Click
        Dim dlgAbrir As New OpenFileDialog
        dlgAbrir.Title = Application.ProductName
        dlgAbrir.InitialDirectory = Application.StartupPath
        dlgAbrir.Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
        dlgAbrir.RestoreDirectory = True
        If dlgAbrir.ShowDialog = Windows.Forms.DialogResult.OK Then
            subirArchivo(dlgAbrir.FileName, True)
        End If
    End Sub

    Private Sub btnBajar_Click(sender As Object, e As EventArgs) Handles btnBajar.Click
        Dim dlgGuardar As New SaveFileDialog
        dlgGuardar.Title = Application.ProductName
        dlgGuardar.InitialDirectory = Application.StartupPath
        dlgGuardar.Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
        dlgGuardar.RestoreDirectory = True
        ' The suggested name is built from tipo and serie and lower-cased. The next line splits on
        ' each invalid file-name character and rejoins with underscores, so a serie 'A:1' appears
        ' as 'a_1' in the name.
        dlgGuardar.FileName = String.Format("formato {0} serie {1}.rst", m.tipo, m.serie).ToLower()
        dlgGuardar.FileName = String.Join("_", dlgGuardar.FileName.Split(IO.Path.GetInvalidFileNameChars())) 'remover caracteres invalidos
        ' Proceeds on any result other than Cancel, provided a name is present.
        If dlgGuardar.ShowDialog(Me) <> DialogResult.Cancel AndAlso Not String.IsNullOrEmpty(dlgGuardar.FileName) Then
            bajarArchivo(dlgGuardar.FileName, False)
        End If
    End Sub

    Private Sub btnBajarDetalle_Click(sender As Object, e As EventArgs) Handles btnBajarDetalle.Click
        Dim dlgGuardar As New SaveFileDialog
        dlgGuardar.Title = Application.ProductName
        dlgGuardar.InitialDirectory = Application.StartupPath
        dlgGuardar.Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
        dlgGuardar.RestoreDirectory = True
        dlgGuardar.FileName = String.Format("formato detalle {0} serie {1}.rst", m.tipo, m.serie).ToLower()
        dlgGuardar.FileName = String.Join("_", dlgGuardar.FileName.Split(IO.Path.GetInvalidFileNameChars())) 'remover caracteres invalidos
        If dlgGuardar.ShowDialog(Me) <> DialogResult.Cancel AndAlso Not String.IsNullOrEmpty(dlgGuardar.FileName) Then
            bajarArchivo(dlgGuardar.FileName, True)
        End If
    End Sub

    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        Dim msg As String = "¿Desea borrar el formato? No se podrá recuperar después. Baje antes el formato a un archivo para guardar una copia."
        ' No aborts. Yes clears the main format and saves at once, so the content is gone unless
        ' it was downloaded first.
        If DialogResult.No = MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) Then
            Return
        Else
            m.formato = ""
            m.update()
            Me.actualizarBotones()
        End If
    End Sub

    Private Sub btnQuitarDetalle_Click(sender As Object, e As EventArgs) Handles btnQuitarDetalle.Click
        Dim msg As String = "¿Desea borrar el formato de detalle? No se podrá recuperar después. Baje antes el formato a un archivo para guardar una copia."
        If DialogResult.No = MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) Then
            Return
        Else
            ' Same as btnQuitar_Click but for the detail format, which actualizarBotones offers
            ' only for pre-printed series.
            m.formato_detalle = ""
            m.update()
            Me.actualizarBotones()
        End If
    End Sub


    Private Sub btnOriginal_Click(sender As Object, e As EventArgs) Handles btnOriginal.Click
        Dim dlgGuardar As New SaveFileDialog
        dlgGuardar.Title = Application.ProductName
        dlgGuardar.InitialDirectory = Application.StartupPath
        dlgGuardar.Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
        dlgGuardar.RestoreDirectory = True
        ' The name uses only the type, since the original comes from the formatos table and not
        ' from this series.
        dlgGuardar.FileName = String.Format("formato original {0}.rst", m.tipo, m.serie).ToLower()
        If dlgGuardar.ShowDialog(Me) <> DialogResult.Cancel AndAlso Not String.IsNullOrEmpty(dlgGuardar.FileName) Then
            bajarArchivoOriginal(dlgGuardar.FileName, False)
        End If
    End Sub

    Private Sub btnOriginalDetalle_Click(sender As Object, e As EventArgs) Handles btnOriginalDetalle.Click
        Dim dlgGuardar As New SaveFileDialog
        dlgGuardar.Title = Application.ProductName
        dlgGuardar.InitialDirectory = Application.StartupPath
        dlgGuardar.Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
        dlgGuardar.RestoreDirectory = True
        ' Detail counterpart of btnOriginal_Click, passing detalle True to bajarArchivoOriginal.
        dlgGuardar.FileName = String.Format("formato original detalle {0}.rst", m.tipo, m.serie).ToLower()
        If dlgGuardar.ShowDialog(Me) <> DialogResult.Cancel AndAlso Not String.IsNullOrEmpty(dlgGuardar.FileName) Then
            bajarArchivoOriginal(dlgGuardar.FileName, True)
        End If
    End Sub

End Class
End Namespace
