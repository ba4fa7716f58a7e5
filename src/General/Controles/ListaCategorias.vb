' Shows the rows returned by an ICategoria as a sorted, searchable list and lets the user create,
' edit and delete them. The category object supplies the title, button text, data, column names,
' edit form and delete operation, so the form holds no category-specific logic of its own. Each
' successful change reloads the list, reapplies the current search and raises Actualizado so
' owners can refresh. One edit form is kept at a time, and its Actualizado event is handled by
' actualizar.
Imports DORSANIA.General.Controles.Edicion
Namespace General.Controles
Public Class ListaCategorias

    Public Delegate Sub ActualizadoEventHandler()
    ''' <summary>
    ''' Raised once the list has been reloaded, either after a deletion attempt or after the edit
    ''' form reports a change.
    ''' </summary>
    Public Event Actualizado As ActualizadoEventHandler

    ''' <summary>
    ''' Filled with desea_eliminar and the display text of the selected row when a single row is
    ''' deleted.
    ''' </summary>
    Const c_dialog_eliminando_el As String = "¿Desea eliminar {0} {1}?"
    ''' <summary>
    ''' Filled with desea_eliminar_varias when more than one row is selected.
    ''' </summary>
    Const c_dialog_eliminando_los As String = "¿Desea eliminar {0}?"

    Property id As Integer

    ''' <summary>
    ''' The current edit form; WithEvents lets actualizar handle its Actualizado event. It is kept
    ''' so that a second request focuses the open form instead of creating another one.
    ''' </summary>
    Dim WithEvents f_editar As Edicion.Form

    Dim _categoria As ICategoria

    Sub New(ByVal i_categoria As ICategoria)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _categoria = i_categoria

        Me.Text = _categoria.titulo
        btnNueva.Text = _categoria.boton_nuevo

        cargar_lista()
    End Sub

    Private Sub cargar_lista()
        ' A new DataView replaces the previous one and so drops any RowFilter, which is why
        ' callers run filtrar afterwards to restore the search.
        Dim data = New DataView(_categoria.lista())
        data.Sort = _categoria.display_member
        With lstCategorias
            .BeginUpdate()
            .DisplayMember = _categoria.display_member
            .ValueMember = _categoria.value_member
            .DataSource = data
            .EndUpdate()
        End With
    End Sub

    Private Sub filtrar()
        Dim data = CType(lstCategorias.DataSource, DataView)
        Dim buscar As New System.Text.StringBuilder()
        ' Escapes the search so it matches literally inside a RowFilter LIKE: brackets, * and %
        ' are wrapped in brackets and a single quote is doubled, so 50% becomes 50[%] and O'Neil
        ' becomes O''Neil.
        For Each ch As Char In txtBuscar.Text
            Select Case ch
                Case "["c, "]"c, "*"c, "%"c : buscar.Append("[").Append(ch).Append("]")
                Case "'"c : buscar.Append("''")
                Case Else : buscar.Append(ch)
            End Select
        Next
        ' Matches the search text anywhere in the display column, because the pattern has
        ' wildcards on both sides.
        data.RowFilter = _categoria.display_member & " like '*" & buscar.ToString() & "*'"
        lstCategorias.DataSource = data
        ' Clears any selection left after the filter changes, so Enter and Delete act only on a
        ' row the user picks again.
        lstCategorias.ClearSelected()
    End Sub

    Private Sub editar_categoria(Optional ByVal nueva As Boolean = False)
        ' A closed form is disposed but the field still points to it, so the field is dropped and
        ' a new form is created. A form that is still open is brought forward instead.
        If Not IsNothing(f_editar) Then
            If f_editar.IsDisposed Then
                f_editar = Nothing
            Else
                f_editar.Focus()
                Return
            End If
        End If
        ' A new record is requested by passing Nothing to form_edicion; otherwise the selected
        ' row's value_member value is passed.
        If nueva Then
            f_editar = _categoria.form_edicion(Nothing)
        Else
            f_editar = _categoria.form_edicion(lstCategorias.SelectedValue)
        End If

        f_editar.Show()
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub ListaCategorias_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Clearing the search fires TextChanged, which reruns filtrar and shows every row
            ' again.
            txtBuscar.Text = String.Empty
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub lstCategorias_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstCategorias.KeyDown
        ' Enter and Delete act only when a row is selected.
        If lstCategorias.SelectedIndex = -1 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                editar_categoria()
            Case Keys.Delete
                ' A single deletion uses SelectedValue and names the row in the prompt. A multiple
                ' deletion uses a generic prompt instead.
                If lstCategorias.SelectedItems.Count = 1 Then
                    Dim fila = CType(lstCategorias.SelectedItem, DataRowView)
                    If DialogResult.Yes = MessageBox.Show(String.Format(c_dialog_eliminando_el, _categoria.desea_eliminar, fila(_categoria.display_member).ToString), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                        ' If the delete fails, the exception message is shown and the list is
                        ' neither reloaded nor announced.
                        Try : _categoria.delete(lstCategorias.SelectedValue)
                            cargar_lista() : filtrar() : RaiseEvent Actualizado()
                        Catch ex As Exception : MessageBox.Show(ex.Message, Application.ProductName,
                                                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                    End If
                Else
                    If DialogResult.Yes = MessageBox.Show(String.Format(c_dialog_eliminando_los, _categoria.desea_eliminar_varias), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                        ' Each selected row is deleted by its first column. A row that fails shows
                        ' its message, and the loop continues with the remaining rows.
                        For Each fila As DataRowView In lstCategorias.SelectedItems
                            Try : _categoria.delete(fila(0))
                            Catch ex As Exception : MessageBox.Show(ex.Message, Application.ProductName,
                                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End Try
                        Next
                        ' Reloads once after all attempts, whether or not some of them failed.
                        cargar_lista() : filtrar() : RaiseEvent Actualizado()
                    End If
                End If
        End Select
    End Sub

    Private Sub lstCategorias_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCategorias.DoubleClick
        If lstCategorias.SelectedIndex <> -1 Then editar_categoria()
    End Sub

    Private Sub btnNueva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNueva.Click
        editar_categoria(True)
    End Sub

    ''' <summary>
    ''' Handles f_editar.Actualizado. It reloads the list and reapplies the search, then selects the
    ''' row whose value is id when one is given, and passes the notification on through this form's
    ''' Actualizado.
    ''' </summary>
    Public Sub actualizar(ByVal id) Handles f_editar.Actualizado
        cargar_lista() : filtrar()
        If Not IsNothing(id) Then lstCategorias.SelectedValue = id
        RaiseEvent Actualizado()
    End Sub

End Class
End Namespace
