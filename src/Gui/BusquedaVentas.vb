' A search window for sales. The button sends the typed text to Venta.busqueda, shows the result
' in the grid as a DataView, and then applies any chosen date as a row filter on that view. Voided
' sales are painted orange-red. Double-clicking a row or pressing Enter raises seleccionado with
' the row's id and closes the form. The inicializado flag blocks searches until the constructor
' has built the columns.
Imports DORSANIA.Datos
Namespace Gui
Partial Public Class BusquedaVentas
    Inherits Form

    ''' <summary>
    ''' Set only at the end of the constructor. buscar exits while it is False, so no search runs
    ''' before crear_columnas has set up the grid.
    ''' </summary>
    Dim inicializado As Boolean

    ''' <summary>
    ''' Carries the id of the chosen sale, read from hidden column 0, to any listener. It is raised
    ''' just before the form closes.
    ''' </summary>
    Public Event seleccionado(id)

    Public Sub New()

        InitializeComponent()

        ' Stops the grid from adding a column for every field of the bound table, so only the
        ' columns built in crear_columnas appear.
        dgvLista.AutoGenerateColumns = False

        hijos = New Hijos(Me)

        Me.Size = New Size(985, 520)

        crear_columnas()

        inicializado = True

        Me.Icon = My.Resources.busqueda

    End Sub

    Private Sub crear_columnas()
        With dgvLista

            .Columns.Clear()
            .AutoGenerateColumns = False

            ' Nine columns, indexed 0 to 8 below. Each index is bound to a field by
            ' DataPropertyName, so code that reads Cells(0) depends on this order.
            .Columns.AddRange(New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn())

            ' Hidden id column. editar and the selection handlers read the sale id from Cells(0).
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False

            .Columns(1).HeaderText = "Número"
            .Columns(1).DataPropertyName = "numero"
            .Columns(1).Width = 250

            .Columns(2).HeaderText = "Emitida"
            .Columns(2).DataPropertyName = "emitida"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(2).Width = 70

            .Columns(3).HeaderText = "Nit"
            .Columns(3).DataPropertyName = "nit"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(3).Width = 80

            .Columns(4).HeaderText = "Nombre Factura"
            .Columns(4).DataPropertyName = "nombre"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(4).FillWeight = 40

            .Columns(5).HeaderText = "Cliente"
            .Columns(5).DataPropertyName = "cliente"
            .Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(5).FillWeight = 40

            .Columns(6).HeaderText = "Proyectos"
            .Columns(6).DataPropertyName = "proyectos"
            .Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' The projects column shows only when the current permissions allow the Proyectos
            ' task.
            .Columns(6).Visible = permitidos.tareaPermitida(Tarea.Tareas.Proyectos)

            .Columns(7).HeaderText = "Total"
            .Columns(7).DataPropertyName = "total"
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Format = FMoneda
            .Columns(7).Width = 80

            ' Hidden but named, so CellFormatting can read Cells("anulado") by name.
            .Columns(8).DataPropertyName = "anulado"
            .Columns(8).Name = "anulado"
            .Columns(8).Visible = False


        End With

    End Sub

    Private Sub buscar()

        If Not inicializado Then Exit Sub

        ' With no text and no date, the grid is cleared and the count set to 0 instead of running
        ' a search.
        If String.IsNullOrEmpty(txtBuscar.Text) AndAlso txtFecha.Fecha = Nothing Then

            dgvLista.DataSource = Nothing
            TotalToolStripStatusLabel.Text = "0"
            Return

        End If

        Me.Cursor = Cursors.WaitCursor

        ' Only the text is sent to the search. The date is applied afterwards by filtrar as a row
        ' filter on this DataView.
        dgvLista.DataSource = New DataView(Venta.busqueda(txtBuscar.Text))
        TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString

        Me.Cursor = Cursors.Default


    End Sub

    Private Sub filtrar()

        If IsNothing(dgvLista.DataSource) Then Exit Sub
        ' Relies on DataSource being the DataView set in buscar.
        Dim dv As DataView = dgvLista.DataSource
        Dim filtro As String = ""

        ' Only a set date builds a filter. Otherwise the empty string clears any earlier filter,
        ' so all results show again.
        If txtFecha.Fecha > Nothing Then filtro = "emitida = " & fix(txtFecha.Fecha, True, False)


        dv.RowFilter = filtro
        TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString

    End Sub

    Private Sub editar()

        If dgvLista.SelectedRows.Count = 0 Then Exit Sub

        Dim id As Integer = dgvLista.SelectedRows(0).Cells(0).Value
        ' Reuses the editing window registered for this id if se_puede_abrir accepts it. Otherwise
        ' a new one is created and registered.
        Dim ventana As EditarVenta = hijos.referencia(id)
        If Not se_puede_abrir(ventana) Then
            ventana = New EditarVenta(Nothing, id)
            hijos.registrar(ventana)
        End If

        ventana.Show()
        ventana.Focus()

    End Sub

    Private Sub dgvLista_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvLista.CellFormatting
        ' Runs for each cell painted, so every cell of a voided row gets the same colours,
        ' including when selected.
        If nz_boolean(dgvLista.Rows(e.RowIndex).Cells("anulado").Value) Then

            e.CellStyle.BackColor = Color.OrangeRed
            e.CellStyle.ForeColor = Color.White
            e.CellStyle.SelectionForeColor = Color.White
            e.CellStyle.SelectionBackColor = Color.Orange

        End If
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' A RowIndex of -1 is the header row, so double-clicking a header selects nothing.
        If e.RowIndex = -1 Then Exit Sub
        RaiseEvent seleccionado(CInt(dgvLista.SelectedRows(0).Cells(0).Value))
        Me.Close()
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            ' Keeps the Enter key from also moving the selection to the next row.
            e.SuppressKeyPress = True
            RaiseEvent seleccionado(CInt(dgvLista.SelectedRows(0).Cells(0).Value))

            Me.Close()
        End If
    End Sub

    Private Sub cbbEstado_SelectedIndexChanged(sender As Object, e As EventArgs)
        filtrar()
    End Sub

    ''' <summary>
    ''' Leaving the date box refilters the current results without a new search.
    ''' </summary>
    Private Sub txtFecha_Validated(sender As Object, e As EventArgs) Handles txtFecha.Validated
        filtrar()
    End Sub


    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        buscar()
        ' Runs after buscar so the date filter applies to the fresh results and the count shown
        ' reflects it.
        filtrar()
        txtBuscar.Focus()
        txtBuscar.SelectAll()
    End Sub

End Class
End Namespace
