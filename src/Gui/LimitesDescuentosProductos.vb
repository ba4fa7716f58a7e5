' Lets the user browse and edit discount limits for the whole catalog, for categories and for
' single products, all shown in one grid. Load fills the combo boxes, builds the grid columns and
' binds a fresh DataView of LimitesDescuentoProductos.lista. filtrar then narrows that view using
' the search text, the applies-to combo and the category combo. The catalog limit is kept in the
' shared session parameters, where -1 means no limit. Product and category limits are written with
' UPDATE statements over the ids of the selected rows. After every write or child-form
' notification the view is rebuilt, and refrescarDatos restores the selection and scroll position
' by row index.
Namespace Gui
Public Class LimitesDescuentosProductos
    Sub New()
        hijosProducto = New Hijos(Me)
        ' Llamada obligatoria por el diseñador.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Session parameters; the catalog limit is read from this object and saved back through
    ''' p.update.
    ''' </summary>
    Private p As ParametroGeneral = Sesion.parametros
    ''' <summary>
    ''' Category editor opened modally from editar; its Actualizado event reloads the combos and the
    ''' grid.
    ''' </summary>
    Private WithEvents f_cat As EditarCategoria
    ''' <summary>
    ''' Tracks open product edit forms, so a product that is already open is reused instead of
    ''' opened twice; its Actualizar event reloads the grid.
    ''' </summary>
    Private WithEvents hijosProducto As Hijos
    ''' <summary>
    ''' Single discount picker, reused while it can still be opened; its SeleccionModo event drives
    ''' aplicar.
    ''' </summary>
    Private WithEvents f_descuento As SeleccionarDescuento
    Private Sub LimitesDescuentosProductos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.catalogo
        Me.Text = "Límites de Descuentos de Productos"
        Me.Size = New System.Drawing.Size(920, 550)

        cargarCbbs()
        crearColumnas()
        cargarDatos()

        txtPorcentajeCatalogo.Formato = Constantes.FPorcentaje(3)
        txtPorcentajeCatalogo.decimales = 6

        ' -1 is the stored marker for no catalog limit; in that case the box shows 0 and is
        ' disabled.
        If p.limite_descuento_porcentaje_catalogo = -1 Then
            chkCatalogoActivo.Checked = False
            txtPorcentajeCatalogo.numero = 0
            txtPorcentajeCatalogo.Enabled = False
        Else
            chkCatalogoActivo.Checked = True
            txtPorcentajeCatalogo.numero = p.limite_descuento_porcentaje_catalogo
            txtPorcentajeCatalogo.Enabled = True
        End If

        ' Handlers are attached only after the initial values are set. Otherwise setting
        ' chkCatalogoActivo.Checked above would run chkLimiteDescuento_CheckedChanged, which
        ' overwrites and saves the stored limit, and the combo setup would trigger filtering.
        AddHandler txtBuscar.TextChanged, AddressOf txtBuscar_TextChanged
        AddHandler cbbFiltro.SelectedIndexChanged, AddressOf cbbFiltro_SelectedIndexChanged
        AddHandler cbbCategoria.SelectedIndexChanged, AddressOf cbbCategoria_SelectedIndexChanged
        AddHandler cbbCategoria.Validated, AddressOf cbbCategoria_Validated
        AddHandler chkCatalogoActivo.CheckedChanged, AddressOf chkLimiteDescuento_CheckedChanged
        AddHandler txtPorcentajeCatalogo.Validated, AddressOf txtPorcentajeCatalogo_Validated
        AddHandler dgvLista.CellDoubleClick, AddressOf dgvLista_CellDoubleClick
        AddHandler dgvLista.KeyDown, AddressOf dgvLista_KeyDown
    End Sub


    Private Sub cargarDatos()
        ' A new DataView is created on every call, so any RowFilter is lost and callers run
        ' filtrar afterwards.
        Dim dv = New DataView(LimitesDescuentoProductos.lista)
        With dgvLista
            .DataSource = dv
            .ClearSelection()
        End With
    End Sub
    Private Sub cargarCbbs()
        Dim tabla = New DataView(Categoria.listaTodas)
        ' Sorted and displayed by id; SelectedIndex -1 leaves no category chosen, which filtrar
        ' treats as no category condition.
        tabla.Sort = "id"
        With cbbCategoria
            .DataSource = tabla
            .ValueMember = "id"
            .DisplayMember = "id"
            .SelectedIndex = -1
        End With

        With cbbFiltro
            .Items.Clear()
            .Items.AddRange(LimitesDescuentoProductos.listaAplicaA)
            .SelectedIndex = 0
        End With

    End Sub
    Private Sub crearColumnas()
        With dgvLista
            ' Columns are defined by hand; their Name values are the keys that ids, editar and the
            ' key handler use to read cells.
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() {
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn
                     })


            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            .Columns(1).HeaderText = "Tipo"
            .Columns(1).DataPropertyName = "tipo"
            .Columns(1).Name = "tipo"
            .Columns(1).Width = 60

            .Columns(2).HeaderText = "Categoría/Grupo"
            .Columns(2).DataPropertyName = "categoria"
            .Columns(2).Name = "categoria"
            .Columns(2).Width = 100

            .Columns(3).HeaderText = "Código"
            .Columns(3).DataPropertyName = "codigo"
            .Columns(3).Name = "codigo"
            .Columns(3).Width = 100

            .Columns(4).HeaderText = "Nombre"
            .Columns(4).DataPropertyName = "nombre"
            .Columns(4).Name = "nombre"
            .Columns(4).MinimumWidth = 140
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(5).HeaderText = "Precio"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DataPropertyName = "precio"
            .Columns(5).Name = "precio"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(5).Width = 80

            .Columns(6).HeaderText = "Porcentaje"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DataPropertyName = "porcentaje"
            .Columns(6).Name = "porcentaje"
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = Constantes.FPorcentaje(3)
            .Columns(6).Width = 80

            .Columns(7).HeaderText = "Monto"
            .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DataPropertyName = "monto"
            .Columns(7).Name = "monto"
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(7).Width = 80

            .Columns(8).HeaderText = "Aplicado en"
            .Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Bound to excepcion, the same field filtrar compares with the cbbFiltro text.
            .Columns(8).DataPropertyName = "excepcion"
            .Columns(8).Name = "excepcion"
            .Columns(8).Width = 80
        End With
    End Sub


    Private Sub filtrar()
        Dim vista = DirectCast(dgvLista.DataSource, DataView)
        Dim filtro As String = ""
        ' Escapes the search text for a DataView LIKE: single quotes are doubled, and [, * and %
        ' are wrapped in brackets so they match literally.
        Dim filtroSimple = txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")

        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            filtro = String.Format("(codigo like '*{0}*' OR nombre Like '*{0}*') AND ", filtroSimple)
        End If

        If Not IsNothing(cbbFiltro.SelectedItem) AndAlso cbbFiltro.SelectedItem.ToString <> "< todos >" Then
            filtro &= String.Format("excepcion = '{0}' AND ", cbbFiltro.SelectedItem.ToString)
        End If

        ' With no category chosen, the trailing " AND " is removed; with one chosen, the category
        ' condition closes the chain, with its quotes doubled. An empty filtro clears RowFilter
        ' and shows all rows.
        If cbbCategoria.SelectedIndex = -1 Then
            If Not String.IsNullOrEmpty(filtro) Then
                filtro = filtro.Remove(filtro.Length - 5, 5)
            End If
        Else
            filtro &= " categoria = '" & cbbCategoria.SelectedValue.ToString.Replace("'", "''") & "'"
        End If
        vista.RowFilter = filtro
    End Sub


    ''' <summary>
    ''' Dispatches on the row's tipo text; any other type does nothing.
    ''' </summary>
    Private Sub editar(objetoId As Object, objetoTipo As Object)
        Select Case CStr(objetoTipo)
            Case "Catálogo"
                chkCatalogoActivo.Focus()
            Case "Categoría"
                f_cat = New EditarCategoria(p.usar_grupos_categorias, CStr(objetoId))
                f_cat.ShowDialog()
            Case "Producto"
                Dim Producto = New Producto(objetoId)
                ' Looks up a form already registered for this product id; if that form cannot be
                ' opened, the product builds a new one and it is registered so later requests
                ' reuse it.
                Dim f = DirectCast(hijosProducto.referencia(Producto.id), FormEdicion)

                If Utilidades.se_puede_abrir(f) Then
                    f.Show()
                Else
                    f = Producto.formEdicion
                    hijosProducto.registrar(f)
                    f.Show()
                End If
                f.Focus()
            Case Else
                Return
        End Select
    End Sub
    Private Sub refrescarDatos()
        ' Selecciono y muestro las filas que estaban seleccionadas y visibles
        Dim firstRowIndex = dgvLista.FirstDisplayedScrollingRowIndex
        ' Row indexes, not ids, are saved, so after the reload the same positions are reselected
        ' even if different records now sit there.
        Dim selectedRowIndex As New List(Of Integer)
        For Each row As DataGridViewRow In dgvLista.Rows
            If row.Selected Then
                selectedRowIndex.Add(row.Index)
            End If
        Next

        cargarDatos()
        ' cargarDatos replaced the view, so the filter must be applied again before the saved
        ' positions are restored.
        filtrar()
        dgvLista.ClearSelection()
        ' With no current cell, the rows reselected below are the only selected rows.
        dgvLista.CurrentCell = Nothing

        For Each row As DataGridViewRow In dgvLista.Rows
            If selectedRowIndex.Contains(row.Index) Then
                row.Selected = True
            End If
        Next

        ' If the reloaded, filtered list is shorter than the old scroll position, the assignment
        ' throws ArgumentOutOfRangeException; it is ignored and the default scroll stays.
        Try
            dgvLista.FirstDisplayedScrollingRowIndex = firstRowIndex
        Catch ex As ArgumentOutOfRangeException
        End Try
    End Sub


    ''' <summary>
    ''' Builds a comma-separated id list for the selected rows whose tipo equals the argument, each
    ''' id passed through Utilidades.fix. Two matching rows give "a, b" once the final ", " is
    ''' removed. With no match the result is an empty string, which the update methods treat as
    ''' nothing to do.
    ''' </summary>
    Private Function ids(tipo As String) As String
        Dim resultado = ""
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            If row.Cells("tipo").Value.ToString = tipo Then
                resultado &= Utilidades.fix(row.Cells("id").Value.ToString(), True, False) & ", "
            End If
        Next
        If resultado.Length >= 2 Then resultado = resultado.Remove(resultado.Length - 2, 2)
        Return resultado
    End Function
    ''' <summary>
    ''' tipo goes to limite_descuento_tipo ("monto" or "porcentaje" from the callers) and descuento
    ''' goes to limite_descuento; -1 is what QuitarLímite writes to remove a limit.
    ''' </summary>
    Private Sub updateProductos(tipo As String, descuento As Decimal, ids As String)
        If Not String.IsNullOrEmpty(ids) Then
            Dim sentencia = String.Format("UPDATE productos SET limite_descuento_tipo={0}, limite_descuento={1} WHERE id IN ({2})",
                              Utilidades.fix(tipo, True, False), Utilidades.fix(descuento, True, False), ids)
            Dal.Pg.Query.non_query(sentencia)
        End If
    End Sub
    ''' <summary>
    ''' Same statement as updateProductos, applied to the categorias table.
    ''' </summary>
    Private Sub updateCategorias(tipo As String, descuento As Decimal, ids As String)
        If Not String.IsNullOrEmpty(ids) Then
            Dim sentencia = String.Format("UPDATE categorias SET limite_descuento_tipo={0}, limite_descuento={1} WHERE id IN ({2})",
                              Utilidades.fix(tipo, True, False), Utilidades.fix(descuento, True, False), ids)
            Dal.Pg.Query.non_query(sentencia)
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs)
        filtrar()
    End Sub
    Private Sub cbbFiltro_SelectedIndexChanged(sender As Object, e As EventArgs)
        filtrar()
    End Sub
    Private Sub cbbCategoria_SelectedIndexChanged(sender As Object, e As EventArgs)
        filtrar()
    End Sub
    Private Sub cbbCategoria_Validated(sender As Object, e As EventArgs)
        filtrar()
    End Sub
    Private Sub chkLimiteDescuento_CheckedChanged(sender As Object, e As EventArgs)
        ' Turning the catalog limit on starts it at 0, and turning it off stores -1. Either way
        ' the parameters are saved at once and the grid is reloaded.
        If chkCatalogoActivo.Checked Then
            txtPorcentajeCatalogo.Enabled = True
            txtPorcentajeCatalogo.numero = 0
            p.limite_descuento_porcentaje_catalogo = 0
            txtPorcentajeCatalogo.Focus()
        Else
            txtPorcentajeCatalogo.numero = 0
            txtPorcentajeCatalogo.Enabled = False
            p.limite_descuento_porcentaje_catalogo = -1
        End If

        p.update()
        refrescarDatos()
    End Sub
    Private Sub txtPorcentajeCatalogo_Validated(sender As Object, e As EventArgs)
        ' Saves only when the number actually changed, so leaving the box without editing neither
        ' writes nor reloads.
        If p.limite_descuento_porcentaje_catalogo <> txtPorcentajeCatalogo.Numero Then
            p.limite_descuento_porcentaje_catalogo = txtPorcentajeCatalogo.Numero
            p.update()
            refrescarDatos()
        End If
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        ' Header double clicks (row -1) are ignored; the edited row is the first selected row,
        ' read from SelectedRows.
        If e.RowIndex = -1 Then Return
        editar(dgvLista.SelectedRows(0).Cells("id").Value, dgvLista.SelectedRows(0).Cells("tipo").Value)
    End Sub
    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs)
        If dgvLista.SelectedRows.Count = 0 Then Return
        ' Enter opens an editor for every selected row, so a multi-row selection can open several
        ' forms.
        If e.KeyCode = Keys.Enter Then
            For Each row As DataGridViewRow In dgvLista.SelectedRows
                editar(row.Cells("id").Value, row.Cells("tipo").Value)
            Next
        End If
        ' KeyCode carries no modifier flags, so these comparisons match only shortcuts set to a
        ' bare key.
        If e.KeyCode = QuitarLímiteToolStripMenuItem.ShortcutKeys Then QuitarLímiteToolStripMenuItem.PerformClick()
        If e.KeyCode = AplicarMontoToolStripMenuItem.ShortcutKeys Then AplicarMontoToolStripMenuItem.PerformClick()
        If e.KeyCode = AplicarPorcentajeToolStripMenuItem.ShortcutKeys Then AplicarPorcentajeToolStripMenuItem.PerformClick()
    End Sub
    Private Sub QuitarLímiteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitarLímiteToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Return
        If DialogResult.No = MessageBox.Show("¿Desea quitar los límites de descuento para la selección?",
                                             My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Return

        Me.Cursor = Cursors.WaitCursor
        ids("Categoría")
        ' Removing a limit writes type porcentaje with the -1 marker for the selected products and
        ' categories; catalog rows are not touched.
        updateProductos("porcentaje", -1D, ids("Producto"))
        updateCategorias("porcentaje", -1D, ids("Categoría"))
        refrescarDatos()

        Me.Cursor = Cursors.Default
    End Sub
    Private Sub AplicarPorcentajeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AplicarPorcentajeToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Return
        ' Reuses the picker while it can still be opened, otherwise creates a new one in
        ' Porcentaje mode. Show is modeless, so the update happens later in aplicar.
        If Not Utilidades.se_puede_abrir(f_descuento) Then
            f_descuento = New SeleccionarDescuento("Seleccione el límite de descuento a aplicar", SeleccionarDescuento.mostrar.Porcentaje)
        End If
        f_descuento.Show(Me)
    End Sub
    Private Sub AplicarMontoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AplicarMontoToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Return
        ' Same as the percentage item, except that a new picker starts in Monto mode.
        If Not Utilidades.se_puede_abrir(f_descuento) Then
            f_descuento = New SeleccionarDescuento("Seleccione el límite de descuento a aplicar", SeleccionarDescuento.mostrar.Monto)
        End If
        f_descuento.Show(Me)
    End Sub

    ''' <summary>
    ''' Raised from a product edit form; reloading and refiltering keep the grid in step.
    ''' </summary>
    Private Sub actualizar() Handles hijosProducto.Actualizar
        cargarDatos()
        filtrar()
    End Sub
    Private Sub actualizarCategoria() Handles f_cat.Actualizado
        ' Combos are reloaded first so a new or changed category appears; filtrar runs last,
        ' against the new view.
        cargarCbbs()
        cargarDatos()
        filtrar()
    End Sub
    ''' <summary>
    ''' Runs when the picker reports a choice. The ids come from the grid selection at that moment,
    ''' not from when the picker was opened. Any mode other than Porcentaje is written as monto.
    ''' </summary>
    Private Sub aplicar(descuento As Decimal, modo As SeleccionarDescuento.mostrar) Handles f_descuento.SeleccionModo
        Me.Cursor = Cursors.WaitCursor
        Dim campoModo As String = "monto"
        If modo = SeleccionarDescuento.mostrar.Porcentaje Then campoModo = "porcentaje"

        updateProductos(campoModo, descuento, ids("Producto"))
        updateCategorias(campoModo, descuento, ids("Categoría"))
        refrescarDatos()

        Me.Cursor = Cursors.Default
    End Sub

End Class
End Namespace
