' Form for splitting one transaction's amount across bank funds. It shows the transaction's
' existing fund lines in a grid and lets the user add a line, edit one (double-click or Enter) or
' delete selected ones (Delete), raising Actualizado after each change that is saved. The
' constructor fixes the currency mode from the transaction, then builds the columns and loads the
' combo and grid. Load then sets inicializado, which lets the event handlers start reacting.
' editar_linea sets the edit state (editando, id_editando, monto_editando), limpiar clears it, and
' guardar reads it to choose insert or update and to size the amount limit.
Namespace Gui
Public Class RepartirEnFondos
    ''' <summary>
    ''' Transaction being split; its monto, tasa_dolares, id and assigned totals are read by almost
    ''' every method.
    ''' </summary>
    Private m As Transaccion
    Private registrar_rowleave As Boolean
    ''' <summary>
    ''' True between editar_linea and limpiar; makes guardar update id_editando instead of
    ''' inserting, and widens validar's limit by monto_editando.
    ''' </summary>
    Private editando As Boolean
    Private id_editando As Integer
    ''' <summary>
    ''' Original amount of the line being edited, in the form's currency (dollars when dolarizada).
    ''' </summary>
    Private monto_editando As Decimal
    Private permitido_editar As Boolean
    ''' <summary>
    ''' Stays False until Load ends, so combo and text events raised while the constructor binds
    ''' data do not prefill the amount or clear the form.
    ''' </summary>
    Private inicializado As Boolean
    ''' <summary>
    ''' Fixed for the form's lifetime: picks which line properties the grid binds, which amount is
    ''' typed and which is derived.
    ''' </summary>
    Private dolarizada As Boolean
    Private FormatoMoneda As String
    ''' <summary>
    ''' Raised after each insert, update or delete pass so the owner can refresh its own view.
    ''' </summary>
    Public Event Actualizado()

    ''' <summary>
    ''' Order matters: FormatoMoneda must be set before crear_columnas, because the subtotal column
    ''' copies it as its display format.
    ''' </summary>
    Public Sub New(transaccion As Transaccion, _permitido_editar As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        permitido_editar = _permitido_editar

        m = transaccion
        dolarizada = m.dolarizado
        If dolarizada Then
            FormatoMoneda = "$#,##0.00;($#,##0.00)"
        Else
            FormatoMoneda = Constantes.FMoneda
        End If
        txtMonto.Formato = FormatoMoneda

        lblTotal.moneda(FormatoMoneda) = 0D
        lblPorcentaje.porcentaje(2) = 0D
        editando = False

        Me.Text = "Repartir en fondos: " & transaccion.numero
        crear_columnas()
        cargar_cbbs()
        cargar_lineas()

        Me.Icon = My.Resources.caja
    End Sub

    ''' <summary>
    ''' Load runs after the constructor, so the grid and combo are already bound when inicializado
    ''' turns on.
    ''' </summary>
    Private Sub RepartirEnFondos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtMonto.numero = 0D

        calcular_porcentaje()
        actualizar_total()
        modo_agregar = True

        inicializado = True

        ' Set after calcular_porcentaje because that call always enables btnGuardar; read-only
        ' users would otherwise get an active button.
        txtMonto.Enabled = permitido_editar
        txtMonto.TabStop = permitido_editar
        cbbFondo.Enabled = permitido_editar
        btnGuardar.Enabled = permitido_editar
        lblTotal.Enabled = True
    End Sub

    ''' <summary>
    ''' AutoGenerateColumns is off, so only these six columns appear. Column 0 is hidden but named
    ''' "id" because editar_linea and the Delete handler read each line's id from it.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .AutoGenerateColumns = False

            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                                                            New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).HeaderText = "Código"
            .Columns(1).Width = 90

            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(3).DataPropertyName = "contacto"
            .Columns(3).HeaderText = "Contacto"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            ' The grid shows dollar amounts and percentages for dollarized transactions, local
            ' ones otherwise.
            If dolarizada Then
                .Columns(4).DataPropertyName = "monto_dolares"
                .Columns(5).DataPropertyName = "porcentaje_dolares"
            Else
                .Columns(4).DataPropertyName = "monto"
                .Columns(5).DataPropertyName = "porcentaje"
            End If

            .Columns(4).HeaderText = "Subtotal"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = FormatoMoneda
            .Columns(4).Width = 90

            .Columns(5).HeaderText = "Porcentaje"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = Constantes.FPorcentaje(2)
            .Columns(5).Width = 90
        End With
    End Sub

    Private Sub cargar_cbbs()
        With cbbFondo
            .DataSource = FondoBanco.lista(Date.Today, True)
            .DisplayMember = "label"
            .ValueMember = "id"

            ' Starts with no fund chosen; SelectedIndexChanged ignores -1, so this does not
            ' prefill the amount.
            .SelectedIndex = -1
        End With
    End Sub

    Private Sub cargar_lineas()
        dgvLineas.DataSource = m.lineas_fondos()
    End Sub

    ''' <summary>
    ''' Percentage is the typed amount over the transaction total, e.g. 250 of 1000 shows 25.00 %;
    ''' it stays 0 when monto is 0 or negative, avoiding a division by zero.
    ''' </summary>
    Private Sub calcular_porcentaje()
        Dim p As Decimal = 0D
        If m.monto > 0D Then p = txtMonto.Numero / m.monto
        If Not editando Then
            lblPorcentaje.porcentaje(2) = p
        Else
            lblPorcentaje.porcentaje(2) = p
        End If
        btnGuardar.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the part of the transaction not yet assigned to any fund.
    ''' </summary>
    Private Sub actualizar_total()
        lblTotal.moneda(FormatoMoneda) = m.por_asignar_a_fondos
    End Sub

    ''' <summary>
    ''' Reloads the selected line from its id rather than trusting grid cells, then fills the inputs
    ''' with it.
    ''' </summary>
    Private Sub editar_linea()
        If Not permitido_editar Then Exit Sub
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        modo_agregar = False
        With dgvLineas.SelectedRows(0)
            Dim LineaFondoBanco As New LineaFondoBanco(.Cells(0).Value)
            editando = True
            id_editando = CInt(.Cells(0).Value)
            monto_editando = If(dolarizada, LineaFondoBanco.monto_dolares, LineaFondoBanco.monto)

            ' Changing the fund fires SelectedIndexChanged, which overwrites txtMonto with the
            ' unassigned amount; the line's own amount is therefore written afterwards.
            cbbFondo.SelectedValue = LineaFondoBanco.fondo_bancos

            If dolarizada Then
                txtMonto.numero = LineaFondoBanco.monto_dolares
            Else
                txtMonto.numero = LineaFondoBanco.monto
            End If

            calcular_porcentaje()

            registrar_rowleave = False
            ' Moves focus forward from btnGuardar in tab order, wrapping if needed, so the grid
            ' loses focus.
            pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
            registrar_rowleave = True
        End With
    End Sub

    ''' <summary>
    ''' Returns the form to add mode; the -1 selection does not trigger a prefill.
    ''' </summary>
    Private Sub limpiar()
        cbbFondo.SelectedIndex = -1
        txtMonto.numero = 0D
        lblPorcentaje.porcentaje(2) = 0D

        editando = False
        lblEditando.Visible = False
        modo_agregar = True

        cbbFondo.Focus()
        If Not permitido_editar Then btnGuardar.Enabled = permitido_editar
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, focusing the offending control so the
    ''' user can correct it.
    ''' </summary>
    Private Function validar() As Boolean
        If txtMonto.Numero = 0D Then
            MessageBox.Show(String.Format("El monto no puede ser 0.00."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtMonto.Focus()
            txtMonto.SelectAll()
            Return False
        End If

        If cbbFondo.SelectedIndex = -1 Then
            MessageBox.Show(String.Format("Debe escoger un fondo."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbbFondo.Focus()
            cbbFondo.DroppedDown = True
            Return False
        End If

        ' Example: monto 1000 with 700 already assigned allows 300 for a new line; when editing a
        ' 200 line the limit is 1000 - 700 + 200 = 500, since that line's old amount is freed.
        Dim por_asignar As Decimal = m.total_asignado_a_fondos
        If editando Then
            If txtMonto.Numero > m.monto - por_asignar + monto_editando Then
                MessageBox.Show(String.Format("El monto no puede ser mayor al de la transacción."), Application.ProductName, MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
                txtMonto.Focus()
                txtMonto.SelectAll()
                Return False
            End If
        Else
            If txtMonto.Numero > m.monto - por_asignar Then
                MessageBox.Show(String.Format("El monto no puede ser mayor al de la transacción."), Application.ProductName, MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
                txtMonto.Focus()
                txtMonto.SelectAll()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' The setter keeps the "editing" label and the button caption in step with the mode.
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
    Private _modo_agregar As Boolean

    ''' <summary>
    ''' Prefills the amount with whatever is still unassigned, so picking a fund proposes the full
    ''' remainder.
    ''' </summary>
    Private Sub cargar_fondo()
        txtMonto.Numero = m.por_asignar_a_fondos
    End Sub

    Private Sub guardar()
        If Not validar() Then Exit Sub

        Dim LineaFondoBanco As LineaFondoBanco

        ' A new line is built with Integer.MinValue and inserted; an edited line is reloaded by
        ' the id of the line being edited.
        If Not editando Then
            LineaFondoBanco = New LineaFondoBanco(Integer.MinValue)
        Else
            LineaFondoBanco = New LineaFondoBanco(id_editando)
        End If

        ' The typed currency is stored as entered and the other one is derived with the
        ' transaction's tasa_dolares, so both amounts on the line stay consistent.
        With LineaFondoBanco
            .fondo_bancos = cbbFondo.SelectedValue

            If dolarizada Then
                .monto_dolares = txtMonto.Numero
                .monto = Moneda.deDolares(.monto_dolares, m.tasa_dolares, 5)
            Else
                .monto = txtMonto.Numero
                .monto_dolares = Moneda.aDolares(.monto, m.tasa_dolares, 5)
            End If

            .transaccion = m.id
        End With

        ' On a closed project or closed month the message is shown and nothing is cleared, keeping
        ' the inputs and edit state for another attempt; other exceptions are not caught here.
        Try
            If Not editando Then
                LineaFondoBanco.insert()
            Else
                LineaFondoBanco.update()
            End If
        Catch ex As ProyectoCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
            Exit Sub
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
            Exit Sub
        End Try

        ' Clear first, then reload lines and total, so the grid and label reflect the saved row
        ' before the owner is notified.
        limpiar()
        cargar_lineas()
        actualizar_total()
        RaiseEvent Actualizado()

        ' Selecting the first fund fires SelectedIndexChanged, which prefills the new remainder
        ' for the next line.
        cbbFondo.SelectedIndex = 0
        calcular_porcentaje()
    End Sub

    Private Sub cbbFondo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbFondo.SelectedIndexChanged
        If Not inicializado Then Exit Sub
        ' A cleared selection leaves the typed amount untouched.
        If cbbFondo.SelectedIndex = -1 Then Exit Sub
        cargar_fondo()
        calcular_porcentaje()
    End Sub

    ''' <summary>
    ''' Validated fires only after the typed value is accepted, so the percentage uses the committed
    ''' number.
    ''' </summary>
    Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If Not inicializado Then Exit Sub
        calcular_porcentaje()
    End Sub

    ''' <summary>
    ''' Erasing the combo text resets the whole form, abandoning any edit in progress.
    ''' </summary>
    Private Sub cbbFondo_TextChanged(sender As Object, e As EventArgs) Handles cbbFondo.TextChanged
        If Not inicializado Then Exit Sub
        If String.IsNullOrEmpty(cbbFondo.Text) Then
            cbbFondo.SelectedIndex = -1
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
    ''' Enter is suppressed so the grid does not also move to the next row before editar_linea reads
    ''' the selected one.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If Not permitido_editar Then Exit Sub
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                editar_linea()
            Case Keys.Delete
                If DialogResult.No = MessageBox.Show("¿Desea eliminar las líneas seleccionadas?", Application.ProductName,
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub

                ' Each selected row is deleted by its id. A closed project skips that row and
                ' continues; a closed month stops the loop and returns before the refresh below.
                For Each dgvr As DataGridViewRow In dgvLineas.SelectedRows
                    Dim LineaFondoBanco As New LineaFondoBanco(dgvr.Cells("id").Value)
                    Try
                        LineaFondoBanco.delete()
                    Catch ex As ProyectoCerradoException
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
                    Catch ex As MesCerradoException
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
                        Exit Sub
                    End Try
                Next

                limpiar()
                cargar_lineas()
                actualizar_total()
                ' The fund list is reloaded as well, so the combo matches the funds after the
                ' deletions.
                cargar_cbbs()

                RaiseEvent Actualizado()
        End Select
    End Sub

    Private Sub RepartirEnFondos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape cancels an edit or clears the inputs without saving.
        If e.KeyCode = Keys.Escape Then limpiar()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
End Namespace
