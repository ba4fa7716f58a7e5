Namespace Gui
''' <summary>
''' Shows the warehouse list from Bodega.lista_mantenimiento in a list box, filters it as the user
''' types, opens edit windows on Enter or double-click, and deletes items on Delete. The list is
''' bound through a DataView: column 0 holds the id used as the value and column 1 holds the
''' displayed name. filtrar reads that view back from DataSource, so cargar_lista must run first.
''' Edit windows are registered with hijos, whose Actualizar event reloads the list and reselects
''' the edited item, and every change raises Actualizado.
''' </summary>
Public Class Bodegas
    Public Sub New()

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Text = "Bodegas"
        ' The list must be bound here, before any TextChanged event reaches filtrar, because
        ' filtrar casts DataSource to a DataView.
        cargar_lista()
        Me.Icon = My.Resources.compras
    End Sub

    Private Sub cargar_lista()
        Dim dv = New DataView(Bodega.lista_mantenimiento())

        With lstCategorias
            .BeginUpdate()
            ' editar, eliminar and eliminar_varios read column 0 back as an Integer id.
            .DisplayMember = dv.Table.Columns(1).ColumnName
            .ValueMember = dv.Table.Columns(0).ColumnName
            .DataSource = dv
            .EndUpdate()
        End With
    End Sub

    Private Sub filtrar()
        Dim dt = CType(lstCategorias.DataSource, DataView)
        Dim texto As New System.Text.StringBuilder()
        ' Wrapping [, ], * and % in brackets makes LIKE match them literally, and a doubled quote
        ' keeps the filter literal from ending early; for example, 50% becomes the filter "like
        ' '*50[%]*'".
        For Each ch As Char In txtBuscar.Text
            Select Case ch
                Case "["c, "]"c, "*"c, "%"c
                    texto.Append("[").Append(ch).Append("]")
                Case "'"c
                    texto.Append("''")
                Case Else
                    texto.Append(ch)
            End Select
        Next
        dt.RowFilter = dt.Table.Columns(1).ColumnName & " like '*" & texto.ToString() & "*'"
        lstCategorias.DataSource = dt
        ' The visible rows change with every filter, so any earlier selection is dropped.
        lstCategorias.ClearSelected()
    End Sub

    Private Sub editar()
        Dim id = CInt(lstCategorias.SelectedValue)

        ' An edit window already registered for this id is reused unless Utilidades.se_puede_abrir
        ' rejects it, in which case a new window is built and registered.
        Dim f = CType(hijos.referencia(id), EditarBodega)
        If Not Utilidades.se_puede_abrir(f) Then
            f = New EditarBodega(id)
            hijos.registrar(f)
        End If

        f.Show()
        f.Focus()
    End Sub

    Private Sub eliminar()
        Dim bodega = New Bodega(CInt(lstCategorias.SelectedValue))

        If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, _
                                                             "la bodega", _
                                                             bodega.nombre), _
                                              Application.ProductName, _
                                              MessageBoxButtons.YesNo, _
                                              MessageBoxIcon.Question) Then
            Try
                bodega.delete()
                ' A reload gives a DataView with no RowFilter, so filtrar must follow it to
                ' reapply the search text.
                cargar_lista()
                filtrar()
                RaiseEvent Actualizado()
            Catch ex As Dal.LlaveForaneaException
                ' When the delete fails this way, the list is not reloaded and Actualizado is not
                ' raised.
                MessageBox.Show("No se puede eliminar porque tiene movimientos asociados.", _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)
            End Try
        End If
    End Sub

    Private Sub eliminar_varios()
        If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las bodegas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            ' Each selected row is deleted on its own, so a foreign-key failure only warns about
            ' that warehouse and the loop goes on.
            For Each e As DataRowView In lstCategorias.SelectedItems
                Dim bodega = New Bodega(CInt(e(0)))
                Try
                    bodega.delete()
                Catch ex As Dal.LlaveForaneaException
                    MessageBox.Show(String.Format("No se pudo eliminar la bodega {0} porque tiene movimientos asociados.", _
                                                  bodega.nombre), _
                                    Application.ProductName, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Warning)
                End Try
            Next
            ' The list is reloaded once, after all deletes have been tried.
            cargar_lista()
            filtrar()
            RaiseEvent Actualizado()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub Bodegas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            txtBuscar.Text = String.Empty
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub lstCategorias_KeyDown(sender As Object, e As KeyEventArgs) Handles lstCategorias.KeyDown
        ' Enter and Delete are ignored when nothing is selected.
        If lstCategorias.SelectedIndex = -1 Then Return
        Select Case e.KeyCode
            Case Keys.Enter
                editar()
            Case Keys.Delete
                If lstCategorias.SelectedItems.Count = 1 Then
                    eliminar()
                Else
                    eliminar_varios()
                End If
        End Select
    End Sub

    Private Sub lstCategorias_DoubleClick(sender As Object, e As EventArgs) Handles lstCategorias.DoubleClick
        If lstCategorias.SelectedIndex = -1 Then Return
        editar()
    End Sub

    Private Sub btnNueva_Click(sender As Object, e As EventArgs) Handles btnNueva.Click
        ' Integer.MinValue is passed in place of an existing id, and no lookup is done, so each
        ' click opens another window.
        Dim f = New EditarBodega(Integer.MinValue)
        hijos.registrar(f)
        f.Show()
    End Sub

    Public Sub actualizar(ByVal id As Object) Handles hijos.Actualizar
        cargar_lista()
        filtrar()
        ' After the reload and refilter, the item saved by the child window is selected again by
        ' its id.
        lstCategorias.SelectedValue = id
        RaiseEvent Actualizado()
    End Sub
    Public Delegate Sub ActualizadoEventHandler()
    Public Event Actualizado As ActualizadoEventHandler

End Class
End Namespace
