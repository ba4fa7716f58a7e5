' A form for adding, editing and deleting the lines of a purchase note, where each line applies an
' amount to one purchase invoice chosen in cbbCodigo. The constructor builds the grid columns,
' fills the combo with the invoices for the note's nit and binds the grid to the note's stored
' lines. Choosing an invoice runs calculos, which loads that Compra into _compra, total_factura
' and pagado, and calcular_subtotal then shows what would remain after the typed amount. guardar
' checks the amount against those same fields, inserts or updates the line, adjusts m_nota.monto
' in memory, reloads the grid and raises actualizado. Deleting lines with the Delete key follows
' the same refresh path.
Imports DORSANIA.General.Controles
Namespace Gui
Public Class EditarLineasNotaCompra
    ''' <summary>
    ''' The note whose lines are shown; its monto is changed here as lines are saved or deleted, and
    ''' actualizar_total displays it.
    ''' </summary>
    Private m_nota As NotaCompra
    ''' <summary>
    ''' The line being edited; limpiar replaces it with a new LineaNotaCompra(Integer.MinValue), and
    ''' guardar builds a fresh one for each insert.
    ''' </summary>
    Private m_linea As LineaNotaCompra
    Private registrar_rowleave As Boolean

    ''' <summary>
    ''' Filled by calculos for the invoice selected in the combo; validar and calcular_subtotal read
    ''' them, so calculos must have run for the current selection.
    ''' </summary>
    Private total_factura As Decimal
    Private pagado As Decimal
    Private _compra As Compra
    Private editando As Boolean
    Private permitido_editar As Boolean
    ''' <summary>
    ''' Set only at the end of Load; the combo, amount and grid handlers return early until then, so
    ''' the binding done in the constructor does not start calculos.
    ''' </summary>
    Private inicializado As Boolean

    ''' <summary>
    ''' Raised after each successful save and after the delete loop finishes, so the owner can
    ''' refresh its own view of the note.
    ''' </summary>
    Public Event actualizado()

    ''' <summary>
    ''' crear_columnas runs before cargar_lineas so that the bound data lands in the columns matched
    ''' by DataPropertyName.
    ''' </summary>
    Public Sub New(ByRef nota As NotaCompra, ByVal _permitido_editar As Boolean)
        InitializeComponent()
        permitido_editar = _permitido_editar
        m_nota = nota
        txtPago.Formato = Constantes.FMoneda

        lblRestante.moneda = 0
        lblSaldo.moneda = 0
        lblTotal.moneda = 0
        lblTotalFactura.moneda = 0
        lblFecha.fecha = Date.Now
        editando = False
        Me.Text = m_nota.titulo_detalle
        crear_columnas()
        cargar_cbbs()
        cargar_lineas()
        Me.Icon = My.Resources.caja
    End Sub

    Private Sub EditarLineasNotaCompra_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtPago.Numero = 0
        ' With no invoice chosen, total_factura, pagado and the amount are all 0, so the remaining
        ' label shows 0.
        calcular_subtotal()
        actualizar_total()
        modo_agregar = True
        inicializado = True
        txtPago.Enabled = permitido_editar
        txtPago.TabStop = permitido_editar
        cbbCodigo.Enabled = permitido_editar
        ' This runs after calcular_subtotal, which always enables the button, so a form opened
        ' without edit permission ends with the button disabled.
        btnGuardar.Enabled = permitido_editar
        lblTotal.Enabled = True
    End Sub

    Private _modo_agregar As Boolean
    ''' <summary>
    ''' Switches the button caption between "Agregar" and "Guardar" and shows lblEditando while a
    ''' line is being edited.
    ''' </summary>
    Private Property modo_agregar As Boolean
        Get
            Return Me._modo_agregar
        End Get
        Set(value As Boolean)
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
            ' Seven text columns; their order matters because editar_linea reads the line id from
            ' Cells(0), while the Delete key reads it by the name "id".
            .Columns.AddRange(New DataGridViewTextBoxColumn(),
                                New DataGridViewTextBoxColumn(),
                                New DataGridViewTextBoxColumn(),
                                New DataGridViewTextBoxColumn(),
                                New DataGridViewTextBoxColumn(),
                                New DataGridViewTextBoxColumn(),
                                New DataGridViewTextBoxColumn())
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            .Columns(1).DataPropertyName = "numero"
            .Columns(1).HeaderText = "Compra"
            .Columns(1).Name = "numero"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(2).HeaderText = "Emisión"
            .Columns(2).DataPropertyName = "fecha"
            .Columns(2).Name = "fecha"
            .Columns(2).Width = 80
            .Columns(2).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter


            .Columns(3).DataPropertyName = "total_compra"
            .Columns(3).Name = "total_compra"
            .Columns(3).HeaderText = "Monto Compra"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).FillWeight = 35

            .Columns(4).DataPropertyName = "monto"
            .Columns(4).Name = "monto"
            .Columns(4).HeaderText = "Subtotal"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(4).FillWeight = 35

            .Columns(5).DataPropertyName = "nota_compra"
            .Columns(5).Name = "nota_compra"
            .Columns(5).Visible = False

            .Columns(6).DataPropertyName = "compra"
            .Columns(6).Name = "compra"
            .Columns(6).Visible = False
        End With
    End Sub

    Private Sub cargar_cbbs()
        With cbbCodigo
            ' Each item shows the invoice numero and carries its id as the value; SelectedIndex -1
            ' leaves no invoice chosen.
            .DataSource = Compra.lista_notas(m_nota.nit)
            .DisplayMember = "numero"
            .ValueMember = "id"
            .SelectedIndex = -1
        End With
    End Sub

    Private Sub cargar_lineas()
        ' Rebinding reads the lines again, so the grid reflects what was just inserted, updated or
        ' deleted.
        dgvLineas.DataSource = m_nota.lineas()
    End Sub

    Private Sub calcular_subtotal()
        If Not editando Then
            ' Example: invoice 1000, already paid 300, typed 200 gives 500, rounded to two
            ' decimals with banker's rounding.
            Dim restante As Decimal = Decimal.Round(total_factura - pagado - txtPago.Numero, 2, MidpointRounding.ToEven)
            lblRestante.moneda = restante
            btnGuardar.Enabled = True
        Else
            ' While editing, monto_devuelto adds the line back to its own invoice. For example,
            ' 1000 - 300 + 100 (this line) - 150 typed gives 650.
            Dim restante As Decimal = Decimal.Round(total_factura - pagado + monto_devuelto() - txtPago.Numero, 2, MidpointRounding.ToEven)
            lblRestante.moneda = restante
            btnGuardar.Enabled = True
        End If
    End Sub

    Private Sub actualizar_total()
        lblTotal.moneda = m_nota.monto
    End Sub

    ''' <summary>
    ''' editando is set and m_linea loaded before the combo value changes, because that change fires
    ''' SelectedIndexChanged, which runs calculos in the editing branch and calls monto_devuelto.
    ''' </summary>
    Private Sub editar_linea()
        If Not permitido_editar Then Exit Sub
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        modo_agregar = False
        With dgvLineas.SelectedRows(0)
            m_linea = New LineaNotaCompra(.Cells(0).Value)
            editando = True
            cbbCodigo.SelectedValue = m_linea.compra

            txtPago.Numero = m_linea.monto
            ' Run explicitly as well, because when the line's invoice is already selected the
            ' combo raises no change event.
            calculos()
            Me.calcular_subtotal()

            'pasar a siguiente control para cuando llame el método de limpiar() debido a actualización exitosa
            'Esto hará en RowLeave en vez de RowEnter para evitar
            'el comportamiento predeterminado del DGV de poner la suma como total
            registrar_rowleave = False
            pnlTop.SelectNextControl(Me.btnGuardar, True, True, True, True)
            registrar_rowleave = True
        End With
    End Sub


    ''' <summary>
    ''' While editing: the edited line's stored amount when it is on the invoice chosen in the
    ''' combo, whose total_notas already counts it; nothing on another invoice.
    ''' </summary>
    Private Function monto_devuelto() As Decimal
        ' Needs _compra from calculos. Example: a line of 100 on invoice 7 gives 100 while invoice
        ' 7 is selected and 0 after switching to invoice 8, so the whole amount counts against
        ' that invoice's balance.
        Return If(m_linea.compra = _compra.id, m_linea.monto, 0D)
    End Function

    Private Sub calculos()
        ' The selected value is the invoice id; pagado is the sum already applied to that invoice
        ' through notes.
        _compra = New Compra(cbbCodigo.SelectedValue)
        pagado = _compra.total_notas
        total_factura = _compra.monto
        lblTotalFactura.moneda = total_factura

        If Not editando Then
            lblSaldo.moneda = total_factura - pagado
        Else
            ' The balance shown while editing includes the line being edited when it is on this
            ' invoice, matching the limit checked in validar.
            lblSaldo.moneda = total_factura - pagado + monto_devuelto()
        End If
        lblFecha.fecha = _compra.fecha_emision
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex to -1 fires SelectedIndexChanged, which stops at its -1 check, so no
    ''' invoice is reloaded while clearing.
    ''' </summary>
    Private Sub limpiar()
        cbbCodigo.SelectedIndex = -1
        lblFecha.fecha = Date.Now


        lblSaldo.moneda = 0
        lblTotalFactura.moneda = 0
        txtPago.Numero = 0
        lblRestante.moneda = 0
        m_linea = New LineaNotaCompra(Integer.MinValue)
        editando = False
        lblEditando.Visible = False
        cbbCodigo.Focus()
        ' The button is disabled here only when editing is not permitted; otherwise its state is
        ' left as it was.
        If Not permitido_editar Then btnGuardar.Enabled = permitido_editar
    End Sub

    ''' <summary>
    ''' Checks run in order: nonzero amount, an invoice chosen, then the amount against the invoice
    ''' balance, and the first failure focuses the control involved.
    ''' </summary>
    Private Function validar() As Boolean
        If txtPago.Numero = 0 Then
            MessageBox.Show(String.Format("El pago no puede ser Q0.00."),
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPago.Focus()
            txtPago.SelectAll()
            Return False
        End If

        If cbbCodigo.SelectedIndex = -1 Then
            MessageBox.Show(String.Format("Debe escoger una factura."),
                             Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbbCodigo.Focus()
            cbbCodigo.DroppedDown = True
            Return False
        End If


        If Not editando Then
            ' Example: invoice 1000 with 300 paid allows at most 700, so 800 is refused.
            If txtPago.Numero > total_factura - pagado Then
                MessageBox.Show(String.Format("El pago no puede ser mayor al saldo de la factura."),
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtPago.Focus()
                txtPago.SelectAll()
                Return False
            End If

        Else
            ' Example: editing a 100 line on the same invoice raises that limit from 700 to 800.
            If txtPago.Numero > total_factura - pagado + monto_devuelto() Then
                MessageBox.Show(String.Format("El pago no puede ser mayor al saldo de la factura."),
                                 Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtPago.Focus()
                txtPago.SelectAll()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' On MesCerradoException the message is shown and the method ends before m_nota.monto or the
    ''' form is touched.
    ''' </summary>
    Private Sub guardar()
        If Not validar() Then Exit Sub
        If Not editando Then
            m_linea = New LineaNotaCompra(Integer.MinValue)
            With m_linea
                .compra = cbbCodigo.SelectedValue
                .monto = txtPago.Numero
                .nota_compra = m_nota.id
            End With
            Try
                m_linea.insert()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try

        Else
            ' The note's total already counts the line's stored amount, which is taken off once the
            ' update is done.
            Dim monto_anterior As Decimal = m_linea.monto
            With m_linea
                .compra = cbbCodigo.SelectedValue
                .monto = txtPago.Numero
                .nota_compra = m_nota.id
            End With

            Try
                m_linea.update()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
            ' Example: note total 500, line changed from 100 to 150: 500 - 100 here, then + 150
            ' below, gives 550.
            m_nota.monto -= monto_anterior

        End If

        ' Reached on both paths with m_linea holding the saved amount.
        m_nota.monto += m_linea.monto
        limpiar()
        cargar_lineas()
        actualizar_total()
        RaiseEvent actualizado()
        ' Selects the first invoice and recalculates so the balance labels reflect the amount just
        ' saved.
        cbbCodigo.SelectedIndex = 0
        calculos()
        Me.calcular_subtotal()
    End Sub

    Private Sub cbbCodigo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCodigo.SelectedIndexChanged
        If Not inicializado Then Exit Sub
        ' Ignores the -1 that limpiar and cargar_cbbs set.
        If cbbCodigo.SelectedIndex = -1 Then Exit Sub
        calculos()
        Me.calcular_subtotal()
    End Sub


    ''' <summary>
    ''' Recomputes the remaining amount once the user leaves the amount box with a valid value.
    ''' </summary>
    Private Sub txtPago_Validated(sender As Object, e As EventArgs) Handles txtPago.Validated
        If Not inicializado Then Exit Sub
        Me.calcular_subtotal()
    End Sub

    Private Sub cbbCodigo_TextChanged(sender As Object, e As EventArgs) Handles cbbCodigo.TextChanged
        If Not inicializado Then Exit Sub
        ' Erasing the combo text clears the whole entry area and leaves editing mode.
        If String.IsNullOrEmpty(cbbCodigo.Text) Then
            cbbCodigo.SelectedIndex = -1
            limpiar()
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub dgvLineas_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvLineas.CellMouseDoubleClick
        If Not inicializado Then Exit Sub
        editar_linea()

    End Sub

    ''' <summary>
    ''' Enter opens the selected line for editing; Delete removes every selected row after
    ''' confirmation.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If Not permitido_editar Then Exit Sub
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = False
                editar_linea()

            Case Keys.Delete

                If DialogResult.No = MessageBox.Show("¿Desea eliminar las líneas seleccionadas?",
                                                        Application.ProductName,
                                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub

                For Each row As DataGridViewRow In dgvLineas.SelectedRows

                    Dim linea As LineaNotaCompra = New LineaNotaCompra(row.Cells("id").Value)
                    ' The note total is reduced by each line's stored amount before that line is
                    ' deleted.
                    m_nota.monto -= linea.monto
                    Try
                        linea.delete()
                    Catch ex As MesCerradoException
                        MessageBox.Show(ex.Message,
                           Application.ProductName,
                           MessageBoxButtons.OK,
                           MessageBoxIcon.Exclamation)
                        ' A closed-month failure ends the handler, so the later rows and the
                        ' refresh below are skipped.
                        Exit Sub
                    End Try

                Next
                limpiar()
                cargar_lineas()
                actualizar_total()
                ' The invoice list is reloaded after deleting, in addition to the grid and the
                ' total.
                cargar_cbbs()


                RaiseEvent actualizado()
        End Select
    End Sub

    Private Sub EditarLineasNotaCompra_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape discards the entry in progress, including a line being edited.
        If e.KeyCode = Keys.Escape Then
            limpiar()
        End If
    End Sub


    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
End Namespace
