' A Windows Forms window lists card providers from ProveedorTarjeta.lista and filters the list as
' the user types in the search box. Enter or double-click opens an EditarProveedor editor for the
' selected item, and the new button opens one with an empty id. Delete removes one or several
' selected providers after a confirmation prompt. After a deletion, or when the editor raises
' Actualizado, the list is reloaded, the search filter is applied again, and this form raises its
' own Actualizado. The f_cat field holds the latest editor so that its event reaches actualizar.
Namespace Gui
Public Class ProveedoresTarjeta

    Private Shared _instance As ProveedoresTarjeta
    Private WithEvents f_cat As EditarProveedor
    Public Event Actualizado()

    Public Sub New()
        InitializeComponent()
        cargar_lista()
        Me.Icon = My.Resources.proveedores
    End Sub

    Private Sub cargar_lista()
        Dim dv As DataView
        dv = New DataView(ProveedorTarjeta.lista)
        ' The first column is used for sorting, for the displayed text and for the selected value.
        dv.Sort = dv.Table.Columns(0).ColumnName
        With lstCategorias
            .BeginUpdate()
            .DisplayMember = dv.Table.Columns(0).ColumnName
            .ValueMember = dv.Table.Columns(0).ColumnName
            .DataSource = dv
            .EndUpdate()
        End With
    End Sub

    Private Sub filtrar()
        Dim dv As DataView
        dv = lstCategorias.DataSource
        Dim texto As New System.Text.StringBuilder
        For Each c As Char In txtBuscar.Text
            ' LIKE wildcards and brackets are wrapped in brackets so they match literally, and a
            ' single quote is doubled so it stays inside the string literal. For example, typing
            ' a*b gives the filter like '*a[*]b*'.
            If c = "*"c OrElse c = "%"c OrElse c = "["c OrElse c = "]"c Then
                texto.Append("[").Append(c).Append("]")
            ElseIf c = "'"c Then
                texto.Append("''")
            Else
                texto.Append(c)
            End If
        Next
        ' An empty search box gives like '**', which matches every row.
        dv.RowFilter = dv.Table.Columns(0).ColumnName + " like '*" + texto.ToString() + "*'"
        lstCategorias.DataSource = dv
        ' Clears the selection so the list does not keep a highlighted row after the filter
        ' changes.
        lstCategorias.ClearSelected()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub


    Private Sub ProveedoresTarjeta_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            txtBuscar.Text = String.Empty
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub lstCategorias_KeyDown(sender As Object, e As KeyEventArgs) Handles lstCategorias.KeyDown
        ' Enter and Delete do nothing when no row is selected.
        If lstCategorias.SelectedIndex = -1 Then
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            f_cat = New EditarProveedor(CStr(lstCategorias.SelectedValue))
            f_cat.Show()
        ElseIf e.KeyCode = Keys.Delete Then
            If lstCategorias.SelectedItems.Count = 1 Then
                Dim proveedor As ProveedorTarjeta
                proveedor = New ProveedorTarjeta(lstCategorias.SelectedValue.ToString)
                If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "el proveedor", proveedor.id), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                    Try
                        proveedor.delete()
                        ' cargar_lista binds a new, unfiltered view, so filtrar must run after it
                        ' to apply the current search text again.
                        cargar_lista()
                        filtrar()
                        RaiseEvent Actualizado()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
                End If
            Else
                If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "los proveedores seleccionados"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                    ' A failed delete shows its message and the loop moves on to the next
                    ' provider. The list is reloaded once, after all deletions.
                    For Each x As DataRowView In lstCategorias.SelectedItems
                        Dim proveedor As ProveedorTarjeta
                        proveedor = New ProveedorTarjeta(x(0).ToString)
                        Try
                            proveedor.delete()
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End Try
                    Next
                    cargar_lista()
                    filtrar()
                    RaiseEvent Actualizado()
                End If
            End If
        End If
    End Sub


    Private Sub lstCategorias_DoubleClick(sender As Object, e As EventArgs) Handles lstCategorias.DoubleClick
        If lstCategorias.SelectedIndex = -1 Then
            Exit Sub
        End If
        f_cat = New EditarProveedor(lstCategorias.SelectedValue.ToString)
        f_cat.Show()
    End Sub

    Private Sub btnNueva_Click(sender As Object, e As EventArgs) Handles btnNueva.Click
        f_cat = New EditarProveedor("")
        f_cat.Show()
        f_cat.Focus()
    End Sub

    ''' <summary>
    ''' Runs when the editor raises Actualizado with a provider id. The list is reloaded and
    ''' filtered before that id is selected.
    ''' </summary>
    Public Sub actualizar(ByVal id As String) Handles f_cat.Actualizado
        cargar_lista()
        filtrar()
        lstCategorias.SelectedValue = id
        RaiseEvent Actualizado()
    End Sub

End Class
End Namespace
