' Lists the product catalog in a grid bound to a DataView and serves as the hub for every product
' task: opening editors and history windows, bulk delete, categorizing, price changes, image
' files, label printing and SQLite sync. After any reload the same three steps run in order:
' cargarProductos binds a new DataView, filtrar sets its RowFilter from the search box and combos,
' and mostrarColumnasFiltro adjusts columns and, for the image states, hides rows one by one.
' Child windows are kept in Hijos registries keyed by product id, so a second request for the same
' product reuses the open window. Modal dialogs report their choices through WithEvents handlers
' that store values in fields, which the caller then reads once ShowDialog returns. The
' inicializado flag keeps handlers from filtering while the constructor is still filling the grid
' and combos.
Imports Npgsql
Imports PerpetuumSoft.Reporting.DOM
Imports DORSANIA.Dal.Pg
Imports DORSANIA.General
Imports DORSANIA.General.Clases.Exportar

Namespace Gui
Public Class Catalogo

    ''' <summary>
    ''' Windows opened from the menus are held in fields so a second click reuses the open window
    ''' when Utilidades.se_puede_abrir accepts it, and so the close handler can shut them; the
    ''' WithEvents ones report results back to handlers in this class.
    ''' </summary>
    Private WithEvents f_cat As Categorias
    ''' <summary>
    ''' Separate registries by product id for stock history, price history, stock summary and cost
    ''' integration, so each kind of window for the same product can be open once and side by side
    ''' with the others.
    ''' </summary>
    Private WithEvents hijos_historial As Hijos
    Private WithEvents hijos_historial_precios As Hijos
    Private WithEvents hijos_resumen As Hijos
    Private WithEvents hijos_integracion As Hijos
    Private WithEvents f_categorizar As SeleccionarCategorias
    Private WithEvents f_importar As ImportarExcelProductos
    Private WithEvents f_cambiar_precio As SeleccionarPrecioPos
    Private f_limites As LimitesDescuentosProductos
    Private f_precios As ListasPreciosAdmin
    Private f_descuentos As DescuentosAdmin
    ''' <summary>
    ''' Set as the last step of the constructor; filtrar, mostrarColumnasFiltro and the category and
    ''' inactive handlers do nothing while it is False, so change events raised while the combos and
    ''' grid are being filled do not filter half-built data.
    ''' </summary>
    Private inicializado As Boolean
    Private WithEvents bodegas As SeleccionarIds
    ''' <summary>
    ''' Filled by seleccion_bodegas when the warehouse dialog raises Seleccion, and read by the
    ''' stock export right after that dialog closes; if no selection event fires, it keeps whatever
    ''' an earlier export left.
    ''' </summary>
    Private bodegasSeleccionadas As List(Of Integer)
    Private WithEvents listasPrecios As SeleccionarListaPrecios
    ''' <summary>
    ''' Price list for the sync export: reset to 0 before the dialog, overwritten by
    ''' seleccionListaPrecios, and read on the worker thread by exportarParaSincronizar; a value of
    ''' -1 stops the export before any file is asked for.
    ''' </summary>
    Private listaPreciosSeleccionada As Integer
    Private WithEvents f_codigos_proveedores As CodigosProveedores

    ''' <summary>
    ''' Para asignar texto a las imágenes de la selección
    ''' </summary>
    ''' <remarks></remarks>
    Private f_agregar_texto As List(Of AgregarTextoImagen)
    ''' <summary>
    ''' Registry of image editor windows by product id; the add, remove and text actions on images
    ''' refresh any of these still open so they show the files just changed on disk.
    ''' </summary>
    Private WithEvents hijos_imagenes As Hijos
    Private WithEvents f_etiquetas As General.Controles.ImprimirEtiquetas
    Private WithEvents f_input As General.Controles.InputBoxNumero
    Private WithEvents EtiquetasCatalogo As PerpetuumSoft.Reporting.Components.FileReportSlot
    ''' <summary>
    ''' First label position on the sheet and number of labels, both starting at 1; the label
    ''' dialogs' events overwrite them, and the report receives them as its inicial and total
    ''' parameters.
    ''' </summary>
    Private etiqueta_inicial As Integer = 1
    Private cantidad_etiquetas As Integer = 1
    ''' <summary>
    ''' Read once in the constructor from the EditarFichaProducto permission; it enables the add
    ''' items, categorizing and sync import, and both delete paths check it when a delete is
    ''' attempted.
    ''' </summary>
    Private permitidoEditar As Boolean
    ''' <summary>
    ''' Read before the grid columns are built, because the Precio column's format string depends on
    ''' it.
    ''' </summary>
    Private preciosEnDolares As Boolean
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        hijos_historial = New Hijos(Me)
        hijos_historial_precios = New Hijos(Me)
        hijos_integracion = New Hijos(Me)
        hijos_resumen = New Hijos(Me)
        hijos_imagenes = New Hijos(Me)
        f_agregar_texto = New List(Of AgregarTextoImagen)

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        dgvLista.AutoGenerateColumns = False
        Dim parametros As ParametroGeneral = Sesion.parametros
        preciosEnDolares = parametros.precios_en_dolares
        ' Columns are created before cargarProductos binds the DataView so the rows fill these
        ' named columns; the Precio column's format already needs preciosEnDolares from the line
        ' above.
        crear_columnas_productos()
        cargarProductos()
        ListasDePreciosToolStripMenuItem.Enabled = Sesion.permitidos().tareaPermitida(Tarea.Tareas.ListasDePrecios)
        CódigosDeProveedoresToolStripMenuItem.Enabled = Sesion.permitidos().tareaPermitida(Tarea.Tareas.CodigosProveedores)
        DescuentosPorCantidadToolStripMenuItem.Enabled = Sesion.permitidos().tareaPermitida(Tarea.Tareas.DescuentosCantidad)
        ' Setting SelectedIndex and SelectedValue on the combos raises their change events; those
        ' handlers reach filtrar, which returns at once because inicializado is still False.
        cargarCbbs()
        Icon = My.Resources.catalogo
        AgregarLibroToolStripMenuItem.Visible = parametros.activar_libros
        AgregarNuevoLibroConsignaciónToolStripMenuItem.Visible = parametros.activar_libros
        ToolStripSeparatorLibros.Visible = parametros.activar_libros
        ' Branch installations lose the add and categorize items; the assignments below recompute
        ' both as permitidoEditar AndAlso Not es_sucursal, so either condition alone disables
        ' them.
        If parametros.es_sucursal Then
            AgregarNuevoToolStripMenuItem.Enabled = False
            CategorizarToolStripMenuItem.Enabled = False
        End If
        ' The add, book, consignment, categorize and sync import items depend on this permission;
        ' the delete paths check the same field when a deletion is attempted.
        permitidoEditar = Sesion.permitidos().tareaPermitida(Tarea.Tareas.EditarFichaProducto)
        AgregarNuevoToolStripMenuItem.Enabled = permitidoEditar AndAlso Not parametros.es_sucursal
        AgregarLibroToolStripMenuItem.Enabled = permitidoEditar
        AgregarNuevoProductoConsignaciónToolStripMenuItem.Enabled = permitidoEditar
        AgregarNuevoLibroConsignaciónToolStripMenuItem.Enabled = permitidoEditar
        CategorizarToolStripMenuItem.Enabled = permitidoEditar AndAlso Not parametros.es_sucursal
        SincronizarToolStripMenuItem.Enabled = permitidoEditar
        LímitesDeDescuentosToolStripMenuItem.Enabled = Sesion.permitidos().tareaPermitida(Tarea.Tareas.LimitesDescuentoProductos)
        inicializado = True
    End Sub
    ''' <summary>
    ''' Creates seventeen columns, fifteen text and two check box, addressed later both by index and
    ''' by Name; many handlers read the product id through Cells(0), so the id column must stay
    ''' first in this array.
    ''' </summary>
    Private Sub crear_columnas_productos()
        With dgvLista
            .Columns.AddRange({New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewCheckBoxColumn, New DataGridViewCheckBoxColumn})
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            .Columns(1).HeaderText = "Código"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).Name = "codigo"
            .Columns(1).Width = 100
            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).Name = "nombre"
            .Columns(2).MinimumWidth = 140
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).HeaderText = "Disponible"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).DataPropertyName = "existencia"
            .Columns(3).Name = "disponible"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).Width = 80
            ' Format sections are positive;negative;zero, so 3.5 shows as 3.5, 2.456 as 2.46, -2
            ' as -2, and a zero value as a dash.
            .Columns(3).DefaultCellStyle.Format = "0.##;-0.##;-"
            .Columns(4).HeaderText = "Mínimo"
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).DataPropertyName = "minimo"
            .Columns(4).Name = "minimo"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).Width = 80
            .Columns(4).Visible = False
            .Columns(4).DefaultCellStyle.Format = "0.##;-0.##;-"
            .Columns(5).HeaderText = "Diferencia"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).DataPropertyName = "diferencia"
            .Columns(5).Name = "diferencia"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).Width = 80
            .Columns(5).Visible = False
            .Columns(5).DefaultCellStyle.Format = "0.##;-0.##;-"
            .Columns(6).HeaderText = "Precio"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).Name = "precio"
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DataPropertyName = "precio"
            .Columns(6).DefaultCellStyle.Format = Venta.FPrecioUnitario(preciosEnDolares)
            .Columns(6).Width = 80
            .Columns(7).HeaderText = "Costo Promedio"
            .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DataPropertyName = "costo_promedio"
            .Columns(7).Name = "costo_promedio"
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(7).Width = 80
            .Columns(7).Visible = False
            .Columns(8).HeaderText = "Valor Total"
            .Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(8).DataPropertyName = "valor_total"
            .Columns(8).Name = "valor_total"
            .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(8).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(8).Width = 80
            .Columns(8).Visible = False
            ' Hidden columns bound to the category and kind flags; 12 to 14 are named because
            ' editarProducto, verHistorial and the selection handler read them through Cells by
            ' name.
            .Columns(9).DataPropertyName = "categoria"
            .Columns(9).Visible = False
            .Columns(10).DataPropertyName = "es_compuesto"
            .Columns(10).Visible = False
            .Columns(11).DataPropertyName = "es_insumo"
            .Columns(11).Visible = False
            .Columns(12).DataPropertyName = "es_libro"
            .Columns(12).Name = "es_libro"
            .Columns(12).Visible = False
            .Columns(13).DataPropertyName = "lleva_inventario"
            .Columns(13).Name = "lleva_inventario"
            .Columns(13).Visible = False
            .Columns(14).DataPropertyName = "es_consignacion"
            .Columns(14).Name = "es_consignacion"
            .Columns(14).Visible = False

            .Columns(15).DataPropertyName = "imagen"
            .Columns(15).Name = "imagen"
            .Columns(15).HeaderText = "Imágenes"
            .Columns(15).Visible = False
            ' Programmatic sort mode keeps a header click from sorting this column on its own; its
            ' values are written by mostrarColumnasFiltro when an image state is chosen.
            .Columns(15).SortMode = DataGridViewColumnSortMode.Programmatic

            .Columns(16).DataPropertyName = "desactivado"
            ' Bound to desactivado and always visible, so inactive products loaded through
            ' chkInactivos are marked in the list.
            .Columns(16).Name = "inactivo"
            .Columns(16).HeaderText = "Inactivo"
            .Columns(16).Visible = True
        End With
    End Sub
    ''' <summary>
    ''' Each call builds a new DataView over a fresh Producto.lista, which replaces the previous
    ''' RowFilter and the grid's rows; that is why every caller that reloads calls filtrar, and some
    ''' also mostrarColumnasFiltro, right after. The count written here is the unfiltered total
    ''' until filtrar replaces it.
    ''' </summary>
    Private Sub cargarProductos(Optional conInactivos As Boolean = False)
        Dim dv As New DataView(Producto.lista(conInactivos))
        With dgvLista
            .DataSource = dv
            ToolStripCuenta.Text = dv.Count.ToString
            ' No row is left selected after binding, so actions that need a selection do nothing
            ' until the user picks one.
            .ClearSelection()
        End With

    End Sub
    Private Sub cargarCbbs()
        ' Sorted by id and displayed by id, so the combo lists category ids in order;
        ' SelectedIndex -1 means no category condition in filtrar.
        Dim dv_cat As New DataView(Categoria.listaTodas())
        dv_cat.Sort = "id"
        With cbbCategoria
            .DataSource = dv_cat
            .ValueMember = "id"
            .DisplayMember = "id"
            .SelectedIndex = -1
        End With
        With cbbFiltro
            .DataSource = Producto.estados_existencias()
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .SelectedValue = Producto.EstadosExistencias.Todos
        End With
    End Sub
    ''' <summary>
    ''' Builds a RowFilter from three parts: the search text against codigo and nombre, one
    ''' condition for the stock state, and the category. Each part ends in " AND " so parts chain;
    ''' the tail is cut when no category follows. Example: search caf, state Libros, no category
    ''' gives (codigo like '*caf*' OR nombre Like '*caf*') AND  es_libro=TRUE. An empty result
    ''' clears the filter and shows every loaded row.
    ''' </summary>
    Private Sub filtrar()

        If inicializado Then
            Dim dv As DataView = CType(dgvLista.DataSource, DataView)
            Dim filtro_general As String = ""
            ' Escapes for DataView LIKE syntax: a quote is doubled, and [, * and % are wrapped in
            ' brackets so they match literally; for example 50% becomes 50[%] and O'Neil becomes
            ' O''Neil.
            Dim buscar As String = txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
            If Not String.IsNullOrEmpty(txtBuscar.Text) Then
                filtro_general = "(codigo like '*" & buscar & "*' OR nombre Like '*" & buscar & "*') AND "
            End If
            ' States not listed here, ValorInventario and the two image states, add no row
            ' condition; mostrarColumnasFiltro handles them through columns and hidden rows
            ' instead.
            Select Case CInt(cbbFiltro.SelectedValue)
                Case Producto.EstadosExistencias.Productos
                    filtro_general &= " es_libro=FALSE AND lleva_inventario=TRUE AND "
                Case Producto.EstadosExistencias.Servicios
                    filtro_general &= " lleva_inventario =FALSE AND "
                Case Producto.EstadosExistencias.Consignacion
                    filtro_general &= " es_consignacion=TRUE AND "
                Case Producto.EstadosExistencias.Libros
                    filtro_general &= " es_libro=TRUE AND "
                Case Producto.EstadosExistencias.BajoMinimo
                    ' A positive diferencia marks a product below its minimum; this is the one
                    ' state where mostrarColumnasFiltro shows the Mínimo and Diferencia columns.
                    filtro_general &= " lleva_inventario AND diferencia > 0 AND "
                Case Producto.EstadosExistencias.Insumos
                    filtro_general &= " es_insumo = TRUE AND "
                Case Producto.EstadosExistencias.Todos

            End Select
            ' With no category, the trailing " AND " (five characters counting its spaces) is
            ' removed; with a category, the category clause closes the chain instead.
            If cbbCategoria.SelectedIndex = -1 Then
                If Not String.IsNullOrEmpty(filtro_general) Then
                    filtro_general = filtro_general.Remove(filtro_general.Length - 5, 5)
                End If
            Else
                filtro_general &= " categoria = '" + cbbCategoria.SelectedValue.ToString() + "'"
            End If
            ' The count label shows the rows left after the filter.
            dv.RowFilter = filtro_general
            ToolStripCuenta.Text = dv.Count.ToString
        End If

    End Sub
    ''' <summary>
    ''' Opens the editor that matches the first selected row: book, consignment book, consignment
    ''' product or plain product. Each looks up an open window for the id in the hijos registry and
    ''' only builds and registers a new one when se_puede_abrir rejects it, then shows and focuses
    ''' it. Books are checked first and return, so a row with both flags opens the consignment book
    ''' editor.
    ''' </summary>
    Private Sub editarProducto()
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim id_producto As Integer = CInt(dgvLista.SelectedRows(0).Cells(0).Value)
        Dim es_libro As Boolean = CBool(dgvLista.SelectedRows(0).Cells("es_libro").Value)
        Dim es_consignacion As Boolean = CBool(dgvLista.SelectedRows(0).Cells("es_consignacion").Value)
        If es_libro Then
            If Not es_consignacion Then
                Cursor.Current = Cursors.WaitCursor
                Dim hijoLibro As EditarProductoLibro = hijos.referencia(id_producto)
                If Not Utilidades.se_puede_abrir(hijoLibro) Then
                    hijoLibro = New EditarProductoLibro(id_producto)
                    hijos.registrar(hijoLibro)
                End If
                Cursor.Current = Cursors.Default
                hijoLibro.Show()
                hijoLibro.Focus()
            Else
                Cursor.Current = Cursors.WaitCursor
                Dim hijoLibroConsignacion As EditarProductoLibroConsignacion = hijos.referencia(id_producto)
                If Not Utilidades.se_puede_abrir(hijoLibroConsignacion) Then
                    hijoLibroConsignacion = New EditarProductoLibroConsignacion(id_producto)
                    hijos.registrar(hijoLibroConsignacion)
                End If
                Cursor.Current = Cursors.Default
                hijoLibroConsignacion.Show()
                hijoLibroConsignacion.Focus()
            End If
            Exit Sub
        End If
        If es_consignacion Then
            Dim hijoConsignacion As EditarProductoConsignacion = hijos.referencia(id_producto)
            Cursor.Current = Cursors.WaitCursor
            If Not Utilidades.se_puede_abrir(hijoConsignacion) Then
                hijoConsignacion = New EditarProductoConsignacion(id_producto)
                hijos.registrar(hijoConsignacion)
            End If
            Cursor.Current = Cursors.Default
            hijoConsignacion.Show()
            hijoConsignacion.Focus()
        Else
            Dim hijoProducto As EditarProducto = hijos.referencia(id_producto)
            Cursor.Current = Cursors.WaitCursor
            If Not Utilidades.se_puede_abrir(hijoProducto) Then
                hijoProducto = New EditarProducto(id_producto)
                hijos.registrar(hijoProducto)
            End If
            Cursor.Current = Cursors.Default
            hijoProducto.Show()
            hijoProducto.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Stock history only applies to rows that keep inventory; for others the call does nothing,
    ''' matching the menu item that dgvLista_SelectionChanged disables for such rows.
    ''' </summary>
    Private Sub verHistorial()
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If CBool(dgvLista.SelectedRows(0).Cells("lleva_inventario").Value) Then
            Dim id As Integer = CInt(dgvLista.SelectedRows(0).Cells(0).Value)
            Dim hijoHistorial As HistorialProducto = hijos_historial.referencia(id)
            If Not Utilidades.se_puede_abrir(hijoHistorial) Then
                hijoHistorial = New HistorialProducto(id)
                hijos_historial.registrar(hijoHistorial)
            End If
            hijoHistorial.Show()
            hijoHistorial.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Offered for every product, with no lleva_inventario check, through its own registry so it
    ''' can be open beside the stock history of the same product.
    ''' </summary>
    Private Sub verHistorialPrecios()
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Dim id As Integer = CInt(dgvLista.SelectedRows(0).Cells(0).Value)
        Dim hijoHistorial As HistorialPreciosProducto = hijos_historial_precios.referencia(id)
        If Not Utilidades.se_puede_abrir(hijoHistorial) Then
            hijoHistorial = New HistorialPreciosProducto(id)
            hijos_historial_precios.registrar(hijoHistorial)
        End If
        hijoHistorial.Show()
        hijoHistorial.Focus()

    End Sub
    ''' <summary>
    ''' Follows the same lleva_inventario rule as verHistorial, with its own registry of summary
    ''' windows.
    ''' </summary>
    Private Sub verResumen()
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If CBool(dgvLista.SelectedRows(0).Cells("lleva_inventario").Value) Then
            Dim id As Integer = CInt(dgvLista.SelectedRows(0).Cells(0).Value)
            Dim hijoResumen As ResumenProducto = hijos_resumen.referencia(id)
            If Not Utilidades.se_puede_abrir(hijoResumen) Then
                hijoResumen = New ResumenProducto(id)
                hijos_resumen.registrar(hijoResumen)
            End If
            hijoResumen.Show()
            hijoResumen.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Opened without a lleva_inventario check here; the menu item that calls it is disabled for
    ''' rows without inventory, while the keyboard does not reach it.
    ''' </summary>
    Private Sub verIntegracion()
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim id As Integer = CInt(dgvLista.SelectedRows(0).Cells(0).Value)
        Dim hijoIntegracion As IntegracionCostoProducto = hijos_integracion.referencia(id)
        If Not Utilidades.se_puede_abrir(hijoIntegracion) Then
            hijoIntegracion = New IntegracionCostoProducto(id)
            hijos_integracion.registrar(hijoIntegracion)
        End If
        Cursor.Current = Cursors.Default
        hijoIntegracion.Show()
        hijoIntegracion.Focus()
    End Sub
    ''' <summary>
    ''' Resets the grid to its default column set, then shows what the chosen state needs. For the
    ''' two image states it also decides per row whether the product has an image file, hides rows
    ''' to match, and writes the shown count itself because RowFilter is not used for them.
    ''' </summary>
    Private Sub mostrarColumnasFiltro()
        If Not inicializado Then
            Exit Sub
        End If
        dgvLista.Columns("precio").Visible = True
        dgvLista.Columns("costo_promedio").Visible = False
        dgvLista.Columns("valor_total").Visible = False
        dgvLista.Columns("imagen").Visible = False

        ' Hides every column whose data property starts with bodega, valor or existencia; this
        ' includes Valor Total and the Disponible column, which binds to existencia, so the cases
        ' below set Disponible back explicitly.
        For Each column As DataGridViewColumn In dgvLista.Columns
            If column.DataPropertyName.StartsWith("bodega") Or column.DataPropertyName.StartsWith("valor") Or column.DataPropertyName.StartsWith("existencia") Then
                column.Visible = False
            End If
        Next

        Select Case CInt(cbbFiltro.SelectedValue)
            Case Producto.EstadosExistencias.Servicios
                dgvLista.Columns("minimo").Visible = False
                dgvLista.Columns("diferencia").Visible = False
                dgvLista.Columns("disponible").Visible = False
            Case Producto.EstadosExistencias.BajoMinimo
                dgvLista.Columns("minimo").Visible = True
                dgvLista.Columns("diferencia").Visible = True
                dgvLista.Columns("disponible").Visible = True
            Case Producto.EstadosExistencias.ValorInventario
                dgvLista.Columns("minimo").Visible = False
                dgvLista.Columns("diferencia").Visible = False
                dgvLista.Columns("disponible").Visible = False
                dgvLista.Columns("precio").Visible = False
                dgvLista.Columns("costo_promedio").Visible = True
                dgvLista.Columns("valor_total").Visible = True
                ' For the inventory value view, every column with those three prefixes is shown
                ' again after the explicit settings above, so this loop decides the final state of
                ' those columns.
                For Each column As DataGridViewColumn In dgvLista.Columns
                    If column.DataPropertyName.StartsWith("bodega") Or column.DataPropertyName.StartsWith("valor") Or column.DataPropertyName.StartsWith("existencia") Then
                        column.Visible = True
                    End If
                Next
            Case Producto.EstadosExistencias.ConImagenes, Producto.EstadosExistencias.SinImagenes
                dgvLista.Columns("minimo").Visible = False
                dgvLista.Columns("diferencia").Visible = False
                dgvLista.Columns("disponible").Visible = False
                dgvLista.Columns("imagen").Visible = True
                ' The folder listing is read once and each row is searched in it for a name
                ' containing productos-{id}-1, the first image of the product; for id 12 a file
                ' named productos-12-1.jpg marks it as having an image.
                Dim archivos() As String = IO.Directory.GetFiles(Sesion.parametros.carpeta_imagenes_documentos)
                Dim mostrados As Integer = 0
                Dim enlace = CType(BindingContext(dgvLista.DataSource), CurrencyManager)
                ' The grid can't hide the row at the binding's position while the binding is live.
                enlace.SuspendBinding()
                ' Rows hidden by the previous image filter are shown again, so each row below is
                ' decided afresh.
                For Each row As DataGridViewRow In dgvLista.Rows
                    row.Visible = True
                Next
                For Each row As DataGridViewRow In dgvLista.Rows
                    row.Cells("imagen").Value = False
                    For Each archivo As String In archivos
                        If archivo.Contains(String.Format("productos-{0}-1", row.Cells("id").Value)) Then
                            row.Cells("imagen").Value = True
                            Exit For
                        End If
                    Next
                    ' No cell stays current while rows are about to change visibility.
                    dgvLista.CurrentCell = Nothing
                    ' Mono refuses to hide the row at the binding's position even while suspended,
                    ' so the position first moves to another visible row; with none left, every
                    ' row is to be hidden and the view itself shows nothing.
                    If enlace.Position = row.Index AndAlso CBool(row.Cells("imagen").Value) = (CInt(cbbFiltro.SelectedValue) = Producto.EstadosExistencias.SinImagenes) Then
                        ' The test above is true exactly when the current row will be hidden: it
                        ' has an image under SinImagenes, or none under ConImagenes. Example with
                        ' rows 0, 1 and 2 and the position on 0: if row 0 goes, the position moves
                        ' to row 1, still visible from the reset loop; if row 1 then goes, it
                        ' moves to 2. Only when the last row must go and all earlier ones are
                        ' hidden is there no other row, and the view is emptied.
                        Dim otra As Integer = -1
                        For Each fila As DataGridViewRow In dgvLista.Rows
                            If fila.Visible AndAlso fila.Index <> row.Index Then otra = fila.Index : Exit For
                        Next
                        If otra = -1 Then
                            CType(dgvLista.DataSource, DataView).RowFilter = "1 = 0"
                            ' Leaving the row loop here still reaches ResumeBinding, and mostrados
                            ' is 0 because every earlier row was hidden.
                            Exit For
                        End If
                        enlace.Position = otra
                    End If
                    ' ConImagenes keeps rows with an image and SinImagenes keeps rows without;
                    ' mostrados counts the kept rows for the count label.
                    If CInt(cbbFiltro.SelectedValue) = Producto.EstadosExistencias.ConImagenes Then
                        If CBool(row.Cells("imagen").Value) Then
                            dgvLista.Rows(row.Index).Visible = True
                            mostrados += 1
                        Else
                            dgvLista.Rows(row.Index).Visible = False
                        End If
                    Else
                        If CBool(row.Cells("imagen").Value) Then
                            dgvLista.Rows(row.Index).Visible = False
                        Else
                            dgvLista.Rows(row.Index).Visible = True
                            mostrados += 1
                        End If
                    End If
                Next
                enlace.ResumeBinding()
                ToolStripCuenta.Text = mostrados.ToString
            Case Else
                dgvLista.Columns("minimo").Visible = False
                dgvLista.Columns("diferencia").Visible = False
                dgvLista.Columns("disponible").Visible = True

        End Select


    End Sub
    ''' <summary>
    ''' Deletes the selected product after asking with its name, taken from a Producto built from
    ''' the id. A failure from delete is shown and the list stays as it was; on success the list is
    ''' reloaded and the filter applied again.
    ''' </summary>
    Private Sub eliminar()

        Dim producto As Producto
        producto = New Producto(CInt(dgvLista.SelectedRows(0).Cells(0).Value))

        If DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "el producto:", producto.nombre), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        Else
            If Not permitidoEditar Then
                MessageBox.Show("No tiene permiso para editar la ficha del producto.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Try
                producto.delete()
                cargarProductos(chkInactivos.Checked)
                filtrar()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Each selected row is deleted in its own Try, so one failure is reported and the loop goes on
    ''' with the rest; the list is reloaded only once, after the loop, since reloading replaces the
    ''' rows being walked.
    ''' </summary>
    Private Sub eliminar_varios()
        If DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "los productos seleccionados"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        Else
            If Not permitidoEditar Then
                MessageBox.Show("No tiene permiso para editar la ficha del producto.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            For Each row As DataGridViewRow In dgvLista.SelectedRows
                Dim producto As New Producto(CInt(row.Cells(0).Value))
                Try
                    producto.delete()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Next
            cargarProductos(chkInactivos.Checked)
            filtrar()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub


    ''' <summary>
    ''' Reuses the category window while it can be opened; its Actualizado event reloads the combos
    ''' and the list through actualizar_cat.
    ''' </summary>
    Private Sub EditarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditarToolStripMenuItem.Click
        If Not Utilidades.se_puede_abrir(f_cat) Then
            f_cat = New Categorias
        End If
        f_cat.Show()
        f_cat.Focus()
    End Sub


    ''' <summary>
    ''' Integer.MinValue is the id given to the editor for a new product; the form is registered
    ''' with hijos, whose Actualizar event is handled by actualizar_producto to reload this list.
    ''' </summary>
    Private Sub AgregarNuevoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgregarNuevoToolStripMenuItem.Click
        Dim f As New EditarProducto(Integer.MinValue)
        hijos.registrar(f)
        f.Show()
    End Sub

    Private Sub AgregarLibroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarLibroToolStripMenuItem.Click
        Dim f As New EditarProductoLibro(Integer.MinValue)
        hijos.registrar(f)
        f.Show()
    End Sub

    Private Sub AgregarNuevoProductoConsignaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarNuevoProductoConsignaciónToolStripMenuItem.Click
        Dim f As New EditarProductoConsignacion(Integer.MinValue)
        hijos.registrar(f)
        f.Show()
    End Sub

    Private Sub AgregarNuevoLibroConsignaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarNuevoLibroConsignaciónToolStripMenuItem.Click
        Dim f As New EditarProductoLibroConsignacion(Integer.MinValue)
        hijos.registrar(f)
        f.Show()
    End Sub

    Private Sub cbbCategoria_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbCategoria.SelectedIndexChanged

        Me.filtrar()
    End Sub

    ''' <summary>
    ''' Clearing the text is turned into SelectedIndex -1 here, so the category condition is
    ''' dropped; other typed text does not filter until an item is picked.
    ''' </summary>
    Private Sub cbbCategoria_TextUpdate(sender As Object, e As EventArgs) Handles cbbCategoria.TextUpdate

        If inicializado Then
            If String.IsNullOrEmpty(cbbCategoria.Text) Then
                cbbCategoria.SelectedIndex = -1
                Me.filtrar()
            End If
        End If

    End Sub

    Private Sub dgvLista_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' Row index -1 is the header row, so a double click there opens nothing.
        If e.RowIndex = -1 Then
            Exit Sub

        End If

        editarProducto()

    End Sub


    ''' <summary>
    ''' Enter acts on the first selected row: plain Enter opens the editor, Shift+Enter the stock
    ''' history, Ctrl+Shift+Enter the price history and Alt+Enter the warehouse summary.
    ''' SuppressKeyPress keeps the grid from handling Enter itself by moving to the next row.
    ''' </summary>
    Private Sub dgvLista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                If e.Alt Then
                    verResumen()
                ElseIf e.Shift Then
                    If e.Control Then
                        verHistorialPrecios()
                    Else
                        verHistorial()
                    End If
                Else
                    editarProducto()
                End If
            Case Keys.Delete
                ' Branch installations cannot delete from the keyboard; here the setting comes
                ' from a new ParametroGeneral rather than Sesion.parametros. One selected row asks
                ' with the product name, several ask once for all of them.
                If (New ParametroGeneral()).es_sucursal Then
                    Exit Sub
                End If
                If dgvLista.SelectedRows.Count = 1 Then
                    Me.eliminar()
                Else
                    Me.eliminar_varios()
                End If
            Case Else

        End Select

    End Sub


    Private Sub VerHistorialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerHistorialToolStripMenuItem.Click
        verHistorial()
    End Sub

    Private Sub VerIntegraciónDeCostoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerIntegraciónDeCostoToolStripMenuItem.Click
        verIntegracion()
    End Sub

    ''' <summary>
    ''' filtrar runs first so the row filter is in place before mostrarColumnasFiltro sets column
    ''' and row visibility on the rows that remain.
    ''' </summary>
    Private Sub cbbFiltro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbFiltro.SelectedIndexChanged
        filtrar()
        mostrarColumnasFiltro()
    End Sub

    ''' <summary>
    ''' The wait cursor covers building and showing the price lists window; the item is enabled only
    ''' with the ListasDePrecios permission.
    ''' </summary>
    Private Sub ListasDePreciosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListasDePreciosToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        If Not Utilidades.se_puede_abrir(f_precios) Then
            f_precios = New ListasPreciosAdmin
        End If
        f_precios.Show()
        Me.Cursor = Cursors.Default
        f_precios.Focus()
    End Sub

    Private Sub DescuentosPorCantidadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DescuentosPorCantidadToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        If Not Utilidades.se_puede_abrir(f_descuentos) Then
            f_descuentos = New DescuentosAdmin
        End If
        f_descuentos.Show()
        Me.Cursor = Cursors.Default
        f_descuentos.Focus()
    End Sub

    ''' <summary>
    ''' Closes the menu-opened windows and every text-on-image window created from here, each
    ''' through cerrar_si_se_puede.
    ''' </summary>
    Private Sub Catalogo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_precios)
        Utilidades.cerrar_si_se_puede(f_cat)
        Utilidades.cerrar_si_se_puede(f_codigos_proveedores)
        Utilidades.cerrar_si_se_puede(f_importar)
        Utilidades.cerrar_si_se_puede(f_limites)
        Utilidades.cerrar_si_se_puede(f_descuentos)
        For Each ventana In f_agregar_texto
            Utilidades.cerrar_si_se_puede(ventana)
        Next


    End Sub

    Private Sub VerExistenciasPorBodegaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerExistenciasPorBodegaToolStripMenuItem.Click
        verResumen()
    End Sub

    Private Sub VerHistorialPreciosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerHistorialPreciosToolStripMenuItem.Click
        verHistorialPrecios()
    End Sub

    ''' <summary>
    ''' Sets three menu items from lleva_inventario of the first selected row; with no selection
    ''' they keep their previous state.
    ''' </summary>
    Private Sub dgvLista_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLista.SelectionChanged
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        VerHistorialToolStripMenuItem.Enabled = CBool(dgvLista.SelectedRows(0).Cells("lleva_inventario").Value)
        VerIntegraciónDeCostoToolStripMenuItem.Enabled = VerHistorialToolStripMenuItem.Enabled
        VerExistenciasPorBodegaToolStripMenuItem.Enabled = VerHistorialToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' Full refresh in the same order used after a sync import: reload, filter, then columns and
    ''' image rows.
    ''' </summary>
    Private Sub RefrescarListaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefrescarListaToolStripMenuItem.Click
        cargarProductos(chkInactivos.Checked)
        filtrar()
        mostrarColumnasFiltro()
    End Sub

    ''' <summary>
    ''' The category dialog is modal; its Seleccion event runs categorizar while SelectedRows still
    ''' holds the rows chosen here.
    ''' </summary>
    Private Sub CategorizarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CategorizarToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        f_categorizar = New SeleccionarCategorias("Seleccione la categoría deseada", False, Nothing)
        f_categorizar.ShowDialog()

    End Sub
    ''' <summary>
    ''' The price dialog's SeleccionPrecio event runs cambiarPrecio over the selected rows; the
    ''' dialog is told whether prices are entered in dollars.
    ''' </summary>
    Private Sub CambiarPrecioASelecciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarPrecioASelecciónToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        f_cambiar_precio = New SeleccionarPrecioPos("Cambiar precio a selección...", Sesion.parametros.precios_en_dolares, My.Resources.catalogo)
        f_cambiar_precio.ShowDialog()
    End Sub
    ''' <summary>
    ''' Asks for the file first, then for warehouses through a modal SeleccionarIds whose Seleccion
    ''' event stores the ids; the stock table for those warehouses is then written through
    ''' ExportarTexto. Only the write itself is inside Try.
    ''' </summary>
    Private Sub ExportarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportarToolStripMenuItem.Click
        Dim nombre_archivo As String = General.Controles.Dialogos.get_exportar("Seleccione el nombre del archivo..")
        If String.IsNullOrEmpty(nombre_archivo) Then
            Exit Sub
        End If
        bodegas = New SeleccionarIds(Nothing, "Exportar Existencias", Bodega.lista, "id", "nombre", "Seleccione una bodega para el reporte", False, False)
        bodegas.ShowDialog()
        Dim dt As DataTable = Producto.exportar_existencias(bodegasSeleccionadas)
        Dim exporter As New ExportarTexto(nombre_archivo, dt, False, ";")
        Try
            exporter.exportar()
            MessageBox.Show("Exportado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub ImprimirEtiquetasEnSerieToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirEtiquetasEnSerieToolStripMenuItem.Click
        imprimir_en_serie()
    End Sub

    Private Sub CódigosDeProveedoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CódigosDeProveedoresToolStripMenuItem.Click
        ' Same reuse pattern as the other menu windows: a new window is made only when the held
        ' one cannot be opened.
        If Not Utilidades.se_puede_abrir(f_codigos_proveedores) Then
            f_codigos_proveedores = New CodigosProveedores
        End If
        f_codigos_proveedores.Show()
        f_codigos_proveedores.Focus()
    End Sub

    Private Sub ImportarDesdeExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarDesdeExcelToolStripMenuItem.Click
        If Not Utilidades.se_puede_abrir(f_importar) Then
            f_importar = New ImportarExcelProductos
        End If
        f_importar.Show()
        f_importar.Focus()
    End Sub
    Private Sub LímitesDeDescuentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LímitesDeDescuentosToolStripMenuItem.Click
        If Not Utilidades.se_puede_abrir(f_limites) Then
            f_limites = New LimitesDescuentosProductos
        End If
        f_limites.Show()
        f_limites.Focus()
    End Sub

    ''' <summary>
    ''' Reloads with or without inactive products and filters again; image row visibility is not
    ''' recomputed here, unlike the refresh item.
    ''' </summary>
    Private Sub chkInactivos_CheckedChanged(sender As Object, e As EventArgs) Handles chkInactivos.CheckedChanged
        If inicializado Then
            cargarProductos(chkInactivos.Checked)
            filtrar()
        End If

    End Sub
    ''' <summary>
    ''' Asigna imágenes a los productos de la selección actual
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AsignarImagenASelecciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AñadirASelecciónToolStripMenuItem.Click
        Dim carpeta_imagenes As String = New ParametroGeneral().carpeta_imagenes_documentos
        If String.IsNullOrEmpty(carpeta_imagenes) Then
            MessageBox.Show("Para asignar imágenes debe configurar la carpeta para documentos en los Parámetros Generales.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            Exit Sub
        End If
        ' Only .jpg files can be chosen, matching the .jpg names the copies get.
        Dim dlg_imagen As New OpenFileDialog
        With dlg_imagen
            .Title = Application.ProductName
            .InitialDirectory = Application.ExecutablePath
            .Filter = "Imágenes jpg (*.jpg)|*.jpg"
            .RestoreDirectory = True
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim imagen_original As String = .FileName
                Dim tabla_producto As String = New Producto(Integer.MinValue).tabla ' Para imprimir el nombre de la tabla 
                For Each row As DataGridViewRow In dgvLista.SelectedRows
                    ' Copies the one chosen image to every selected product under the first free
                    ' name {tabla}-{id}-{n}.jpg, counting n from 1; if {tabla}-7-1.jpg and
                    ' {tabla}-7-2.jpg exist, product 7 gets {tabla}-7-3.jpg. An added image never
                    ' replaces an existing one, and a product's first image is the -1 name the
                    ' image filters look for.
                    Dim indice As Integer = 1
                    Dim id_producto As Integer = Utilidades.nz_integer(row.Cells("id").Value)
                    Dim nombre_archivo As String = String.Format("{0}-{1}-1.jpg", tabla_producto, id_producto)
                    While IO.File.Exists(IO.Path.Combine(carpeta_imagenes, nombre_archivo))
                        indice += 1
                        nombre_archivo = String.Format("{0}-{1}-{2}.jpg", tabla_producto, id_producto, indice)
                    End While
                    My.Computer.FileSystem.CopyFile(imagen_original,
                                                    IO.Path.Combine(carpeta_imagenes, nombre_archivo),
                                                    True)

                    ' An image window already open for the product reloads its files; no window is
                    ' opened here.
                    Dim hijo_editar As EditarImagenes = hijos_imagenes.referencia(id_producto)
                    If Utilidades.se_puede_abrir(hijo_editar) Then
                        hijo_editar.cargarImagenes()
                    End If
                Next
                ' The count in the message is the number of selected rows.
                MessageBox.Show(String.Format("Imagen asignada con éxito a {0} productos.", dgvLista.SelectedRows.Count), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Quita las imágenes a la selección actual
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub QuitarImagenASelecciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitarDeSelecciónToolStripMenuItem.Click
        If MessageBox.Show("¿Desea borrar las imágenes de los productos seleccionados?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        Dim carpeta_imagenes As String = Sesion.parametros.carpeta_imagenes_documentos
        If String.IsNullOrEmpty(carpeta_imagenes) Then
            MessageBox.Show("Para asignar imágenes debe configurar la carpeta para documentos en los Parámetros Generales.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            Exit Sub
        End If
        ' The pattern {tabla}-{id}-*.jpg matches every image of the product, whatever its index.
        Dim tabla_producto As String = New Producto(Integer.MinValue).tabla ' Para imprimir el nombre de la tabla 
        Me.Cursor = Cursors.WaitCursor
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim id_producto As Integer = Utilidades.nz_integer(row.Cells("id").Value)
            Dim nombre_archivo As String = String.Format("{0}-{1}-*.jpg", tabla_producto, id_producto)
            Try
                ' Directory.GetFiles returns full paths, and Path.Combine returns its second
                ' argument when that is rooted, so each delete gets the listed path. A
                ' FileNotFoundException ends the deletions for that product only and the loop goes
                ' on.
                For Each imagen As String In IO.Directory.GetFiles(carpeta_imagenes, nombre_archivo)
                    My.Computer.FileSystem.DeleteFile(IO.Path.Combine(carpeta_imagenes, imagen))
                Next
            Catch ex As IO.FileNotFoundException
                ' Nada por hacer
            End Try

            Dim hijo_editar As EditarImagenes = hijos_imagenes.referencia(id_producto)
            If Utilidades.se_puede_abrir(hijo_editar) Then
                hijo_editar.cargarImagenes()
            End If
        Next
        Me.Cursor = Cursors.Default
        MessageBox.Show(String.Format("Imágenes borradas de {0} productos.", dgvLista.SelectedRows.Count), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Opens or reuses one image window per selected product; each window is given a Producto built
    ''' from the row's id.
    ''' </summary>
    Private Sub VerSelecciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerSelecciónToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim id As Integer = CInt(row.Cells(0).Value)
            Dim data_producto As New Producto(id)
            Dim hijoImagen As EditarImagenes = hijos_imagenes.referencia(data_producto.id)
            If Not Utilidades.se_puede_abrir(hijoImagen) Then
                hijoImagen = New EditarImagenes(data_producto)
                hijos_imagenes.registrar(hijoImagen)
            End If
            hijoImagen.Show()
        Next
    End Sub
    ''' <summary>
    ''' Only id, codigo, nombre and precio are copied from the grid into Producto objects built with
    ''' the Integer.MinValue id, so the dialog receives the values as listed. The dialog is kept in
    ''' f_agregar_texto to be closed with this form, and its Actualizado event refreshes every open
    ''' image window.
    ''' </summary>
    Private Sub AñadirTextoASelecciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AñadirTextoASelecciónToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim lista As New List(Of Producto)
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim data As New Producto(Integer.MinValue)
            data.id = Utilidades.nz_integer(row.Cells("id").Value)
            data.codigo = Utilidades.nz_string(row.Cells("codigo").Value)
            data.nombre = Utilidades.nz_string(row.Cells("nombre").Value)
            data.precio = Utilidades.nz_decimal(row.Cells("precio").Value)
            lista.Add(data)
        Next

        Dim f_nuevo As New AgregarTextoImagen(lista)

        f_agregar_texto.Add(f_nuevo)
        AddHandler f_nuevo.Actualizado, AddressOf refrescarImagenesEnEdicion
        ' Shown only when it is not already disposed after construction.
        If Not f_nuevo.IsDisposed Then
            f_nuevo.ShowDialog()
        End If


    End Sub

    ''' <summary>
    ''' Reloads every image window in the registry that can still be opened; closed ones are
    ''' skipped.
    ''' </summary>
    Private Sub refrescarImagenesEnEdicion()
        Me.Cursor = Cursors.WaitCursor
        For Each hijoEditarImagen As EditarImagenes In hijos_imagenes.lista
            If Utilidades.se_puede_abrir(hijoEditarImagen) Then
                hijoEditarImagen.cargarImagenes()
            End If
        Next
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' For each selected product, Sesion.listarImagenes is asked for {tabla}-{id}-*.jpg with True
    ''' as its second argument. Each returned file is paired with the same file name in the
    ''' documents folder: when no file of that name is there the returned file is deleted, and when
    ''' the returned file still exists it is copied over that name.
    ''' </summary>
    Private Sub QuitarTextoDeSelecciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitarTextoDeSelecciónToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If MessageBox.Show("¿Desea quitar el texto de las imágenes de los códigos seleccionados?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim archivos As New List(Of String)
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim producto As New Producto(Utilidades.nz_integer(row.Cells("id").Value))
            archivos.AddRange(Sesion.listarImagenes(String.Format("{0}-{1}-*.jpg", producto.tabla, producto.id), True))
        Next
        ' Each iteration touches only its own pair of paths, so the files are processed in
        ' parallel; Parallel.ForEach returns only after every iteration ends, so the message and
        ' refresh come after all files are done.
        Parallel.ForEach(archivos, Sub(original)
                                       Dim archivo_con_texto As String = IO.Path.Combine(Sesion.parametros.carpeta_imagenes_documentos, IO.Path.GetFileName(original))
                                       If Not My.Computer.FileSystem.FileExists(archivo_con_texto) Then
                                           My.Computer.FileSystem.DeleteFile(original)
                                       End If
                                       If My.Computer.FileSystem.FileExists(original) Then
                                           My.Computer.FileSystem.CopyFile(original, archivo_con_texto, True)
                                       End If
                                   End Sub)
        Me.Cursor = Cursors.Default
        MessageBox.Show("Se quitó el texto de las imágenes de los códigos seleccionados.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        refrescarImagenesEnEdicion()
    End Sub
    Friend WithEvents bwSincronizar As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Runs on the worker thread: ImportarSqlite.catalogo gets the chosen path and the worker,
    ''' through which it reports progress; the grid and bar are touched only in ProgressChanged and
    ''' RunWorkerCompleted, which run on the UI thread that started the worker.
    ''' </summary>
    Private Sub importarParaSincronizar(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwSincronizar.DoWork
        Dim archivo As String = e.Argument.ToString
        ImportarSqlite.catalogo(archivo, bwSincronizar)
    End Sub

    ''' <summary>
    ''' Each report advances the bar by its Step, whatever percentage is reported.
    ''' </summary>
    Private Sub progresoImportar(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwSincronizar.ProgressChanged
        ToolStripProgressBar1.PerformStep()
    End Sub

    ''' <summary>
    ''' Reloads, filters and resets columns even when the import failed, then shows either the
    ''' exception from e.Error or success.
    ''' </summary>
    Private Sub importarSincronizarTerminado(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwSincronizar.RunWorkerCompleted
        ToolStripProgressBar1.Visible = False
        ToolStripProgressBar1.ToolTipText = ""
        cargarProductos(chkInactivos.Checked)
        filtrar()
        mostrarColumnasFiltro()

        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Sincronizado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Sizes the bar to the count of products that are neither insumo nor compuesto, then starts a
    ''' new worker. Assigning the WithEvents field attaches this class's handlers to the new worker.
    ''' The Finally restores the cursor as soon as the worker starts, not when it ends; the Catch
    ''' blocks see only errors raised before the start, such as from the count query.
    ''' </summary>
    Private Sub SincronizarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SincronizarToolStripMenuItem.Click
        Try
            Dim lugar_archivo As String = General.Controles.Dialogos.open_exportar("Sincronizar...")
            If String.IsNullOrEmpty(lugar_archivo) Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            Dim total As Integer = Utilidades.nz_integer(Query.scalar("SELECT count(*) FROM productos WHERE NOT es_insumo AND NOT es_compuesto"))
            ToolStripProgressBar1.Maximum = total
            ToolStripProgressBar1.Value = 0
            ToolStripProgressBar1.Visible = True
            ToolStripProgressBar1.ToolTipText = "Sincronizando desde archivo..."

            bwSincronizar = New System.ComponentModel.BackgroundWorker
            bwSincronizar.WorkerReportsProgress = True
            bwSincronizar.RunWorkerAsync(lugar_archivo)

        Catch ex As IO.IOException
            MessageBox.Show("No se pudo accesar el archivo." & vbNewLine & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Friend WithEvents bwExportar As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Reads listaPreciosSeleccionada on the worker thread; it was set before RunWorkerAsync.
    ''' </summary>
    Private Sub exportarParaSincronizar(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwExportar.DoWork
        Dim archivo As String = e.Argument.ToString
        Dim exportador As New ExportarSqlite(archivo)
        exportador.catalogo(listaPreciosSeleccionada, bwExportar)
    End Sub

    Private Sub progresoSincronizar(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwExportar.ProgressChanged
        ToolStripProgressBar1.PerformStep()
    End Sub

    ''' <summary>
    ''' Unlike the import, the list is not reloaded; only the bar is hidden and the result reported.
    ''' </summary>
    Private Sub exportarSincronizarTerminado(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwExportar.RunWorkerCompleted
        ToolStripProgressBar1.Visible = False
        ToolStripProgressBar1.ToolTipText = ""
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Exportado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' With several price lists the user picks one, which seleccionListaPrecios stores; -1 ends
    ''' here. With a single list the value stays 0. The worker is created before the Try, so its
    ''' handlers are attached even when the user cancels afterwards.
    ''' </summary>
    Private Sub ExportarParaSincronizarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportarParaSincronizarToolStripMenuItem.Click
        bwExportar = New System.ComponentModel.BackgroundWorker
        bwExportar.WorkerReportsProgress = True
        Try
            listaPreciosSeleccionada = 0
            If ListaPrecios.hay_varias() Then
                listasPrecios = New SeleccionarListaPrecios("Seleccione la lista de precios a exportar")
                listasPrecios.ShowDialog()
                If listaPreciosSeleccionada = -1 Then
                    Exit Sub
                End If
            End If

            Dim lugar_archivo As String = General.Controles.Dialogos.get_exportar("Exportar...")
            If String.IsNullOrEmpty(lugar_archivo) Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            Dim total As Integer = Utilidades.nz_integer(Query.scalar("SELECT count(*) FROM productos WHERE NOT es_insumo AND NOT es_compuesto"))
            ToolStripProgressBar1.Maximum = total
            ToolStripProgressBar1.Value = 0
            ToolStripProgressBar1.Visible = True
            ToolStripProgressBar1.ToolTipText = "Exportando para sincronizar..."

            bwExportar.RunWorkerAsync(lugar_archivo)

        Catch ex As IO.IOException
            MessageBox.Show("No se pudo accesar el archivo." & vbNewLine & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The report argument is not used; only the chosen ids are kept.
    ''' </summary>
    Private Sub seleccion_bodegas(ids As List(Of Integer), reporte As Integer) Handles bodegas.Seleccion
        bodegasSeleccionadas = ids
    End Sub
    ''' <summary>
    ''' Applies the first chosen category to every selected product, one update each, then reloads
    ''' once. The rows are read before the reload, so they are still the rows the request was made
    ''' on.
    ''' </summary>
    Private Sub categorizar(resultado As List(Of String)) Handles f_categorizar.Seleccion
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim producto As New Producto(CInt(row.Cells("id").Value))
            producto.categoria = resultado(0)
            producto.update()
        Next
        cargarProductos(chkInactivos.Checked)
        filtrar()
        MessageBox.Show("Categorías actualizadas con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' A category change can alter both the category combo and the rows, so both are reloaded.
    ''' </summary>
    Private Sub actualizar_cat() Handles f_cat.Actualizado
        cargarCbbs()
        cargarProductos(chkInactivos.Checked)
        filtrar()
    End Sub

    ''' <summary>
    ''' After the reload, selects the edited product and makes its Código cell current, which
    ''' scrolls the grid to it; if the filter hides it, nothing matches and nothing is selected. The
    ''' event passes the id as Object, hence the CInt.
    ''' </summary>
    Private Sub actualizar_producto(id_producto As Object) Handles hijos.Actualizar
        cargarProductos(chkInactivos.Checked)
        filtrar()
        For Each row As DataGridViewRow In dgvLista.Rows
            If CInt(row.Cells(0).Value) = CInt(id_producto) Then
                row.Selected = True
                dgvLista.CurrentCell = row.Cells(1)
            End If
        Next
    End Sub

    Private Sub seleccionListaPrecios(id_lista As Object) Handles listasPrecios.Seleccion
        listaPreciosSeleccionada = CInt(id_lista)
    End Sub

    Private Sub importadoExcel() Handles f_importar.Actualizado
        cargarCbbs()
        cargarProductos(chkInactivos.Checked)
        filtrar()
    End Sub

    ''' <summary>
    ''' Keeps both stored prices in step: the entered value goes to the currency prices are kept in,
    ''' and the other is converted with the session rate, rounded to 2 places. With prices in
    ''' dollars and nuevo 10, precio_dolares is 10 and precio is Moneda.deDolares(10, rate, 2). The
    ''' grid cell gets nuevo as entered, so no reload is needed.
    ''' </summary>
    Private Sub cambiarPrecio(nuevo As Decimal) Handles f_cambiar_precio.SeleccionPrecio
        Dim preciosEnDolares = Sesion.parametros.precios_en_dolares
        Dim tasaDolares = Sesion.parametros.tasa_dolares
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim producto As New Producto(CInt(row.Cells("id").Value))
            If preciosEnDolares Then
                producto.precio_dolares = nuevo
                producto.precio = Moneda.deDolares(nuevo, tasaDolares, 2)
            Else
                producto.precio = nuevo
                producto.precio_dolares = Moneda.aDolares(nuevo, tasaDolares, 2)
            End If
            row.Cells("precio").Value = nuevo
            producto.update()
        Next
        MessageBox.Show("Precios actualizados con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' Prepare starts rendering; RenderCompleted then opens the preview.
    ''' </summary>
    Private WithEvents ImpresionEtiquetasCatalogo As New PerpetuumSoft.Reporting.Components.InlineReportSlot
    ''' <summary>
    ''' Prints labels for the first selected product only: after choosing the start position and the
    ''' count, it fills a table with one row per sheet, each holding that product's codigo, nombre
    ''' and precio, and passes the position and count to the report through GetReportParameter.
    ''' </summary>
    Private Sub EtiquetasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EtiquetasToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        f_etiquetas = New General.Controles.ImprimirEtiquetas
        f_etiquetas.Icon = My.Resources.catalogo
        If DialogResult.OK = f_etiquetas.ShowDialog() Then
            f_input = New General.Controles.InputBoxNumero("¿Cuántas etiquetas desea imprimir?", "Impresión de etiquetas")
            If DialogResult.OK = f_input.ShowDialog() Then
                Dim dt As New DataTable
                dt.Columns.Add("codigo", Type.GetType("System.String"))
                dt.Columns.Add("nombre", Type.GetType("System.String"))
                dt.Columns.Add("precio", Type.GetType("System.Decimal"))
                Dim hojas As Integer = 1
                ' Taking 30 labels per sheet, as the loop below does, this is inicial + cantidad -
                ' 31: the labels that spill past sheet 1. Start 25 with 10 labels gives 4, so 2
                ' sheets; start 1 with 70 labels gives 40, then 10, so 3 sheets; start 1 with 1
                ' label gives -29, one sheet.
                Dim filas_blanco As Integer = (30 - ((etiqueta_inicial) + cantidad_etiquetas) + 1) * -1 'Genera el número de filas en blanco en la hoja 1
                If filas_blanco > 0 Then
                    ' Each pass adds one sheet for up to 30 more labels until none are left.
                    Do
                        hojas += 1
                        If filas_blanco <= 30 Then
                            filas_blanco = 0
                        Else
                            filas_blanco -= 30
                        End If
                    Loop While filas_blanco > 0
                End If
                For i As Integer = 1 To hojas
                    dt.Rows.Add(CStr(dgvLista.SelectedRows(0).Cells("codigo").Value), CStr(dgvLista.SelectedRows(0).Cells("nombre").Value), CDec(dgvLista.SelectedRows(0).Cells("precio").Value))
                Next
                Try
                    ' Formato.preparar receives the report manager, the slot, the table and the
                    ' name etiquetas_catalogo; on error a warning is shown and no preview appears.
                    Formato.preparar(ReportManager1, ImpresionEtiquetasCatalogo, dt, "etiquetas_catalogo")
                    ImpresionEtiquetasCatalogo.Prepare()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Cursor = Cursors.Default
                End Try
                Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub ImpresionEtiquetasCatalogo_RenderCompleted(sender As Object, e As EventArgs) Handles ImpresionEtiquetasCatalogo.RenderCompleted
        ' The preview window is owned by this form.
        Dim preview As Windows.Forms.Form = New PreviewReport(ImpresionEtiquetasCatalogo)
        preview.Icon = My.Resources.reportes
        preview.Show(Me)
    End Sub

    ''' <summary>
    ''' Runs when the report asks for its parameters, so the start position and count set by the
    ''' dialogs before Prepare are the ones used.
    ''' </summary>
    Private Sub EtiquetasCatalogo_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ImpresionEtiquetasCatalogo.GetReportParameter
        e.Parameters("inicial").Value = etiqueta_inicial
        e.Parameters("total").Value = cantidad_etiquetas
    End Sub

    ''' <summary>
    ''' Start position chosen in the label dialog; it stays 1 until the dialog reports one.
    ''' </summary>
    Private Sub EtiquetaSeleccionada(Indice As Integer) Handles f_etiquetas.actualizado
        etiqueta_inicial = Indice
    End Sub

    ''' <summary>
    ''' Count typed in the number input; used by both the sheet labels and the series labels.
    ''' </summary>
    Private Sub CantidadSeleccionada(cantidad As Integer) Handles f_input.respuesta
        cantidad_etiquetas = cantidad
    End Sub

    Private WithEvents ImpresionEtiquetasSerie As New PerpetuumSoft.Reporting.Components.InlineReportSlot
    ''' <summary>
    ''' Unlike the sheet labels, the series table has one row per label: cantidad_etiquetas copies
    ''' of the first selected product, with no start position. The count comes from
    ''' CantidadSeleccionada, which the input dialog's respuesta event runs.
    ''' </summary>
    Private Sub imprimir_en_serie()
        f_input = New General.Controles.InputBoxNumero("¿Cuántas etiquetas desea imprimir?", "Impresión de etiquetas en serie")
        If DialogResult.OK = f_input.ShowDialog() Then
            Me.Cursor = Cursors.WaitCursor
            Dim dt As New DataTable
            dt.Columns.Add("codigo", Type.GetType("System.String"))
            dt.Columns.Add("nombre", Type.GetType("System.String"))
            dt.Columns.Add("precio", Type.GetType("System.Decimal"))
            For i As Integer = 1 To cantidad_etiquetas
                dt.Rows.Add(CStr(dgvLista.SelectedRows(0).Cells("codigo").Value), CStr(dgvLista.SelectedRows(0).Cells("nombre").Value), CDec(dgvLista.SelectedRows(0).Cells("precio").Value))
            Next
            Try
                ' Same preparation as the sheet labels, with the report named etiquetas_serie and
                ' errors shown as an exclamation.
                Formato.preparar(ReportManager1, ImpresionEtiquetasSerie, dt, "etiquetas_serie")
                ImpresionEtiquetasSerie.Prepare()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Cursor = Cursors.Default
            End Try
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ImpresionEtiquetasSerie_RenderCompleted(sender As Object, e As EventArgs) Handles ImpresionEtiquetasSerie.RenderCompleted
        ' Opens the series preview, owned by this form, once rendering has finished.
        Dim preview As Windows.Forms.Form = New PreviewReport(ImpresionEtiquetasSerie)
        preview.Icon = My.Resources.reportes
        preview.Show(Me)
    End Sub
End Class
End Namespace
