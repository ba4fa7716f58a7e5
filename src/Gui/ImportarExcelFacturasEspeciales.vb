' Builds a form that imports special invoices (Compra records of type FacturaEspecial) from an
' Excel sheet. Reading a file creates the shared ImportarXls in m_importar and fills the
' column-choice combos from the sheet's column names. On import, each combo's position becomes a
' column Index and the form fields become per-column defaults. The mapping is then validated and
' saved, crearDocs turns every sheet row into a Compra, and the whole list is imported. The
' Repetir button and the Importar button both need a file to have been read first; the Repetir
' button restores the last saved mapping into the combos.
Namespace Gui
Public Class ImportarExcelFacturasEspeciales

#Region "Columnas"
    ''' <summary>
    ''' Holds the logical column keys. The same strings declare the columns in leerArchivo and look
    ''' them up in crearDocs, btnRepetir_Click and btnImportar_Click, so a key changed in one place
    ''' must match the others.
    ''' </summary>
    Private Structure Columnas
        Shared serie As String = "serie"
        Shared numero As String = "numero"
        Shared nombre As String = "nombre"
        Shared emision As String = "emision"
        Shared nit As String = "nit"
        Shared direccion As String = "direccion"
        Shared monto As String = "monto"
        Shared vence As String = "vence"
        Shared detalle As String = "detalle"
        Shared categoria As String = "categoria"
        Shared libroDefault As String = "libro_default"
        Shared libroBienes As String = "libro_bienes"
        Shared libroServicios As String = "libro_servicios"
    End Structure
#End Region

#Region "Variables del formulario"
    ''' <summary>
    ''' Stays Nothing until a file is read successfully, and is set back to Nothing when reading
    ''' fails.
    ''' </summary>
    Private m_importar As ImportarXls
    Public Event Actualizado()
    Public Event Cerrado()
#End Region

#Region "Cargar Formulario"
    Public Sub New()
        InitializeComponent()
        Me.Icon = My.Resources.clientes
        cargarCbbs()
    End Sub

    ''' <summary>
    ''' Declares all thirteen logical columns with Index -1. The flag is True for serie, numero,
    ''' emision, nombre, nit, monto and libro_default. The reader is rebuilt from scratch on every
    ''' file pick, reread or header-checkbox change, and cargar_opciones then rebinds the combos, so
    ''' earlier column choices are lost.
    ''' </summary>
    Private Sub leerArchivo()
        Dim columns As New List(Of ColumnaXls)
        columns.Add(New ColumnaXls(Columnas.serie, True, -1))
        columns.Add(New ColumnaXls(Columnas.numero, True, -1))
        columns.Add(New ColumnaXls(Columnas.emision, True, -1))
        columns.Add(New ColumnaXls(Columnas.nombre, True, -1))
        columns.Add(New ColumnaXls(Columnas.nit, True, -1))
        columns.Add(New ColumnaXls(Columnas.direccion, False, -1))
        columns.Add(New ColumnaXls(Columnas.monto, True, -1))
        columns.Add(New ColumnaXls(Columnas.vence, False, -1))
        columns.Add(New ColumnaXls(Columnas.detalle, False, -1))
        columns.Add(New ColumnaXls(Columnas.categoria, False, -1))
        columns.Add(New ColumnaXls(Columnas.libroDefault, True, -1))
        columns.Add(New ColumnaXls(Columnas.libroBienes, False, -1))
        columns.Add(New ColumnaXls(Columnas.libroServicios, False, -1))
        Try
            ' The header checkbox is passed negated, and the name passed here is the one
            ' ImportarXls uses for this import type.
            m_importar = New ImportarXls(txtArchivo.Text, Not chkTitulos.Checked, columns, "facturas-especiales")
        Catch ex As ImportarXlsException
            m_importar = Nothing
            ' Clearing the path makes btnReleer_Click and chkTitulos_CheckedChanged skip rereading
            ' a file that just failed.
            txtArchivo.Text = ""
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        lblDetectado.Text = m_importar.detectado()
        cargar_opciones()
    End Sub

    ''' <summary>
    ''' Binds the sheet's column names to the twelve column combos. cbbOpcionLibro is left out
    ''' because cargarCbbs fills it with VAT books, not sheet columns. Each combo shows the Key and
    ''' keeps the Value.
    ''' </summary>
    Private Sub cargar_opciones()
        Dim l_combos As New List(Of Windows.Forms.ComboBox)
        l_combos.Add(Me.cbbOpcionSerie)
        l_combos.Add(Me.cbbOpcionNumero)
        l_combos.Add(Me.cbbOpcionEmision)
        l_combos.Add(Me.cbbOpcionNombre)
        l_combos.Add(Me.cbbOpcionNit)
        l_combos.Add(Me.cbbOpcionDireccion)
        l_combos.Add(Me.cbbOpcionMonto)
        l_combos.Add(Me.cbbOpcionVence)
        l_combos.Add(Me.cbbOpcionDetalle)
        l_combos.Add(Me.cbbOpcionCategoria)
        l_combos.Add(Me.cbbOpcionLibroBienes)
        l_combos.Add(Me.cbbOpcionLibroServicios)
        For Each cbb As Windows.Forms.ComboBox In l_combos
            cbb.DataSource = m_importar.nombresColumnas()
            cbb.DisplayMember = "Key"
            cbb.ValueMember = "Value"
        Next
    End Sub

    ''' <summary>
    ''' Fills the lookup combos whose selected values later become column defaults in
    ''' btnImportar_Click.
    ''' </summary>
    Private Sub cargarCbbs()
        With Me.cbbVence
            .DataSource = Vencimiento.lista()
            .DisplayMember = "nombre"
            .ValueMember = "dias"
        End With
        With Me.cbbSerie
            .DataSource = SerieVenta.combo(TiposDocumento.FacturaEspecial, False) 'devuelve false, porque solo puede haber una serie de Factura especial
            .DisplayMember = "serie"
            .ValueMember = "serie"
        End With
        With cbbOpcionLibro
            .DataSource = LibroIva.listaFacturaEspecial()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
        With Me.cbbCategoria
            .DataSource = Egreso.lista_todas
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
        'validamos la serie cargada
        If cbbSerie.Items.Count = 0 Then
            ' With no invoice series and no parent form, this exception escapes New, so the form
            ' is never created.
            If IsNothing(Me.ParentForm()) Then
                Throw New CampoRequeridoException("Por favor agregue una serie de ventas en Mantenimiento>Series para utilizar la importación desde Excel.", Nothing)
            Else
                txtNumero.Text = Compra.siguienteNumeroFacturaEspecial(cbbSerie.SelectedValue.ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates one Compra per sheet row. whichRow starts at 1, or at 2 when the first row holds
    ''' titles, so it matches the sheet row shown in error messages. Any invalid row throws and
    ''' stops the loop, so either every row is returned or the import fails on the first bad one.
    ''' </summary>
    Public Function crearDocs() As List(Of IImportableXls)
        Dim l_docs As New List(Of IImportableXls)
        Dim whichRow As Integer = 1
        If m_importar.titulosPrimeraFila Then whichRow = 2
        For Each row As DataRow In m_importar.filas
            Try

                Dim factura As New Compra(Integer.MinValue)
                With factura
                    .serie = Utilidades.nz_string(m_importar.valor(Columnas.serie, row))
                    .numero = Utilidades.nz_string(m_importar.valor(Columnas.numero, row)).Trim()
                    ' Moves the numero default to the correlative after this row's number, so the
                    ' starting number taken from txtNumero advances row by row.
                    m_importar.setValorDefault(Columnas.numero, Utilidades.inc_correl(.numero))
                    .fecha_emision = m_importar.valorFecha(Columnas.emision, row, whichRow)
                    ' The accounting date is always the emission date; the sheet has no column for
                    ' it.
                    .fecha_contable = .fecha_emision
                    .nit = Utilidades.nz_string(m_importar.valor(Columnas.nit, row)).Trim()
                    .nombre = Utilidades.nz_string(m_importar.valor(Columnas.nombre, row)).Trim()
                    .direccion = Utilidades.nz_string(m_importar.valor(Columnas.direccion, row)).Trim()
                    ' Rounds to two decimals, for example 10.456 becomes 10.46.
                    .monto = Decimal.Round(Utilidades.nz_decimal(m_importar.valor(Columnas.monto, row)), 2)
                    .empresa = Sesion.empresa.id
                    .usuario = Dal.Pg.ConnString.usuario
                    .fecha_operacion = Dal.Pg.Servidor.fecha()
                    .egreso = Utilidades.nz_integer(m_importar.valor(Columnas.categoria, row))
                    .vence = Utilidades.nz_integer(m_importar.valor(Columnas.vence, row))
                    ' Only invoices with a due term (vence greater than 0) get a contact
                    ' reference. The NIT is looked up for each row, and nothing is saved here, so
                    ' two rows with the same unknown NIT each carry their own new Contacto.
                    If .vence > 0 Then
                        'verificamos si existe un contacto con el mismo NIT o crear uno nuevo
                        Dim id_contacto = Contacto.id_por_nit(.nit)
                        If id_contacto = 0 Then
                            'creamos el nuevo contacto
                            Dim nuevoContacto As New Contacto(Integer.MinValue)
                            nuevoContacto.nombres = Utilidades.nz_string(m_importar.valor(Columnas.nombre, row)).Trim()
                            nuevoContacto.nit = Utilidades.nz_string(m_importar.valor(Columnas.nit, row)).Trim()
                            nuevoContacto.nombre_factura = Utilidades.nz_string(m_importar.valor(Columnas.nombre, row)).Trim()
                            nuevoContacto.lista_precios = 0
                            nuevoContacto.ultima_actualizacion = Date.Now
                            nuevoContacto.titulo = "< no asignado >"
                            nuevoContacto.sexo = ""
                            .crearReferenciaContacto = True
                            .referenciaContacto = nuevoContacto
                        Else
                            .idReferenciaContacto = id_contacto
                            .crearReferenciaContacto = False
                        End If
                        ' The due term is checked against the Vencimiento list only after the
                        ' contact reference has been set; a missing term rejects the whole import.
                        If Not Vencimiento.existe(.vence) Then
                            Throw New ImportarXlsException("Error en la fila " & whichRow.ToString("###,###,##0;-###,###,##0") & vbNewLine & _
                                                           "No existe el vencimiento especificado.")
                        End If
                    End If
                    .tipo_documento = TiposDocumento.FacturaEspecial
                    .iva = Sesion.iva
                    .isr = Constantes.CIsr
                    .fiscal = True
                    .concepto = Utilidades.nz_string(m_importar.valor(Columnas.detalle, row))
                    ' These two amounts only choose the VAT book; the invoice amount still comes
                    ' from the monto column.
                    Dim montoBienes = Utilidades.nz_decimal(m_importar.valor(Columnas.libroBienes, row))
                    Dim montoServicio = Utilidades.nz_decimal(m_importar.valor(Columnas.libroServicios, row))

                    ' A row may fill bienes or servicios, but not both.
                    If montoBienes <> 0 AndAlso montoServicio <> 0 Then
                        Throw New ImportarXlsException("Error en la fila " & whichRow.ToString("###,###,##0;-###,###,##0") & vbNewLine & _
                                                       "Sólo puede haber una columna con monto entre bienes y servicios.")
                    End If
                    ' Book choice: bienes 50 and servicios 0 gives Compras; bienes 0 and servicios
                    ' 50 gives ComprasServicios; both 0 gives the default book chosen in
                    ' cbbOpcionLibro. When both are 0, the check below on servicios first sets
                    ' Compras, and the final check then overrides it.
                    Dim libro As Int32 = LibroIva.Tipos.Compras

                    If montoBienes = 0 Then
                        libro = LibroIva.Tipos.ComprasServicios
                    End If

                    If montoServicio = 0 Then
                        libro = LibroIva.Tipos.Compras
                    End If

                    If montoBienes = 0 And montoServicio = 0 Then
                        ' The default book is read from the libro_default column's ValorDefault,
                        ' which btnImportar_Click sets from cbbOpcionLibro.
                        libro = CInt(m_importar.getColumna(Columnas.libroDefault).ValorDefault)
                    End If

                    .libro_iva = libro
                End With

                'validaciones finales

                If String.IsNullOrEmpty(factura.numero) Then
                    ' numero, nit and nombre were trimmed above, so a cell holding only spaces
                    ' also fails these checks.
                    Throw New ImportarXlsException("Error en la fila " & whichRow.ToString("###,###,##0;-###,###,##0") & vbNewLine & _
                                                   "Falta el número.")
                End If
                If String.IsNullOrEmpty(factura.nit) Then
                    Throw New ImportarXlsException("Error en la fila " & whichRow.ToString("###,###,##0;-###,###,##0") & vbNewLine & _
                                                   "Falta el NIT.")
                End If
                If String.IsNullOrEmpty(factura.nombre) Then
                    Throw New ImportarXlsException("Error en la fila " & whichRow.ToString("###,###,##0;-###,###,##0") & vbNewLine & _
                                                   "Falta el nombre.")
                End If
                l_docs.Add(factura)
                ' The counter moves only after a row is accepted, so error messages always name
                ' the row being processed.
                whichRow += 1
            Catch exc As InvalidCastException
                ' The cast error is rethrown as ImportarXlsException so btnImportar_Click shows it
                ' to the user. The row number is formatted with group separators, for example
                ' 1,234.
                Throw New ImportarXlsException("Error en la fila: " & whichRow.ToString("###,###,##0;-###,###,##0") & vbNewLine & exc.Message)
            End Try
        Next
        Return l_docs
    End Function
#End Region

#Region "Manejadores de eventos"
    Private Sub btnArchivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArchivo.Click
        ' An empty path means the dialog was cancelled, and the current file is kept.
        Dim archivo As String = DORSANIA.General.Controles.Dialogos.openxls("Seleccione el archivo para importar...")
        If Not String.IsNullOrEmpty(archivo) Then
            txtArchivo.Text = archivo
            leerArchivo()
        End If
    End Sub

    Private Sub btnReleer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReleer.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            Me.leerArchivo()
        End If
    End Sub

    ''' <summary>
    ''' Reverses the SelectedIndex - 1 mapping used in btnImportar_Click. A stored Index of 3
    ''' selects combo item 4, and -1 selects item 0.
    ''' </summary>
    Private Function getIndex(nombreColumna As String) As Integer
        Return m_importar.getColumna(nombreColumna).Index() + 1
    End Function

    Private Sub btnRepetir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepetir.Click
        If m_importar Is Nothing Then Exit Sub
        ' Loads the mapping that btnImportar_Click saved through guardarMapeo for this import
        ' type.
        m_importar.cargarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.FacturasEspeciales))
        If Microsoft.VisualBasic.IsNothing(m_importar.mapeoColumnas) OrElse m_importar.mapeoColumnas.Count = 0 Then
            MessageBox.Show("No hay nada guardado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            With m_importar
                Me.cbbOpcionSerie.SelectedIndex = getIndex(Columnas.serie)
                Me.cbbOpcionNumero.SelectedIndex = getIndex(Columnas.numero)
                Me.txtNumero.Text = Utilidades.nz_string(.getColumna(Columnas.numero).ValorDefault)
                Me.cbbOpcionEmision.SelectedIndex = getIndex(Columnas.emision)
                Me.txtFecha.fecha = Utilidades.nz_date(.getColumna(Columnas.emision).ValorDefault)
                Me.cbbOpcionNombre.SelectedIndex = getIndex(Columnas.nombre)
                Me.txtNombre.Text = Utilidades.nz_string(.getColumna(Columnas.nombre).ValorDefault)
                Me.cbbOpcionNit.SelectedIndex = getIndex(Columnas.nit)
                Me.txtNit.Text = Utilidades.nz_string(.getColumna(Columnas.nit).ValorDefault)
                Me.cbbOpcionDireccion.SelectedIndex = getIndex(Columnas.direccion)
                Me.txtDireccion.Text = Utilidades.nz_string(.getColumna(Columnas.direccion).ValorDefault)
                Me.cbbOpcionCategoria.SelectedIndex = getIndex(Columnas.categoria)
                ' The category default was stored as a string, so it is converted to an integer to
                ' match cbbCategoria's id values.
                Me.cbbCategoria.SelectedValue = Utilidades.nz_integer(.getColumna(Columnas.categoria).ValorDefault)
                Me.cbbOpcionMonto.SelectedIndex = getIndex(Columnas.monto)
                Me.cbbOpcionVence.SelectedIndex = getIndex(Columnas.vence)
                Me.cbbOpcionDetalle.SelectedIndex = getIndex(Columnas.detalle)
                Me.txtDetalle.Text = Utilidades.nz_string(.getColumna(Columnas.detalle).ValorDefault)
                ' libro_default's Index is stored without the minus-one offset, so 1 is subtracted
                ' here to undo getIndex's plus one.
                Me.cbbOpcionLibro.SelectedIndex = getIndex(Columnas.libroDefault) - 1
                Me.cbbOpcionLibroBienes.SelectedIndex = getIndex(Columnas.libroBienes)
                Me.cbbOpcionLibroServicios.SelectedIndex = getIndex(Columnas.libroServicios)
            End With
        End If
    End Sub

    Private Sub chkTitulos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTitulos.CheckedChanged
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            Me.leerArchivo()
        End If
    End Sub

    Private Sub cbbSerie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbSerie.SelectedIndexChanged
        ' Changing the series overwrites any number typed into txtNumero with the next number for
        ' that series.
        Me.txtNumero.Text = Compra.siguienteNumeroFacturaEspecial(Me.cbbSerie.SelectedValue.ToString())
    End Sub

    ''' <summary>
    ''' The steps run in order: column indexes, defaults, validation, saving the mapping, building
    ''' the documents, importing. The mapping is saved before crearDocs runs, so it is kept even
    ''' when a row then fails. Actualizado is raised only after a successful import.
    ''' </summary>
    Private Sub btnImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportar.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            Try
                With m_importar
                    ' Combo item 0 becomes Index -1, and item n becomes sheet column n - 1.
                    .getColumna(Columnas.serie).Index = Me.cbbOpcionSerie.SelectedIndex - 1
                    .getColumna(Columnas.numero).Index = Me.cbbOpcionNumero.SelectedIndex - 1
                    .getColumna(Columnas.emision).Index = Me.cbbOpcionEmision.SelectedIndex - 1
                    .getColumna(Columnas.nombre).Index = Me.cbbOpcionNombre.SelectedIndex - 1
                    .getColumna(Columnas.nit).Index = Me.cbbOpcionNit.SelectedIndex - 1
                    .getColumna(Columnas.direccion).Index = Me.cbbOpcionDireccion.SelectedIndex - 1
                    .getColumna(Columnas.monto).Index = Me.cbbOpcionMonto.SelectedIndex - 1
                    .getColumna(Columnas.vence).Index = Me.cbbOpcionVence.SelectedIndex - 1
                    .getColumna(Columnas.detalle).Index = Me.cbbOpcionDetalle.SelectedIndex - 1
                    .getColumna(Columnas.categoria).Index = Me.cbbOpcionCategoria.SelectedIndex - 1
                    ' This combo lists VAT books, not sheet columns, so its position is stored as
                    ' is and the chosen book id goes into the default below.
                    .getColumna(Columnas.libroDefault).Index = Me.cbbOpcionLibro.SelectedIndex
                    .getColumna(Columnas.libroBienes).Index = Me.cbbOpcionLibroBienes.SelectedIndex - 1
                    .getColumna(Columnas.libroServicios).Index = Me.cbbOpcionLibroServicios.SelectedIndex - 1
                    ' serie and numero defaults are stored in upper case; the other text defaults
                    ' are stored as typed.
                    .setValorDefault(Columnas.serie, CStr(Me.cbbSerie.SelectedValue).ToUpper)
                    .setValorDefault(Columnas.numero, Me.txtNumero.Text.ToUpper)
                    .setValorDefault(Columnas.emision, Me.txtFecha.Fecha)
                    .setValorDefault(Columnas.nombre, Me.txtNombre.Text)
                    .setValorDefault(Columnas.nit, Me.txtNit.Text)
                    .setValorDefault(Columnas.direccion, Me.txtDireccion.Text)
                    .setValorDefault(Columnas.monto, Me.txtMonto.Numero)
                    .setValorDefault(Columnas.vence, CInt(Me.cbbVence.SelectedValue))
                    .setValorDefault(Columnas.detalle, Me.txtDetalle.Text)
                    .setValorDefault(Columnas.categoria, Me.cbbCategoria.SelectedValue.ToString)
                    .setValorDefault(Columnas.libroDefault, CInt(Me.cbbOpcionLibro.SelectedValue))

                    .validar()
                    .guardarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.FacturasEspeciales))
                    ' Passes crearDocs' list straight to importar; any ImportarXlsException from
                    ' building or importing is shown by the handler below.
                    .importar(crearDocs(), Nothing, False)
                End With
            Catch exc As ImportarXlsException
                MessageBox.Show(exc.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
            MessageBox.Show("Importado con éxito", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            RaiseEvent Actualizado()
        End If
    End Sub

#End Region

End Class
End Namespace
