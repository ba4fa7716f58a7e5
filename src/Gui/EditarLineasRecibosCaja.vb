' A form that lists the lines of one cash receipt and lets the user add, edit or delete payments
' applied to the client's sales. The constructor reloads the receipt by id, builds the grid, fills
' the sale combo and binds the lines. Load then enables the inputs according to permitido_editar
' and sets inicializado, so the control handlers start reacting. Picking a sale runs calculos,
' which fills total_factura and pagado, and calcular_subtotal then shows what remains. editando
' and m_linea separate adding from editing, and guardar validates, inserts or updates, refreshes
' and raises actualizado.
Namespace Gui
Public Class EditarLineasRecibosCaja


    ''' <summary>
    ''' Loaded again by id in the constructor; its id and cliente drive the combo list, the grid
    ''' lines and every inserted or updated line.
    ''' </summary>
    Private m_recibo As ReciboCaja
    ''' <summary>
    ''' The line being edited while editando is True; limpiar replaces it with a LineaReciboCaja
    ''' built from Integer.MinValue.
    ''' </summary>
    Private m_linea As LineaReciboCaja
    Private registrar_rowleave As Boolean
    ''' <summary>
    ''' total_factura and pagado are written only by calculos from the selected sale and stay stale
    ''' until it runs again.
    ''' </summary>
    Private total_factura As Decimal
    Private pagado As Decimal
    Private _venta As Venta
    Private editando As Boolean
    Private permitido_editar As Boolean
    ''' <summary>
    ''' False until Load finishes, so combo changes raised while the constructor binds data do not
    ''' run calculos.
    ''' </summary>
    Private inicializado As Boolean

    ''' <summary>
    ''' Raised after each successful save or delete, with the receipt's client id.
    ''' </summary>
    Public Event actualizado(id_cliente As Integer)

    Public Sub New(recibo As ReciboCaja, _permitido_editar As Boolean)

        InitializeComponent()

        permitido_editar = _permitido_editar

        m_recibo = New ReciboCaja(recibo.id)

        txtPago.Formato = Constantes.FMonedaTasa
        txtPago.decimales = 5

        lblRestante.moneda = 0
        lblSaldo.moneda = 0
        lblTotal.moneda = 0
        lblTotalFactura.moneda = 0

        lblFecha.fecha = Date.Now

        editando = False

        Text = $"Detalle Recibo No.{recibo.numero}"

        crear_columnas()
        cargar_cbbs()
        cargar_lineas()
        Icon = My.Resources.caja

    End Sub

    Private Sub EditarLineasRecibosCaja_Load(sender As Object, e As EventArgs) Handles Me.Load

        txtPago.Numero = 0
        calcular_subtotal()
        actualizar_total()

        ' Puts "Agregar" on the button and hides the editing label through the property setter.
        modo_agregar = True

        inicializado = True

        txtPago.Enabled = permitido_editar
        txtPago.TabStop = permitido_editar
        cbbCodigo.Enabled = permitido_editar
        btnGuardar.Enabled = permitido_editar
        lblTotal.Enabled = True

    End Sub

    Private _modo_agregar As Boolean
    ''' <summary>
    ''' The setter also switches btnGuardar's text and lblEditando's visibility, so assigning it is
    ''' enough to change the form's mode.
    ''' </summary>
    Private Property modo_agregar As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(ByVal value As Boolean)
            _modo_agregar = value
            If value Then
                lblEditando.Visible = False
                btnGuardar.Text = "Agregar"
            Else
                lblEditando.Visible = True
                btnGuardar.Text = "Guardar"
            End If
        End Set
    End Property

    Private Sub crear_columnas()
        With dgvLineas
            .AutoGenerateColumns = False
            ' Columns are reached by index below, and editar_linea reads the line id from
            ' Cells(0), so this order must be kept.
            .Columns.AddRange(
            New DataGridViewTextBoxColumn,
            New DataGridViewTextBoxColumn,
            New DataGridViewTextBoxColumn,
            New DataGridViewTextBoxColumn,
            New DataGridViewTextBoxColumn,
            New DataGridViewTextBoxColumn
             )

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).DataPropertyName = "id_venta"
            .Columns(1).Visible = False

            .Columns(2).DataPropertyName = "venta"
            .Columns(2).HeaderText = "Venta"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 25

            .Columns(3).DataPropertyName = "nombre"
            .Columns(3).HeaderText = "Nombre"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).FillWeight = 50

            .Columns(4).DataPropertyName = "recibo"
            .Columns(4).Visible = False

            .Columns(5).DataPropertyName = "monto"
            .Columns(5).HeaderText = "Subtotal"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(5).FillWeight = 25
        End With
    End Sub

    Private Sub cargar_cbbs()
        With cbbCodigo
            .DataSource = Venta.lista_recibo_caja(m_recibo.cliente, m_recibo.id)
            .DisplayMember = "numero"
            .ValueMember = "id"
            ' No sale is preselected; the SelectedIndexChanged handler ignores -1.
            .SelectedIndex = -1
        End With
    End Sub

    Private Sub cargar_lineas()
        dgvLineas.DataSource = LineaReciboCaja.lineas_recibos(m_recibo.id)
    End Sub

    ''' <summary>
    ''' Shows the balance left on the selected sale after the typed payment. When adding, a sale of
    ''' 100 with 60 already paid and 30 typed leaves 10. The result is rounded to 5 decimals,
    ''' matching txtPago.decimales.
    ''' </summary>
    Private Sub calcular_subtotal()
        If editando = False Then
            Dim restante = total_factura - pagado - txtPago.Numero
            restante = Decimal.Round(restante, 5, MidpointRounding.ToEven)
            lblRestante.moneda = restante

            btnGuardar.Enabled = True

        Else
            ' Editing a line: its stored amount is added back before subtracting the new payment.
            ' For example, 100 - 60 + 30 - 35 = 35. validar and calculos use the same formula for
            ' the line's own sale and must stay consistent with it.
            Dim restante = total_factura - pagado + m_linea.monto - txtPago.Numero
            restante = Decimal.Round(restante, 5, MidpointRounding.ToEven)
            lblRestante.moneda = restante

            btnGuardar.Enabled = True

        End If

    End Sub

    Private Sub actualizar_total()
        lblTotal.moneda = m_recibo.total
    End Sub

    ''' <summary>
    ''' Loads the first selected row's line and switches to edit mode. editando is set before the
    ''' combo is assigned because that assignment fires SelectedIndexChanged, whose calculos then
    ''' uses the edit formula. The handler also fills txtPago with the sale's full balance, so the
    ''' line's own amount is written back afterwards.
    ''' </summary>
    Private Sub editar_linea()

        If permitido_editar = False Then Exit Sub

        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub

        modo_agregar = False

        With dgvLineas.SelectedRows(0)
            m_linea = New LineaReciboCaja(CInt(.Cells(0).Value))
            editando = True
            cbbCodigo.SelectedValue = m_linea.venta
            txtPago.Numero = m_linea.monto
            calculos()
            calcular_subtotal()
            registrar_rowleave = False
            ' Moves focus to the control after btnGuardar inside pnlTop, wrapping around and
            ' including nested controls.
            pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
            registrar_rowleave = True
        End With

    End Sub

    ''' <summary>
    ''' Reads the selected sale's amount and its abonado value, then shows the total, the balance
    ''' and the issue date. While editing, the edited line's amount is added back to the balance, so
    ''' with 100, 60 and a line of 30 the balance is 70.
    ''' </summary>
    Private Sub calculos()
        _venta = New Venta(CInt(cbbCodigo.SelectedValue))

        pagado = _venta.abonado()
        total_factura = _venta.monto

        lblTotalFactura.moneda = total_factura

        If editando = False Then
            lblSaldo.moneda = total_factura - pagado
        Else
            lblSaldo.moneda = total_factura - pagado + m_linea.monto
        End If

        lblFecha.fecha = _venta.fecha_emision

    End Sub


    ''' <summary>
    ''' Resets the entry area to an empty add state. The combo is cleared first; at -1 its handler
    ''' does nothing.
    ''' </summary>
    Private Sub limpiar()
        cbbCodigo.SelectedIndex = -1
        lblFecha.fecha = Date.Now
        lblSaldo.moneda = 0
        lblTotalFactura.moneda = 0
        txtPago.Numero = 0
        lblRestante.moneda = 0

        m_linea = New LineaReciboCaja(Integer.MinValue)
        editando = False

        lblEditando.Visible = False

        cbbCodigo.Focus()

        ' Only disables the button when editing is not allowed; otherwise it is left as it was.
        If permitido_editar = False Then btnGuardar.Enabled = permitido_editar

    End Sub

    ''' <summary>
    ''' Checks run in this order: a zero payment, then no sale chosen, then overpayment. When
    ''' adding, a sale of 100 with 60 paid rejects 45, because the limit is 40. When editing, the
    ''' line's amount is added back only if the combo still shows the line's own sale, so a line of
    ''' 30 allows up to 70 there but nothing extra on another sale.
    ''' </summary>
    Private Function validar() As Boolean

        If txtPago.Numero = 0 Then
            MessageBox.Show($"El pago no puede ser Q0.00.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPago.Focus()
            txtPago.SelectAll()
            Return False
        End If

        If cbbCodigo.SelectedIndex = -1 Then
            MessageBox.Show($"Debe escoger una factura.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbbCodigo.Focus()
            cbbCodigo.DroppedDown = True
            Return False
        End If

        If editando = False Then
            If txtPago.Numero > total_factura - pagado Then
                MessageBox.Show($"El pago no puede ser mayor al saldo de la factura.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtPago.Focus()
                txtPago.SelectAll()
                Return False
            End If
        Else
            If txtPago.Numero > total_factura - pagado + If(m_linea.venta = CInt(cbbCodigo.SelectedValue), m_linea.monto, 0D) Then
                MessageBox.Show($"El pago no puede ser mayor al saldo de la factura.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtPago.Focus()
                txtPago.SelectAll()
                Return False
            End If
        End If

        Return True

    End Function

    Private Sub guardar()

        ' The sale is rebuilt from the combo, so the saved line follows the currently selected
        ' sale even when editing.
        If validar() = False Then Exit Sub

        Dim _venta = New Venta(CInt(cbbCodigo.SelectedValue))

        Dim pago = txtPago.Numero

        If editando = False Then
            m_linea = New LineaReciboCaja(Integer.MinValue)
            With m_linea
                .venta = _venta.id
                .monto = pago
                .recibo_caja = m_recibo.id
            End With
            Try
                m_linea.insert()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        Else
            With m_linea
                .venta = _venta.id
                .monto = pago
                .recibo_caja = m_recibo.id
            End With
            Try
                m_linea.update()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If

        ' After saving, the entry area is reset, the grid and the total are reloaded, and
        ' listeners are told about the change.
        limpiar()

        cargar_lineas()

        actualizar_total()

        RaiseEvent actualizado(m_recibo.cliente)

        ' Selecting the first sale fires SelectedIndexChanged, which prefills the payment with its
        ' balance; the two calls after it recompute the same values again.
        cbbCodigo.SelectedIndex = 0

        calculos()
        calcular_subtotal()

    End Sub

#Region "Controles"

    Private Sub cbbCodigo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCodigo.SelectedIndexChanged
        If inicializado = False Then Exit Sub
        If cbbCodigo.SelectedIndex = -1 Then Exit Sub
        calculos()
        ' Prefills the payment with the sale's whole outstanding balance, rounded to 5 decimals.
        Dim rest = Decimal.Round(total_factura - pagado, 5, MidpointRounding.ToEven)
        txtPago.Numero = rest
        calcular_subtotal()
    End Sub

    ''' <summary>
    ''' Recomputes the remaining balance once the payment box loses focus with a valid value.
    ''' </summary>
    Private Sub txtPago_Validated(sender As Object, e As EventArgs) Handles txtPago.Validated
        If inicializado = False Then Exit Sub
        calcular_subtotal()
    End Sub

    Private Sub cbbCodigo_TextChanged(sender As Object, e As EventArgs) Handles cbbCodigo.TextChanged
        If inicializado = False Then Exit Sub
        ' Clearing the combo's text resets the whole entry area.
        If String.IsNullOrEmpty(cbbCodigo.Text) Then
            cbbCodigo.SelectedIndex = -1
            limpiar()
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub dgvLineas_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvLineas.CellMouseDoubleClick
        If inicializado = False Then Exit Sub
        editar_linea()
    End Sub

    ''' <summary>
    ''' Enter opens the selected line for editing. Delete removes every selected row after
    ''' confirmation, looking each line up by the "id" column.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown

        If permitido_editar = False Then Exit Sub

        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = False
                editar_linea()
            Case Keys.Delete

                If DialogResult.No = MessageBox.Show("¿Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub

                Dim linea As LineaReciboCaja

                For Each row As DataGridViewRow In dgvLineas.SelectedRows
                    linea = New LineaReciboCaja(CInt(row.Cells("id").Value))
                    Try
                        linea.delete()
                    Catch ex As MesCerradoException
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' A closed-month error stops the loop: rows already deleted stay deleted,
                        ' the rest are kept, and no refresh happens.
                        Exit Sub
                    End Try
                Next

                limpiar()
                cargar_lineas()
                actualizar_total()
                ' The sale list is reloaded together with the grid and the total after deleting.
                cargar_cbbs()

                RaiseEvent actualizado(m_recibo.cliente)

        End Select

    End Sub

    Private Sub EditarLineasRecibosCaja_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape drops any edit in progress and clears the entry area.
        If e.KeyCode = Keys.Escape Then limpiar()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

#End Region

End Class
End Namespace
