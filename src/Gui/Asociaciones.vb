' Shows the ledger-account links returned by CuentaContable.lista_asociaciones in a grid bound
' through a DataView, filters them by search text, opens a per-type editor, and deletes selected
' links. Bank-account, category and product editors are tracked in three separate Hijos instances;
' editing an existing link reuses the editor that Hijos returns for that id when se_puede_abrir
' accepts it, otherwise a new one is created and registered. When an editor raises Actualizar, its
' handler stores the link type in tipo_actualizado before the shared actualizar reloads, refilters
' and reselects, so that order matters. Editing, deleting and reselection all read the hidden id
' and tipo grid columns.
Namespace Gui
Public Class Asociaciones

    ''' <summary>
    ''' These values must match the numbers in the data's tipo column, because editar converts that
    ''' cell to this enum and actualizar compares it as an Integer.
    ''' </summary>
    Private Enum TipoAsociacion
        CuentaBancaria = 0
        Categoria = 1
        Producto = 2
    End Enum

    ''' <summary>
    ''' Holds the single general-links window, which the Generales menu reuses and FormClosed closes
    ''' together with this form.
    ''' </summary>
    Private WithEvents f_generales As AsociacionesGenerales
    Private WithEvents hijos_cuentas As Hijos
    Private WithEvents hijos_categorias As Hijos
    Private WithEvents hijos_productos As Hijos

    ''' <summary>
    ''' Link type of the editor that raised the last Actualizar event.
    ''' </summary>
    Private tipo_actualizado As TipoAsociacion

    Public Sub New()
        InitializeComponent()
        Size = New Size(535, 570)

        ' Columns must exist before cargar_lista binds the data, because crear_columnas turns
        ' AutoGenerateColumns off and only these four bound columns are shown.
        crear_columnas()
        cargar_lista()

        ' Using one Hijos per type keeps editors apart by type, so a category and a product that
        ' share an id map to different editors.
        hijos_cuentas = New Hijos(Me)
        hijos_categorias = New Hijos(Me)
        hijos_productos = New Hijos(Me)

        Icon = My.Resources.catalogo

    End Sub

    Private Sub crear_columnas()
        With dgvLista
            .AutoGenerateColumns = False
            .Columns.AddRange({
                  New DataGridViewTextBoxColumn(),
                  New DataGridViewTextBoxColumn(),
                  New DataGridViewTextBoxColumn(),
                  New DataGridViewTextBoxColumn()
                 })

            ' Column 0 is read by index in editar and actualizar and by the name "id" in the
            ' delete paths, so both its index and its name must stay.
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            .Columns(1).HeaderText = "Cuenta Contable"
            .Columns(1).DataPropertyName = "cuenta_contable"
            ' Both visible columns use Fill with equal weights of 50, so they split the grid width
            ' evenly.
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(1).FillWeight = 50

            .Columns(2).HeaderText = "Asociada con"
            .Columns(2).DataPropertyName = "asociacion"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 50

            .Columns(3).DataPropertyName = "tipo"
            .Columns(3).Name = "tipo"
            .Columns(3).Visible = False
        End With
    End Sub

    Private Sub cargar_lista()
        ' Each load binds a new DataView, which drops the previous RowFilter; callers run filtrar
        ' afterwards to reapply the search text.
        Dim dv As New DataView(CuentaContable.lista_asociaciones())

        With dgvLista
            .DataSource = dv
            .ClearSelection()
        End With
    End Sub

    Private Sub editar()
        ' When several rows are selected, only the first selected row is opened.
        If dgvLista.SelectedRows.Count = 0 Then
            Return
        End If

        Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
        ' If the cell value matches no enum member, no Case applies and nothing opens.
        Dim tipo As TipoAsociacion = row.Cells("tipo").Value
        Dim id As Integer = row.Cells(0).Value

        Select Case tipo
            Case TipoAsociacion.CuentaBancaria
                editar_cuenta(id)
            Case TipoAsociacion.Categoria
                editar_categoria(id)
            Case TipoAsociacion.Producto
                editar_producto(id)
        End Select
    End Sub

    Private Sub editar_cuenta(id As Int32)
        ' If se_puede_abrir rejects the editor that referencia returns for this id, a fresh editor
        ' replaces it and is registered; otherwise the same window is shown again.
        Dim form As EditarAsociacionCuentaBancaria = hijos_cuentas.referencia(id)
        If Not se_puede_abrir(form) Then
            form = New EditarAsociacionCuentaBancaria(id)
            hijos_cuentas.registrar(form)
        End If
        form.Show()
        form.Focus()
    End Sub

    Private Sub editar_categoria(id As Int32)
        Dim form As EditarAsociacionCategoria = hijos_categorias.referencia(id)
        If Not se_puede_abrir(form) Then
            form = New EditarAsociacionCategoria(id)
            hijos_categorias.registrar(form)
        End If
        form.Show()
        form.Focus()
    End Sub

    Private Sub editar_producto(id As Int32)
        Dim form As EditarAsociacionProducto = hijos_productos.referencia(id)
        If Not se_puede_abrir(form) Then
            form = New EditarAsociacionProducto(id)
            hijos_productos.registrar(form)
        End If
        form.Show()
        form.Focus()
    End Sub

    Private Sub filtrar()
        Dim dv As DataView = dgvLista.DataSource
        Dim f As String = ""

        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            Dim texto As String = escapar_like(txtBuscar.Text)
            f = "asociacion like '*" + texto + "*' OR cuenta_contable like '*" + texto + "*'"
        End If

        ' Empty search text sets RowFilter to "", which shows all rows; typing ab gives
        ' "asociacion like '*ab*' OR cuenta_contable like '*ab*'".
        dv.RowFilter = f
    End Sub

    ''' <summary>
    ''' Escapes the text so the DataView filter takes it literally: brackets, * and % are wrapped in
    ''' brackets, and a quote is doubled so the string literal stays closed. For example, 50%
    ''' becomes 50[%] and O'Neil becomes O''Neil.
    ''' </summary>
    Private Function escapar_like(texto As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In texto
            If ch = "["c OrElse ch = "]"c OrElse ch = "*"c OrElse ch = "%"c Then
                sb.Append("[").Append(ch).Append("]")
            ElseIf ch = "'"c Then
                sb.Append("''")
            Else
                sb.Append(ch)
            End If
        Next
        Return sb.ToString()
    End Function

    Private Sub eliminar_uno()
        ' Callers ensure at least one row is selected. The link object is built from the first
        ' selected row before the user confirms.
        Dim cc As IAsociableConCuentaContable = get_linea(dgvLista.SelectedRows(0).Cells("tipo").Value, dgvLista.SelectedRows(0).Cells("id").Value)

        If DialogResult.Yes = MessageBox.Show("Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                cc.delete()
                ' Reloading and then refiltering removes the deleted row while keeping the current
                ' search.
                cargar_lista()
                filtrar()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub eliminar_varios()
        If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            ' Each row is deleted on its own: a failure shows its message and the loop goes on to
            ' the next row, and the list is reloaded once at the end.
            For Each row As DataGridViewRow In dgvLista.SelectedRows
                Dim cc As IAsociableConCuentaContable = get_linea(row.Cells("tipo").Value, row.Cells("id").Value)
                Try
                    cc.delete()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Next
            cargar_lista()
            filtrar()
        End If
    End Sub

    ''' <summary>
    ''' Maps the grid's type value to the matching link class, built from the id; a type outside the
    ''' enum returns Nothing.
    ''' </summary>
    Private Function get_linea(tipo As Object, id As Object) As IAsociableConCuentaContable
        Select Case CType(tipo, TipoAsociacion)
            Case TipoAsociacion.Categoria
                Return New AsociacionCategoria(CInt(id))
            Case TipoAsociacion.CuentaBancaria
                Return New AsociacionCuentaBancaria(CInt(id))
            Case TipoAsociacion.Producto
                Return New AsociacionProducto(CInt(id))
        End Select

        Return Nothing
    End Function

    Private Sub Asociaciones_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_generales)
    End Sub

    Private Sub Asociaciones_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        dgvLista.ClearSelection()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub CuentaBancariaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CuentaBancariaToolStripMenuItem.Click
        ' A menu item always opens a new editor with Integer.MinValue as its id, without looking
        ' up an existing one, and registers it with the same Hijos used for editing.
        Dim form As New EditarAsociacionCuentaBancaria(Integer.MinValue)
        hijos_cuentas.registrar(form)
        form.Show()
        form.Focus()
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' RowIndex -1 is the column header, so double-clicking the header does not open an editor.
        If e.RowIndex <> -1 Then editar()
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then Return

        Select Case e.KeyCode
            Case Keys.Enter
                ' Suppressing the key stops the grid from moving to the next row on Enter, so the
                ' row that gets edited is the one that was selected.
                e.SuppressKeyPress = True
                editar()
            Case Keys.Delete
                ' Deleting several rows uses the bulk confirmation message and per-row error
                ' handling.
                If dgvLista.SelectedRows.Count > 1 Then
                    eliminar_varios()
                Else
                    eliminar_uno()
                End If
        End Select
    End Sub

    Private Sub GeneralesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GeneralesToolStripMenuItem.Click
        ' Reuses the single general-links window unless se_puede_abrir rejects it.
        If Not se_puede_abrir(f_generales) Then
            f_generales = New AsociacionesGenerales()
        End If
        f_generales.Show()
        f_generales.Focus()
    End Sub

    Private Sub CategoriasToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CategoriasToolStripMenuItem.Click
        Dim form As New EditarAsociacionCategoria(Integer.MinValue)
        hijos_categorias.registrar(form)
        form.Show()
        form.Focus()
    End Sub

    Private Sub ProductosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ProductosToolStripMenuItem.Click
        Dim form As New EditarAsociacionProducto(Integer.MinValue)
        hijos_productos.registrar(form)
        form.Show()
        form.Focus()
    End Sub

    ''' <summary>
    ''' Reloads the list and selects the row whose id and type match the edited link. If the current filter
    ''' hides that row, nothing is selected.
    ''' </summary>
    Private Sub actualizar_productos(id As Object) Handles hijos_productos.Actualizar
        ' The type must be set before actualizar runs, because actualizar matches rows against it.
        tipo_actualizado = TipoAsociacion.Producto
        actualizar(id)
    End Sub

    Private Sub actualizar_cuentas(id As Object) Handles hijos_cuentas.Actualizar
        ' Same order as actualizar_productos: store the type, then reload.
        tipo_actualizado = TipoAsociacion.CuentaBancaria
        actualizar(id)
    End Sub

    Private Sub actualizar_categorias(id As Object) Handles hijos_categorias.Actualizar
        tipo_actualizado = TipoAsociacion.Categoria
        actualizar(id)
    End Sub

    Private Sub actualizar(id As Object)
        ' cargar_lista clears the selection, so afterwards only the matched row ends up selected.
        cargar_lista()
        filtrar()

        ' The match needs both the id and the type, because ids can repeat across types. For
        ' example, when product 7 is updated, a category with id 7 stays unselected and only the
        ' row with tipo 2 is selected.
        For Each row As DataGridViewRow In dgvLista.Rows
            If CInt(row.Cells(0).Value) = CInt(id) AndAlso CInt(row.Cells("tipo").Value) = CInt(tipo_actualizado) Then
                row.Selected = True
                ' The current cell is set to column 1 because column 0 is hidden and cannot be the
                ' current cell; this also scrolls the matched row into view.
                dgvLista.CurrentCell = row.Cells(1)
            End If
        Next

    End Sub

End Class
End Namespace
