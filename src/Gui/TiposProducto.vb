' Shows product types from Producto.listaTipos in a list box, filters them as the user types in
' the search box, and opens an editor or deletes the selected types. The list is bound to a
' DataView of that table, and filtrar reads that view back from the list, so each reload is
' followed by filtrar to keep the current search. Every delete and every save reported by the
' editor reloads the list and raises Actualizado so listeners can refresh too.
Imports System.Windows.Forms
Imports System.Data

Namespace Gui
Public Class TiposProducto
    ''' <summary>
    ''' Held WithEvents so that actualizar runs when the editor raises Actualizado.
    ''' </summary>
    Dim WithEvents f_editar As EditarTipoProducto
    Public Event Actualizado()

    Public Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        'Cargar icono
        Me.Icon = My.Resources.catalogo
        cargar_lista()
    End Sub

    Private Sub cargar_lista()
        Dim categorias As New DataView(Producto.listaTipos())
        With lista
            .BeginUpdate()
            ' Columns are taken by position: column 1 is the text shown and column 0 is the id
            ' later passed to TipoProducto.
            .DisplayMember = categorias.Table.Columns(1).ColumnName
            .ValueMember = categorias.Table.Columns(0).ColumnName
            .DataSource = categorias
            .EndUpdate()
        End With
    End Sub

    Private Sub filtrar()
        Dim dv As DataView = lista.DataSource
        Dim filtro As String = ""
        ' Empty search text leaves the filter as an empty string, which shows every row.
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            Dim texto As New System.Text.StringBuilder()
            ' Escapes the text for a RowFilter LIKE pattern: a quote is doubled and bracket or
            ' wildcard characters are wrapped in brackets so they match literally, e.g. "50%"
            ' becomes nombre like '*50[%]*'.
            For Each c As Char In txtBuscar.Text
                Select Case c
                    Case "'"c
                        texto.Append("''")
                    Case "["c, "]"c, "*"c, "%"c
                        texto.Append("[").Append(c).Append("]")
                    Case Else
                        texto.Append(c)
                End Select
            Next
            filtro = "nombre like '*" & texto.ToString() & "*'"
        End If
        dv.RowFilter = filtro
        lista.DataSource = dv
        ' Nothing stays selected after the rows change.
        lista.ClearSelected()
    End Sub

    Private Sub eliminar_una()
        ' Reads SelectedValue, so this only runs when exactly one item is selected, as
        ' lista_KeyDown checks.
        Dim cate As New TipoProducto(CInt(lista.SelectedValue))
        Dim esp As String = My.Resources.DeseaEliminar
        If DialogResult.No = MessageBox.Show(String.Format(esp, "el tipo de producto", cate.nombre), _
                                             Application.ProductName, _
                                             MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        End If

        Try
            cate.delete()
            cargar_lista()
            filtrar()
            RaiseEvent Actualizado()

        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub eliminar_varias()
        If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "los tipos de producto seleccionados"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Dim dv As DataRowView
            Dim cat As TipoProducto
            ' Each failed delete shows its own message and the loop goes on; the list reloads once
            ' after all items, even if some failed.
            For Each dv In lista.SelectedItems
                cat = New TipoProducto(CInt(dv(0)))
                Try
                    cat.delete()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Next

            cargar_lista()
            filtrar()
            RaiseEvent Actualizado()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub TiposProducto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Clearing the text fires TextChanged, which removes the filter.
                txtBuscar.Text = String.Empty
                txtBuscar.Focus()
        End Select
    End Sub

    Private Sub lista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lista.KeyDown
        ' SelectedIndex is -1 when nothing is selected; Enter and Delete are then ignored.
        If lista.SelectedIndex <> -1 Then
            Select Case e.KeyCode
                Case Keys.Enter
                    f_editar = New EditarTipoProducto(CInt(lista.SelectedValue))
                    f_editar.ShowDialog()
                    f_editar.Dispose()
                    f_editar = Nothing
                Case Keys.Delete
                    If lista.SelectedItems.Count = 1 Then
                        eliminar_una()
                    Else
                        eliminar_varias()
                    End If
            End Select
        End If
    End Sub

    Private Sub lista_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lista.DoubleClick
        If lista.SelectedIndex <> -1 Then
            f_editar = New EditarTipoProducto(CInt(lista.SelectedValue))
            f_editar.ShowDialog()
        End If
    End Sub

    Private Sub btnNueva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNueva.Click
        If Utilidades.se_puede_abrir(f_editar) Then
            Utilidades.cerrar_si_se_puede(f_editar)
        End If
        ' Integer.MinValue is passed instead of an existing id when creating a new type.
        f_editar = New EditarTipoProducto(Integer.MinValue)
        f_editar.ShowDialog()
        f_editar.Focus()

    End Sub

    ''' <summary>
    ''' The editor passes the saved id; after reloading and refiltering, that id is selected and the
    ''' event is passed on to this form's listeners.
    ''' </summary>
    Public Sub actualizar(ByVal id As Object) Handles f_editar.Actualizado
        cargar_lista()
        filtrar()

        lista.SelectedValue = CInt(id)
        RaiseEvent Actualizado()
    End Sub
End Class
End Namespace
