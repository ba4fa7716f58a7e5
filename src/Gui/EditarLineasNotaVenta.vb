' Edits the lines of a sales note, where each line applies a payment amount to one sale of the
' note's client. The constructor builds the grid, fills the combo box with that client's sales and
' binds the note's lines, and Load then sets up the totals and add mode. Choosing a sale runs
' calculos, which stores the sale's total and already-paid sum in total_factura and pagado.
' calcular_subtotal and validar read those two values, and while editando is set they add the
' edited line's own amount back. Every successful save or delete recomputes the note's monto,
' updates the note, rebinds the grid and raises actualizado.
Imports DORSANIA.Interfaces

Namespace Gui
Public Class EditarLineasNotaVenta
    Private m_nota As NotaVenta
    Private m_linea As LineaNotaVenta
    ''' <summary>
    ''' Cleared while editar_linea moves focus past the save button and set again right after.
    ''' </summary>
    Private registrar_rowleave As Boolean
    ''' <summary>
    ''' The selected sale's total and the sum already applied to it, both filled by calculos. They
    ''' stay zero until a sale is chosen.
    ''' </summary>
    Private total_factura, pagado As Decimal
    Private _venta As Venta
    ''' <summary>
    ''' True while an existing line is loaded in m_linea. It makes the balance math add that line's
    ''' amount back, and makes guardar update the line instead of inserting one.
    ''' </summary>
    Private editando As Boolean
    ''' <summary>
    ''' Enables or disables the payment box, the combo box, the save button, and the grid's
    ''' Enter-to-edit and Delete handling.
    ''' </summary>
    Private permitido_editar As Boolean
#Region " Eventos "
    ''' <summary>
    ''' Set only at the end of Load. Handlers exit before then, so binding the combo box in the
    ''' constructor does not run calculos.
    ''' </summary>
    Private inicializado As Boolean

    ''' <summary>
    ''' Raised after each successful save or delete so the owner can refresh its own view of the
    ''' note.
    ''' </summary>
    Public Event actualizado()
#End Region

    Public Sub New(ByRef nota As NotaVenta, _permitido_editar As Boolean)

        InitializeComponent()

        permitido_editar = _permitido_editar

        m_nota = nota

        Me.txtPago.Formato = Constantes.FMoneda

        Me.lblRestante.moneda = 0D
        Me.lblSaldo.moneda = 0D
        Me.lblTotal.moneda = 0D
        Me.lblTotalFactura.moneda = 0D
        Me.lblFecha.fecha = Date.Now

        editando = False


        Me.Text = Me.m_nota.titulo_detalle

        ' Columns are created before the grid is bound so that the bound data lands in these
        ' named, formatted columns.
        crear_columnas()

        cargar_cbbs()

        cargar_lineas()
        Me.Icon = My.Resources.caja
    End Sub

    Private Sub EditarLineasNotaVenta_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.txtPago.Numero = 0


        Call Me.calcular_subtotal()

        actualizar_total()

        Me.modo_agregar = True

        inicializado = True
        ' Runs after calcular_subtotal, because that method always enables the save button;
        ' permission is applied last.
        Me.txtPago.Enabled = permitido_editar
        Me.txtPago.TabStop = permitido_editar
        Me.cbbCodigo.Enabled = permitido_editar
        Me.btnGuardar.Enabled = permitido_editar
        Me.lblTotal.Enabled = True
    End Sub

    Private _modo_agregar As Boolean
    ''' <summary>
    ''' Switches the caption between add and save modes and toggles the editing label.
    ''' </summary>
    Private Property modo_agregar As Boolean
        Get
            Return _modo_agregar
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

