' Lists the project rubros from RubroProyecto.lista_mantenimiento in a list box, filters them as
' the user types, and lets the user create, edit, delete and reorder them. Every change follows
' the same sequence: cargar_lista rebuilds the DataView, then filtrar reapplies the search text,
' because the new view has no RowFilter. After that the Actualizado event is raised. Editor
' windows are registered in hijos, and its Actualizar event comes back into actualizar so the list
' refreshes after an edit is saved.
Namespace Gui
Public Class RubrosProyectos
    Public Event Actualizado()

    Public Sub New()
        InitializeComponent()


        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Text = "Rubros Proyectos"
        cargar_lista()
        Me.Icon = My.Resources.compras

    End Sub
    Private Sub cargar_lista()
        ' Column 1 of the table is shown as the text and column 0 is the value, so SelectedValue
        ' and row(0) both hold the rubro's id.
        Dim dv As New DataView(RubroProyecto.lista_mantenimiento)
        With lstCategorias
            .BeginUpdate()
            .DisplayMember = dv.Table.Columns(1).ColumnName
            .ValueMember = dv.Table.Columns(0).ColumnName
            .DataSource = dv
            .EndUpdate()
        End With
    End Sub
    Private Sub filtrar()
        Dim dv As DataView = lstCategorias.DataSource
        ' Keeps the rows whose column-1 text contains the search text anywhere. For example,
        ' typing 50% produces like '*50[%]*', so the % is matched literally instead of as a
        ' wildcard.
        dv.RowFilter = dv.Table.Columns(1).ColumnName & " like '*" & escapar_filtro(txtBuscar.Text) & "*'"
        Me.lstCategorias.DataSource = dv
        lstCategorias.ClearSelected()
    End Sub
    Private Function escapar_filtro(ByVal texto As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In texto
            Select Case c
                ' Wildcard and bracket characters are wrapped in brackets so the filter expression
                ' treats them as plain text, and a single quote is doubled so it cannot end the
                ' string literal.
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function
    Private Sub editar()
        ' Both callers check SelectedIndex first, so a row is always selected here.
        Dim id As Integer = lstCategorias.SelectedValue
        Dim f As EditarRubroProyecto = hijos.referencia(id)
        ' An existing editor for this id is reused when se_puede_abrir accepts it. Otherwise a new
        ' editor is created and registered, so that its saves reach actualizar.
        If Not se_puede_abrir(f) Then
            f = New EditarRubroProyecto(id)
            hijos.registrar(f)
        End If
        f.Show()
        f.Focus()
    End Sub
    Private Sub eliminar()
        ' The rubro is loaded from the selected id so that its nombre can appear in the
        ' confirmation message.
        Dim s As New RubroProyecto(lstCategorias.SelectedValue)
        If DialogResult.Yes = _
            MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "el rubro de proyecto", s.nombre), _
                            Application.ProductName, _
                            MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question) Then

            ' Only a foreign-key failure is caught and reported. The list is reloaded and
            ' Actualizado is raised only when the delete succeeds.
            Try
                s.delete()
                cargar_lista()
                filtrar()
                RaiseEvent Actualizado()
            Catch ex As Dal.LlaveForaneaException
                MessageBox.Show("No se puede eliminar porque tiene documentos asociados.", _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End Try

        End If
    End Sub
    Private Sub eliminar_varios()
        If DialogResult.Yes = _
                    MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "los rubros seleccionados"), _
                                    Application.ProductName, _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question) Then
            ' Each selected rubro is deleted on its own. If one fails on a foreign key, its name
            ' is reported and the loop moves on to the rest. The list is reloaded once, after the
            ' loop ends.
            For Each row As DataRowView In Me.lstCategorias.SelectedItems
                Dim Rubro_proyecto As New RubroProyecto(row(0))
                Try
                    Rubro_proyecto.delete()
                Catch ex As Dal.LlaveForaneaException
                    MessageBox.Show(String.Format("No se pudo eliminar el rubro {0} porque tiene documentos asociados.", Rubro_proyecto.nombre), _
                                    Application.ProductName, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)
                End Try

            Next
            cargar_lista()
            filtrar()
            RaiseEvent Actualizado()
        End If
    End Sub

    Private Sub btnSubir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubir.Click
        If lstCategorias.SelectedItems.Count = 0 Then
            Return
        End If
        Dim Rubro_proyecto As New RubroProyecto(lstCategorias.SelectedValue)
        ' An orden of 1 is the top, so that item cannot move up. For example, orden 3 becomes 2
        ' and is saved through update.
        If Not Rubro_proyecto.orden = 1 Then
            Rubro_proyecto.orden -= 1
            Rubro_proyecto.update()
            cargar_lista()
            filtrar()
            Me.lstCategorias.ClearSelected()
            ' Reloading the list clears the selection, so the row with the same id is found and
            ' selected again, which lets repeated clicks keep moving the same rubro.
            For Each item In Me.lstCategorias.Items
                If item("id") = Rubro_proyecto.id Then
                    Me.lstCategorias.SelectedItem = item
                    Exit For
                End If
            Next
        End If


    End Sub
    Private Sub btnBajar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBajar.Click
        If lstCategorias.SelectedItems.Count = 0 Then
            Return
        End If
        Dim Rubro_proyecto As New RubroProyecto(lstCategorias.SelectedValue)
        ' The lower limit is the row count of the whole table, not of the filtered view. With 5
        ' rubros, an item at orden 5 stays where it is.
        If Not Rubro_proyecto.orden = DirectCast(lstCategorias.DataSource, DataView).Table.Rows.Count Then
            Rubro_proyecto.orden += 1
            Rubro_proyecto.update()
            cargar_lista()
            filtrar()
            Me.lstCategorias.ClearSelected()
            For Each item In Me.lstCategorias.Items
                If item("id") = Rubro_proyecto.id Then
                    Me.lstCategorias.SelectedItem = item
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub RubrosProyectos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Clearing the text fires TextChanged, which reruns filtrar, so every row is shown
            ' again.
            txtBuscar.Text = String.Empty
            txtBuscar.Focus()
        End If
    End Sub
    Private Sub lstCategorias_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstCategorias.KeyDown
        If lstCategorias.SelectedIndex = -1 Then Return
        Select Case e.KeyCode
            Case Keys.Enter
                editar()
            Case Keys.Delete
                ' A single selection goes to eliminar, which names the rubro in its message. A
                ' multiple selection goes to eliminar_varios, which asks once for all of them.
                If lstCategorias.SelectedItems.Count = 1 Then
                    eliminar()
                Else
                    eliminar_varios()
                End If
        End Select
    End Sub

    Private Sub lstCategorias_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCategorias.DoubleClick
        If lstCategorias.SelectedIndex = -1 Then Return
        editar()
    End Sub
    Private Sub btnNueva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNueva.Click
        ' Unlike editar, this always creates a new editor and passes Integer.MinValue as its id.
        ' Registering it lets its save reach actualizar.
        Dim new_rubro_proyecto As New EditarRubroProyecto(Integer.MinValue)
        hijos.registrar(new_rubro_proyecto)
        new_rubro_proyecto.Show()
    End Sub

    Public Overloads Sub actualizar(ByVal id As Object) Handles hijos.Actualizar
        cargar_lista()
        filtrar()
        ' The edited rubro is selected again after the list is reloaded and filtered, and
        ' Actualizado passes the change on to this form's own listeners.
        Me.lstCategorias.SelectedValue = id
        RaiseEvent Actualizado()
    End Sub

End Class
End Namespace
