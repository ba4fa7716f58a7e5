' Shows a searchable product grid that is used either as a catalog browser or as a picker that
' raises `seleccionado` with the chosen product id. The constructor reads session parameters and
' permissions, builds the grid columns, loads one product list chosen by the search mode,
' consignment flags and supplier, then fills the filter combos. Typing or changing a combo
' rebuilds a `RowFilter` on the loaded `DataView` in `filtrar`, so filtering never queries the
' database again. Changing the selected row queries the database for that product's message,
' quotation notes and sales, and loads its image from the configured folder.
Imports System.Collections.Specialized
Imports Npgsql
Imports DORSANIA.Dal
Namespace Gui
Public Class BusquedaProductos
    ''' <summary>
    ''' Stays False until the constructor finishes, so `filtrar` ignores the combo change events
    ''' fired while the data sources are being bound.
    ''' </summary>
    Private inicializado As Boolean
    ''' <summary>
    ''' Tracks history windows by product id so that a second request for the same product reuses
    ''' its open window.
    ''' </summary>
    Private WithEvents hijos_historial As Hijos
    ''' <summary>
    ''' True puts the form in picker mode: a row choice raises `seleccionado` instead of opening an
    ''' editor, the cost column is hidden and the warehouse combo is not loaded.
    ''' </summary>
    Public buscar As Boolean
    ''' <summary>
    ''' Raised in picker mode with the value from the hidden id column of the selected row.
    ''' </summary>
    Event seleccionado(id As Object)
    Private incluirLibros As Boolean
    Private permisos As Permiso
    ''' <summary>
    ''' Set when the loaded list has more than `MAX_ROWS` rows. Filtering then waits for Enter
    ''' instead of running on each keystroke.
    ''' </summary>
    Private requerirEnter As Boolean
    Private ocultarImagenes As Boolean
    Private ocultarCamposAdicionales As Boolean
    ''' <summary>
    ''' A value above zero makes picker mode load the purchase list for this supplier instead of the
    ''' sales list.
    ''' </summary>
    Dim proveedor As Integer
    Public preciosEnDolares As Boolean
    ''' <summary>
    ''' Above this row count, live filtering is switched off. For example, 501 rows means the user
    ''' must press Enter to search, while 500 rows still filter as the user types.
    ''' </summary>
    Const MAX_ROWS As Integer = 500
    ''' <summary>
    ''' Order matters here. `preciosEnDolares` and `incluirLibros` must be read before
    ''' `crearColumnas`, which uses them to choose the price field and the book columns. The columns
    ''' must exist before `cargarProductos` binds data, and `inicializado` is set last.
    ''' </summary>
    Public Sub New(Optional busqueda As Boolean = False, Optional incluirConsignacion As Boolean = True, Optional soloConsignacion As Boolean = False, Optional idProveedor As Integer = 0)
        InitializeComponent()
        proveedor = idProveedor
        permisos = Sesion.permitidos
        hijos_historial = New Hijos(Me)
        Dim pg As ParametroGeneral = Sesion.parametros
        incluirLibros = pg.activar_libros
        preciosEnDolares = pg.precios_en_dolares
        buscar = busqueda
        dgvProductos.AutoGenerateColumns = False

        ' With no image folder configured, the image pane is collapsed and
        ' `dgvProductos_SelectionChanged` skips image loading.
        ocultarImagenes = String.IsNullOrEmpty(pg.carpeta_imagenes_documentos)
        If ocultarImagenes Then
            SplitContainer2.Panel1Collapsed = True
        End If

        ' The fields tab is removed only when no category has extra fields, no product uses a
        ' message, and the user cannot see F3 sales. If images are also hidden, the whole right
        ' pane of `SplitContainer1` collapses; otherwise only the lower pane of `SplitContainer2`
        ' collapses.
        If Not Categoria.existenCamposAdicionales And
           Not Producto.usanMensaje() And
           Not permisos.tareaPermitida(Tarea.Tareas.VentasEnF3) Then
            tabCampos.Parent = Nothing
            ocultarCamposAdicionales = True
            If ocultarImagenes Then
                SplitContainer1.Panel2Collapsed = True
            Else
                SplitContainer2.Panel2Collapsed = True
            End If
        End If

        If Not permisos.tareaPermitida(Tarea.Tareas.VentasEnF3) Then
            tabVentas.Parent = Nothing
        End If


        crearColumnas()
        crearColumnasCampos()

        cbbBodega.Visible = True
        labelBodega.Visible = True
        dgvProductos.Columns.Item("nombre_bodega").Visible = True

        ' Cost is shown only when browsing, never in picker mode, and only to users allowed to
        ' manage the product catalog.
        dgvProductos.Columns.Item("costo").Visible = ((Not buscar) And permisos.tareaPermitida(Tarea.Tareas.CatalogoProductos))

        cargarProductos(incluirLibros, incluirConsignacion, soloConsignacion)
        cargarCbbs()

        ' Multi-select is allowed only when browsing. Picker mode keeps single selection, so
        ' `SelectedRows(0)` is the one chosen product.
        If Not buscar Then
            dgvProductos.MultiSelect = True
        End If
        Me.Icon = My.Resources.busqueda

        inicializado = True
    End Sub
    ''' <summary>
    ''' Builds the two-column name/value grid that `cargarCamposAdicionales` fills. The fill weights
    ''' 50:90 give the value column almost twice the width.
    ''' </summary>
    Private Sub crearColumnasCampos()
        With dgvCamposAdicionales
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn())

            .Columns(0).DataPropertyName = "nombre"
            .Columns(0).HeaderText = "Nombre"
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(0).FillWeight = 50.0F

            .Columns(1).DataPropertyName = "valor"
            .Columns(1).HeaderText = "Valor"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(1).FillWeight = 90.0F
        End With
    End Sub
    ''' <summary>
    ''' The binding is cleared before it is reassigned so the grid rebinds even when the new list is
    ''' an equivalent object.
    ''' </summary>
    Private Sub cargarCamposAdicionales(m As Producto)
        dgvCamposAdicionales.DataSource = Nothing
        dgvCamposAdicionales.DataSource = m.listaCamposAdicionales
        dgvCamposAdicionales.ClearSelection()
    End Sub
    ''' <summary>
    ''' Columns are addressed by position, so the order of `AddRange` calls fixes the indexes used
    ''' below. Columns 8 to 10 are hidden carriers of the flags and warehouse id that the event
    ''' handlers and `filtrar` read by name.
    ''' </summary>
    Private Sub crearColumnas()
        With dgvProductos
            .Columns.AddRange(
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn()
            )


            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            .Columns(1).HeaderText = "Categoría"
            .Columns(1).DataPropertyName = "categoria"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(1).FillWeight = 50.0F

            .Columns(2).HeaderText = "Código"
            .Columns(2).DataPropertyName = "codigo"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 50.0F

            .Columns(3).HeaderText = "Nombre"
            .Columns(3).DataPropertyName = "nombre"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).FillWeight = 120.0F

            .Columns(4).HeaderText = "Precio"
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            If preciosEnDolares Then
                .Columns(4).DataPropertyName = "precio_dolares"
                ' Positive values show as `$1,234.50`, and the second section shows negatives in
                ' parentheses, such as `($1,234.50)`.
                .Columns(4).DefaultCellStyle.Format = "$#,##0.00;($#,##0.00)"
            Else
                .Columns(4).DataPropertyName = "precio"
                .Columns(4).DefaultCellStyle.Format = Constantes.FMoneda
            End If
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).Width = 80

            .Columns(5).HeaderText = "Existencia"
            .Columns(5).DataPropertyName = "existencia"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' The third format section applies to zero, so an existence of 0 shows as "-", 2.5
            ' shows as "2.5", and -3 shows as "-3".
            .Columns(5).DefaultCellStyle.Format = "0.##;-0.##;-"
            .Columns(5).Width = 80

            .Columns(6).HeaderText = "Costo"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DataPropertyName = "costo"
            .Columns(6).Name = "costo"
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(6).Width = 80

            .Columns(7).HeaderText = "Bodega"
            .Columns(7).Name = "nombre_bodega"
            .Columns(7).DataPropertyName = "nombre_bodega"
            .Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(7).FillWeight = 80.0F

            '------------------------------------------
            .Columns(8).DataPropertyName = "es_libro"
            .Columns(8).Name = "es_libro"
            .Columns(8).Visible = False

            .Columns(9).DataPropertyName = "es_consignacion"
            .Columns(9).Name = "es_consignacion"
            .Columns(9).Visible = False

            .Columns(10).DataPropertyName = "id_bodega"
            .Columns(10).Name = "id_bodega"
            .Columns(10).Visible = False


            ' Book catalogs get five extra columns at indexes 11 to 15. The category column is
            ' then pinned to 100 pixels so the added fill columns have room.
            If incluirLibros Then
                .Columns.AddRange(
                    New DataGridViewTextBoxColumn(),
                    New DataGridViewTextBoxColumn(),
                    New DataGridViewTextBoxColumn(),
                    New DataGridViewTextBoxColumn(),
                    New DataGridViewTextBoxColumn()
                )

                .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns(1).Width = 100

                .Columns(11).HeaderText = "Autor"
                .Columns(11).DataPropertyName = "autor"
                .Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Columns(11).FillWeight = 80.0F


                .Columns(12).HeaderText = "Área Temática"
                .Columns(12).DataPropertyName = "area_tematica"
                .Columns(12).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Columns(12).FillWeight = 50.0F

                .Columns(13).HeaderText = "Colección"
                .Columns(13).DataPropertyName = "coleccion"
                .Columns(13).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Columns(13).FillWeight = 50.0F

                .Columns(14).HeaderText = "Presentación"
                .Columns(14).DataPropertyName = "presentacion"
                .Columns(14).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Columns(14).FillWeight = 50.0F

                .Columns(15).HeaderText = "Reseña"
                .Columns(15).DataPropertyName = "resena"
                .Columns(15).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Columns(15).FillWeight = 80.0F
            End If
        End With

        ' Sales grid for the selected product, filled by `dgvProductos_SelectionChanged` from a
        ' query whose columns must be named `descripcion`, `cantidad`, `monto` and `neto`.
        With dgvVentas
            .AutoGenerateColumns = False
            .Columns.AddRange(
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn()
            )

            .Columns(0).HeaderText = "Descripción"
            .Columns(0).DataPropertyName = "descripcion"
            .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(1).HeaderText = "Cantidad"
            .Columns(1).DataPropertyName = "cantidad"
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).Width = 60

            .Columns(2).HeaderText = "Total"
            .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(2).DataPropertyName = "monto"
            .Columns(2).Name = "monto"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(2).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(2).Width = 60

            .Columns(3).HeaderText = "Sin IVA"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DataPropertyName = "neto"
            .Columns(3).Name = "neto"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(3).Width = 60

        End With
    End Sub
    ''' <summary>
    ''' Browsing always uses the general list. In picker mode, `soloConsignacion` takes precedence
    ''' over the supplier, and a supplier id above zero takes precedence over the sales list. The
    ''' book and non-book branches differ only in which consignment list they load.
    ''' </summary>
    Private Sub cargarProductos(incluirLibros As Boolean, incluirConsignacion As Boolean, soloConsignacion As Boolean)
        Dim lista As DataView

        If Not buscar Then
            lista = New DataView(Producto.listaBusqueda)
        Else
            If incluirLibros Then
                If soloConsignacion Then
                    lista = New DataView(Producto.listaLibrosConsignacion(False))
                Else
                    If proveedor > 0 Then
                        lista = New DataView(Producto.listaCompras(proveedor))
                    Else
                        lista = New DataView(Producto.listaBusquedaVentas(incluirConsignacion))
                    End If
                End If
            Else
                If soloConsignacion Then
                    lista = New DataView(Producto.listaConsignacion(False))
                Else
                    If proveedor > 0 Then
                        lista = New DataView(Producto.listaCompras(proveedor))
                    Else
                        lista = New DataView(Producto.listaBusquedaVentas(incluirConsignacion))
                    End If
                End If
            End If
        End If


        With dgvProductos
            .DataSource = lista
            ' The count shown here is the unfiltered total; `filtrar` later replaces it with the
            ' filtered count.
            ToolStripCuenta.Text = lista.Count.ToString
            .ClearSelection()
        End With

        requerirEnter = (lista.Count > MAX_ROWS)
        labelEnter.Visible = requerirEnter
    End Sub
    Private Sub cargarCbbs()
        ' Categories are sorted by id and the id is also the displayed text. `SelectedIndex = -1`
        ' starts with no category, which `filtrar` treats as no category condition.
        Dim lista = New DataView(Categoria.listaTodas)
        lista.Sort = "id"

        With cbbCategoria
            .DataSource = lista
            .ValueMember = "id"
            .DisplayMember = "id"
            .SelectedIndex = -1
        End With

        ' The warehouse combo is bound only when browsing. In picker mode its `SelectedValue`
        ' stays Nothing, so `filtrar` adds no warehouse condition.
        If Not buscar Then
            Dim bodegas = New DataView(Bodega.listaBusqueda("< todas >"))
            bodegas.ApplyDefaultSort = False

            With cbbBodega
                .DataSource = bodegas
                .ValueMember = "id"
                .DisplayMember = "nombre"
                .SelectedValue = -1
            End With
        End If
    End Sub
    ''' <summary>
    ''' Builds a `DataView` expression from up to three parts, each ending in " AND ". The last "
    ''' AND " (5 characters) is cut off unless a category condition follows it. For example, with
    ''' text "ab", no warehouse and no category, the result is "(codigo like '*ab*' OR ... OR buscar
    ''' like '*ab*')". With only warehouse 3 selected, " id_bodega = 3 AND " becomes " id_bodega =
    ''' 3".
    ''' </summary>
    Private Sub filtrar()
        If inicializado Then
            Dim lista As DataView = dgvProductos.DataSource
            Dim f As String = ""
            ' Quotes are doubled for the string literal, and `[`, `*` and `%` are wrapped in
            ' brackets so `LIKE` matches them literally. `[` is escaped first so the brackets
            ' added for `*` and `%` are not escaped again.
            Dim valor As String = txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
            If Not String.IsNullOrEmpty(txtBuscar.Text) Then
                ' Surrounding the text with `*` wildcards makes every field a contains match.
                Dim v As String = "'*" & valor & "*'"
                f = "(codigo like " & v &
                    " OR " &
                    " nombre Like " & v &
                    " OR " &
                    " codigos_proveedores Like " & v &
                    " OR " &
                    " buscar like " & v
                ' When book columns are loaded, the same pattern is also tried on the author,
                ' subject, collection, presentation and review fields before the group is closed.
                If Not incluirLibros Then
                    f &= ") AND "
                Else
                    f &= " OR " &
                        "autor like " & v &
                        " OR " &
                        "area_tematica like " & v &
                        " OR " &
                        "coleccion like " & v &
                        " OR " &
                        "presentacion like " & v &
                        " OR " &
                        "resena like " & v &
                        ") AND "
                End If
            End If

            ' A selected value of -1 or less means no warehouse condition.
            If Not IsNothing(cbbBodega.SelectedValue) And CInt(cbbBodega.SelectedValue) > -1 Then
                f &= " id_bodega = " & cbbBodega.SelectedValue.ToString & " AND "
            End If


            If cbbCategoria.SelectedIndex = -1 Then
                If Not String.IsNullOrEmpty(f) Then
                    f = f.Remove(f.Length - 5, 5)
                End If
            Else
                f &= " categoria = '" & cbbCategoria.SelectedValue.ToString & "'"
            End If


            ' An empty string clears the filter and shows all loaded rows.
            lista.RowFilter = f
            ToolStripCuenta.Text = lista.Count.ToString
        End If
    End Sub

    ''' <summary>
    ''' Does nothing without a selected row or catalog permission. An open history window for the id
    ''' is reused; otherwise a new one is created and registered.
    ''' </summary>
    Private Sub verHistorial(id As Integer)
        If dgvProductos.SelectedRows.Count = 0 Then Exit Sub
        If Not permisos.tareaPermitida(Tarea.Tareas.CatalogoProductos) Then Exit Sub
        Dim f As HistorialProducto = hijos_historial.referencia(id)
        If Not Utilidades.se_puede_abrir(f) Then
            f = New HistorialProducto(id)
            hijos_historial.registrar(f)
        End If
        Cursor.Current = Cursors.Default
        f.Show()
        f.Focus()

    End Sub
    ''' <summary>
    ''' The consignment and book flags choose one of four editor forms. Each kind is looked up by id
    ''' in `hijos` and reused if it can still be opened; otherwise a new one is created and
    ''' registered.
    ''' </summary>
    Private Sub verProducto(id As Integer, esLibro As Boolean, esConsignacion As Boolean)
        If dgvProductos.SelectedRows.Count = 0 Then Exit Sub
        If Not permisos.tareaPermitida(Tarea.Tareas.CatalogoProductos) Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        If esConsignacion Then
            If esLibro Then
                Dim f As EditarProductoLibroConsignacion = hijos.referencia(id)
                If Not Utilidades.se_puede_abrir(f) Then
                    f = New EditarProductoLibroConsignacion(id)
                    hijos.registrar(f)
                End If
                f.Show()
                f.Focus()
            Else
                Dim f As EditarProductoConsignacion = hijos.referencia(id)
                If Not Utilidades.se_puede_abrir(f) Then
                    f = New EditarProductoConsignacion(id)
                    hijos.registrar(f)
                End If
                f.Show()
                f.Focus()
            End If
        Else
            If esLibro Then
                Dim f As EditarProductoLibro = hijos.referencia(id)
                If Not Utilidades.se_puede_abrir(f) Then
                    f = New EditarProductoLibro(id)
                    hijos.registrar(f)
                End If
                f.Show()
                f.Focus()
            Else
                Dim f As EditarProducto = hijos.referencia(id)
                If Not Utilidades.se_puede_abrir(f) Then
                    f = New EditarProducto(id)
                    hijos.registrar(f)
                End If
                f.Show()
                f.Focus()
            End If

        End If
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Puts the image file path on the clipboard as a file-drop list, so pasting into a file
    ''' manager copies the file itself rather than the bitmap.
    ''' </summary>
    Private Sub copiarImagen()
        Dim lista As New StringCollection
        lista.Add(imagenProducto.ImageLocation)
        My.Computer.Clipboard.SetFileDropList(lista)
    End Sub

    Private Sub guardarImagen()
        ' The product is loaded only to use its code as the suggested file name. For example, code
        ' "A10" suggests "A10.jpg".
        Dim p As New Producto(CInt(dgvProductos.SelectedRows(0).Cells("id").Value))
        Dim ventana As New SaveFileDialog
        With ventana
            .Title = My.Application.Info.Title
            .FileName = String.Format("{0}.jpg", p.codigo)
            .AddExtension = True
            .DefaultExt = "jpg"
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Try
                    My.Computer.FileSystem.CopyFile(imagenProducto.ImageLocation, .FileName)
                    MessageBox.Show("Imagen guardada.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End With


    End Sub
    ''' <summary>
    ''' In large-list mode, only Enter runs the filter, because `txtBuscar_TextChanged` skips
    ''' filtering then.
    ''' </summary>
    Private Sub txtBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscar.KeyDown
        If requerirEnter Then
            If e.KeyCode = Keys.Enter Then
                filtrar()
            End If
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        If Not requerirEnter Then filtrar()
    End Sub

    Private Sub cbbCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCategoria.SelectedIndexChanged
        filtrar()
    End Sub

    Private Sub cbbBodega_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbBodega.SelectedIndexChanged
        filtrar()
    End Sub

    ''' <summary>
    ''' Clearing the combo text by typing does not reset the selection by itself, so the index is
    ''' set to -1 here and the category condition is dropped.
    ''' </summary>
    Private Sub cbbCategoria_TextUpdate(sender As Object, e As EventArgs) Handles cbbCategoria.TextUpdate
        If inicializado Then
            If String.IsNullOrEmpty(cbbCategoria.Text) Then
                cbbCategoria.SelectedIndex = -1
                filtrar()
            End If
        End If
    End Sub

    Private Sub dgvProductos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProductos.CellDoubleClick
        ' A double-click on the header row (index -1) is ignored.
        If e.RowIndex = -1 Then Exit Sub
        Dim id As Integer = dgvProductos.SelectedRows(0).Cells(0).Value
        Dim esConsignacion As Boolean = dgvProductos.SelectedRows(0).Cells("es_consignacion").Value
        Dim es_libro As Boolean = dgvProductos.SelectedRows(0).Cells("es_libro").Value
        If buscar Then
            RaiseEvent seleccionado(id)
        Else
            verProducto(id, es_libro, esConsignacion)
        End If
    End Sub

    ''' <summary>
    ''' Enter is suppressed so the grid does not move to the next row before the product is used.
    ''' When browsing, Shift+Enter opens the history and plain Enter opens the editor; in picker
    ''' mode both raise `seleccionado`.
    ''' </summary>
    Private Sub dgvProductos_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvProductos.KeyDown
        If dgvProductos.SelectedRows.Count = 0 Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                Dim id As Integer = dgvProductos.SelectedRows(0).Cells(0).Value
                Dim esConsignacion As Boolean = dgvProductos.SelectedRows(0).Cells("es_consignacion").Value
                Dim es_libro As Boolean = dgvProductos.SelectedRows(0).Cells("es_libro").Value
                e.SuppressKeyPress = True
                If buscar Then
                    RaiseEvent seleccionado(id)
                Else
                    If (e.Shift()) Then
                        Me.verHistorial(id)
                    Else
                        Me.verProducto(id, es_libro, esConsignacion)
                    End If

                End If
        End Select
    End Sub

    Private Sub dgvProductos_SelectionChanged(sender As Object, e As EventArgs) Handles dgvProductos.SelectionChanged
        If dgvProductos.SelectedRows.Count = 0 Then Exit Sub
        ' Exits early when the fields tab, the images and the sales tab are all hidden, because
        ' there is nothing to refresh.
        Dim ambosOcultos = ocultarCamposAdicionales And ocultarImagenes And Not permisos.tareaPermitida(Tarea.Tareas.VentasEnF3)
        If ambosOcultos Then Exit Sub

        ' Only the id is set on this product object; the query below fills `mensaje` and the
        ' notes, and `cargarCamposAdicionales` is then given this same object.
        Dim p As New Producto()
        p.id = dgvProductos.SelectedRows(0).Cells("id").Value

        Using cn = New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            cn.Open()
            Using cmd = New NpgsqlCommand("SELECT mensaje, observaciones_cotizacion from productos where id=" & p.id.ToString, cn)
                Using dr = cmd.ExecuteReader
                    While dr.Read
                        p.mensaje = dr(0).ToString
                        ' Stored line feeds are turned into CR LF so the multiline text box shows
                        ' the line breaks. If no row matches, both boxes are set from unassigned
                        ' fields.
                        p.observaciones_cotizacion = dr(1).ToString.Replace(vbLf, vbCrLf)
                    End While
                End Using
            End Using
            txtMensaje.Text = p.mensaje
            txtObservaciones.Text = p.observaciones_cotizacion
            ' The id is substituted into the resource query template. The result is loaded into a
            ' fresh `DataTable` on the same open connection.
            Using cmd = New NpgsqlCommand(String.Format(My.Resources.qry_ventas_producto_f3, p.id.ToString), cn)
                Using dr = cmd.ExecuteReader
                    Dim dt As New DataTable
                    dt.Load(dr)
                    dgvVentas.DataSource = Nothing
                    dgvVentas.DataSource = dt

                End Using

            End Using
            cn.Close()
        End Using

        If Not ocultarCamposAdicionales Then Me.cargarCamposAdicionales(p)

        If Not ocultarImagenes Then
            Dim carpeta As String = Sesion.parametros.carpeta_imagenes_documentos
            If String.IsNullOrEmpty(carpeta) Then
                Throw New Exception("Debe configurar una carpeta de imágenes en parámetros generales.")
            End If
            ' Images are expected as `<tabla>-<id>-1.jpg` in the configured folder. For id 42 the
            ' name is `<tabla>-42-1.jpg`, and doubled backslashes from the combined path are
            ' collapsed.
            Dim nombreImagen As String = String.Format("{0}-{1}-1.jpg", p.tabla, p.id)
            nombreImagen = IO.Path.Combine(carpeta, nombreImagen).Replace("\\", "\")
            ' A missing file disables the copy and save actions. The location is still assigned,
            ' so `copiarImagen` and `guardarImagen` are reached only when the file exists.
            If Not IO.File.Exists(nombreImagen) Then
                imagenProducto.Image = Nothing
                btnCopiar.Enabled = False
                btnGuardarImg.Enabled = False
                CopiarToolStripMenuItem.Enabled = False
                GuardarToolStripMenuItem.Enabled = False
            Else
                btnCopiar.Enabled = True
                btnGuardarImg.Enabled = True
                CopiarToolStripMenuItem.Enabled = True
                GuardarToolStripMenuItem.Enabled = True
            End If
            ' `InvalidOperationException` from assigning the location is swallowed so a bad image
            ' does not interrupt row navigation.
            Try
                imagenProducto.ImageLocation = nombreImagen
            Catch ex As InvalidOperationException

            End Try
        End If
    End Sub
    Private Sub btnGuardarImg_Click(sender As Object, e As EventArgs) Handles btnGuardarImg.Click
        Me.guardarImagen()
    End Sub

    Private Sub GuardarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GuardarToolStripMenuItem.Click
        Me.guardarImagen()
    End Sub

    Private Sub btnCopiar_Click(sender As Object, e As EventArgs) Handles btnCopiar.Click
        Me.copiarImagen()
    End Sub

    Private Sub CopiarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopiarToolStripMenuItem.Click
        Me.copiarImagen()
    End Sub
End Class
End Namespace
