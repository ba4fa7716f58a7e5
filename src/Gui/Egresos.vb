' Lists expense categories in a searchable list box and opens editor windows for them or deletes
' them. cargar_lista binds a fresh DataView and filtrar narrows that same view by the search text,
' so every reload is followed by filtrar to keep the filter. Editor windows are tracked in hijos,
' whose Actualizar event reloads the list and reselects the saved id.
Imports DORSANIA.General.Controles

Namespace Gui
Public Class Egresos
  Sub New()
    ' Llamada necesaria para el diseñador.
    InitializeComponent()
    cargar_lista()
    ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

  End Sub
  Private Sub cargar_lista()
    Dim dt As New DataView(Egreso.lista())
    With lstCategorias
      .BeginUpdate()
      .DisplayMember = "nombre"
      .ValueMember = "id"
      .DataSource = dt
      .EndUpdate()
    End With
  End Sub
  ''' <summary>
  ''' Builds a LIKE pattern from the search text: *, %, [ and ] are wrapped in brackets so they
  ''' match literally, and a quote is doubled so it stays inside the string literal; for example 50%
  ''' becomes nombre like '*50[%]*'.
  ''' </summary>
  Private Sub filtrar()
    Dim dv As DataView = lstCategorias.DataSource
    Dim patron As New System.Text.StringBuilder()
    For Each c As Char In txtBuscar.Text
      Select Case c
        Case "*"c, "%"c, "["c, "]"c
          patron.Append("[").Append(c).Append("]")
        Case "'"c
          patron.Append("''")
        Case Else
          patron.Append(c)
      End Select
    Next
    dv.RowFilter = "nombre like '*" & patron.ToString() & "*'"
    lstCategorias.DataSource = dv
    ' Filtering changes the visible rows, so the previous selection is dropped.
    lstCategorias.ClearSelected()
  End Sub
  ''' <summary>
  ''' Reuses the editor already registered for this id when Utilidades.se_puede_abrir accepts it;
  ''' otherwise it creates and registers a new one so its Actualizar event reaches this form.
  ''' </summary>
  Private Sub editar()
    Dim id As Integer = lstCategorias.SelectedValue
    Dim f As EditarEgreso = hijos.referencia(id)
    If Not Utilidades.se_puede_abrir(f) Then
      f = New EditarEgreso(id)
      hijos.registrar(f)
    End If
    f.Show()
    f.Focus()
  End Sub
  Private Sub eliminar()
    Dim categoria As New Egreso(lstCategorias.SelectedValue)
    If DialogResult.Yes = MessageBox.Show(String.Format("Desea eliminar la categoría '{0}'?", categoria.nombre), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
      Try
        categoria.delete()
        cargar_lista()
        filtrar()
      Catch ex As Exception
        MessageBox.Show("No se pudo eliminar la categoría " & categoria.nombre & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End Try
    End If
  End Sub
  Private Sub eliminar_varios()
    If DialogResult.No <> MessageBox.Show("Desea eliminar las categorías seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
      For Each row As Data.DataRowView In lstCategorias.SelectedItems
        ' The first column of each selected row is taken as the category id.
        Dim categoria As New Egreso(row(0))
        Try
          categoria.delete()
        Catch ex As Exception
          ' Answering No reloads the list and stops, leaving the rest of the selected categories
          ' undeleted.
          If DialogResult.No = MessageBox.Show("No se puede eliminar la categoría " & categoria.nombre & vbCrLf & ex.Message & vbCrLf & "¿Desea continuar eliminando el resto de la selección?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) Then
            cargar_lista()
            filtrar()
            Return
          End If
        End Try
      Next
      cargar_lista()
      filtrar()
    End If
  End Sub
  Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
    filtrar()
  End Sub

  Private Sub Egresos_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
    If Keys.Escape = e.KeyCode Then
      ' Clearing the text raises TextChanged, so filtrar runs and the full list comes back.
      txtBuscar.Text = String.Empty
      txtBuscar.Focus()
    End If
  End Sub
  Private Sub lstCategorias_KeyDown(sender As Object, e As KeyEventArgs) Handles lstCategorias.KeyDown
    If lstCategorias.SelectedIndex <> -1 Then
      Select Case (e.KeyCode)
        Case Keys.Enter
          editar()
        Case Keys.Delete
          ' A single selection is confirmed by name; a multiple selection gets one confirmation
          ' for all of them.
          If lstCategorias.SelectedItems.Count = 1 Then
            eliminar()
          Else
            eliminar_varios()
          End If
      End Select
    End If
  End Sub

  Private Sub lstCategorias_DoubleClick(sender As Object, e As EventArgs) Handles lstCategorias.DoubleClick
    If lstCategorias.SelectedIndex <> -1 Then
      editar()
    End If
  End Sub

  Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNueva.Click
    Dim f As New EditarEgreso()
    hijos.registrar(f)
    f.Show()
  End Sub
  Public Sub actualizar(id) Handles hijos.Actualizar
    cargar_lista()
    filtrar()
    ' Set after filtrar, because filtrar clears the selection.
    lstCategorias.SelectedValue = id
  End Sub

End Class
End Namespace
