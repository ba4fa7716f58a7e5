Namespace Gui
''' <summary>
''' Instalments (lineas_prestamos_terceros) of one employee loan: add, edit and delete them one by
''' one, or generate them from the loan's amount, number of instalments and first payment. Every
''' change carries the count, the first date and the sum back to the loan and raises Actualizado.
''' </summary>
Public Class EditarLineasPrestamoEmpleado

    Public Event Actualizado()

    ''' <summary>
    ''' The loan whose lines are shown. actualizar_prestamo writes the count, first date and total
    ''' back into it and saves it.
    ''' </summary>
    Private m As PrestamoTerceros
    ''' <summary>
    ''' True while a grid line is loaded into the form, from editar_linea until limpiar. guardar
    ''' uses it to choose update over insert.
    ''' </summary>
    Private editando As Boolean

    Public Sub New(ByVal prestamo As PrestamoTerceros)
        InitializeComponent()
        m = prestamo
        Me.Icon = My.Resources.compras
        Me.Text = "Cuotas " & m(False)
        crear_columnas()
        cargar_lineas()
        limpiar()
    End Sub

    Private Sub crear_columnas()
        With dgvLineas
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn)
            .Columns(0).DataPropertyName = "id" : .Columns(0).Name = "id" : .Columns(0).Visible = False
            .Columns(1).DataPropertyName = "fecha" : .Columns(1).Name = "fecha" : .Columns(1).HeaderText = "Fecha"
            .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy" : .Columns(1).Width = 90
            .Columns(2).DataPropertyName = "monto" : .Columns(2).Name = "monto" : .Columns(2).HeaderText = "Monto"
            .Columns(2).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

    Private Sub cargar_lineas()
        ' Lines are read from storage by the loan's id, so after every change the grid shows what
        ' is saved.
        dgvLineas.DataSource = PrestamoTerceros.lineas(m.id)
        dgvLineas.ClearSelection()
        ' Both figures come from the loan object, not from the grid rows.
        lblTotal.Text = String.Format("Cuotas: {0}   Total: {1}", m.total_lineas, m.monto_lineas.ToString(Constantes.FMoneda))
    End Sub

    Private Sub limpiar()
        editando = False
        lblEditando.Visible = False
        btnGuardar.Text = "Agregar"
        txtFecha.Fecha = Nothing
        txtMonto.Numero = 0
        txtFecha.Focus()
    End Sub

    Private Sub editar_linea()
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        ' The hidden id column identifies the line. The line is reloaded from storage, so the form
        ' gets the stored date and amount.
        Dim l As New LineaPrestamoTerceros(CInt(dgvLineas.SelectedRows(0).Cells("id").Value))
        editando = True
        lblEditando.Visible = True
        btnGuardar.Text = "Guardar"
        txtFecha.Fecha = l.fecha
        txtMonto.Numero = l.monto
        txtFecha.Focus()
    End Sub

    ''' <summary>
    ''' An instalment already paid by a receipt or deducted in a pay slip is kept as it is.
    ''' </summary>
    Private Shared Function pagada(ByVal l As LineaPrestamoTerceros) As Boolean
        Return l.recibo > 0 OrElse l.boleta_sueldo > 0
    End Function

    Private Sub guardar()
        ' An unset date field gives the default Date, which equals Nothing in this comparison.
        If txtFecha.Fecha = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFecha.Focus()
            Exit Sub
        End If
        ' Zero and negative amounts are both rejected.
        If txtMonto.Numero <= 0 Then
            MessageBox.Show(String.Format(My.Resources.DebeSerMayorQue, "el monto", "0.00"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtMonto.Focus()
            Exit Sub
        End If
        Dim l As LineaPrestamoTerceros
        If editando Then
            ' The line is looked up again from the current selection, so the row saved is the one
            ' selected when Guardar is pressed.
            l = New LineaPrestamoTerceros(CInt(dgvLineas.SelectedRows(0).Cells("id").Value))
            If pagada(l) Then
                MessageBox.Show("La cuota ya fue pagada y no se puede modificar.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Else
            ' An id of Integer.MinValue gives a blank line. It is tied to this loan through
            ' prestamo_terceros before the insert.
            l = New LineaPrestamoTerceros(Integer.MinValue)
            l.prestamo_terceros = m.id
        End If
        l.fecha = txtFecha.Fecha
        l.monto = txtMonto.Numero
        If editando Then l.update() Else l.insert()
        ' This runs before limpiar, so the grid and the loan totals refresh before the form goes
        ' back to adding mode.
        actualizar_prestamo()
        limpiar()
    End Sub

    ''' <summary>
    ''' Replaces the unpaid instalments by m.cuotas monthly ones from m.primera_cuota that share
    ''' m.monto; the last one takes the rounding difference, so 1000 in 3 gives 333.33, 333.33 and
    ''' 333.34.
    ''' </summary>
    Public Sub generar()
        ' The count is checked first because the instalment amount below is divided by it.
        If m.cuotas <= 0 Then
            MessageBox.Show(String.Format(My.Resources.DebeSerMayorQue, "el número de cuotas", "0"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If m.primera_cuota = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Primer pago"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Every line is checked before any is deleted, so a single paid line stops the generation
        ' and leaves all lines in place.
        For Each row As DataRowView In CType(dgvLineas.DataSource, DataTable).DefaultView
            Dim l As New LineaPrestamoTerceros(CInt(row("id")))
            If pagada(l) Then
                MessageBox.Show("El préstamo ya tiene cuotas pagadas; no se pueden generar de nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Next
        ' Reaching this loop means no listed line is paid, so every one is removed.
        For Each row As DataRowView In CType(dgvLineas.DataSource, DataTable).DefaultView
            Dim l As New LineaPrestamoTerceros(CInt(row("id")))
            l.delete()
        Next
        ' The amount is rounded to cents with halves away from zero. For 100 in 6 instalments,
        ' 16.666… becomes 16.67.
        Dim cuota As Decimal = Math.Round(m.monto / m.cuotas, 2, MidpointRounding.AwayFromZero)
        Dim total As Decimal = m.monto
        Dim cuotas As Integer = m.cuotas
        For i As Integer = 0 To cuotas - 1
            Dim l As New LineaPrestamoTerceros(Integer.MinValue)
            l.prestamo_terceros = m.id
            ' Each date is counted from the first payment, not from the previous line. A first
            ' payment on 31 January gives 28 or 29 February, then 31 March.
            l.fecha = m.primera_cuota.AddMonths(i)
            ' Continuing 100 in 6: five lines of 16.67 make 83.35, so the last gets 100 − 83.35 =
            ' 16.65, and the lines add up to exactly m.monto.
            If i = cuotas - 1 Then l.monto = total - cuota * (cuotas - 1) Else l.monto = cuota
            l.insert()
        Next
        actualizar_prestamo()
    End Sub

    Private Sub eliminar()
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        If DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las cuotas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
        ' A paid line is reported and skipped, and the loop goes on with the other selected lines.
        For Each row As DataGridViewRow In dgvLineas.SelectedRows
            Dim l As New LineaPrestamoTerceros(CInt(row.Cells("id").Value))
            If pagada(l) Then
                MessageBox.Show("La cuota del " & l.fecha.ToString("dd/MM/yyyy") & " ya fue pagada y no se puede eliminar.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                l.delete()
            End If
        Next
        actualizar_prestamo()
        limpiar()
    End Sub

    ''' <summary>
    ''' The loan takes the number of instalments, the first date and the sum of its lines.
    ''' </summary>
    Private Sub actualizar_prestamo()
        ' The lines are reloaded first, so the table read below holds them as now stored.
        cargar_lineas()
        Dim t As DataTable = dgvLineas.DataSource
        ' With no lines left, the loan keeps its previous count, date and amount, but Actualizado
        ' is still raised.
        If t.Rows.Count > 0 Then
            m.cuotas = t.Rows.Count
            ' The empty filter takes the earliest date over all rows.
            m.primera_cuota = CDate(t.Compute("MIN(fecha)", ""))
            m.monto = m.monto_lineas
            ' A closed month blocks saving the loan. The warning is shown, the line changes
            ' already stored stay, and Actualizado is still raised.
            Try
                m.update()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
        RaiseEvent Actualizado()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        ' Confirmation is asked only when lines exist. An empty grid generates straight away.
        If dgvLineas.Rows.Count > 0 AndAlso DialogResult.No = MessageBox.Show("¿Desea reemplazar las cuotas por las que resultan del monto, las cuotas y el primer pago del préstamo?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
        generar()
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        ' Row index -1 is the column header, which opens nothing.
        If e.RowIndex <> -1 Then editar_linea()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Suppressing the key stops the grid from handling Delete or Enter itself, such as
            ' moving to the next row on Enter.
            e.SuppressKeyPress = True
            eliminar()
        ElseIf e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            editar_linea()
        End If
    End Sub

    Private Sub EditarLineasPrestamoEmpleado_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape only cancels an edit in progress. In adding mode it does nothing.
        If e.KeyCode = Keys.Escape AndAlso editando Then limpiar()
    End Sub
End Class
End Namespace
