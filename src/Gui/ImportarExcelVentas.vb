' Turns the rows of an Excel sheet into sales (Venta) for the importer in m_importar, after the
' user maps sheet columns and fills default values on the form. Choosing a file or toggling the
' titles box runs leerArchivo, which builds a fresh reader and fills every column combo from the
' sheet's headers. btnImportar_Click copies the combo positions and default values into the reader
' and validates it. It then saves the mapping so btnRepetir can restore it, and hands the list
' built by crearVentas to importar. Row errors surface as ImportarXlsException and are shown to
' the user, and Actualizado is raised only after a full import.
Namespace Gui
Public Class ImportarExcelVentas

    ''' <summary>
    ''' Keys by which m_importar finds each column: the ColumnaXls list, getColumna, setValorDefault
    ''' and valor all look columns up by these strings, so they must match across those calls.
    ''' </summary>
    Private Structure Columnas
        Public Shared serie As String = "serie"
        Public Shared numero As String = "numero"
        Public Shared nombre As String = "nombre"
        Public Shared emision As String = "emision"
        Public Shared nit As String = "nit"
        Public Shared direccion As String = "direccion"
        Public Shared monto As String = "monto"
        Public Shared vence As String = "vence"
        Public Shared vendedor As String = "vendedor"
        Public Shared detalle As String = "detalle"
        Public Shared tipo As String = "tipo"
        Public Shared proyecto As String = "proyecto"
        Public Shared notas As String = "notas"
        Public Shared libroDefault As String = "libro_default"
        Public Shared libroBienes As String = "libro_bienes"
        Public Shared libroServicios As String = "libro_servicios"
        Public Shared libroExento As String = "libro_exento"
        Public Shared moneda As String = "moneda"
        Public Shared tasa As String = "tasa"
    End Structure

    ''' <summary>
    ''' Reader for the current file; Nothing until leerArchivo succeeds and reset to Nothing when it
    ''' fails.
    ''' </summary>
    Private m_importar As ImportarXls

    Public Event Actualizado()
    Public Event Cerrado()

    ''' <summary>
    ''' cargar_cbbs_tipo runs before cargar_cbbs, so cbbTipo is still empty and the series list
    ''' falls back to FacturaVenta; ParentForm is still Nothing here, so a missing series does not
    ''' throw during construction.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Me.Icon = My.Resources.clientes

        txtTasa.Formato = Constantes.FMonedaTasa
        txtTasa.decimales = Constantes.decimales_tasa
        txtTasa.numero = Sesion.parametros.tasa_dolares

        cargar_cbbs_tipo()
        cargar_cbbs()
    End Sub

    Private Sub leerArchivo()
        ' Every column starts with index -1, meaning not mapped to a sheet column;
        ' btnImportar_Click later sets the real indexes from the combos.
        Dim l_columnas As New List(Of ColumnaXls)
        l_columnas.Add(New ColumnaXls(Columnas.serie, False, -1))
        l_columnas.Add(New ColumnaXls(Columnas.numero, False, -1))
        l_columnas.Add(New ColumnaXls(Columnas.emision, True, -1))
        l_columnas.Add(New ColumnaXls(Columnas.nombre, True, -1))
        l_columnas.Add(New ColumnaXls(Columnas.nit, True, -1))
        l_columnas.Add(New ColumnaXls(Columnas.direccion, False, -1))
        l_columnas.Add(New ColumnaXls(Columnas.monto, True, -1))
        l_columnas.Add(New ColumnaXls(Columnas.vence, False, -1))
        l_columnas.Add(New ColumnaXls(Columnas.vendedor, False, -1))
        l_columnas.Add(New ColumnaXls(Columnas.detalle, False, -1))
        l_columnas.Add(New ColumnaXls(Columnas.proyecto, False, -1))
        l_columnas.Add(New ColumnaXls(Columnas.notas, False, -1))
        l_columnas.Add(New ColumnaXls(Columnas.tipo, True, -1))
        l_columnas.Add(New ColumnaXls(Columnas.libroDefault, True, -1))
        l_columnas.Add(New ColumnaXls(Columnas.libroBienes, False, -1))
        l_columnas.Add(New ColumnaXls(Columnas.libroServicios, False, -1))
        l_columnas.Add(New ColumnaXls(Columnas.libroExento, False, -1))
        l_columnas.Add(New ColumnaXls(Columnas.moneda, False, -1))
        l_columnas.Add(New ColumnaXls(Columnas.tasa, True, -1))
        Try
            Me.m_importar = New ImportarXls(txtArchivo.Text, chkTitulos.Checked, l_columnas, "ventas")
        Catch ex As ImportarXlsException
            Me.m_importar = Nothing
            Me.txtArchivo.Text = ""
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try

        lblDetectado.Text = Me.m_importar.detectado()
        cargar_opciones()
    End Sub

    ''' <summary>
    ''' Every column combo lists the sheet's column names; position 0 of a combo corresponds to
    ''' index -1, and position n corresponds to sheet column n-1, as btnImportar_Click and getIndex
    ''' convert it.
    ''' </summary>
    Private Sub cargar_opciones()
        Dim l_cbbs As New List(Of ComboBox)
        l_cbbs.Add(cbbOpcionSerie)
        l_cbbs.Add(cbbOpcionNumero)
        l_cbbs.Add(cbbOpcionEmision)
        l_cbbs.Add(cbbOpcionNombre)
        l_cbbs.Add(cbbOpcionNit)
        l_cbbs.Add(cbbOpcionDireccion)
        l_cbbs.Add(cbbOpcionMonto)
        l_cbbs.Add(cbbOpcionVence)
        l_cbbs.Add(cbbOpcionVendedor)
        l_cbbs.Add(cbbOpcionDetalle)
        l_cbbs.Add(cbbOpcionTipo)
        l_cbbs.Add(cbbOpcionLibroBienes)
        l_cbbs.Add(cbbOpcionLibroServicios)
        l_cbbs.Add(cbbOpcionLibroExento)
        l_cbbs.Add(cbbOpcionProyecto)
        l_cbbs.Add(cbbOpcionNotas)
        l_cbbs.Add(cbbOpcionMoneda)
        l_cbbs.Add(cbbOpcionTasa)

        ' cbbOpcionLibro is not in this list: it holds VAT books rather than sheet columns and is
        ' filled in cargar_cbbs_tipo.
        For Each cbb As ComboBox In l_cbbs
            cbb.DataSource = Me.m_importar.nombresColumnas()
            cbb.DisplayMember = "Key"
            cbb.ValueMember = "Value"
        Next
    End Sub

    Private Sub cargar_cbbs()
        With Me.cbbVence
            .DataSource = Vencimiento.lista()
            .DisplayMember = "nombre"
            .ValueMember = "dias"
        End With

        With Me.cbbTipo
            .DataSource = TipoDocumento.lista_ventas()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With Me.cbbVendedor
            .DataSource = Vendedor.lista_importar()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With Me.cbbMoneda
            .Items.Add(Sesion.quetzales.abreviatura)
            .Items.Add(Sesion.dolares.abreviatura)
            ' Index 1 is the second item added, the dollar abbreviation, so dollars is the default
            ' currency.
            .SelectedIndex = 1
        End With

        With Me.cbbBodega
            .DataSource = Bodega.lista()
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Reloads the series combo for the selected document type and the VAT book list;
    ''' cbbTipo_SelectedIndexChanged calls it again on each type change.
    ''' </summary>
    Private Sub cargar_cbbs_tipo()
        Dim serieTipo As Integer = TiposDocumento.FacturaVenta
        ' With no type selected yet, series are listed for FacturaVenta.
        If Me.cbbTipo.SelectedIndex > -1 Then serieTipo = CInt(DirectCast(cbbTipo.SelectedItem, DataRowView).Item("id"))
        With Me.cbbSerie
            .DataSource = SerieVenta.combo(serieTipo, False)
            .DisplayMember = "serie"
            .ValueMember = "serie"
        End With
        With Me.cbbOpcionLibro
            .DataSource = LibroIva.lista_ventas()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
        ' The ParentForm check keeps the constructor from throwing; once the control sits on a
        ' form, a type with no series stops the user here.
        If Me.cbbSerie.Items.Count = 0 AndAlso Me.ParentForm IsNot Nothing Then
            Throw New CampoRequeridoException("Por favor agregue una serie de ventas en Mantenimiento>Series para utilizar la importación desde Excel.", Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Builds one Venta per sheet row without storing anything. row_index tracks the sheet row for
    ''' error messages: it starts at 2 when the first row holds titles and moves forward only after
    ''' a row is accepted. Because any error leaves the loop, the number always names the failing
    ''' row.
    ''' </summary>
    Public Function crearVentas() As List(Of IImportableXls)
        Dim r_importados As New List(Of IImportableXls)
        Dim row_index As Integer = 1
        If Me.m_importar.titulosPrimeraFila Then row_index = 2
        Dim correlativo As String = ""
        ' Last number handed out per "tipo|serie" key within this import run.
        Dim correlativos As New Dictionary(Of String, String)
        For Each row As DataRow In Me.m_importar.filas
            Try
                Dim nv As New Venta(Integer.MinValue)
                With Me.m_importar
                    With nv
                        .bodega = Utilidades.nz_integer(cbbBodega.SelectedValue)
                        .serie = Utilidades.nz_string(m_importar.valor(Columnas.serie, row))
                        .numero = Utilidades.nz_string(m_importar.valor(Columnas.numero, row))
                        .tipo_documento = Utilidades.nz_integer(m_importar.valor(Columnas.tipo, row))
                        ' The series id is looked up by both series text and document type, so the
                        ' same series letters under two types resolve separately.
                        .serie_id = SerieVenta.por_serie(.serie, CType(.tipo_documento, TiposDocumento)).id
                        If String.IsNullOrEmpty(.numero) Then
                            ' Only the first blank number of each series and type is asked from
                            ' Venta.siguiente. Later blank rows of that series and type increment
                            ' the last one assigned to it in memory, because no
                            ' sale is stored until the whole list is imported.
                            Dim claveSerie As String = CStr(.tipo_documento) & "|" & .serie
                            ' Example: two blank-number rows of series A, type 1 share the key
                            ' "1|A"; the first takes Venta.siguiente, the second takes inc_correl
                            ' of that value.
                            If Not correlativos.ContainsKey(claveSerie) Then
                                correlativo = Venta.siguiente(Date.Today, .tipo_documento, .serie)
                            Else
                                correlativo = Utilidades.inc_correl(correlativos(claveSerie))
                            End If
                            correlativos(claveSerie) = correlativo
                            .numero = correlativo
                        End If

                        ' The date reader receives the sheet row number along with the row.
                        .fecha_emision = m_importar.valorFecha(Columnas.emision, row, row_index)
                        ' The accounting date is always the emission date for imported sales.
                        .fecha_contable = .fecha_emision

                        .nit = Utilidades.nz_string(m_importar.valor(Columnas.nit, row))
                        .nombre = Utilidades.nz_string(m_importar.valor(Columnas.nombre, row))
                        .direccion = Utilidades.nz_string(m_importar.valor(Columnas.direccion, row))
                        .tasa_dolares = Utilidades.nz_decimal(m_importar.valor(Columnas.tasa, row))
                        ' Only a currency cell equal to the quetzal abbreviation marks a quetzal
                        ' sale; any other text is read as dollars.
                        If m_importar.valor(Columnas.moneda, row).ToString = Sesion.quetzales.abreviatura Then
                            .es_dolarizada = False
                            ' The sheet amount is taken as quetzales rounded to 2 decimals with
                            ' banker's rounding, and the dollar amount is derived from the row's
                            ' rate.
                            .monto = Decimal.Round(Utilidades.nz_decimal(m_importar.valor(Columnas.monto, row)), 2, MidpointRounding.ToEven)
                            .monto_dolares = Moneda.aDolares(.monto, .tasa_dolares, 2)
                        Else
                            .es_dolarizada = True
                            ' Same rounding, but the sheet amount is dollars and the quetzal
                            ' amount is derived from it.
                            .monto_dolares = Decimal.Round(Utilidades.nz_decimal(m_importar.valor(Columnas.monto, row)), 2, MidpointRounding.ToEven)
                            .monto = Moneda.deDolares(.monto_dolares, .tasa_dolares, 2)
                        End If

                        .concepto = Utilidades.nz_string(m_importar.valor(Columnas.notas, row))

                        .hijos = New List(Of IHijoImportableXls)
                        ' Despite its name, this holds the contact id for the sale: first the
                        ' project's client, then a contact found by NIT, else 0.
                        Dim idProyecto As Integer = 0
                        Dim codigoProyecto As String = Utilidades.nz_string(m_importar.valor(Columnas.proyecto, row))
                        If Not String.IsNullOrEmpty(codigoProyecto) Then
                            Dim proyectoImportado As Proyecto = Proyecto.desdeCodigo(codigoProyecto)
                            idProyecto = proyectoImportado.cliente
                            ' crear un detalle para asignarlo a proyectos
                            Dim lpu As New LineaVentaProyecto(Integer.MinValue)
                            lpu.proyecto = proyectoImportado.id
                            lpu.monto = .monto
                            lpu.venta = .id
                            .hijos.Add(lpu)
                        End If
                        If idProyecto = 0 Then idProyecto = Contacto.id_por_nit(.nit)
                        ' No contact found by project or NIT: a new one is built from the row's
                        ' name and NIT and flagged to be created with the sale.
                        If idProyecto = 0 Then
                            Dim nuevoContacto As New Contacto(Integer.MinValue)
                            nuevoContacto.nombres = Utilidades.nz_string(m_importar.valor(Columnas.nombre, row))
                            nuevoContacto.nit = Utilidades.nz_string(m_importar.valor(Columnas.nit, row))
                            nuevoContacto.nombre_factura = Utilidades.nz_string(m_importar.valor(Columnas.nombre, row))
                            nuevoContacto.lista_precios = 0
                            nuevoContacto.ultima_actualizacion = Date.Now
                            nuevoContacto.titulo = "< no asignado >"
                            nuevoContacto.sexo = ""
                            .crearReferenciaContacto = True
                            .referenciaContacto = nuevoContacto
                        Else
                            .idReferenciaContacto = idProyecto
                            .crearReferenciaContacto = False
                            ' An existing contact fills the sale's address from its billing
                            ' address only when the row left the address blank.
                            With .ref_cliente
                                If String.IsNullOrEmpty(nv.direccion) And Not String.IsNullOrEmpty(.direccion_cobro) Then nv.direccion = .direccion_cobro
                            End With
                        End If

                        .vence = Utilidades.nz_integer(m_importar.valor(Columnas.vence, row))
                        ' Zero means no due term; any positive value must exist in the Vencimiento
                        ' list or the row is rejected.
                        If .vence > 0 AndAlso Not Vencimiento.existe(.vence) Then Throw New ImportarXlsException("Error en la fila " & row_index.ToString("###,###,##0;-###,###,##0") & vbNewLine & "No existe el vencimiento: " & CStr(.vence))
                        Dim nombreVendedor As String = Utilidades.nz_string(m_importar.valor(Columnas.vendedor, row)).Trim
                        ' The default seller chosen on the form is passed along. When the seller
                        ' column is mapped and the cell is not blank, a result equal to that
                        ' default means the name was not matched, and the row is rejected.
                        .vendedor = Vendedor.existe(nombreVendedor, Utilidades.nz_integer(m_importar.getColumna(Columnas.vendedor).ValorDefault))
                        If m_importar.getColumna(Columnas.vendedor).Index > -1 And Not m_importar.vacia(Columnas.vendedor, row) Then
                            If nv.vendedor = CInt(m_importar.getColumna(Columnas.vendedor).ValorDefault) Then Throw New ImportarXlsException("Error en la fila " & row_index.ToString("###,###,##0;-###,###,##0") & vbNewLine & "No existe el vendedor " & nombreVendedor)
                        End If
                        ' Only FacturaVenta is fiscal and carries the session VAT rate; every
                        ' other type gets zero VAT.
                        If .tipo_documento = TiposDocumento.FacturaVenta Then
                            .iva = Sesion.iva
                            .fiscal = True
                            If .libro_iva = LibroIva.Tipos.VentasExento Then
                                .iva = Decimal.Zero
                            End If
                            If .es_exportacion Then
                                .iva = Decimal.Zero
                            End If
                        Else
                            .iva = Decimal.Zero
                            .fiscal = False
                        End If

                        .concepto = Utilidades.nz_string(m_importar.valor(Columnas.notas, row))
                        Dim bienes As Decimal = Utilidades.nz_decimal(m_importar.valor(Columnas.libroBienes, row))
                        Dim servicios As Decimal = Utilidades.nz_decimal(m_importar.valor(Columnas.libroServicios, row))
                        Dim exento As Decimal = Utilidades.nz_decimal(m_importar.valor(Columnas.libroExento, row))
                        ' AndAlso binds tighter than OrElse, so the row fails when any two of
                        ' bienes, servicios and exento are non-zero.
                        If bienes <> Decimal.Zero AndAlso servicios <> Decimal.Zero OrElse
                           (bienes <> Decimal.Zero AndAlso exento <> Decimal.Zero OrElse
                            servicios <> Decimal.Zero AndAlso exento <> Decimal.Zero) Then
                            Throw New ImportarXlsException("Error en la fila " & row_index.ToString("###,###,##0;-###,###,##0") & vbNewLine &
                                                           "Sólo puede haber una columna con monto entre bienes, servicios y exento.")
                        End If
                        ' Book choice by which amount is non-zero: bienes gives Ventas, servicios
                        ' alone gives VentasServicios, exento alone gives VentasExento. Example:
                        ' bienes 0, servicios 500, exento 0 selects VentasServicios. When all
                        ' three are zero, the default book chosen on the form is used.
                        Dim libroSeleccionado As Integer = LibroIva.Tipos.Ventas
                        If bienes = Decimal.Zero Then libroSeleccionado = LibroIva.Tipos.VentasServicios
                        If bienes = Decimal.Zero AndAlso servicios = Decimal.Zero Then libroSeleccionado = LibroIva.Tipos.VentasExento
                        If bienes = Decimal.Zero And servicios = Decimal.Zero And exento = Decimal.Zero Then
                            libroSeleccionado = CInt(m_importar.getColumna(Columnas.libroDefault).ValorDefault)
                        End If
                        .libro_iva = libroSeleccionado
                        ' With the book now set from this row, an exempt FacturaVenta gets zero
                        ' VAT.
                        If .tipo_documento = TiposDocumento.FacturaVenta AndAlso .libro_iva = LibroIva.Tipos.VentasExento Then .iva = Decimal.Zero

                    End With

                    ' Any text in the detail cell adds one line of quantity 1, carrying the sale's
                    ' concept and full amounts in both currencies with no discount.
                    If Not String.IsNullOrEmpty(.valor(Columnas.detalle, row).ToString) Then
                        'detalle
                        Dim nl As New LineaVenta(Integer.MinValue)
                        With nl
                            .cantidad = 1
                            .descripcion = nv.concepto
                            .monto = nv.monto
                            .monto_dolares = nv.monto_dolares
                            .descuento_dolares = 0
                            .descuento = 0
                        End With
                        nv.hijos.Add(nl)
                    End If

                    ' Number, NIT and name are checked last, after defaults and generated numbers
                    ' have had a chance to fill them.
                    If String.IsNullOrEmpty(nv.numero) Then Throw New ImportarXlsException("Error en la fila " & row_index.ToString("###,###,##0;-###,###,##0") & vbNewLine & "Falta el número.")
                    If String.IsNullOrEmpty(nv.nit) Then Throw New ImportarXlsException("Error en la fila " & row_index.ToString("###,###,##0;-###,###,##0") & vbNewLine & "Falta el NIT.")
                    If String.IsNullOrEmpty(nv.nombre) Then Throw New ImportarXlsException("Error en la fila " & row_index.ToString("###,###,##0;-###,###,##0") & vbNewLine & "Falta el nombre.")

                    r_importados.Add(nv)
                    row_index += 1
                End With
            Catch ex As InvalidCastException
                Throw New ImportarXlsException("Error en la fila: " & row_index.ToString("###,###,##0;-###,###,##0") & vbNewLine & ex.Message)
            End Try
        Next
        Return r_importados
    End Function

    Private Sub btnArchivo_Click(sender As Object, e As EventArgs) Handles btnArchivo.Click
        Dim archivo As String = General.Controles.Dialogos.openxls("Seleccione el archivo para importar...")
        If Not String.IsNullOrEmpty(archivo) Then
            txtArchivo.Text = archivo
            leerArchivo()
        End If
    End Sub

    Private Sub btnReleer_Click(sender As Object, e As EventArgs) Handles btnReleer.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then leerArchivo()
    End Sub

    ''' <summary>
    ''' Converts a stored column index back to a combo position: index -1 maps to position 0, and
    ''' index 2 maps to position 3.
    ''' </summary>
    Private Function getIndex(nombreColumna As String) As Integer
        Return Me.m_importar.getColumna(nombreColumna).Index + 1
    End Function
    ''' <summary>
    ''' Loads the last saved sales mapping into the reader and moves each combo and default text box
    ''' to it; a file must already be loaded.
    ''' </summary>
    Private Sub btnRepetir_Click(sender As Object, e As EventArgs) Handles btnRepetir.Click
        If IsNothing(Me.m_importar) Then Return
        Me.m_importar.cargarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.Ventas))

        If IsNothing(Me.m_importar.mapeoColumnas) Then
            MessageBox.Show("No hay nada guardado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        With Me.m_importar
            cbbOpcionSerie.SelectedIndex = getIndex(Columnas.serie)
            cbbOpcionNumero.SelectedIndex = getIndex(Columnas.numero)
            txtNumero.Text = Utilidades.nz_string(.getColumna(Columnas.numero).ValorDefault)
            cbbOpcionEmision.SelectedIndex = getIndex(Columnas.emision)
            txtFecha.Fecha = Utilidades.nz_date(.getColumna(Columnas.emision).ValorDefault)
            cbbOpcionNombre.SelectedIndex = getIndex(Columnas.nombre)
            txtNombre.Text = Utilidades.nz_string(.getColumna(Columnas.nombre).ValorDefault)
            cbbOpcionNit.SelectedIndex = getIndex(Columnas.nit)
            txtNit.Text = Utilidades.nz_string(.getColumna(Columnas.nit).ValorDefault)
            cbbOpcionDireccion.SelectedIndex = getIndex(Columnas.direccion)
            txtDireccion.Text = Utilidades.nz_string(.getColumna(Columnas.direccion).ValorDefault)
            cbbOpcionMonto.SelectedIndex = getIndex(Columnas.monto)
            cbbOpcionVence.SelectedIndex = getIndex(Columnas.vence)
            cbbOpcionVendedor.SelectedIndex = getIndex(Columnas.vendedor)
            cbbOpcionProyecto.SelectedIndex = getIndex(Columnas.proyecto)
            cbbOpcionNotas.SelectedIndex = getIndex(Columnas.notas)
            cbbOpcionDetalle.SelectedIndex = getIndex(Columnas.detalle)
            txtDetalle.Text = Utilidades.nz_string(.getColumna(Columnas.detalle).ValorDefault)
            cbbOpcionMoneda.SelectedIndex = getIndex(Columnas.moneda)
            cbbOpcionTasa.SelectedIndex = getIndex(Columnas.tasa)
            cbbOpcionTipo.SelectedIndex = getIndex(Columnas.tipo)
            ' The book combo stores its position directly rather than position minus 1, so the +1
            ' from getIndex is undone here.
            cbbOpcionLibro.SelectedIndex = getIndex(Columnas.libroDefault) - 1
            cbbOpcionLibroBienes.SelectedIndex = getIndex(Columnas.libroBienes)
            cbbOpcionLibroServicios.SelectedIndex = getIndex(Columnas.libroServicios)
            cbbOpcionLibroExento.SelectedIndex = getIndex(Columnas.libroExento)
        End With
    End Sub

    Private Sub chkTitulos_CheckedChanged(sender As Object, e As EventArgs) Handles chkTitulos.CheckedChanged
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then leerArchivo()
    End Sub

    Private Sub cbbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipo.SelectedIndexChanged
        cargar_cbbs_tipo()
        Dim serieTipo As Integer = TiposDocumento.FacturaVenta
        If Me.cbbTipo.SelectedIndex > -1 Then serieTipo = CInt(DirectCast(cbbTipo.SelectedItem, DataRowView).Item("id"))
        ' The default VAT book can be chosen only for FacturaVenta.
        cbbOpcionLibro.Enabled = serieTipo = TiposDocumento.FacturaVenta
    End Sub

    Private Sub cbbSerie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbSerie.SelectedIndexChanged
        Dim serieTipo As Integer = TiposDocumento.FacturaVenta
        If Me.cbbTipo.SelectedIndex > -1 Then serieTipo = CInt(DirectCast(cbbTipo.SelectedItem, DataRowView).Item("id"))
        ' Suggests the next number for the chosen series and type as the default number for rows
        ' whose number cell is blank.
        txtNumero.Text = Venta.siguiente(Date.Today, serieTipo, Me.cbbSerie.SelectedValue.ToString)
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        ' The reader must already exist; leerArchivo clears the path whenever it fails to build
        ' one.
        If String.IsNullOrEmpty(txtArchivo.Text) Then Exit Sub
        Try
            With Me.m_importar
                ' Combo position minus 1 gives the sheet column index, so position 0 leaves a
                ' column unmapped at -1.
                .getColumna(Columnas.serie).Index = cbbOpcionSerie.SelectedIndex - 1
                .getColumna(Columnas.numero).Index = cbbOpcionNumero.SelectedIndex - 1
                .getColumna(Columnas.emision).Index = cbbOpcionEmision.SelectedIndex - 1
                .getColumna(Columnas.nombre).Index = cbbOpcionNombre.SelectedIndex - 1
                .getColumna(Columnas.nit).Index = cbbOpcionNit.SelectedIndex - 1
                .getColumna(Columnas.direccion).Index = cbbOpcionDireccion.SelectedIndex - 1
                .getColumna(Columnas.monto).Index = cbbOpcionMonto.SelectedIndex - 1
                .getColumna(Columnas.vence).Index = cbbOpcionVence.SelectedIndex - 1
                .getColumna(Columnas.vendedor).Index = cbbOpcionVendedor.SelectedIndex - 1
                .getColumna(Columnas.detalle).Index = cbbOpcionDetalle.SelectedIndex - 1
                .getColumna(Columnas.proyecto).Index = cbbOpcionProyecto.SelectedIndex - 1
                .getColumna(Columnas.notas).Index = cbbOpcionNotas.SelectedIndex - 1
                .getColumna(Columnas.tipo).Index = cbbOpcionTipo.SelectedIndex - 1
                .getColumna(Columnas.moneda).Index = cbbOpcionMoneda.SelectedIndex - 1
                .getColumna(Columnas.tasa).Index = cbbOpcionTasa.SelectedIndex - 1

                ' The default book is a position in the VAT book list, not a sheet column, so no
                ' offset is applied.
                .getColumna(Columnas.libroDefault).Index = cbbOpcionLibro.SelectedIndex

                .getColumna(Columnas.libroBienes).Index = cbbOpcionLibroBienes.SelectedIndex - 1
                .getColumna(Columnas.libroServicios).Index = cbbOpcionLibroServicios.SelectedIndex - 1
                .getColumna(Columnas.libroExento).Index = cbbOpcionLibroExento.SelectedIndex - 1

                ' Series and number defaults are stored in upper case.
                .setValorDefault(Columnas.serie, CStr(cbbSerie.SelectedValue).ToUpper)
                .setValorDefault(Columnas.numero, txtNumero.Text.ToUpper)
                .setValorDefault(Columnas.emision, txtFecha.Fecha)
                .setValorDefault(Columnas.nombre, txtNombre.Text)
                .setValorDefault(Columnas.nit, txtNit.Text)
                .setValorDefault(Columnas.direccion, txtDireccion.Text)
                .setValorDefault(Columnas.monto, txtMonto.numero)
                .setValorDefault(Columnas.vence, CType(cbbVence.SelectedValue, Integer))
                .setValorDefault(Columnas.vendedor, CType(cbbVendedor.SelectedValue, Integer))
                .setValorDefault(Columnas.notas, txtNotas.Text)
                .setValorDefault(Columnas.detalle, txtDetalle.Text)
                .setValorDefault(Columnas.moneda, cbbMoneda.SelectedItem.ToString)
                .setValorDefault(Columnas.tasa, txtTasa.numero)

                .setValorDefault(Columnas.tipo, CType(cbbTipo.SelectedValue, Integer))
                .setValorDefault(Columnas.libroDefault, CType(cbbOpcionLibro.SelectedValue, Integer))

                ' Order matters: the mapping is validated and saved before crearVentas runs, so a
                ' row error still leaves the mapping available to btnRepetir.
                .validar()
                .guardarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.Ventas))
                .importar(crearVentas(), Nothing, False)
                MessageBox.Show("Importado con éxito", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                RaiseEvent Actualizado()
            End With
        Catch ex As ImportarXlsException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
End Namespace
