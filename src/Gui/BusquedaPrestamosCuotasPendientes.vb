' Lists the unpaid loan instalments owed to the lender named on a third-party loan payment, up to
' that payment's cutoff date, and lets the user pick some of them. The constructor builds the grid
' columns and binds a DataView of the pending instalments. Typing in the search box narrows that
' view by description. Double-clicking a row or pressing Enter raises seleccionado with the ids of
' the selected rows and closes the form, while Escape clears the search.
Imports DORSANIA.Gui.Helpers

Namespace Gui
Public Class BusquedaPrestamosCuotasPendientes

    Public Event seleccionado(seleccion As List(Of Integer))
    ''' <summary>
    ''' Stays False until the constructor finishes, so filtrar ignores TextChanged events raised
    ''' while the form is being set up.
    ''' </summary>
    Private inicializado As Boolean
    Private _id_contacto As Integer

    Public Sub New(pago As IPagoPrestamoTerceros)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Dim prestamista As Contacto = pago.ref_contacto
        Me.Text = "Cuotas de préstamos por pagar de " & prestamista.nombre_completo
        dgvLista.AutoGenerateColumns = False

        ' Columns must exist before binding because AutoGenerateColumns is off. Column 0 holds the
        ' hidden id that get_seleccion reads later.
        Me.crear_columnas()
        Me.cargar_lista(prestamista.id, pago.hasta)

        _id_contacto = prestamista.id

        Size = New Size(475, 485)
        Icon = My.Resources.busqueda
        inicializado = True
    End Sub

    Private Sub crear_columnas()

        With dgvLista
            .Columns.AddRange(
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn)

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False

            .Columns(1).HeaderText = "Fecha"
            .Columns(1).DataPropertyName = "fecha"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(1).Width = 70

            .Columns(2).HeaderText = "Descripción"
            .Columns(2).DataPropertyName = "concepto"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(3).HeaderText = "Monto"
            .Columns(3).DataPropertyName = "monto"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(3).Width = 115
        End With
    End Sub

    Private Sub cargar_lista(idContacto As Integer, hasta As Date)

        Cursor = Cursors.WaitCursor

        Dim lista As New DataView(PrestamoTerceros.cuotasPorPagar(idContacto, hasta))
        dgvLista.DataSource = lista
        ' RowCount reflects the rows currently shown, so the label is refreshed again after each
        ' filter change.
        TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString

        Cursor = Cursors.Default
    End Sub

    Private Sub filtrar()

        If Not inicializado Then Exit Sub
        Dim lst As DataView = CType(dgvLista.DataSource, DataView)
        If IsNothing(lst) Then Exit Sub

        ' An empty search leaves the filter empty, which shows every row again.
        Dim filtro As String = String.Empty

        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            filtro += " concepto LIKE '*" & escapar_like(txtBuscar.Text) & "*'"
        End If


        lst.RowFilter = filtro
        TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString
    End Sub

    ''' <summary>
    ''' Escapes text for a DataView LIKE pattern. Wildcard and bracket characters are wrapped in
    ''' brackets so they match literally, and single quotes are doubled so they stay inside the
    ''' quoted literal. For example, 50%'s becomes 50[%]''s.
    ''' </summary>
    Private Function escapar_like(texto As String) As String

        Dim resultado As New System.Text.StringBuilder
        For Each caracter As Char In texto
            Select Case caracter
                Case "["c, "]"c, "*"c, "%"c
                    resultado.Append("[").Append(caracter).Append("]")
                Case "'"c
                    resultado.Append("''")
                Case Else
                    resultado.Append(caracter)
            End Select
        Next
        Return resultado.ToString
    End Function

    Private Sub limpiar()

        txtBuscar.Clear()
        txtBuscar.Focus()
        filtrar()
    End Sub
    Private Function get_seleccion() As List(Of Integer)

        Dim filasSeleccionadas As New List(Of Integer)
        ' The ids come from SelectedRows, so the list has one entry per selected row, in the
        ' grid's selection order rather than by date.
        For Each fila As DataGridViewRow In dgvLista.SelectedRows
            filasSeleccionadas.Add(CInt(fila.Cells(0).Value))
        Next
        Return filasSeleccionadas
    End Function

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick

        ' A RowIndex of -1 means the column header was double-clicked, which must not count as a
        ' choice.
        If e.RowIndex = -1 Then Exit Sub

        RaiseEvent seleccionado(Me.get_seleccion)
        Me.Close()
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown

        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        If Not e.KeyCode = Keys.Enter Then Exit Sub
        ' Suppressing the key press stops the grid's own Enter handling, which would move the
        ' current row down.
        e.SuppressKeyPress = True

        RaiseEvent seleccionado(Me.get_seleccion)
        Me.Close()
    End Sub

    Private Sub btnLimpiar_Click(sender As Object, e As EventArgs)
        Call limpiar()
    End Sub

    Private Sub BusquedaPrestamosCuotasPendientes_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape clears the search and puts the focus back on the search box instead of closing
        ' the form.
        If e.KeyCode = Keys.Escape Then
            Call limpiar()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        Call filtrar()
    End Sub

End Class
End Namespace
