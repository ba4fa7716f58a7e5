' Shows the deliveries of one sale in a grid bound to a DataView from EntregaVenta.lista, and lets
' the user open, add or delete them. The constructor creates the columns before the first load,
' and each later load rebinds a fresh view and refreshes the count label. Edit windows are tracked
' through hijos, which is created after the first load. When a child raises Actualizar, the grid
' reloads, reselects that delivery and the form raises Actualizado. Deletions raise Actualizado as
' well, and closing raises Cerrado.
Namespace Gui
Public Class EntregasVenta
    Inherits Form

    Private _venta As Venta
    Private inicializado As Boolean

    Sub New(venta As Venta)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _venta = venta

        ' Columns must exist before the first binding, because automatic column generation is
        ' turned off and the grid would otherwise show nothing.
        crear_columnas()
        cargar_lineas()

        hijos = New Hijos(Me)

        Me.Text = "Entregas " & _venta.numero_completo(False)
        Me.Icon = My.Resources.envios
        inicializado = True
    End Sub

    Private Sub crear_columnas()
        With dgvEntregas
            ' With generation off, only the six columns below appear, each mapped to a table field
            ' through DataPropertyName.
            .AutoGenerateColumns = False
            .Columns.AddRange(
            New DataGridViewTextBoxColumn(),
            New DataGridViewTextBoxColumn(),
            New DataGridViewTextBoxColumn(),
            New DataGridViewTextBoxColumn(),
            New DataGridViewTextBoxColumn,
            New DataGridViewCheckBoxColumn
            )

            ' This hidden column holds the key that editar, eliminar and actualizar read from
            ' Cells(0).
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).HeaderText = "Número"
            .Columns(1).DataPropertyName = "numero"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' Número and Tipo share the width left after the fixed columns (70 + 70 + 80) in a
            ' 30:70 ratio.
            .Columns(1).FillWeight = 30

            .Columns(2).HeaderText = "Fecha"
            .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DataPropertyName = "fecha_entrega"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(2).Width = 70

            .Columns(3).HeaderText = "Hora"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).DataPropertyName = "hora_entrega"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' The backslashes escape the colons, which TimeSpan custom format strings require.
            .Columns(3).DefaultCellStyle.Format = "hh\:mm\:ss"
            .Columns(3).Width = 70

            .Columns(4).HeaderText = "Tipo"
            .Columns(4).DataPropertyName = "tipo"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(4).FillWeight = 70

            .Columns(5).HeaderText = "Entregado"
            .Columns(5).DataPropertyName = "entregado"
            .Columns(5).Width = 80

        End With
    End Sub

    Private Sub cargar_lineas()
        ' Each call builds a new view over a fresh list for this sale, so earlier sorting or
        ' selection is not kept.
        Dim DV As DataView = New DataView(EntregaVenta.lista(_venta.id))

        With dgvEntregas
            .DataSource = DV
            Me.ToolStripCuenta.Text = DV.Count.ToString
            ' Leaves no row selected after a reload, so Enter, Delete and editar do nothing until
            ' the user picks a row.
            .ClearSelection()
        End With
    End Sub

    Private Sub editar()
        If dgvEntregas.SelectedRows.Count = 0 Then Exit Sub

        ' Only the first selected row is opened, even when several are selected.
        Dim id As Integer = dgvEntregas.SelectedRows(0).Cells(0).Value
        ' An existing window for this id is reused when se_puede_abrir allows it. Otherwise a new
        ' one is opened without the sale and registered.
        Dim ventana As EditarEntrega = hijos.referencia(id)

        If Utilidades.se_puede_abrir(ventana) = False Then
            ventana = New EditarEntrega(id, Nothing)
            hijos.registrar(ventana)
        End If

        ventana.Show()
        ventana.Focus()
    End Sub

    Private Sub eliminar()
        Dim ent As EntregaVenta

        ' One row gets a confirmation naming its number. Several rows get a single confirmation,
        ' and a failed delete shows its error but does not stop the remaining ones, with one
        ' reload at the end.
        If dgvEntregas.SelectedRows.Count = 1 Then
            ent = New EntregaVenta(dgvEntregas.SelectedRows(0).Cells(0).Value)
            If Windows.Forms.DialogResult.No = MessageBox.Show("Desea eliminar la Entrega No." & ent.numero & "?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                Exit Sub
            End If

            Try
                ent.delete()
                cargar_lineas()
                RaiseEvent Actualizado()

            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Else
            If Windows.Forms.DialogResult.No = MessageBox.Show("Desea eliminar las entregas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                Exit Sub
            End If
            For Each row As DataGridViewRow In dgvEntregas.SelectedRows
                ent = New EntregaVenta(row.Cells(0).Value)

                Try
                    ent.delete()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Next
            cargar_lineas()
            RaiseEvent Actualizado()
        End If

    End Sub

    Private Sub AgregarNuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarToolStripMenuItem.Click
        ' Not looked up in hijos, so each click opens a separate window. Unlike editar, the sale
        ' is passed.
        Dim ventana As New EditarEntrega(Integer.MinValue, _venta)
        hijos.registrar(ventana)
        ventana.Show()
    End Sub

    Private Sub dgvEntregas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvEntregas.CellDoubleClick
        ' Row index -1 is the header row, which has no delivery.
        If e.RowIndex = -1 Then Exit Sub
        editar()
    End Sub

    Private Sub dgvEntregas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvEntregas.KeyDown
        If dgvEntregas.SelectedRows.Count = 0 Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                ' Keeps Enter from also moving the current cell to the next row.
                e.SuppressKeyPress = True
                editar()

            Case Keys.Delete
                eliminar()

        End Select
    End Sub

    Public Event Cerrado()
    Private Sub EntregasVenta_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent Cerrado()
    End Sub

    Private Sub actualizar(id As Object) Handles hijos.Actualizar
        ' Reloading clears the selection, so the row whose id matches the one sent by the child
        ' window is selected again and made current.
        cargar_lineas()
        For Each renglon As DataGridViewRow In dgvEntregas.Rows
            If CInt(renglon.Cells(0).Value) = CInt(id) Then
                renglon.Selected = True
                dgvEntregas.CurrentCell = renglon.Cells(1)
            End If
        Next
        RaiseEvent Actualizado()
    End Sub

    Public Event Actualizado()

End Class
End Namespace
