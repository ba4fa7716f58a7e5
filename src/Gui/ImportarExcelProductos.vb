' A Windows form that imports products from an Excel sheet. Choosing or re-reading a file builds
' an ImportarXls in m_importar with the nine expected columns, and fills every column combo with
' the sheet's column names. On import, the combo choices become column indexes and the text boxes
' become default values. The mapping is then validated and saved, and the rows are turned into
' products and new categories for ImportarXls.importar. btnRepetir loads the last saved mapping
' back into the controls. Every step after reading relies on m_importar, and Actualizado is raised
' after a successful import.
Namespace Gui
Public Class ImportarExcelProductos

    ''' <summary>
    ''' Keys for the nine columns: the same strings register the columns in leerArchivo and look
    ''' them up in valor, getColumna and setValorDefault.
    ''' </summary>
    Private Structure Columnas
        Public Shared categoria As String = "categoria"
        Public Shared codigo As String = "codigo"
        Public Shared nombre As String = "nombre"
        Public Shared precio As String = "precio"
        Public Shared minimo As String = "minimo"
        Public Shared maximo As String = "maximo"
        Public Shared mensaje As String = "mensaje"
        Public Shared observaciones As String = "observaciones_cotizacion"
        Public Shared costo As String = "costo"
    End Structure

    ''' <summary>
    ''' Nothing until a file is read, and set back to Nothing when reading fails.
    ''' </summary>
    Private m_importar As ImportarXls

    Public Event Actualizado()
    Public Event Cerrado()

    Public Sub New()
        InitializeComponent()

        Icon = My.Resources.catalogo

        cargar_cbbs()
        ' The numeric boxes start at zero, so cost, minimum and maximum get a zero default unless
        ' the user types one.
        txtCosto.numero = 0
        txtMinimo.numero = 0
        txtMaximo.numero = 0
    End Sub

    Private Sub leerArchivo()
        Dim lista_columnas As New List(Of ColumnaXls)
        ' Categoria, codigo, nombre and precio pass True and the other five pass False; every
        ' column starts at index -1, which btnImportar also writes when a combo's first entry is
        ' chosen.
        lista_columnas.Add(New ColumnaXls(Columnas.categoria, True, -1))
        lista_columnas.Add(New ColumnaXls(Columnas.codigo, True, -1))
        lista_columnas.Add(New ColumnaXls(Columnas.nombre, True, -1))
        lista_columnas.Add(New ColumnaXls(Columnas.precio, True, -1))
        lista_columnas.Add(New ColumnaXls(Columnas.minimo, False, -1))
        lista_columnas.Add(New ColumnaXls(Columnas.maximo, False, -1))
        lista_columnas.Add(New ColumnaXls(Columnas.mensaje, False, -1))
        lista_columnas.Add(New ColumnaXls(Columnas.observaciones, False, -1))
        lista_columnas.Add(New ColumnaXls(Columnas.costo, False, -1))

        Try
            ' On a read error the state and path are cleared, so btnReleer and chkTitulos do
            ' nothing until a new file is chosen.
            m_importar = New ImportarXls(txtArchivo.Text, chkTitulos.Checked, lista_columnas, "productos")
        Catch ex As ImportarXlsException
            m_importar = Nothing
            txtArchivo.Text = ""
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try

        lblDetectado.Text = m_importar.detectado
        cargar_opciones()

    End Sub

    Private Sub cargar_opciones()
        Dim lista_cbbs As New List(Of ComboBox)
        lista_cbbs.Add(cbbOpcionCategoria)
        lista_cbbs.Add(cbbOpcionCodigo)
        lista_cbbs.Add(cbbOpcionNombre)
        lista_cbbs.Add(cbbOpcionPrecio)
        lista_cbbs.Add(cbbOpcionMinimo)
        lista_cbbs.Add(cbbOpcionMaximo)
        lista_cbbs.Add(cbbOpcionMensaje)
        lista_cbbs.Add(cbbOpcionObservaciones)
        lista_cbbs.Add(cbbOpcionCosto)

        ' Combo position k stands for column index k-1; btnImportar subtracts one and getIndex
        ' adds it back.
        For Each cbb As ComboBox In lista_cbbs
            cbb.DataSource = m_importar.nombresColumnas
            cbb.DisplayMember = "Key"
            cbb.ValueMember = "Value"
        Next
    End Sub

    Private Sub cargar_cbbs()
        With cbbCategoria
            .DataSource = Categoria.listaSeleccion()
            .DisplayMember = "id"
            .ValueMember = "id"
            ' Selects the entry whose id is "< no asignada >" if the list holds one; btnImportar
            ' passes this value as the default category.
            .SelectedValue = "< no asignada >"
        End With
    End Sub

    ''' <summary>
    ''' Adds each category name from the rows, upper-cased and trimmed, only when
    ''' Categoria.por_nombre finds no existing one and the name is not already in the list. For
    ''' example, the rows "bebidas", " BEBIDAS" and "Lacteos", with none existing, yield BEBIDAS and
    ''' LACTEOS.
    ''' </summary>
    Public Function crearCategorias() As List(Of ICategoriaImportableXls)
        Dim lista As New List(Of ICategoriaImportableXls)
        Dim nombres As New List(Of String)

        For Each row As DataRow In m_importar.filas
            Dim nueva_categoria As New Categoria("")
            nueva_categoria.id = nz_string(m_importar.valor(Columnas.categoria, row)).ToUpper.Trim
            If IsNothing(Categoria.por_nombre(nueva_categoria.id)) And Not nombres.Contains(nueva_categoria.id) Then
                lista.Add(nueva_categoria)
                nombres.Add(nueva_categoria.id)
            End If
        Next

        Return lista
    End Function

    Public Function crearProductos() As List(Of IImportableXls)
        Dim lista As New List(Of IImportableXls)
        Dim fila As Integer = 1

        ' fila only labels error messages, and with titles in the first row counting starts at 2.
        If m_importar.titulosPrimeraFila Then fila = 2

        ' The rate and the currency flag are read once, so every row is converted with the same
        ' values.
        Dim tasa_dolares As Decimal = Sesion.parametros.tasa_dolares
        Dim precios_en_dolares As Boolean = Sesion.parametros.precios_en_dolares

        For Each row As DataRow In m_importar.filas
            Try
                Dim producto As New Producto(Integer.MinValue)
                With m_importar
                    With producto
                        .crearReferenciaContacto = False
                        .categoria = nz_string(m_importar.valor(Columnas.categoria, row)).ToUpper.Trim
                        .codigo = nz_string(m_importar.valor(Columnas.codigo, row)).ToUpper.Trim
                        ' Replaces the codigo default with inc_correl of this row's code, so the
                        ' default seen by later rows comes from the previous row, not from
                        ' txtCodigo.
                        m_importar.setValorDefault(Columnas.codigo, inc_correl(.codigo))
                        .nombre = nz_string(m_importar.valor(Columnas.nombre, row)).Trim
                        .mensaje = nz_string(m_importar.valor(Columnas.mensaje, row))
                        .observaciones_cotizacion = nz_string(m_importar.valor(Columnas.observaciones, row))
                        ' The sheet price is read as dollars or local currency depending on the
                        ' flag, and it is rounded to two places with banker's rounding (2.345
                        ' gives 2.34, 2.355 gives 2.36). The other currency is then derived
                        ' through Moneda at the session rate.
                        If precios_en_dolares Then
                            .precio_dolares = Decimal.Round(nz_decimal(m_importar.valor(Columnas.precio, row)), 2, MidpointRounding.ToEven)
                            .precio = Moneda.deDolares(.precio_dolares, tasa_dolares, 2)
                        Else
                            .precio = Decimal.Round(nz_decimal(m_importar.valor(Columnas.precio, row)), 2, MidpointRounding.ToEven)
                            .precio_dolares = Moneda.aDolares(.precio, tasa_dolares, 2)
                        End If
                        ' Minimum and maximum are read even when the product carries no inventory.
                        .minimo = Decimal.Round(nz_decimal(m_importar.valor(Columnas.minimo, row)), 2, MidpointRounding.ToEven)
                        .maximo = Decimal.Round(nz_decimal(m_importar.valor(Columnas.maximo, row)), 2, MidpointRounding.ToEven)
                        ' The inventory and consignment check boxes apply to every row; without
                        ' inventory, cost and consignment are forced to 0 and False whatever the
                        ' sheet says.
                        .lleva_inventario = chkLlevaInventario.Checked
                        If .lleva_inventario Then
                            .costo_servicio = Decimal.Round(nz_decimal(m_importar.valor(Columnas.costo, row)), 2, MidpointRounding.ToEven)
                            .es_consignacion = chkConsignacion.Checked
                        Else
                            .costo_servicio = 0
                            .es_consignacion = False
                        End If
                        .es_compuesto = False
                        .desactivado = False
                    End With
                End With
                ' This ImportarXlsException is not caught in the loop, so an empty code or name
                ' stops the whole import and reaches btnImportar's handler. The row number is
                ' shown with group separators, for example 1234 as 1,234.
                If String.IsNullOrEmpty(producto.codigo) Then Throw New ImportarXlsException("Error en la fila " + fila.ToString("###,###,##0;-###,###,##0") + vbNewLine + "Falta el código.")
                If String.IsNullOrEmpty(producto.nombre) Then Throw New ImportarXlsException("Error en la fila " + fila.ToString("###,###,##0;-###,###,##0") + vbNewLine + "Falta el nombre.")
                lista.Add(producto)
                fila += 1
            Catch ex As InvalidCastException
                MessageBox.Show("Error en la fila: " + fila.ToString("###,###,##0;-###,###,##0") + vbNewLine + ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                fila += 1
            End Try
        Next
        Return lista
    End Function

    Private Sub btnArchivo_Click(sender As System.Object, e As System.EventArgs) Handles btnArchivo.Click
        Dim archivo As String = General.Controles.Dialogos.openxls("Seleccione el archivo para importar...")
        ' A read happens only when the dialog yields a non-empty path.
        If Not String.IsNullOrEmpty(archivo) Then
            txtArchivo.Text = archivo
            leerArchivo()
        End If
    End Sub


    Private Sub btnReleer_Click(sender As System.Object, e As System.EventArgs) Handles btnReleer.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            leerArchivo()
        End If
    End Sub

    ''' <summary>
    ''' Turns a column index back into a combo position: index -1 gives entry 0, and index 2 gives
    ''' entry 3.
    ''' </summary>
    Private Function getIndex(nombreColumna As String) As Integer
        Return m_importar.getColumna(nombreColumna).Index + 1
    End Function

    Private Sub btnRepetir_Click(sender As System.Object, e As System.EventArgs) Handles btnRepetir.Click
        If IsNothing(m_importar) Then Return
        ' Needs a file already read, because the saved mapping is applied to m_importar's columns.
        ' A Nothing mapeoColumnas after loading means nothing was saved.
        m_importar.cargarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.Productos))
        If IsNothing(m_importar.mapeoColumnas) Then
            MessageBox.Show("No hay nada guardado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        With m_importar
            ' Only the column combos and the text and number defaults are restored; cbbCategoria
            ' and the check boxes keep their current state.
            cbbOpcionCategoria.SelectedIndex = getIndex(Columnas.categoria)
            cbbOpcionCodigo.SelectedIndex = getIndex(Columnas.codigo)
            txtCodigo.Text = nz_string(.getColumna(Columnas.codigo).ValorDefault)

            cbbOpcionNombre.SelectedIndex = getIndex(Columnas.nombre)
            txtNombre.Text = nz_string(.getColumna(Columnas.nombre).ValorDefault)
            cbbOpcionPrecio.SelectedIndex = getIndex(Columnas.precio)
            txtPrecio.numero = nz_decimal(.getColumna(Columnas.precio).ValorDefault)

            cbbOpcionMinimo.SelectedIndex = getIndex(Columnas.minimo)
            txtMinimo.numero = nz_decimal(.getColumna(Columnas.minimo).ValorDefault)
            cbbOpcionMaximo.SelectedIndex = getIndex(Columnas.maximo)
            txtMaximo.numero = nz_decimal(.getColumna(Columnas.maximo).ValorDefault)

            cbbOpcionCosto.SelectedIndex = getIndex(Columnas.costo)
            txtCosto.numero = nz_decimal(.getColumna(Columnas.costo).ValorDefault)

            cbbOpcionObservaciones.SelectedIndex = getIndex(Columnas.observaciones)
            txtObservaciones.Text = nz_string(.getColumna(Columnas.observaciones).ValorDefault)

            cbbOpcionMensaje.SelectedIndex = getIndex(Columnas.mensaje)
            txtMensaje.Text = nz_string(.getColumna(Columnas.mensaje).ValorDefault)

        End With
    End Sub

    ''' <summary>
    ''' Toggling the title row changes which row holds the column names and where the data starts,
    ''' so the file is read again.
    ''' </summary>
    Private Sub chkTitulos_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTitulos.CheckedChanged
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            leerArchivo()
        End If
    End Sub

    ''' <summary>
    ''' Indexes and defaults must be written before validar, and the mapping is saved before any row
    ''' is converted. A missing code or name found later therefore still leaves that mapping saved.
    ''' Products are built before categories, and only ImportarXlsException is caught here.
    ''' </summary>
    Private Sub btnImportar_Click(sender As System.Object, e As System.EventArgs) Handles btnImportar.Click
        If Not String.IsNullOrEmpty(txtArchivo.Text) Then
            Try
                With m_importar
                    .getColumna(Columnas.categoria).Index = cbbOpcionCategoria.SelectedIndex - 1
                    .getColumna(Columnas.codigo).Index = cbbOpcionCodigo.SelectedIndex - 1
                    .getColumna(Columnas.nombre).Index = cbbOpcionNombre.SelectedIndex - 1
                    .getColumna(Columnas.precio).Index = cbbOpcionPrecio.SelectedIndex - 1
                    .getColumna(Columnas.minimo).Index = cbbOpcionMinimo.SelectedIndex - 1
                    .getColumna(Columnas.maximo).Index = cbbOpcionMaximo.SelectedIndex - 1
                    .getColumna(Columnas.mensaje).Index = cbbOpcionMensaje.SelectedIndex - 1
                    .getColumna(Columnas.observaciones).Index = cbbOpcionObservaciones.SelectedIndex - 1
                    .getColumna(Columnas.costo).Index = cbbOpcionCosto.SelectedIndex - 1

                    .setValorDefault(Columnas.categoria, CStr(cbbCategoria.SelectedValue))
                    .setValorDefault(Columnas.codigo, txtCodigo.Text.ToUpper.Trim)
                    ' The name default is upper-cased, while names read from rows are only
                    ' trimmed.
                    .setValorDefault(Columnas.nombre, txtNombre.Text.ToUpper.Trim)
                    .setValorDefault(Columnas.precio, txtPrecio.numero)
                    .setValorDefault(Columnas.minimo, txtMinimo.numero)
                    .setValorDefault(Columnas.maximo, txtMaximo.numero)
                    .setValorDefault(Columnas.mensaje, txtMensaje.Text)
                    .setValorDefault(Columnas.observaciones, txtObservaciones.Text)
                    .setValorDefault(Columnas.costo, txtCosto.numero)
                    .validar()
                    .guardarMapeo(Sesion.ultimaImportacionExcel(Sesion.ImportarExcelTipo.Productos))
                    .importar(crearProductos(), crearCategorias(), False)
                    MessageBox.Show("Importado con éxito", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    RaiseEvent Actualizado()
                End With
            Catch ex As ImportarXlsException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Cost, consignment, minimum and maximum can be entered only with inventory; crearProductos
    ''' ignores cost and consignment without it.
    ''' </summary>
    Private Sub chkLlevaInventario_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkLlevaInventario.CheckedChanged
        cbbOpcionCosto.Enabled = chkLlevaInventario.Checked
        txtCosto.Enabled = chkLlevaInventario.Checked
        chkConsignacion.Enabled = chkLlevaInventario.Checked
        txtMinimo.Enabled = chkLlevaInventario.Checked
        txtMaximo.Enabled = chkLlevaInventario.Checked
    End Sub
End Class
End Namespace
