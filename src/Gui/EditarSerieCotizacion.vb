' Edits a quotation-type sales series: the form either builds a new SerieVenta with quotation
' defaults or loads an existing one by id, then keeps it in step with the series text box and
' inactive checkbox and saves it through guardar. Once the record exists, the buttons move its
' print format between .rst files and the record: upload, download, clear, or download the
' original template for the series type from the formatos table. actualizarBotones must run after
' any change to whether the record is new or has a format, since it decides which of those buttons
' can be used.
Imports System.IO

Namespace Gui
Public Class EditarSerieCotizacion
    ''' <summary>
    ''' The series being edited; every handler reads or writes this object, and it is replaced only
    ''' in inicializar or cargarDatos.
    ''' </summary>
    Private m As SerieVenta

    ''' <summary>
    ''' Integer.MinValue is the "no id" marker, which opens the form to create a new series.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' Llamada necesaria al diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Size = New Size(505, 270)

        Me.id = id
        ' The comparison is assigned, so nuevo_registro is True only when id is still
        ' Integer.MinValue.
        nuevo_registro = id = Integer.MinValue
        If nuevo_registro Then
            inicializar()
        Else
            cargarDatos()
        End If

        ' Runs after m is set, because for an existing record it reads the format flags from m.
        actualizarBotones()

        Me.Text = m.ToString(nuevo_registro)
        Me.Icon = My.Resources.caja
        ' Set last so the change handlers ignore the control values written while loading.
        inicializado = True
    End Sub

    ''' <summary>
    ''' Defaults for a new quotation series: not electronic, no ticket printing, 1000 lines, and
    ''' both type and document type set to Cotizacion.
    ''' </summary>
    Private Sub inicializar()
        m = New SerieVenta()
        m.es_electronica = False
        m.imprimir_ticket = False
        m.lineas = 1000
        m.tipo = SerieVenta.Tipos.Cotizacion
        m.tipo_documento = TiposDocumento.Cotizacion
    End Sub

    Private Sub cargarDatos()
        ' The controls are filled while inicializado is still False, so their change events do not
        ' write back into m.
        m = New SerieVenta(id)
        btnGuardar.Enabled = False
        With m
            txtSerie.Text = .serie
            chkInactiva.Checked = .inactiva
        End With
    End Sub
    Protected Overrides Sub guardar()
        ' Checks m.serie, which mirrors txtSerie through its TextChanged handler.
        If String.IsNullOrEmpty(m.serie) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Serie"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtSerie.Focus()
            Exit Sub
        End If
        Try
            ' After the first insert the form switches to edit mode, takes the new id and enables
            ' the format buttons, so a later save calls update instead of insert.
            If nuevo_registro Then
                m.insert()
                nuevo_registro = False
                id = m.id
                actualizarBotones()
            Else
                m.update()
            End If
            OnActualizado(m.id)
            Me.Text = m.ToString(nuevo_registro)

            reset(txtSerie)
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("La serie ya existe, por favor ingrese una distinta.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtSerie.Focus()
            txtSerie.SelectAll()
        End Try
    End Sub
    Private Sub txtSerie_TextChanged(sender As Object, e As EventArgs) Handles txtSerie.TextChanged
        If inicializado Then
            m.serie = txtSerie.Text
            Me.Text = m.ToString(nuevo_registro)
        End If
    End Sub

    Private Sub chkInactiva_CheckedChanged(sender As Object, e As EventArgs) Handles chkInactiva.CheckedChanged
        If inicializado Then
            m.inactiva = chkInactiva.Checked
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub actualizarBotones()
        If nuevo_registro Then
            btnSubir.Enabled = False
            btnBajar.Enabled = False
            btnQuitar.Enabled = False
            btnOriginal.Enabled = False
        Else

            ' tiene_formato gates only download and clear; upload and original download stay
            ' enabled for any saved record.
            Dim tiene_formato = m.tieneFormato
            Dim tiene_formato_detalle = m.tieneFormatoDetalle
            btnSubir.Enabled = True
            btnBajar.Enabled = tiene_formato
            btnOriginal.Enabled = True
            btnQuitar.Enabled = tiene_formato
        End If
    End Sub
    ''' <summary>
    ''' Stores the whole file text as the format, or as the detail format when detalle is True, and
    ''' saves the record at once.
    ''' </summary>
    Private Sub subirArchivo(ByVal archivo As String, Optional detalle As Boolean = False)
        Dim s = File.ReadAllText(archivo)
        If Not detalle Then
            m.formato = s
        Else
            m.formato_detalle = s
        End If
        m.update()
        actualizarBotones()

        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' Writes the format held in m to the chosen path, overwriting any existing file.
    ''' </summary>
    Private Sub bajarArchivo(ByVal archivo As String, Optional detalle As Boolean = False)
        ' Obtiene el texto de la BD
        Dim s As String
        If Not detalle Then
            s = m.formato
        Else
            s = m.formato_detalle
        End If
        ' Lo guarda
        File.WriteAllText(archivo, s)

        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Maps the type, and for invoices and credit notes the electronic flag, to a tipodoc key; a
    ''' non-electronic NotaCredito gives notas_venta, a quotation gives cotizaciones, and any other
    ''' type leaves tipodoc empty.
    ''' </summary>
    Private Sub bajarArchivoOriginal(ByVal archivo As String, Optional detalle As Boolean = False)
        Dim tipodoc = ""
        Dim sql As String
        Select Case m.tipo
            Case SerieVenta.Tipos.Factura
                If Not m.es_electronica Then
                    tipodoc = "facturas_venta"
                Else
                    tipodoc = "facturas_fel"
                End If
            Case SerieVenta.Tipos.Recibo
                tipodoc = "recibos_venta"
            Case SerieVenta.Tipos.NotaCredito
                If Not m.es_electronica Then
                    tipodoc = "notas_venta"
                Else
                    tipodoc = "notas_fel"
                End If
            Case SerieVenta.Tipos.Cotizacion
                tipodoc = "cotizaciones"

        End Select
        If Not detalle Then
            sql = String.Format("SELECT formato_original FROM formatos WHERE tipodoc='{0}'", tipodoc)
        Else
            sql = String.Format("SELECT formato_detalle_original FROM formatos WHERE tipodoc='{0}'", tipodoc)
        End If
        File.WriteAllText(archivo, Utilidades.nz_string(Dal.Pg.Query.scalar(sql)))

        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub


    Private Sub btnSubir_Click(sender As Object, e As EventArgs) Handles btnSubir.Click
        Dim openFileDlg = New OpenFileDialog()
        openFileDlg.Title = Application.ProductName
        openFileDlg.InitialDirectory = Application.StartupPath
        openFileDlg.Filter = "Formatos de impresión DORSANIA (*.rst)|*.rst"
        openFileDlg.RestoreDirectory = True
        If openFileDlg.ShowDialog = DialogResult.OK Then
            subirArchivo(openFileDlg.FileName)
        End If
    End Sub

    Private Sub btnBajar_Click(sender As Object, e As EventArgs) Handles btnBajar.Click
        Dim dialogo = New SaveFileDialog
        dialogo.Title = Application.ProductName
        dialogo.InitialDirectory = Application.StartupPath
        dialogo.Filter = "Formatos de impresión DORSANIA (*.rst)|*.rst"
        dialogo.RestoreDirectory = True
        ' Type Cotizacion with serie "A/1" gives "formato cotizacion serie a/1.rst", and the next
        ' line joins the pieces split at invalid file-name characters with underscores, giving
        ' "formato cotizacion serie a_1.rst".
        dialogo.FileName = String.Format("formato {0} serie {1}.rst", m.tipo, m.serie).ToLower()
        dialogo.FileName = String.Join("_", dialogo.FileName.Split(Path.GetInvalidFileNameChars()))
        If dialogo.ShowDialog(Me) <> DialogResult.Cancel Then
            If Not String.IsNullOrEmpty(dialogo.FileName) Then
                bajarArchivo(dialogo.FileName)
            End If
        End If
    End Sub

    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        Dim texto = "¿Desea borrar el formato? No se podrá recuperar después. Baje antes el formato a un archivo para guardar una copia."
        Dim resp = MessageBox.Show(texto, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        ' A Yes/No box returns only Yes or No, so this branch is Yes; only the main format is
        ' emptied, then saved and the buttons refreshed.
        If DialogResult.No <> resp Then
            m.formato = ""
            m.update()
            actualizarBotones()
        End If
    End Sub

    Private Sub btnOriginal_Click(sender As Object, e As EventArgs) Handles btnOriginal.Click
        Dim dialogo = New SaveFileDialog
        dialogo.Title = Application.ProductName
        dialogo.InitialDirectory = Application.StartupPath
        dialogo.Filter = "Formatos de impresión DORSANIA (*.rst)|*.rst"
        dialogo.RestoreDirectory = True
        ' The suggested name depends only on the type, for example "formato original
        ' cotizacion.rst".
        dialogo.FileName = String.Format("formato original {0}.rst", m.tipo, m.serie).ToLower()
        If dialogo.ShowDialog(Me) <> DialogResult.Cancel Then
            If Not String.IsNullOrEmpty(dialogo.FileName) Then
                bajarArchivoOriginal(dialogo.FileName)
            End If
        End If
    End Sub

End Class
End Namespace
