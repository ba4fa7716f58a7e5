Namespace Gui
Public Class Segmentos
    ''' <summary>
    ''' Declared WithEvents so that actualizar handles the Actualizado event of whichever editor
    ''' instance the field holds at the moment.
    ''' </summary>
    Private WithEvents f_segmento As EditarSegmento
    ''' <summary>
    ''' Raised after any delete or edit, so other forms that show segments can reload.
    ''' </summary>
    Public Event Actualizado()

    Public Sub New()
        InitializeComponent()
        Me.Icon = My.Resources.catalogo
        cargarLista()
    End Sub

#Region "Inicializar"
    ''' <summary>
    ''' Rebinds a new DataView sorted on the first column, which is both shown and used as the
    ''' value. This drops any RowFilter, so callers run filtrar afterwards.
    ''' </summary>
    Private Sub cargarLista()
        Dim dv As New DataView(Segmento.lista)
        dv.Sort = dv.Table.Columns(0).ColumnName

        With lstLista
            .BeginUpdate()
            .DisplayMember = dv.Table.Columns(0).ColumnName
            .ValueMember = dv.Table.Columns(0).ColumnName
            .DataSource = dv
            .EndUpdate()
        End With
    End Sub
#End Region

#Region "Eliminar"

    Private Sub filtrar()
        Dim dv As DataView = lstLista.DataSource
        Dim filtro = ""

        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' Quotes are doubled and LIKE wildcards are bracketed so typed text matches literally.
            ' For example, a*b becomes id like '*a[*]b*'.
            filtro = "id like '*" + txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") + "*'"
        End If

        ' An empty string removes the filter, so the full list shows again.
        dv.RowFilter = filtro

        lstLista.DataSource = dv
        ' Clears the selection so no hidden row stays selected after filtering.
        lstLista.ClearSelected()

    End Sub

    Private Sub eliminar_una()
        ' The selected value is the first-column key that cargarLista bound.
        Dim seg As New Segmento(lstLista.SelectedValue.ToString)

        If (DialogResult.No = MessageBox.Show(seg.deseaEliminar, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)) Then
            Exit Sub
        End If
        Try
            seg.delete()
            ' The list is reloaded and the current search is reapplied, so the view keeps its
            ' filter.
            cargarLista()
            filtrar()
            RaiseEvent Actualizado()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' One confirmation covers all selected rows. A row that fails shows its own message, and the
    ''' loop goes on with the rest.
    ''' </summary>
    Private Sub eliminar_varias()
        If (DialogResult.Yes = MessageBox.Show(Segmento.deseaEliminarVarias, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)) Then
            For Each fila As DataRowView In lstLista.SelectedItems
                Dim seg = New Segmento(fila(0).ToString)
                Try
                    seg.delete()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Next

            ' The list is reloaded once, after every delete has been tried.
            cargarLista()
            filtrar()
            RaiseEvent Actualizado()
        End If
    End Sub

#End Region

#Region "Busqueda"

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub Segmentos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Clearing the text fires TextChanged, so filtrar restores the whole list.
            txtBuscar.Text = String.Empty
            txtBuscar.Focus()
        End If
    End Sub

#End Region

#Region "Teclado"
    Private Sub lstSegmentos_KeyDown(sender As Object, e As KeyEventArgs) Handles lstLista.KeyDown
        ' Keys are ignored when nothing is selected or when es_sucursal is true.
        If lstLista.SelectedIndex = -1 OrElse (New ParametroGeneral).es_sucursal Then Exit Sub
        Select Case (e.KeyCode)
            Case Keys.Enter
                ' Opens the editor modally. The field is disposed and cleared once the dialog
                ' closes.
                f_segmento = New EditarSegmento(lstLista.SelectedValue.ToString)
                f_segmento.ShowDialog()
                f_segmento.Dispose()
                f_segmento = Nothing
            Case Keys.Delete
                ' One selected row asks about that segment by name. More than one uses the bulk
                ' confirmation.
                If lstLista.SelectedItems.Count = 1 Then
                    eliminar_una()
                Else
                    eliminar_varias()
                End If
        End Select
    End Sub
    Private Sub lstLista_DoubleClick(sender As Object, e As EventArgs) Handles lstLista.DoubleClick
        If lstLista.SelectedIndex = -1 Then Exit Sub
        f_segmento = New EditarSegmento(lstLista.SelectedValue.ToString)
        f_segmento.ShowDialog()
        f_segmento.Dispose()
        f_segmento = Nothing
    End Sub

#End Region

#Region "Add Nuevo"
    Private Sub btnNueva_Click(sender As Object, e As EventArgs) Handles btnNueva.Click
        ' An existing editor is reused when se_puede_abrir allows it. Otherwise a new one opens
        ' with an empty id.
        If Not Utilidades.se_puede_abrir(f_segmento) Then
            f_segmento = New EditarSegmento("")
        End If
        f_segmento.ShowDialog()
        f_segmento.Focus()
    End Sub
#End Region

#Region "Actualizado"
    Public Sub actualizar(id As Object) Handles f_segmento.Actualizado
        cargarLista()
        filtrar()
        ' After reloading and filtering, the saved id is selected again. If the filter hides that
        ' id, nothing is selected.
        lstLista.SelectedValue = CStr(id)
        RaiseEvent Actualizado()
    End Sub
#End Region


End Class
End Namespace
