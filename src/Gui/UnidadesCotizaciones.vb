' Lists quotation units in a list box bound to a DataView and narrows it with the search box on
' every keystroke. Enter or double-click opens an edit window for the selection, and Delete
' removes one or several units. After a delete or a child update, the list is reloaded and the
' filter reapplied before Actualizado is raised. ids gives each edited unit a fixed window number,
' so opening the same unit again looks up the same child.
Namespace Gui
Public Class UnidadesCotizaciones

  Private WithEvents f_cat As EditarUnidadesCotizaciones
  ''' <summary>
  ''' Maps unit id to window number. Entries are never removed here, so a number stays tied to its
  ''' unit for the life of this form.
  ''' </summary>
  Private ids As New Dictionary(Of String, Integer)     'Para llevar la cuenta de las ventanas que estoy abriendo
  Public Event Actualizado()

  Public Sub New()
    InitializeComponent()
    Me.Text = "Unidades Cotizaciones"
    cargar_lista()
    Me.Icon = My.Resources.inventario
  End Sub

  Private Sub cargar_lista()
    ' Each load builds a new DataView with no RowFilter, which is why every caller runs filtrar
    ' right after.
    Dim dw As New DataView(LineaCotizacion.listaUnidades)

    With Me.listaUnidades
      .BeginUpdate()

      .DisplayMember = "nombre"     'La propiedad se llame tal como el campo
      .ValueMember = "id"
      .DataSource = dw            'No importa como vengan los datos, el origen esta establecido

      .EndUpdate()
    End With
  End Sub

  Private Sub filtrar()
    Dim dw As DataView = CType(Me.listaUnidades.DataSource, DataView)
    Dim texto As New System.Text.StringBuilder()
    For Each c As Char In Me.txtBuscar.Text
      ' LIKE wildcards are wrapped in brackets and quotes doubled, so a search for a*b' gives the
      ' filter text like '*a[*]b''*' on the table's second column.
      If c = "*"c OrElse c = "%"c OrElse c = "["c OrElse c = "]"c Then
        texto.Append("[").Append(c).Append("]")
      ElseIf c = "'"c Then
        texto.Append("''")
      Else
        texto.Append(c)
      End If
    Next
    dw.RowFilter = dw.Table.Columns(1).ColumnName & " like '*" & texto.ToString() & "*'"

    'El DataView queda actualizado en la lista, pero como no soy un buen tipo y no voy a cargar de nuevo, lo actualizo a mano.
    Me.listaUnidades.DataSource = dw
    'Borro cualquier seleccion que pueda haber quedado
    Me.listaUnidades.ClearSelected()
  End Sub

  Private Sub editar()
    Dim id As String = CType(Me.listaUnidades.SelectedValue, String)

    ' Takes the lowest number not yet used. With ids holding 1 and 2, a new unit tries 1 and 2 and
    ' gets 3. A known unit reuses its stored number.
    Dim x As Integer = 1          'Comienzo a buscar el primero de la posible serie de ids
    If Not ids.ContainsKey(id) Then
      While ids.ContainsValue(x)
        'Siempre busco el que sigue
        x += 1
      End While
      ids(id) = x
    Else
      x = ids(id)
    End If
    ' The registered child with that number is reused when se_puede_abrir allows it. Otherwise a
    ' fresh form is created, numbered x and registered.
    Me.f_cat = CType(hijos.referencia(x), EditarUnidadesCotizaciones)
    If Not se_puede_abrir(Me.f_cat) Then
      Me.f_cat = New EditarUnidadesCotizaciones(id)
      Me.f_cat.id = x
      hijos.registrar(Me.f_cat)
    End If
    Me.f_cat.Show()
    Me.f_cat.Focus()
  End Sub

  Private Sub eliminar()
    ' Only the single SelectedItem is read; the Delete key routes multiple selections to
    ' eliminar_varios.
    Dim dr As DataRowView = CType(Me.listaUnidades.SelectedItem, DataRowView)
    Dim id As String = CType(dr("id"), String)
    Dim nombre As String = CType(dr("nombre"), String)

    If Windows.Forms.DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "la unidad", nombre), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
      Try
        LineaCotizacion.eliminarUnidad(id)
        cargar_lista()
        filtrar()
        RaiseEvent Actualizado()
      Catch ex As Dal.Exception
        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End Try
    End If
  End Sub

  Private Sub eliminar_varios()
    If Windows.Forms.DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las unidades seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
      ' Each unit is deleted on its own call. A foreign-key refusal is reported and the loop goes
      ' on with the rest. The list is reloaded once, after the loop.
      For Each drv As DataRowView In Me.listaUnidades.SelectedItems
        Dim nombre As String = CType(drv("nombre"), String)
        Try
          LineaCotizacion.eliminarUnidad(CType(drv("id"), String))
        Catch ex As Dal.LlaveForaneaException
          MessageBox.Show(String.Format("No se pudo eliminar la unidad {0} porque tiene documentos asociados.", nombre), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
      Next
      cargar_lista()
      filtrar()
      RaiseEvent Actualizado()
    End If
  End Sub

  Private Sub txtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
    filtrar()
  End Sub

  Private Sub UnidadesCotizaciones_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
    ' Clearing the search text fires txtBuscar_TextChanged, which reapplies an empty filter.
    If e.KeyCode = Keys.Escape Then
      Me.txtBuscar.Text = String.Empty
      Me.txtBuscar.Focus()
    End If
  End Sub

  Private Sub listaUnidades_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles listaUnidades.KeyDown
    If Me.listaUnidades.SelectedIndex = -1 Then Return
    Select Case e.KeyCode
      Case Keys.Enter
        ' Keeps the Enter key from also being handled by the list box.
        e.SuppressKeyPress = True
        editar()
      Case Keys.Delete
        If Me.listaUnidades.SelectedItems.Count = 1 Then
          eliminar()
        Else
          eliminar_varios()
        End If
    End Select
  End Sub

  Private Sub listaUnidades_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listaUnidades.DoubleClick
    If Me.listaUnidades.SelectedIndex = -1 Then Return
    editar()
  End Sub

  Private Sub btnNueva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
    ' Opens in insert mode and bypasses ids, so each click opens a separate new window.
    Dim f_cat As New EditarUnidadesCotizaciones
    hijos.registrar(f_cat)
    f_cat.Show()
  End Sub

  ''' <summary>
  ''' Runs when a child reports a save. After reloading and refiltering, the saved value is selected
  ''' again when it is still in the view.
  ''' </summary>
  Public Overloads Sub actualizar(ByVal id As Object) Handles hijos.Actualizar
    cargar_lista()
    filtrar()
    Me.listaUnidades.SelectedValue = id
    RaiseEvent Actualizado()
  End Sub

End Class
End Namespace
