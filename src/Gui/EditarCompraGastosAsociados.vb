Namespace Gui
''' <summary>
''' Expenses associated with a purchase (compras_gastos_asociados): each line takes part of an
''' expense's net amount into the purchase, up to what the expense still has to associate.
''' </summary>
Public Class EditarCompraGastosAsociados
    Private m_compra As Compra
    Private m_gasto As Compra
    Private WithEvents f_buscar As BusquedaCompras

    Public Event Actualizado()

    Public Sub New(ByVal compra As Compra)
        InitializeComponent()
        m_compra = compra
        Me.Text = "Gastos asociados " & m_compra.titulo(False)
        txtMonto.Formato = Constantes.FMoneda
        ' The columns must exist before cargar_lineas binds the data, because AutoGenerateColumns
        ' is off and only these columns are shown. limpiar then opens the form with no expense
        ' chosen.
        crear_columnas()
        cargar_lineas()
        limpiar()
        Me.Icon = My.Resources.compras
    End Sub

    Private Sub crear_columnas()
        With dgvLineas
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn())
            ' The hidden column is named "id" so that the Delete key handler can read each row's
            ' line id through Cells("id").
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            .Columns(1).DataPropertyName = "numero"
            .Columns(1).HeaderText = "Gasto"
            .Columns(1).Width = 110
            .Columns(2).DataPropertyName = "fecha"
            .Columns(2).HeaderText = "Emisión"
            .Columns(2).Width = 80
            .Columns(2).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).DataPropertyName = "nombre"
            .Columns(3).HeaderText = "Nombre"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(4).DataPropertyName = "monto"
            .Columns(4).Name = "monto"
            .Columns(4).HeaderText = "Monto"
            .Columns(4).Width = 100
            .Columns(4).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
    End Sub

    Private Sub cargar_lineas()
        ' Each call rebinds the grid to a fresh asociados result and refreshes the total, so it
        ' runs after every insert or delete.
        dgvLineas.DataSource = m_compra.asociados()
        lblTotal.moneda = m_compra.total_gastos_asociados
    End Sub

    Private Sub limpiar()
        ' Leaving m_gasto as Nothing is how agregar knows that no expense has been picked yet.
        m_gasto = Nothing
        lblGasto.Text = String.Empty
        lblSaldo.moneda = 0
        txtMonto.Numero = 0
    End Sub

    Private Sub buscar_gasto()
        ' A new search window is built only when se_puede_abrir says the current one cannot be
        ' reused. Otherwise the open one is shown and brought to front.
        If Not se_puede_abrir(f_buscar) Then f_buscar = New BusquedaCompras(False, True)
        f_buscar.Show()
        f_buscar.Focus()
    End Sub

    ''' <summary>
    ''' Only an expense can be associated; its pending amount is offered as the line's amount.
    ''' </summary>
    Private Sub gasto_seleccionado(ByVal id As Object) Handles f_buscar.seleccionado
        Dim gasto As New Compra(CInt(id))
        If gasto.es_compra Then
            MessageBox.Show("Solo se pueden asociar gastos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        m_gasto = gasto
        lblGasto.Text = m_gasto.resumen
        lblSaldo.moneda = m_gasto.saldo_por_asociar_con_compras
        ' The amount box is pre-filled with the whole pending balance, and the user may lower it.
        ' For example, with a balance of 500.00 the box starts at 500.00.
        txtMonto.Numero = m_gasto.saldo_por_asociar_con_compras
        txtMonto.Focus()
        txtMonto.SelectAll()
    End Sub

    Private Sub agregar()
        If IsNothing(m_gasto) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Gasto"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnBuscar.Focus()
            Exit Sub
        End If
        ' The checks run in order: an expense must be chosen, the amount must be positive, and it
        ' cannot exceed the pending balance. With a balance of 500.00, 0 and 600.00 are rejected,
        ' while 500.00 and 120.00 are accepted.
        If txtMonto.Numero <= 0 Then
            MessageBox.Show("El monto debe ser mayor a Q0.00.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtMonto.Focus()
            Exit Sub
        End If
        If txtMonto.Numero > m_gasto.saldo_por_asociar_con_compras Then
            MessageBox.Show("El monto no puede ser mayor al saldo del gasto.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtMonto.Focus()
            Exit Sub
        End If
        ' The line is created with Integer.MinValue as its id and filled with the purchase,
        ' expense and amount before insert.
        Dim linea As New CompraGastoAsociado(Integer.MinValue)
        linea.compra = m_compra.id
        linea.gasto = m_gasto.id
        linea.monto = txtMonto.Numero
        linea.insert()
        ' Clearing after the insert drops the chosen expense, whose balance shown on screen is now
        ' out of date. The next line needs a fresh search.
        limpiar()
        cargar_lineas()
        RaiseEvent Actualizado()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        buscar_gasto()
    End Sub

    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        agregar()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        ' Only the Delete key acts, and only with at least one whole row selected.
        ' SuppressKeyPress keeps the grid from handling the key itself.
        If e.KeyCode <> Keys.Delete OrElse dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        e.SuppressKeyPress = True
        If DialogResult.No = MessageBox.Show("¿Desea eliminar las líneas seleccionadas?", Application.ProductName,
                                             MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
        ' Each selected row is deleted on its own by its id. The grid is reloaded once, after the
        ' loop.
        For Each row As DataGridViewRow In dgvLineas.SelectedRows
            Dim linea As New CompraGastoAsociado(CInt(row.Cells("id").Value))
            linea.delete()
        Next
        cargar_lineas()
        RaiseEvent Actualizado()
    End Sub

    Private Sub EditarCompraGastosAsociados_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F3 opens the expense search from anywhere on the form, and Escape clears the chosen
        ' expense and amount.
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            buscar_gasto()
        ElseIf e.KeyCode = Keys.Escape Then
            limpiar()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub EditarCompraGastosAsociados_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The search window opened from here is closed along with this form.
        cerrar_si_se_puede(f_buscar)
    End Sub
End Class
End Namespace
