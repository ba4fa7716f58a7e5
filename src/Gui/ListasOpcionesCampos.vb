' A form that lists option lists from Producto.listasOpcionesCampos(), filters them by name as the
' user types, and deletes one or several after confirmation. It also opens EditarListaTipoProducto
' to create or edit a list. After a delete, or when the editor raises Actualizado, the list is
' reloaded, the current search is reapplied, and this form raises its own Actualizado. The
' DataView bound in cargar_lista is the state that filtrar reads back from lista.DataSource, so
' cargar_lista must run before any filtering.
Imports System.Windows.Forms
Imports System.Data

Namespace Gui
Public Class ListasOpcionesCampos
    Public Event Actualizado()
    Private WithEvents f_editar As EditarListaTipoProducto
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = My.Resources.catalogo

        ' Add any initialization after the InitializeComponent() call.
        cargar_lista()
    End Sub

#Region "Cargar y Filtrar"
    Private Sub cargar_lista()
        Dim vista As DataView = New DataView(Producto.listasOpcionesCampos())
        With lista
            .BeginUpdate()
            ' Columns are taken by position: column 0 is the value (the id) and column 1 is the
            ' text shown.
            .DisplayMember = vista.Table.Columns.Item(1).ColumnName
            .ValueMember = vista.Table.Columns.Item(0).ColumnName
            .DataSource = vista
            .EndUpdate()
        End With
    End Sub

    Private Sub filtrar()
        ' This only works because cargar_lista bound a DataView; each reload replaces it with a
        ' new, unfiltered view.
        Dim dv As DataView = lista.DataSource
        Dim filter As String = ""

        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' The filter names the column "nombre" directly, while the displayed column is chosen
            ' by index.
            filter = "nombre like '*" & escapar_like(txtBuscar.Text) & "*'"
        End If

        dv.RowFilter = filter
        lista.DataSource = dv
        ' Selection is cleared so no row hidden by the new filter stays selected.
        lista.ClearSelected()
    End Sub

    ''' <summary>
    ''' Escapes text for a DataView LIKE pattern: wildcard and bracket characters are wrapped in
    ''' brackets and single quotes are doubled. For example, 50% becomes 50[%] and O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function escapar_like(texto As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In texto
            Select Case c
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

#End Region

#Region "Eliminar Lista"
    Private Sub eliminar_una()
        Dim l As ListaTipoProducto = New ListaTipoProducto(lista.SelectedValue)
        If (DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "la lista de opciones", l.nombre), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)) Then
            Exit Sub
        End If

        Try
            l.delete()
            ' The reload builds an unfiltered view, so filtrar must follow to keep the typed
            ' search applied.
            cargar_lista()
            filtrar()
            RaiseEvent Actualizado()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    Private Sub eliminar_varias()
        If (DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las listas de opciones seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)) Then
            ' A failed delete shows its message and the loop moves on to the next row; the list is
            ' reloaded only once, after all rows.
            For Each r As DataRowView In lista.SelectedItems
                Dim l As ListaTipoProducto = New ListaTipoProducto(r(0)) 'Fijo primera columna: id
                Try
                    l.delete()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Next
            cargar_lista()
            filtrar()
            RaiseEvent Actualizado()
        End If
    End Sub
#End Region

#Region "Eventos"
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub
    Private Sub ListasOpcionesCampos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Clearing the text fires TextChanged, which removes the filter.
            txtBuscar.Text = String.Empty
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub lista_KeyDown(sender As Object, e As KeyEventArgs) Handles lista.KeyDown
        ' An index of -1 means nothing is selected, so the keys do nothing.
        If lista.SelectedIndex <> -1 Then
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Enter
                    f_editar = New EditarListaTipoProducto(lista.SelectedValue)
                    f_editar.ShowDialog()
                Case Windows.Forms.Keys.Delete
                    ' With one row selected the delete confirms by name; otherwise a single
                    ' confirmation covers all selected rows.
                    If (lista.SelectedItems.Count = 1) Then
                        eliminar_una()
                    Else
                        eliminar_varias()
                    End If
                Case Else
                    Exit Sub
            End Select
        End If
    End Sub

    Private Sub lista_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lista.DoubleClick
        If lista.SelectedIndex <> -1 Then
            f_editar = New EditarListaTipoProducto(lista.SelectedValue)
            f_editar.ShowDialog()
        End If

    End Sub

    Private Sub btnNueva_Click(sender As Object, e As EventArgs) Handles btnNueva.Click
        If se_puede_abrir(f_editar) Then
            cerrar_si_se_puede(f_editar)
        End If

        ' Integer.MinValue is passed to the same constructor that receives a selected id when
        ' editing.
        f_editar = New EditarListaTipoProducto(Integer.MinValue)
        f_editar.ShowDialog()
        f_editar.Focus()
    End Sub

    ''' <summary>
    ''' Runs when the editor raises Actualizado. The id is untyped and converted with CInt, so the
    ''' edited list is selected again after the reload.
    ''' </summary>
    Public Sub actualizar(id) Handles f_editar.Actualizado
        cargar_lista()
        filtrar()
        lista.SelectedValue = CInt(id)
        RaiseEvent Actualizado()
    End Sub
#End Region
End Class
End Namespace