#Region " Subrutinas y Funciones "
    ''' <summary>
    ''' Seven text columns. The id column must stay first: editar_linea reads the line id from cell
    ''' index 0, and deletion reads it by the name "id".
    ''' </summary>
    Private Sub crear_columnas()
        With Me.dgvLineas
            .Columns.AddRange(New DataGridViewColumn() _
                         {New DataGridViewTextBoxColumn(),
                          New DataGridViewTextBoxColumn(),
                          New DataGridViewTextBoxColumn(),
                          New DataGridViewTextBoxColumn(),
                          New DataGridViewTextBoxColumn(),
                          New DataGridViewTextBoxColumn(),
                          New DataGridViewTextBoxColumn()})

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            .Columns(1).DataPropertyName = "numero"
            .Columns(1).HeaderText = "Venta"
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


            .Columns(3).DataPropertyName = "total_venta"
            .Columns(3).Name = "total_venta"
            .Columns(3).HeaderText = "Monto Venta"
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

            .Columns(5).DataPropertyName = "nota_venta"
            .Columns(5).Name = "nota_venta"
            .Columns(5).Visible = False

            .Columns(6).DataPropertyName = "venta"
            .Columns(6).Name = "venta"
            .Columns(6).Visible = False
        End With
    End Sub

    Private Sub cargar_cbbs()
        With Me.cbbCodigo
            .DataSource = Venta.lista_notas(m_nota.cliente)
            .DisplayMember = "numero"
            .ValueMember = "id"
            ' Value is the sale id, which calculos and guardar read through SelectedValue. Index
            ' -1 leaves no sale selected.
            .SelectedIndex = -1
        End With
    End Sub

    Private Sub cargar_lineas()
        With Me.dgvLineas
            .DataSource = m_nota.lineas()
        End With
    End Sub

    ''' <summary>
    ''' Remainder after this payment, rounded to 2 decimals with banker's rounding. Example: total
    ''' 500, paid 300, payment 150 gives 50. When editing a line of 100, the result is 500 - 300 +
    ''' 100 - 150 = 150. Editing mode requires m_linea to be loaded.
    ''' </summary>
    Private Sub calcular_subtotal()

        Dim restante As Decimal

        If (Not editando) Then
            restante = Decimal.Round((total_factura - pagado - Me.txtPago.Numero), 2, MidpointRounding.ToEven)
            lblRestante.moneda = restante
            btnGuardar.Enabled = True
        Else
            restante = Decimal.Round((total_factura - pagado + m_linea.monto - Me.txtPago.Numero), 2, MidpointRounding.ToEven)
            lblRestante.moneda = restante
            btnGuardar.Enabled = True
        End If
    End Sub

    Private Sub actualizar_total()
        Me.lblTotal.moneda = m_nota.monto
    End Sub

    ''' <summary>
    ''' Loads the line from the first selected row's id. editando is set before the combo value
    ''' changes, so the SelectedIndexChanged run of calculos already adds the line's amount back.
    ''' calculos and calcular_subtotal are then run again once the payment box holds the line's
    ''' amount.
    ''' </summary>
    Private Sub editar_linea()
        If (Me.permitido_editar = True) Then
            If (Me.dgvLineas.SelectedRows.Count = 0) Then Exit Sub

            Me.modo_agregar = False

            With Me.dgvLineas.SelectedRows(0)
                m_linea = New LineaNotaVenta(CInt(.Cells(0).Value))
                editando = True

                Me.cbbCodigo.SelectedValue = m_linea.venta
                Me.txtPago.Numero = m_linea.monto
                Call Me.calculos()
                Call Me.calcular_subtotal()

                Me.registrar_rowleave = False
                Me.pnlTop.SelectNextControl(Me.btnGuardar, True, True, True, True)
                Me.registrar_rowleave = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Reloads the selected sale and shows its balance. Example: total 500 and 300 already paid
    ''' shows 200; while editing a line of 100, it shows 300.
    ''' </summary>
    Private Sub calculos()
        Me._venta = New Venta(CInt(Me.cbbCodigo.SelectedValue))
        Me.pagado = Me._venta.total_notas
        Me.total_factura = Me._venta.monto
        Me.lblTotalFactura.moneda = total_factura

        If (Not editando) Then
            Me.lblSaldo.moneda = Me.total_factura - Me.pagado
        Else
            Me.lblSaldo.moneda = Me.total_factura - Me.pagado + Me.m_linea.monto
        End If
        Me.lblFecha.fecha = _venta.fecha_emision
    End Sub

    ''' <summary>
    ''' Resets every display and leaves edit mode. m_linea becomes a new line built with
    ''' Integer.MinValue, the same value guardar uses before an insert.
    ''' </summary>
    Private Sub limpiar()
        Me.cbbCodigo.SelectedIndex = -1
        Me.lblFecha.fecha = Date.Now
        Me.lblSaldo.moneda = 0D
        Me.lblTotalFactura.moneda = 0D
        Me.txtPago.Numero = 0
        Me.lblRestante.moneda = 0D
        Me.m_linea = New LineaNotaVenta(Integer.MinValue)
        Me.editando = False
        Me.lblEditando.Visible = False
        Me.cbbCodigo.Focus()
        If (Not Me.permitido_editar = True) Then
            Me.btnGuardar.Enabled = Me.permitido_editar
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: a zero payment, then no sale chosen, then the balance cap. The line's
    ''' old amount is added back only when the edited line still points at the same sale. Example:
    ''' total 500 and paid 300 including this line's 100 means a payment up to 300 passes.
    ''' </summary>
    Private Function validar() As Boolean
        If (Me.txtPago.Numero = 0) Then
            MessageBox.Show(String.Format("El pago no puede ser Q0.00."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.txtPago.Focus()
            Me.txtPago.SelectAll()

            Return False
        ElseIf (Me.cbbCodigo.SelectedIndex = -1) Then
            MessageBox.Show(String.Format("Debe escoger una factura."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Me.cbbCodigo.Focus()
            Me.cbbCodigo.DroppedDown = True

            Return False
        Else
            If (editando AndAlso m_linea.venta = CInt(Me.cbbCodigo.SelectedValue)) Then

                If (Me.txtPago.Numero > total_factura - pagado + m_linea.monto) Then
                    MessageBox.Show(String.Format("El pago no puede ser mayor al saldo de la factura."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.txtPago.Focus()
                    Me.txtPago.SelectAll()
                    Return False
                End If

            Else
                If (Me.txtPago.Numero > total_factura - pagado) Then
                    MessageBox.Show(String.Format("El pago no puede ser mayor al saldo de la factura."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.txtPago.Focus()
                    Me.txtPago.SelectAll()
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Inserts a new line or updates the edited one. A MesCerradoException shows its message and
    ''' returns before the note or the grid is touched.
    ''' </summary>
    Private Sub guardar()
        If (Me.validar()) Then
            If (Me.editando = False) Then
                Me.m_linea = New LineaNotaVenta(Integer.MinValue)

                With Me.m_linea
                    .venta = CInt(Me.cbbCodigo.SelectedValue)
                    .monto = Me.txtPago.Numero
                    .nota_venta = Me.m_nota.id
                End With

                Try
                    m_linea.insert()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End Try
            Else
                With Me.m_linea
                    .venta = CInt(Me.cbbCodigo.SelectedValue)
                    .monto = Me.txtPago.Numero
                    .nota_venta = Me.m_nota.id
                End With

                Try
                    m_linea.update()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End Try
            End If

            ' The note's monto is recomputed from its total after the line change and then saved.
            Me.m_nota.monto = Me.m_nota.total
            Me.m_nota.update()

            ' Captured before limpiar, because limpiar replaces m_linea.
            Dim id_venta As Integer = Me.m_linea.venta

            Me.limpiar()

            Me.cargar_lineas()

            Me.actualizar_total()

            RaiseEvent actualizado()

            ' Reselecting the same sale lets the balance and remainder reflect the payment just
            ' saved.
            Me.cbbCodigo.SelectedValue = id_venta

            Me.calculos()
            Me.calcular_subtotal()
        End If
    End Sub

#End Region

#Region " Eventos "
    Private Sub cbbCodigo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCodigo.SelectedIndexChanged
        ' Skips the work before Load finishes and when the selection was cleared.
        If (Not inicializado OrElse (Not Me.cbbCodigo.SelectedIndex > -1)) Then Exit Sub

        Me.calculos()
        Me.calcular_subtotal()
    End Sub

    ''' <summary>
    ''' The remainder is refreshed only after focus leaves the payment box, not on each keystroke.
    ''' </summary>
    Private Sub txtPago_Validated(sender As Object, e As EventArgs) Handles txtPago.Validated
        If (Not inicializado) Then Exit Sub

        Me.calcular_subtotal()
    End Sub

    Private Sub cbbCodigo_TextChanged(sender As Object, e As EventArgs) Handles cbbCodigo.TextChanged
        ' Emptying the combo text clears the form, which also leaves edit mode.
        If (inicializado AndAlso String.IsNullOrEmpty(Me.cbbCodigo.Text)) Then
            Me.cbbCodigo.SelectedIndex = -1
            Me.limpiar()
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub

    Private Sub dgvLineas_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvLineas.CellMouseDoubleClick
        If (Not inicializado) Then Exit Sub

        editar_linea()
    End Sub

    ''' <summary>
    ''' Enter edits the selected line. Delete removes every selected row after confirmation.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If (Me.permitido_editar = True) Then
            If (dgvLineas.SelectedRows.Count = 0) Then Exit Sub

            Select Case e.KeyCode
                Case Keys.Enter
                    e.SuppressKeyPress = False
                    editar_linea()
                Case Keys.Delete
                    If (MessageBox.Show("¿Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then
                        Exit Sub
                    End If

                    ' A MesCerradoException stops the loop at that row. Rows deleted before it
                    ' stay deleted, and the note total below is still recomputed.
                    For Each Fila As DataGridViewRow In dgvLineas.SelectedRows
                        Dim lnv As New LineaNotaVenta(CInt(Fila.Cells("id").Value))

                        Try
                            lnv.delete()
                        Catch ex As MesCerradoException
                            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit For
                        End Try
                    Next

                    m_nota.monto = m_nota.total
                    m_nota.update()

                    Me.limpiar()

                    Me.cargar_lineas()

                    Me.actualizar_total()
                    ' The sale list is reloaded because the deletions change the client's sales.
                    cargar_cbbs()

                    RaiseEvent actualizado()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Escape discards the current entry and leaves edit mode without saving.
    ''' </summary>
    Private Sub EditarLineasNotaVenta_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            Me.limpiar()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
#End Region

End Class
End Namespace
