' Administrative window for the price exceptions of one price list, by product and by category,
' shown in a grid that can be filtered by text, scope and category. Rows come from
' ListaPrecios.listaAdmin for the list chosen in cbbListaActiva and are wrapped in a DataView
' bound to the grid. filtrar sets that view's RowFilter, and refrescarDatos reloads the data while
' keeping selected row positions and the scroll position. Menu actions open child windows, and
' their events return to handlers here that write to the database and then reload the grid. The
' combos must be filled before the first load, because the query is keyed by the selected list id.
Imports System.Windows.Forms
Imports DORSANIA.Dal.Pg
Imports Npgsql

Namespace Gui
Public Class ListasPreciosAdmin
    Implements IFormPadre
    ''' <summary>
    ''' Raised from FormClosed after the owned child windows have been closed.
    ''' </summary>
    Public Event FormCerrado() Implements IFormPadre.FormCerrado
    ''' <summary>
    ''' Session parameters; only usar_grupos_categorias is read, when the category editor is opened.
    ''' </summary>
    Dim p As ParametroGeneral = Sesion.parametros
    Private WithEvents f_cat As EditarCategoria
    ''' <summary>
    ''' Tracks the product edit windows opened from this form, so a second request for the same
    ''' product reuses its window, and raises Actualizar when one saves.
    ''' </summary>
    Private WithEvents hijosProducto As New Hijos(Me)
    Private WithEvents f_descuento As SeleccionarDescuento
    Private WithEvents f_listas As ListasPrecios
    Private WithEvents f_redondeo As SeleccionarRedondeoListaPrecios


    Private Sub ListasPreciosAdmin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Inicializar las propiedades del formulario
        Me.Icon = My.Resources.catalogo
        Me.Text = "Listas de Precios"
        Me.Size = New Size(985, 550)

        ' Order matters: cargarDatos reads cbbListaActiva.SelectedValue, so the combos are filled
        ' first, and the columns exist before binding because auto generation is turned off.
        cargarCbbs()
        crearColumnas()

        cargarDatos()
        ' Called by hand because the SelectedIndexChanged handler is attached only below, so
        ' selecting index 0 in cargarCbbs did not trigger it.
        cambiarListaActiva(Nothing, Nothing)

        'Controles
        AddHandler txtBuscar.TextChanged, AddressOf filtrar
        AddHandler cbbFiltro.SelectedIndexChanged, AddressOf filtrar
        AddHandler cbbCategoria.SelectedIndexChanged, AddressOf filtrar
        AddHandler cbbCategoria.Validated, AddressOf filtrar

        AddHandler cbbListaActiva.SelectedIndexChanged, AddressOf cambiarListaActiva

        AddHandler dgvLista.CellDoubleClick, AddressOf dgvLista_CellDoubleClick
        AddHandler dgvLista.KeyDown, AddressOf dgvLista_KeyDown

    End Sub

    Private Sub cargarDatos()
        ' A fresh DataView replaces the grid source on every call, which drops any RowFilter, so
        ' callers run filtrar again afterwards.
        Dim dv_productos As New DataView(ListaPrecios.listaAdmin(cbbListaActiva.SelectedValue))
        With dgvLista
            .DataSource = dv_productos
            .ClearSelection()
        End With
    End Sub
    Private Sub cargarCbbs()
        Dim dv_categorias As New DataView(Categoria.listaTodas)
        dv_categorias.Sort = "id"
        With Me.cbbCategoria
            .DataSource = dv_categorias
            .ValueMember = "id"
            .DisplayMember = "id"
            ' Index -1 means no category, which filtrar reads as no category condition.
            .SelectedIndex = -1
        End With

        With Me.cbbFiltro
            .Items.Clear()
            .Items.AddRange(ListaPrecios.listaAplicaA)
            .SelectedIndex = 0
        End With

        ' Setting SelectedIndex 0 makes the first list active on load.
        With Me.cbbListaActiva
            .DataSource = ListaPrecios.lista_combobox
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .SelectedIndex = 0
        End With
    End Sub
    Private Sub crearColumnas()
        With dgvLista
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
                          New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
                          New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
                          New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
                          New DataGridViewTextBoxColumn())
            'identificador
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            'tipo
            .Columns(1).HeaderText = "Tipo"
            .Columns(1).DataPropertyName = "tipo"
            .Columns(1).Name = "tipo"
            .Columns(1).Width = 60

            'categoria
            .Columns(2).HeaderText = "Categoría/Grupo"
            .Columns(2).DataPropertyName = "categoria"
            .Columns(2).Name = "categoria"
            .Columns(2).Width = 100

            'codigo
            .Columns(3).HeaderText = "Código"
            .Columns(3).DataPropertyName = "codigo"
            .Columns(3).Name = "codigo"
            .Columns(3).Width = 100

            'nombre
            .Columns(4).HeaderText = "Nombre"
            .Columns(4).DataPropertyName = "nombre"
            .Columns(4).Name = "nombre"
            .Columns(4).MinimumWidth = 140
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            'precio
            .Columns(5).HeaderText = "Precio"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DataPropertyName = "precio_lista"
            .Columns(5).Name = "precio"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Positives show with grouping, negatives in parentheses and zero as 0.00. For
            ' example, 1234.5 shows as 1,234.50 and -3 shows as (3.00).
            .Columns(5).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(5).Width = 80

            'Descuento
            .Columns(6).HeaderText = "Porcentaje"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DataPropertyName = "porcentaje_lista"
            .Columns(6).Name = "porcentaje"
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = Constantes.FPorcentaje(3)
            .Columns(6).Width = 80

            'Precio Original del producto
            .Columns(7).HeaderText = "Precio Ficha"
            .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DataPropertyName = "precio_producto"
            .Columns(7).Name = "precio_producto"
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(7).Width = 80


            'Precio Nuevo (Actualizado)
            .Columns(8).HeaderText = "Descontado"
            .Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(8).DataPropertyName = "precio_actual_descontado"
            .Columns(8).Name = "precio_actual"
            .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(8).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(8).Width = 80

            'Porcentaje redondeo
            .Columns(9).HeaderText = "Redondear"
            .Columns(9).DataPropertyName = "nombre_redondeo"
            .Columns(9).Name = "redondeo"
            .Columns(9).Width = 120

            'Aplicado en (individual, todos los producto de la categoria, etc)
            .Columns(10).HeaderText = "Aplicado en"
            .Columns(10).DataPropertyName = "aplicado_en"
            .Columns(10).Name = "aplicado_en"
            .Columns(10).Width = 60


            'lista_id
            .Columns(11).DataPropertyName = "id_lista"
            .Columns(11).Name = "id_lista"
            .Columns(11).Visible = False


            'producto o categoria id
            .Columns(12).DataPropertyName = "id_item"
            .Columns(12).Name = "id_item"
            .Columns(12).Visible = False

        End With
    End Sub
    Private Sub filtrar(sender As Object, e As EventArgs)
        Dim dv As DataView = dgvLista.DataSource
        Dim condiciones As String = ""
        ' Wraps the characters [ ] * % in brackets so they match literally in a DataView LIKE, and
        ' doubles single quotes. For example, a*b'c becomes a[*]b''c.
        Dim texto_lista = Regex.Replace(txtBuscar.Text, "[\[\]\*%]", "[$0]").Replace("'", "''")

        ' Each clause ends in " AND " so the next one can be appended. The text is matched
        ' anywhere in codigo or nombre.
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then condiciones = "(codigo like '*" & texto_lista & "*' OR nombre Like '*" & texto_lista & "*') AND "
        If Not IsNothing(cbbFiltro.SelectedItem) AndAlso Not cbbFiltro.SelectedItem.ToString = "< todos >" Then condiciones &= String.Format("aplicado_en = '{0}' AND ", cbbFiltro.SelectedItem.ToString)
        If cbbCategoria.SelectedIndex = -1 Then
            ' With no category the trailing " AND " (5 characters) is cut off. For example,
            ' searching tor gives "(codigo like '*tor*' OR nombre Like '*tor*')". With category NE
            ' the clause is appended instead, so the filter ends in "AND  categoria = 'NE'". When
            ' every condition is empty the filter is an empty string, which shows all rows.
            If Not String.IsNullOrEmpty(condiciones) Then condiciones = condiciones.Remove(condiciones.Length - 5, 5)
        Else
            condiciones &= " categoria = '" & cbbCategoria.SelectedValue.ToString & "'"
        End If

        dv.RowFilter = condiciones
    End Sub
    ''' <summary>
    ''' Dispatches on the grid's tipo text. A category opens a modal editor. A product reuses its
    ''' already registered edit window when se_puede_abrir accepts it, and otherwise gets a new
    ''' window from formEdicion, which is registered in hijosProducto. Any other tipo does nothing.
    ''' </summary>
    Private Sub editar(objetoId As Object, objetoTipo As Object)
        Dim idCategoria As String = objetoId
        Select Case objetoTipo
            Case "Categoría"
                f_cat = New EditarCategoria(p.usar_grupos_categorias, idCategoria)
                f_cat.ShowDialog()
            Case "Producto"
                ' The id_item of a product row must convert to an integer here, or CInt throws.
                Dim cod As New Producto(CInt(objetoId))
                Dim f As FormEdicion = Me.hijosProducto.referencia(cod.id)
                If Utilidades.se_puede_abrir(f) Then
                    f.Show()
                Else
                    f = cod.formEdicion
                    Me.hijosProducto.registrar(f)
                    f.Show()
                End If
                f.Focus()
            Case Else
                'nada
        End Select
    End Sub
    ''' <summary>
    ''' Selection is remembered by row index, not by id. After a reload the rows at the same
    ''' positions are selected again, whatever items now sit there.
    ''' </summary>
    Private Sub refrescarDatos()
        'Guarda la posición del scroll vertical
        Dim top = dgvLista.FirstDisplayedScrollingRowIndex
        'Guardar selección
        Dim selecciones As New List(Of Integer)
        For Each row As DataGridViewRow In dgvLista.Rows
            If row.Selected Then selecciones.Add(row.Index)
        Next

        'Refrescar los datos
        Me.cargarDatos()
        ' cargarDatos replaced the DataView, so the current filter is applied again before the
        ' saved indices are matched.
        Me.filtrar(Nothing, Nothing)
        dgvLista.ClearSelection()
        dgvLista.CurrentCell = Nothing

        'Recuperar la selección
        For Each row As DataGridViewRow In dgvLista.Rows
            If selecciones.Contains(row.Index) Then row.Selected = True
        Next

        'recuperar el scroll
        Try
            dgvLista.FirstDisplayedScrollingRowIndex = top
        Catch ex As ArgumentOutOfRangeException
            'nada
        End Try
    End Sub
    Private Sub cambiarListaActiva(sender As Object, e As EventArgs)
        refrescarDatos()
        filtrar(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Builds a comma separated list of exception-row ids for the selected rows whose tipo equals
    ''' the argument. Ids of zero or less are skipped. For example, selected product rows 12 and 30
    ''' give "12, 30" once the trailing ", " is cut off. No match gives an empty string, which
    ''' callers check before running SQL.
    ''' </summary>
    Private Function ids(tipo As String) As String
        ids = ""
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            If row.Cells("tipo").Value.ToString = tipo Then
                Dim _id As Integer = nz_integer(row.Cells("id").Value)
                If _id > 0 Then ids &= fix(_id) & ", "
            End If
        Next
        If ids.Length >= 2 Then ids = ids.Remove(ids.Length - 2, 2)
    End Function
    ''' <summary>Lista de todos los id_item de productos o categorías seleccionados. Ej. ARRAY['NE16','DE45']</summary>
    ''' <param name="tipo">'Categoría' o 'Producto'. Debe coincidir con "tipo" del DataGridView</param>
    Private Function idsSeleccionados(tipo As String) As String
        ' Each kept item is followed by a comma. Finding a final comma means at least one id was
        ' added, and that comma is replaced by the closing bracket. With no ids the result is the
        ' empty string, not "ARRAY[]".
        idsSeleccionados = "ARRAY["
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            If row.Cells("tipo").Value.ToString = tipo Then
                Dim _id As String = nz_string(row.Cells("id_item").Value)
                If Not _id = "" Then idsSeleccionados &= fix(_id) & ","
            End If
        Next
        If idsSeleccionados.EndsWith(",") Then
            idsSeleccionados = idsSeleccionados.Substring(0, idsSeleccionados.Length - 1) & "]"
        Else
            idsSeleccionados = String.Empty
        End If
    End Function
    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        ' A double click on the header row has index -1 and is ignored. The editor opens for the
        ' first selected row.
        If e.RowIndex = -1 Then Return
        editar(dgvLista.SelectedRows(0).Cells("id_item").Value, dgvLista.SelectedRows(0).Cells("tipo").Value)
    End Sub
    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs)
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        ' Enter opens an editor for every selected row, one call to editar each.
        If e.KeyCode = Keys.Enter Then
            For Each row As DataGridViewRow In dgvLista.SelectedRows
                editar(row.Cells("id_item").Value, row.Cells("tipo").Value)
            Next
        End If

        ' Forwards keys that match a menu item's ShortcutKeys to that item, so the grid reacts
        ' like the context menu.
        If e.KeyCode = QuitarListaToolStripMenuItem.ShortcutKeys Then QuitarListaToolStripMenuItem.PerformClick()
        If e.KeyCode = AplicarMontoToolStripMenuItem.ShortcutKeys Then AplicarMontoToolStripMenuItem.PerformClick()
        If e.KeyCode = AplicarPorcentajeToolStripMenuItem.ShortcutKeys Then AplicarPorcentajeToolStripMenuItem.PerformClick()
    End Sub
    Private Sub QuitarListaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitarListaToolStripMenuItem.Click
        ' Stops when nothing is selected or the user answers No.
        If dgvLista.SelectedRows.Count = 0 OrElse System.Windows.Forms.DialogResult.No = MessageBox.Show("¿Desea quitar los descuentos para la selección?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor

        'Eliminar los descuentos para categorías
        Dim categorias As String = Me.ids("Categoría")
        ' Category and product exceptions live in separate tables, each deleted by its
        ' exception-row ids. The two deletes run as separate statements.
        If Not String.IsNullOrEmpty(categorias) Then Query.non_query(String.Format("DELETE FROM listas_precios_categorias WHERE id IN ({0})", categorias))

        'Eliminar los descuentos para productos
        Dim productos As String = Me.ids("Producto")
        If Not String.IsNullOrEmpty(productos) Then Query.non_query(String.Format("DELETE FROM listas_precios_productos WHERE id IN ({0})", productos))

        refrescarDatos()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub AplicarPorcentajeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AplicarPorcentajeToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        ' The discount window is shared by both menu items. An existing window that se_puede_abrir
        ' accepts is shown again with the mode it was created with. Its SeleccionModo event runs
        ' aplicar.
        If Not se_puede_abrir(Me.f_descuento) Then Me.f_descuento = New SeleccionarDescuento("Seleccione el porcentaje de descuento a aplicar", SeleccionarDescuento.mostrar.Porcentaje)
        Me.f_descuento.Show(Me)
    End Sub
    Private Sub AplicarMontoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AplicarMontoToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        If Not se_puede_abrir(Me.f_descuento) Then Me.f_descuento = New SeleccionarDescuento("Seleccione el nuevo precio a aplicar", SeleccionarDescuento.mostrar.Monto)
        Me.f_descuento.Show(Me)
    End Sub
    Private Sub ListasDePreciosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListasDePreciosToolStripMenuItem.Click
        If Not se_puede_abrir(Me.f_listas) Then Me.f_listas = New ListasPrecios
        Me.f_listas.Show()
        Me.f_listas.Focus()
    End Sub
    Private Sub CambiarredondeoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarredondeoToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        ' The chosen rounding comes back through the Seleccion event into cambioRedondeo.
        If Not se_puede_abrir(Me.f_redondeo) Then Me.f_redondeo = New SeleccionarRedondeoListaPrecios("Seleccione el redondeo a aplicar")
        Me.f_redondeo.Show(Me)
    End Sub
    Private Sub ListasPreciosAdmin_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' f_descuento is not closed here, only the list and rounding windows.
        cerrar_si_se_puede(Me.f_listas)
        cerrar_si_se_puede(Me.f_redondeo)
        RaiseEvent FormCerrado()
    End Sub

    Private Sub btnRefrescar_Click(sender As Object, e As EventArgs) Handles btnRefrescar.Click
        'Recordar selecciones
        Dim lista_actual As Integer = cbbListaActiva.SelectedValue
        Dim categoria_actual As String = ""
        If Not IsNothing(cbbCategoria.SelectedValue) Then categoria_actual = cbbCategoria.SelectedValue.ToString

        cargarCbbs()
        refrescarDatos()

        ' Reloading the combos fires the attached handlers, so the previous list and category are
        ' restored afterwards and the filter is applied once more.
        cbbListaActiva.SelectedValue = lista_actual
        If categoria_actual = "" Then
            cbbCategoria.SelectedIndex = -1
        Else
            cbbCategoria.SelectedValue = categoria_actual
        End If
        filtrar(Nothing, Nothing)
    End Sub

    Private Sub actualizar() Handles hijosProducto.Actualizar
        cargarDatos()
        filtrar(Nothing, Nothing)
    End Sub
    Private Sub actualizarCategoria() Handles f_cat.Actualizado
        cargarCbbs()
        cargarDatos()
        filtrar(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Writes through database functions inside one transaction. Categories accept only a
    ''' percentage. With an amount, the user is told so, but the selected products are still
    ''' processed. For products, a percentage goes in the third argument with NULL in the fourth,
    ''' and an amount goes in the fourth with NULL in the third. Both calls use the active list id
    ''' and its redondear value.
    ''' </summary>
    Private Sub aplicar(descuento As Decimal, modo As SeleccionarDescuento.mostrar) Handles f_descuento.SeleccionModo
        Me.Cursor = Cursors.WaitCursor
        Dim conn As New NpgsqlConnection(ConnString.ConString)
        conn.Open()
        Dim t As NpgsqlTransaction = conn.BeginTransaction()
        ' The rounding comes from the active list and is passed to the database functions with the
        ' discount.
        Dim redondeo_aplicado As Integer = New ListaPrecios(nz_integer(cbbListaActiva.SelectedValue)).redondear

        'Categorías
        Dim listaIDs As String = Me.idsSeleccionados("Categoría")
        If Not listaIDs = String.Empty Then
            If modo = SeleccionarDescuento.mostrar.Porcentaje Then
                Dim sql As New NpgsqlCommand(String.Format("select lista_precios_excepciones_categorias({0}, {1}, {2}, {3})",
                                     fix(CInt(cbbListaActiva.SelectedValue)), fix(redondeo_aplicado), fix(descuento), listaIDs), conn, t)
                sql.ExecuteNonQuery()
            ElseIf modo = SeleccionarDescuento.mostrar.Monto Then
                MessageBox.Show("A las categorías no se les puede aplicar un precio, solo un porcentaje.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

        'Productos
        Dim ListaIDs_producto As String = Me.idsSeleccionados("Producto").Replace("'", "")
        If Not ListaIDs_producto = String.Empty Then
            If modo = SeleccionarDescuento.mostrar.Porcentaje Then
                Dim sql As New NpgsqlCommand(String.Format("SELECT lista_precios_excepciones_productos({0}, {1}, {2}, NULL, {3})",
                                fix(CInt(cbbListaActiva.SelectedValue)), fix(redondeo_aplicado), fix(descuento), ListaIDs_producto), conn, t)
                sql.ExecuteNonQuery()
            ElseIf modo = SeleccionarDescuento.mostrar.Monto Then
                Dim sql As New NpgsqlCommand(String.Format("SELECT lista_precios_excepciones_productos({0}, {1}, NULL, {2}, {3})",
                                fix(CInt(cbbListaActiva.SelectedValue)), fix(redondeo_aplicado), fix(descuento), ListaIDs_producto), conn, t)
                sql.ExecuteNonQuery()
            End If
        End If

        ' Category and product changes are committed together after both statements run.
        t.Commit()
        conn.Close()
        Me.refrescarDatos()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub listasActualizadas() Handles f_listas.Actualizado
        ' The selected list id is kept across cargarCbbs, since the list editor may have renamed,
        ' added or removed lists.
        Dim id_lista_actual As Integer = cbbListaActiva.SelectedValue
        cargarCbbs()
        refrescarDatos()

        cbbListaActiva.SelectedValue = id_lista_actual
        filtrar(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Runs on the same events as actualizar and actualizarCategoria, so after such an event the
    ''' grid is reloaded more than once.
    ''' </summary>
    Private Sub productoActualizado(id As Object) Handles hijosProducto.Actualizar, f_cat.Actualizado
        Me.refrescarDatos()
        filtrar(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' An id of -1 from the rounding window means no choice, and nothing is changed.
    ''' </summary>
    Private Sub cambioRedondeo(id As Integer) Handles f_redondeo.Seleccion
        If id = -1 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim conn As New NpgsqlConnection(ConnString.ConString)
        conn.Open()
        Dim t As NpgsqlTransaction = conn.BeginTransaction()

        'Categorías
        Dim categorias As String = Me.ids("Categoría")
        If Not String.IsNullOrEmpty(categorias) Then
            Dim sql As New NpgsqlCommand(String.Format("UPDATE listas_precios_categorias SET redondeo={0} WHERE id IN ({1})", fix(id), categorias), conn, t)
            sql.ExecuteNonQuery()
        End If

        'Productos
        Dim productos As String = Me.ids("Producto")
        If Not String.IsNullOrEmpty(productos) Then
            Dim sql As New NpgsqlCommand(String.Format("UPDATE listas_precios_productos SET redondeo={0} WHERE id IN ({1})", fix(id), productos), conn, t)
            sql.ExecuteNonQuery()
        End If

        t.Commit()
        conn.Close()
        Me.refrescarDatos()
        Me.Cursor = Cursors.Default
    End Sub
End Class


End Namespace
