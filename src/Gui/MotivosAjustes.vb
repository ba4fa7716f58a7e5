' Shows the MotivoAjuste records in a searchable list: a sorted DataView built from
' MotivoAjuste.lista() is bound to lstMotivos, and typing in txtBuscar narrows it through a
' RowFilter. Enter or double-click opens an EditarMotivoAjuste window for the selected row, and
' the new button opens one with Integer.MinValue. Delete removes one or several rows after
' confirmation. Every delete, and every Actualizado from the editor, rebuilds the list, reapplies
' the filter and raises this form's own Actualizado.
Imports DORSANIA.Controller

Namespace Gui
Public Class MotivosAjustes
    Private Shared _instance As MotivosAjustes
    Private WithEvents f_cat As EditarMotivoAjuste
    ''' <summary>
    ''' Creates the shared form on the first call and returns that same form on later calls.
    ''' </summary>
    Public Shared Function instance() As MotivosAjustes
        If IsNothing(_instance) Then
            _instance = New MotivosAjustes
        End If
        Return _instance
    End Function

    Public Sub New()


        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cargar_lista()
        Me.Icon = My.Resources.inventario
    End Sub

    Private Sub cargar_lista()
        Dim dv = New DataView(MotivoAjuste.lista())
        ' Column 1 is both the sort key and the displayed text, while column 0 is the value handed
        ' to the editor and to MotivoAjuste.
        dv.Sort = dv.Table.Columns(1).ColumnName
        With lstMotivos
            .BeginUpdate()
            .DisplayMember = dv.Table.Columns(1).ColumnName
            .ValueMember() = dv.Table.Columns(0).ColumnName
            .DataSource = dv
            .EndUpdate()
        End With
    End Sub

    Private Sub filtrar()
        Dim dv As DataView = lstMotivos.DataSource
        ' "[" is escaped before "*" and "%", so the brackets added for those are not escaped
        ' again; for example, "5%" gives a filter like '*5[%]*' and matches a literal percent
        ' sign.
        dv.RowFilter = dv.Table.Columns(1).ColumnName & " like '*" & txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*'"
        lstMotivos.DataSource = dv
        ' Drops the selection the list makes when it rebinds, so no row is left selected without
        ' the user choosing it.
        lstMotivos.ClearSelected()
    End Sub

    Private Sub editar_motivo()
        If lstMotivos.SelectedIndex <> -1 Then
            f_cat = EditarMotivoAjuste.instance(lstMotivos.SelectedValue)
            f_cat.Show()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub MotivosAjustes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            txtBuscar.Text = String.Empty
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub lstMotivos_KeyDown(sender As Object, e As KeyEventArgs) Handles lstMotivos.KeyDown
        ' Enter and Delete are ignored when no row is selected.
        If lstMotivos.SelectedIndex <> -1 Then
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Stops the Enter key from being processed any further after it opens the
                    ' editor.
                    e.SuppressKeyPress = True
                    editar_motivo()
                Case Keys.Delete
                    If lstMotivos.SelectedItems.Count = 1 Then
                        Dim m = New MotivoAjuste(lstMotivos.SelectedValue)
                        If vbYes = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "el motivo", m.nombre), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                            Try
                                m.delete()
                                cargar_lista()
                                filtrar()
                                RaiseEvent Actualizado()
                            Catch ex As Exception
                                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try
                        End If
                    ElseIf vbYes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "los motivos seleccionados"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                        ' A row that fails to delete shows its own message, and the loop goes on
                        ' with the remaining rows.
                        For Each r As DataRowView In lstMotivos.SelectedItems
                            Dim m = New MotivoAjuste(r(0))
                            Try
                                m.delete()
                            Catch ex As Exception
                                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try
                        Next
                        cargar_lista()
                        filtrar()
                        RaiseEvent Actualizado()
                    End If
            End Select
        End If
    End Sub

    Private Sub lstMotivos_DoubleClick(sender As Object, e As EventArgs) Handles lstMotivos.DoubleClick
        editar_motivo()
    End Sub

    Private Sub btnNueva_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        ' Passes Integer.MinValue instead of an id taken from the list.
        f_cat = EditarMotivoAjuste.instance(Integer.MinValue)
        f_cat.Show()
        f_cat.Focus()
    End Sub

    Public Sub actualizar(id As Integer) Handles f_cat.Actualizado
        cargar_lista()
        filtrar()
        ' This must come after filtrar, because filtrar clears the selection.
        lstMotivos.SelectedValue = id
        RaiseEvent Actualizado()
    End Sub

    Public Event Actualizado()



End Class
End Namespace
