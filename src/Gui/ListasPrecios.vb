' Shows the price lists in a list box that a search box filters by name, and opens editor windows
' for them or deletes them. cargar_lista binds a new DataView over ListaPrecios.lista, and filtrar
' sets a row filter on that same view, so every reload is followed by filtrar to bring back the
' current search. Editing, deleting and creating are refused or disabled when ParametroGeneral
' reports es_sucursal. Editor windows are tracked in hijos, and when one raises Actualizar the
' list is reloaded, the given id is reselected and Actualizado is raised.
Imports System.Text.RegularExpressions
Namespace Gui
Public Class ListasPrecios
    Public Sub New()
        ' Llamada necesaria al diseñador.
        InitializeComponent()
        cargar_lista()
        Me.Size = New Size(310, 423)
        Me.btnNueva.Enabled = Not (New ParametroGeneral).es_sucursal
    End Sub

#Region "Winform Method"
    Private Sub cargar_lista()
        Dim vl As DataView = New DataView(ListaPrecios.lista)
        With Me.Lista
            .BeginUpdate()
            ' Column 1 is shown and column 0 is returned as SelectedValue, which editar and
            ' eliminar use as the list id.
            .DisplayMember = vl.Table.Columns(1).ColumnName
            .ValueMember = vl.Table.Columns(0).ColumnName
            .DataSource = vl
            .EndUpdate()
        End With
    End Sub

    Private Sub filtrar()
        Dim vl As DataView = Me.Lista.DataSource
        ' Wraps [, ], * and % in brackets so LIKE treats them as plain text, and doubles quotes so
        ' the literal stays closed. For example, "50%" becomes "50[%]", giving the filter nombre
        ' like '*50[%]*'.
        Dim texto As String = Regex.Replace(Me.txtBuscar.Text, "[\[\]\*%]", "[$0]").Replace("'", "''")
        vl.RowFilter = "nombre like '*" & texto & "*'"
        Me.Lista.DataSource = vl
        ' Clears the selection so that an item which the filter has just hidden cannot stay
        ' selected.
        Lista.ClearSelected()
    End Sub

    Private Sub editar()
        If Not (New ParametroGeneral).es_sucursal Then
            Dim id As Integer = Me.Lista.SelectedValue
            Dim f As EditarListaPrecios = Me.hijos.referencia(id)
            ' Brings the window already open for this id to the front, and creates and registers a
            ' new one only if that window can't be opened.
            If Not Utilidades.se_puede_abrir(f) Then
                f = New EditarListaPrecios(id) : Me.hijos.registrar(f)
            End If
            f.Show() : f.Focus()
        End If
    End Sub

    Private Sub eliminar()
        If Not (New ParametroGeneral).es_sucursal Then
            Dim fila As ListaPrecios = New ListaPrecios(Me.Lista.SelectedValue)
            If DialogResult.Yes = MessageBox.Show(String.Format("Desea eliminar la lista de precios '{0}'?", fila.nombre), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                Try
                    fila.delete() : Me.cargar_lista() : Me.filtrar() : RaiseEvent Actualizado()
                Catch ex As Exception
                    MessageBox.Show("No se pudo eliminar la lista " & fila.nombre & vbNewLine & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        End If
    End Sub

    Private Sub eliminar_varios()
        If (New ParametroGeneral).es_sucursal Then Exit Sub

        If DialogResult.No = MessageBox.Show("Desea eliminar las listas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
        ' Each failure asks whether to continue; answering No reloads the list at once, because
        ' some deletions may already have succeeded.
        For Each item As DataRowView In Lista.SelectedItems
            Dim fila As ListaPrecios = New ListaPrecios(item.Item(0))
            Try
                fila.delete()
            Catch ex As Exception
                If DialogResult.No = MessageBox.Show("No se puede eliminar la lista " & fila.nombre & vbNewLine & ex.Message & vbNewLine & "¿Desea continuar eliminando el resto de la selección?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) Then
                    Me.cargar_lista() : Me.filtrar() : RaiseEvent Actualizado()
                    Exit Sub
                End If
            End Try
        Next
        Me.cargar_lista() : Me.filtrar() : RaiseEvent Actualizado()

    End Sub
#End Region

#Region "Winfrom Event"
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        Me.filtrar()
    End Sub

    Private Sub ListasPrecios_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.txtBuscar.Text = String.Empty : Me.txtBuscar.Focus()
    End Sub

    Private Sub Lista_KeyDown(sender As Object, e As KeyEventArgs) Handles Lista.KeyDown
        If Lista.SelectedIndex = -1 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter : Me.editar()
            Case Keys.Delete
                ' Delete on a single selected item goes to eliminar, which shows the list's name
                ' in its question; more than one goes to eliminar_varios.
                If Lista.SelectedItems.Count = 1 Then
                    eliminar()
                Else
                    eliminar_varios()
                End If
        End Select
    End Sub

    Private Sub Lista_DoubleClick(sender As Object, e As EventArgs) Handles Lista.DoubleClick
        If Lista.SelectedIndex = -1 Then Exit Sub
        editar()
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNueva.Click
        ' Unlike editar, nothing is looked up in hijos, so each click opens a separate window.
        Dim f As EditarListaPrecios = New EditarListaPrecios(Integer.MinValue)
        Me.hijos.registrar(f)
        f.Show() : f.Focus()
    End Sub

    Public Sub actualizar(id As Object) Handles hijos.Actualizar
        Me.cargar_lista() : Me.filtrar()
        ' Reselects the edited list after the reload and filter have replaced the bound view.
        Me.Lista.SelectedValue = id

        RaiseEvent Actualizado()
    End Sub

    Public Event Actualizado()
#End Region

End Class
End Namespace
