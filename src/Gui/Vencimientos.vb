' Shows vencimientos in a searchable list box and starts editing, creating and deleting them from
' it. cargar_lista binds the list to a new DataView. filtrar then applies the search text as a
' RowFilter on that view, so every reload is followed by filtrar to keep the current filter.
' Editor windows are registered with hijos, whose Actualizar event reloads the list and reselects
' the saved item. Any change is announced through the Actualizado event.
Imports System.Text.RegularExpressions
Imports DORSANIA.Gui.Utilidades
Imports DORSANIA.Dal

Namespace Gui
Public Class Vencimientos
    Inherits Form

    Public Event Actualizado()

    Private WithEvents f_cat As EditarVencimiento

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        cargar_lista()

        Icon = My.Resources.inventario
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Private Sub cargar_lista()
      Dim vista = New DataView(Vencimiento.listaCombo)
      With lstVencimientos
         .BeginUpdate()
         ' Column 1 supplies the shown text and column 0 the id read back through SelectedValue.
         ' BeginUpdate and EndUpdate hold off redrawing while the binding changes.
         .DisplayMember = vista.Table.Columns(1).ColumnName
         .ValueMember = vista.Table.Columns(0).ColumnName
         .DataSource = vista
         .EndUpdate()
      End With
    End Sub

    Private Sub filtrar()
        Dim vista = CType(lstVencimientos.DataSource, DataView)
        ' Wraps [, ], * and % in brackets so they match literally in LIKE, and doubles single
        ' quotes so typed text cannot end the literal. For example, "50%" becomes "50[%]".
        Dim patron = Regex.Replace(txtBuscar.Text, "[\[\]\*%]", "[$0]").Replace("'", "''")
        ' The asterisks on both sides make this a contains match. An empty search gives like '**',
        ' which keeps every row.
        vista.RowFilter = vista.Table.Columns(1).ColumnName & " like '*" & patron & "*'"
        lstVencimientos.DataSource = vista
        lstVencimientos.ClearSelected()
    End Sub

    Private Sub editar()
        Dim id = CInt(lstVencimientos.SelectedValue)

        ' An editor already open for this id is reused. A new one is created and registered only
        ' when se_puede_abrir rejects it.
        Dim f = CType(hijos.referencia(id), EditarVencimiento)
        If Not (se_puede_abrir(f)) Then
            f = New EditarVencimiento(id)
            hijos.registrar(f)
        End If

        f.Show()
        f.Focus()
    End Sub

    Private Sub eliminar()
        Dim l = New Vencimiento(CInt(lstVencimientos.SelectedValue))

        If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "el vencimiento", l.nombre), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            ' If delete raises LlaveForaneaException, the reload and the Actualizado event are
            ' skipped and only the warning is shown.
            Try
                l.delete()
                cargar_lista()
                filtrar()
                RaiseEvent Actualizado()
            Catch ex As LlaveForaneaException
                MessageBox.Show("No se puede eliminar porque aparece en ventas o compras.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub eliminar_varios()
      If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "los vencimientos seleccionados"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
         ' Each row is deleted on its own, so a failure reports that item and the loop goes on.
         ' The reload and event run once afterwards, even if every delete failed.
         For Each o As DataRowView In lstVencimientos.SelectedItems
            Dim l = New Vencimiento(CInt(o.Item(0)))
            Try
               l.delete()
            Catch ex As LlaveForaneaException
               MessageBox.Show(String.Format("No se pudo eliminar el vencimiento {0} porque tiene documentos asociados.", l.nombre), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
         Next
         cargar_lista()
         filtrar()
         RaiseEvent Actualizado()
      End If
    End Sub


    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub Vencimientos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            txtBuscar.Text = String.Empty
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub lstVencimientos_KeyDown(sender As Object, e As KeyEventArgs) Handles lstVencimientos.KeyDown
      ' Keys act only with a selection. Delete chooses single or multiple removal by the selected
      ' count.
      If lstVencimientos.SelectedIndex <> -1 Then
         Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                editar()
            Case Keys.Delete
               If lstVencimientos.SelectedItems.Count = 1 Then
                  eliminar()
               Else
                  eliminar_varios()
               End If
         End Select
      End If
    End Sub

    Private Sub lstVencimientos_DoubleClick(sender As Object, e As EventArgs) Handles lstVencimientos.DoubleClick
        If lstVencimientos.SelectedIndex = -1 Then Return
        editar()
    End Sub

    Private Sub btnNueva_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
      ' The new editor gets Integer.MinValue as its id, where editar passes a list value.
      Dim f As New EditarVencimiento(Integer.MinValue)
      hijos.registrar(f)
      f.Show()
    End Sub

    Public Sub actualizar(id As Object) Handles hijos.Actualizar
        cargar_lista()
        filtrar()
        ' Reselects the saved item after the reload and filter.
        lstVencimientos.SelectedValue = id
        RaiseEvent Actualizado()
    End Sub
End Class
End Namespace
