' Shows a searchable grid of base product codes with their variation counts, from which bases are
' opened for editing, added or deleted. The constructor defines the grid columns and binds a
' DataView over Producto.listaCodigosBase, and the search box re-applies a RowFilter to that view.
' Edit and add windows are EditarBaseVariaciones forms registered with hijos. When hijos raises
' Actualizar, the list is reloaded and refiltered, the changed row is reselected, and Actualizado
' is raised to listeners of this window. After deletions the list is also rebuilt and the current
' filter re-applied, so the visible rows and the total label stay in step.
Imports System.Text.RegularExpressions
Namespace Gui
Public Class VariacionesProductos

    Public Event Actualizado(ByVal id As Object)

    Public Sub New()
        ' Llamada necesaria para diseñador.
        InitializeComponent()
        Me.Size = New System.Drawing.Size(610, 570)
        crear_columnas()
        cargar_lista()
        Me.Icon = My.Resources.inventario
    End Sub

    Private Sub crear_columnas()
        With dgvLista
            ' Turned off so the grid shows only the four columns below, bound through
            ' DataPropertyName.
            .AutoGenerateColumns = False
            .Columns.AddRange({
              New DataGridViewTextBoxColumn,
              New DataGridViewTextBoxColumn,
              New DataGridViewTextBoxColumn,
              New DataGridViewTextBoxColumn
            })
            .Columns(0).DataPropertyName = "id"
            ' The hidden column is named because eliminar and actualizar read it as Cells("id").
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            .Columns(1).HeaderText = "Código"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' The weights split the remaining width 30/70 between code and name once the fixed
            ' 80-pixel Variaciones column is placed.
            .Columns(1).FillWeight = 0.3
            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 0.7
            .Columns(3).HeaderText = "Variaciones"
            .Columns(3).DataPropertyName = "variaciones"
            .Columns(3).Width = 80
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
    End Sub

    Private Sub cargar_lista()
        ' Each load builds a fresh DataView and drops any earlier RowFilter, which is why callers
        ' run filtrar right after.
        Dim dv As New DataView(Producto.listaCodigosBase)
        With dgvLista
            .DataSource = dv
            lblTotal.Text = "Códigos en la lista: " & dv.Count.ToString
            .ClearSelection()
        End With
    End Sub

    Private Sub editar()
        If dgvLista.SelectedRows.Count <> 0 Then
            Dim id = CInt(dgvLista.SelectedRows(0).Cells(0).Value)
            ' When se_puede_abrir accepts the window hijos holds for this id, that window is
            ' brought forward instead of opening a second one.
            Dim frm = DirectCast(hijos.referencia(id), EditarBaseVariaciones)
            If Not se_puede_abrir(frm) Then
                frm = New EditarBaseVariaciones(id)
                hijos.registrar(frm)
            End If
            frm.Show()
            frm.Focus()
        End If
    End Sub

    Private Sub filtrar()
        Dim dv As DataView = dgvLista.DataSource
        Dim filtro = ""
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' The characters [, ], * and % are wrapped in brackets so LIKE treats them literally,
            ' and quotes are doubled. For example, 50% becomes 50[%] and O'Neil becomes O''Neil.
            ' Empty text leaves the filter blank, which shows every row.
            Dim texto = Regex.Replace(txtBuscar.Text, "[\[\]\*%]", "[$0]").Replace("'", "''")
            filtro = " (codigo like '*" & texto & "*') OR (nombre like '*" & texto & "*')"
        End If
        dv.RowFilter = filtro
        lblTotal.Text = "Códigos en la lista: " & dv.Count.ToString
    End Sub

    Private Sub eliminar()
        ' A single row gets a confirmation naming its code. Several rows get one generic prompt,
        ' and each failed delete is reported without stopping the loop.
        If dgvLista.SelectedRows.Count = 1 Then
            Dim bp = New BaseVariacionProducto(CInt(dgvLista.SelectedRows(0).Cells("id").Value))
            If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "el código base", bp.codigo & " " & bp.nombre), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                Try
                    bp.delete()
                    cargar_lista()
                    filtrar()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try
            End If
        ElseIf DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "los códigos base seleccionados"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            For Each fila As DataGridViewRow In dgvLista.SelectedRows
                Dim bp = New BaseVariacionProducto(CInt(fila.Cells("id").Value))
                Try
                    bp.delete()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try
            Next
            cargar_lista()
            filtrar()
        End If
    End Sub

    Private Sub VariacionesProducto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgvLista.ClearSelection()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub AgregarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarToolStripMenuItem.Click
        ' Integer.MinValue is the id passed when opening the editor for a new base.
        Dim frm = New EditarBaseVariaciones(Integer.MinValue)
        hijos.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' A RowIndex of -1 is the header row, which is ignored.
        If e.RowIndex <> -1 Then editar()
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count <> 0 Then
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Suppressed so that Enter does not move the selection down a row before
                    ' editing.
                    e.SuppressKeyPress = True
                    editar()
                Case Keys.Delete
                    eliminar()
            End Select
        End If
    End Sub

    Private Sub actualizar(id As Object) Handles hijos.Actualizar
        ' The filter is re-applied before the search, so a saved row hidden by the current filter
        ' is not reselected.
        cargar_lista()
        filtrar()
        For Each fila As DataGridViewRow In dgvLista.Rows
            If CInt(fila.Cells("id").Value) = CInt(id) Then
                fila.Selected = True
                dgvLista.CurrentCell = fila.Cells(1)
            End If
        Next
        ' Listeners always receive Integer.MinValue, not the id that was updated.
        RaiseEvent Actualizado(Integer.MinValue)
    End Sub

End Class
End Namespace
