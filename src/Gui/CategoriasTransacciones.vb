' Shows transaction categories in a grid bound to a DataView, narrowed by a search box and an
' all/income/expense combo. The constructor builds the columns, fills the combo and loads the
' data, and only then sets inicializado and selects the combo entry, so the first filter runs
' against a bound DataView. Editing opens child editor forms tracked by hijos, whose Actualizar
' event reloads the list, reapplies the filter and reselects the saved row. Deletion works row by
' row and handles categories still in use.
Namespace Gui
Public Class CategoriasTransacciones
    Inherits Form

    ''' <summary>
    ''' Stays False until the constructor has bound the grid, so filtrar ignores control events
    ''' raised before a DataView exists.
    ''' </summary>
    Private inicializado As Boolean

    Public Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Text = "Categorías de Transacciones"
        ' Without auto-generation only the three columns below are shown, yet the DataView still
        ' exposes the table's other fields, such as tipo used by filtrar.
        dgvLista.AutoGenerateColumns = False
        dgvLista.Columns.Clear()

        crear_columnas()

        cargar_cbb()
        cargar_lista()

        Me.Icon = My.Resources.clientes
        inicializado = True
        ' Index 1 is "Ingresos", so the form opens listing income categories only; the change
        ' fires SelectedIndexChanged, which runs filtrar now that inicializado is True.
        cbbFiltro.SelectedIndex = 1
    End Sub
    Private Sub crear_columnas()
        With Me.dgvLista
            .Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {
                              New System.Windows.Forms.DataGridViewTextBoxColumn(),
                              New System.Windows.Forms.DataGridViewTextBoxColumn(),
                              New System.Windows.Forms.DataGridViewTextBoxColumn()})
            ' The hidden id column is read by position in editar and by the name "id" in eliminar
            ' and actualizado.
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            .Columns(1).HeaderText = "Nombre"
            .Columns(1).DataPropertyName = "nombre"
            .Columns(1).Name = "nombre"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).HeaderText = "Tipo"
            .Columns(2).DataPropertyName = "nombre_tipo"
            .Columns(2).Width = 120
        End With
    End Sub
    Private Sub cargar_lista()
        ' Each call binds a fresh DataView, which drops any previous RowFilter, so callers that
        ' need the current filter must run filtrar afterwards.
        Dim dv As New System.Data.DataView(Transaccion.lista_categorias_todas())
        With dgvLista
            .DataSource = dv
            ToolStripCuenta.Text = dv.Count.ToString
            .ClearSelection()
        End With

    End Sub

    Private Sub cargar_cbb()
        With cbbFiltro.Items
            .Add("Todo")
            .Add("Ingresos")
            .Add("Egresos")
        End With
    End Sub

    ''' <summary>
    ''' Wraps wildcard and bracket characters in brackets so a DataView Like match treats them
    ''' literally, and doubles single quotes so the text cannot end the string literal; "50% o'x"
    ''' becomes "50[%] o''x".
    ''' </summary>
    Private Function escapar_filtro(texto As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In texto
            Select Case ch
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function

    Private Sub filtrar()
        If Not inicializado Then Exit Sub
        Dim dv As DataView = dgvLista.DataSource
        Dim strComandoFiltro As String = ""
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' The trailing " AND " lets a type condition be appended directly.
            strComandoFiltro = "nombre Like '*" & escapar_filtro(txtBuscar.Text) & "*' AND "
        End If
        If CStr(cbbFiltro.SelectedItem) = "Todo" Then
            If Not String.IsNullOrEmpty(strComandoFiltro) Then
                strComandoFiltro = strComandoFiltro.Remove(strComandoFiltro.Length - 5, 5)
            End If
        ElseIf CStr(cbbFiltro.SelectedItem) = "Ingresos" Then
            strComandoFiltro = strComandoFiltro & " tipo = " & Utilidades.fix(Transaccion.CategoriaTipo.Ingresos, True, False)
        Else
            strComandoFiltro = strComandoFiltro & " tipo = " & Utilidades.fix(Transaccion.CategoriaTipo.Egresos, True, False)
        End If

        dv.RowFilter = strComandoFiltro

        If dgvLista.Columns(0).Visible = True Then dgvLista.Columns(0).Visible = False
        ToolStripCuenta.Text = dv.Count.ToString
    End Sub

    Private Sub editar(Optional nueva As Boolean = False)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.EditarCategoriasTransacciones) Then
            MessageBox.Show("No tiene permitido editar categorías de transacciones.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Integer.MinValue is also the value passed to the editor for a new category.
        Dim id As Integer = Integer.MinValue
        Dim frm As EditarCategoriaTransaccion
        If Not nueva AndAlso dgvLista.SelectedRows.Count = 0 Then Exit Sub
        If nueva Then
            frm = New EditarCategoriaTransaccion(Integer.MinValue)
        Else
            id = dgvLista.SelectedRows(0).Cells(0).Value
            ' An editor already open for this id is reused; a new one is built only when
            ' se_puede_abrir rejects the stored reference.
            frm = hijos.referencia(id)
            If Not se_puede_abrir(frm) Then
                frm = New EditarCategoriaTransaccion(id)
            End If
        End If
        hijos.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub eliminar()
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.EditarCategoriasTransacciones) Then
            MessageBox.Show("No tiene permitido editar categorías de transacciones.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If Windows.Forms.DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las categorías seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        End If
        ' Each selected row is deleted on its own; a failure shows a message and processing
        ' continues with the next row.
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim nombre As String = row.Cells("nombre").Value.ToString
            Try
                Transaccion.Categorias.eliminar(row.Cells("id").Value)
                dgvLista.Rows.RemoveAt(row.Index)
            Catch ex As Dal.LlaveForaneaException
                ' The foreign-key error means transactions still use the category; the user
                ' decides per category whether to reassign them as not assigned and delete, and
                ' declining leaves the row in place.
                If DialogResult.Yes = MessageBox.Show(String.Format("Hay transacciones asignadas a la categoría {0}, ¿desea categorizar estas transacciones como 'no asignada' y eliminar la categoría {0}?", nombre), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                    Try
                        Transaccion.Categorias.eliminar_y_marcar_no_asignada(row.Cells("id").Value)
                        dgvLista.Rows.RemoveAt(row.Index)
                    Catch ex2 As Exception
                        MessageBox.Show(ex2.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End Try
        Next

    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub
    Private Sub AgregarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarToolStripMenuItem.Click
        editar(True)
    End Sub

    Private Sub cbbFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbFiltro.SelectedIndexChanged
        filtrar()
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' RowIndex -1 is the column header, which must not open an editor.
        If e.RowIndex = -1 Then Exit Sub
        editar()
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Delete
                eliminar()
            Case Keys.Enter
                ' Suppressing the key keeps the grid from moving to the next row, so editar opens
                ' the row the user pressed Enter on.
                e.SuppressKeyPress = True
                editar()
        End Select
    End Sub

    ''' <summary>
    ''' Receives the id of the saved category, reloads the list, reapplies the current filter, then
    ''' selects and scrolls to that row only if it remains visible under the filter.
    ''' </summary>
    Public Sub actualizado(ByVal id As Object) Handles hijos.Actualizar
        cargar_lista()
        filtrar()
        For Each row As DataGridViewRow In dgvLista.Rows
            If CInt(row.Cells("id").Value) = Utilidades.nz_integer(id) Then
                dgvLista.ClearSelection()
                row.Selected = True
                dgvLista.FirstDisplayedScrollingRowIndex = row.Index
                Exit For
            End If
        Next
    End Sub
End Class
End Namespace
