' Runs a form where the user views, adds, edits, deletes and reorders the print lines of one sale
' (m_venta), shown in dgvLineas as LineaVentaImpresion records. The constructor picks the price
' list and currency formats, builds the grid columns, applies task permissions, loads the lines
' and computes totals, then permitidoEditar gates every editing button. The top panel fields
' recompute the line subtotal whenever one of them is validated, and guardar either inserts a new
' line or updates the selected one, depending on modo_agregar. After saves, deletions, imports and
' the general discount, the grid is reloaded from the data layer, the total is read back from the
' sale, and Actualizado is raised so listeners can refresh.
Imports DORSANIA.General.Controles

Namespace Gui
Public Class EditarLineasVentaImpresion
    Public Event Cerrado()
    ''' <summary>
    ''' Raised after a line is saved, opened for editing or deleted, after each import and after the
    ''' general discount.
    ''' </summary>
    Public Event Actualizado()
    'Permite editar o crear lineas de venta.
    Private m_venta As Venta
    ''' <summary>
    ''' Gates editar_linea, eliminar_lineas, the grid's Enter/Delete keys and the Guardar button.
    ''' </summary>
    Private _permitido_editar As Boolean
    Private lista_precios As Integer
    ''' <summary>
    ''' Stays False until the constructor ends, so CellFormatting and txtSubtotal_Validated ignore
    ''' events raised while the form is being built.
    ''' </summary>
    Private inicializado As Boolean
    ''' <summary>
    ''' Cleared by editar_linea while it moves focus, so RowLeave does not switch back to add mode,
    ''' which would reset the loaded cantidad to 1.
    ''' </summary>
    Private registrar_rowleave As Boolean
    Private formatoMoneda As String
    ''' <summary>
    ''' Subtotal captured on entering txtSubtotal, so the unit price is back-computed only if the
    ''' user actually changed it.
    ''' </summary>
    Private subtotalOriginal As Decimal

    Public Sub New(ByRef venta As Venta, permitido_editar As Boolean)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        Me.Size = New Size(900, 595)
        m_venta = venta
        ' A sale with a client uses the client's price list instead of the sale's own.
        lista_precios = venta.lista_precios
        If venta.tiene_cliente Then
            lista_precios = venta.ref_cliente.lista_precios
        End If
        Me.lista_precios_como_descuento = (New ListaPrecios(lista_precios)).mostrar_como_descuento
        Me.txtPrecio.Formato = Venta.FPrecioUnitario(Me.m_venta.es_dolarizada)
        Me.txtPrecio.decimales = Sesion.parametros.decimales_precio_unitario_ventas
        Me.Text = "Impresión Detalle Venta No." + venta.numero
        formatoMoneda = Constantes.FMoneda
        ' Dollar sales use a fixed dollar format; it is applied to the total label, the subtotal
        ' and discount boxes, and the grid's money columns.
        If Me.m_venta.es_dolarizada Then
            formatoMoneda = "$#,##0.00;($#,##0.00)"
        End If
        lblTotal.Text = 0D.ToString(formatoMoneda)
        txtSubtotal.Formato = formatoMoneda
        txtDescuento.Formato = formatoMoneda

        dgvLineas.AutoGenerateColumns = False
        ' crear_columnas reads formatoMoneda and m_venta, so both must be set before this call.
        Me.crear_columnas()
        Me.dar_permisos()
        Me.cargar_lineas()
        Me.txtCantidad.numero = 1
        ' Checks the discount against the line's gross amount, cantidad 1 × current price.
        Me.txtDescuento.validar(Me.txtPrecio.Numero * 1, True)
        Me.calcular_subtotal()
        Me.actualizar_total()
        ' This runs after dar_permisos and sets btnDescuentos.Enabled again, this time from the
        ' editing flag, DescuentosVentas and ModificarSubtotal.
        Me.permitidoEditar(permitido_editar)
        Me.Icon = My.Resources.caja
        ' Starting in add mode hides the editing label, labels the button "Agregar" and sets
        ' cantidad to 1.
        Me.modo_agregar = True
        btnGuardar.Enabled = Me._permitido_editar
        Me.inicializado = True
    End Sub

    Private Sub EditarLineasVentaImpresion_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.setFocus()
    End Sub

    Private _modo_agregar As Boolean
    ''' <summary>
    ''' The setter also drives the UI: add mode hides lblEditando, labels the button "Agregar" and
    ''' resets cantidad to 1, while edit mode shows the label and "Guardar" and leaves the loaded
    ''' fields untouched.
    ''' </summary>
    Private Property modo_agregar As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(value As Boolean)
            _modo_agregar = value
            If _modo_agregar Then
                lblEditando.Visible = False
                btnGuardar.Text = "Agregar"
                txtCantidad.numero = 1
            Else
                lblEditando.Visible = True
                btnGuardar.Text = "Guardar"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Public, so the owner can toggle editing later. The discount button needs DescuentosVentas
    ''' and no ModificarSubtotal, matching dar_permisos, where subtotal editing rules out discount
    ''' editing.
    ''' </summary>
    Public Sub permitidoEditar(permitido As Boolean)
        _permitido_editar = permitido
        If permitido Then
            btnDescuentos.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.DescuentosVentas) AndAlso Not Permiso.permitido(Tarea.Tareas.ModificarSubtotal)
        Else
            btnDescuentos.Enabled = False
        End If

        'Los botones de importar van coordinados con los permisos a editar.
        btnSalidas.Enabled = permitido
        btnHojas.Enabled = permitido
        btnDetalle.Enabled = permitido
        btnGuardar.Enabled = permitido
    End Sub

    Private Sub setFocus()
        Me.txtCantidad.Focus()
        Me.txtCantidad.SelectAll()
    End Sub

    ''' <summary>
    ''' Adds eleven text columns, bound by DataPropertyName to LineaVentaImpresion properties. The
    ''' Name values are the keys the rest of the form uses in Cells("..."); for example, the
    ''' "nombre" column shows descripcion.
    ''' </summary>
    Private Sub crear_columnas()
        With Me.dgvLineas
            ' The column indices 0–10 used below depend on this order.
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn()})
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            .Columns(1).DataPropertyName = "cantidad"
            .Columns(1).Name = "cantidad"
            .Columns(1).HeaderText = "Cantidad"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).Width = 60

            .Columns(2).DataPropertyName = "codigo"
            .Columns(2).Name = "codigo"
            .Columns(2).HeaderText = "Código"
            ' Matches the width of the code input in the top panel.
            .Columns(2).Width = txtCodigo.Width

            .Columns(3).DataPropertyName = "descripcion"
            .Columns(3).Name = "nombre"
            .Columns(3).HeaderText = "Nombre"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(4).DataPropertyName = "precio"
            .Columns(4).Name = "precio"
            .Columns(4).HeaderText = "Precio"
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = Venta.FPrecioUnitario(Me.m_venta.es_dolarizada)
            .Columns(4).Width = 60

            .Columns(5).DataPropertyName = "descuento"
            .Columns(5).HeaderText = "Descuento"
            .Columns(5).Name = "descuento"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = formatoMoneda
            .Columns(5).Width = 80

            .Columns(6).DataPropertyName = "subtotal_neto"
            .Columns(6).Name = "subtotal"
            .Columns(6).HeaderText = "Subtotal"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = formatoMoneda
            .Columns(6).Width = 80

            .Columns(7).DataPropertyName = "origen"
            .Columns(7).Name = "origen"
            .Columns(7).HeaderText = "Origen"
            .Columns(7).Width = 120

            ' Hidden columns still hold values: CellFormatting colours rows from salida_bodega and
            ' hoja_trabajo, and id locates records.
            .Columns(8).DataPropertyName = "linea_venta"
            .Columns(8).Name = "linea_venta"
            .Columns(8).Visible = False

            .Columns(9).DataPropertyName = "salida_bodega"
            .Columns(9).Name = "salida_bodega"
            .Columns(9).Visible = False
            .Columns(9).Name = "salida_bodega"

            .Columns(10).DataPropertyName = "hoja_trabajo"
            .Columns(10).Name = "hoja_trabajo"
            .Columns(10).Visible = False
            .Columns(10).Name = "hoja_trabajo"
        End With
    End Sub

    ''' <summary>
    ''' Reassigning DataSource rebuilds every row and drops the selection, so callers reselect by id
    ''' afterwards. Dollar sales load dollar amounts, so the grid matches what the user types.
    ''' </summary>
    Private Sub cargar_lineas()
        If Me.m_venta.es_dolarizada Then
            Me.dgvLineas.DataSource = LineaVentaImpresion.lineasDolares(Me.m_venta.id)
        Else
            Me.dgvLineas.DataSource = LineaVentaImpresion.lineas(Me.m_venta.id)
        End If
    End Sub

    ''' <summary>
    ''' Reads the total from the sale itself rather than summing the grid rows.
    ''' </summary>
    Private Sub actualizar_total()
        Dim total As Decimal = m_venta.total_impresion

        lblTotal.Text = total.ToString(formatoMoneda)
    End Sub

    ''' <summary>
    ''' Computes cantidad × precio − discount, rounded to 2 decimals with banker's rounding. For
    ''' example, 2 × 10.0125 − 0 = 20.025, which becomes 20.02 because the midpoint goes to the even
    ''' digit.
    ''' </summary>
    Private Sub calcular_subtotal()
        Dim subtotal As Decimal = Decimal.Round(
            Me.txtCantidad.Numero * Me.txtPrecio.Numero - txtDescuento.Monto,
            2, MidpointRounding.ToEven)
        Me.txtSubtotal.numero = subtotal
    End Sub

    ''' <summary>
    ''' Copies the selected row into the top fields and switches to edit mode; guardar later updates
    ''' whichever row is still selected.
    ''' </summary>
    Private Sub editar_linea()
        If Not Me._permitido_editar Then Exit Sub
        If dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        With dgvLineas.SelectedRows(0)
            Dim linea As New LineaVentaImpresion(.Cells.Item("id").Value)
            Dim cantidad As Decimal = .Cells.Item("cantidad").Value
            txtCantidad.numero = cantidad
            txtCodigo.Text = Utilidades.nz_string(.Cells("codigo").Value)
            Me.txtDescripcion.Text = Utilidades.nz_string(.Cells.Item("nombre").Value)
            Me.txtPrecio.numero = .Cells.Item("precio").Value
            ' The discount is set as text and then revalidated against the row's cantidad ×
            ' precio.
            Me.txtDescuento.Text = .Cells.Item("descuento").Value.ToString
            Me.txtDescuento.validar(cantidad * Me.txtPrecio.Numero, True)
            Me.calcular_subtotal()
            ' SelectNextControl moves focus into pnlTop, which makes the grid raise RowLeave.
            ' Suppressing it keeps the setter from resetting cantidad to 1.
            Me.registrar_rowleave = False
            Me.pnlTop.SelectNextControl(Me.btnGuardar, True, True, True, True)
            Me.registrar_rowleave = True
        End With
        Me.setFocus()
        ' Set after the focus moves, so the form stays in edit mode for the selected row.
        Me.modo_agregar = False
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' Returns True when the sale has reached its line limit, which blocks creation. With a limit
    ''' of 20, 20 existing lines show the message and return True; 19 lines return False.
    ''' </summary>
    Private Function crear_siguiente() As Boolean
        Dim max_lineas As Integer = SerieVenta.max_lineas(Me.m_venta.serie, Me.m_venta.tipo_documento)
        If Me.m_venta.total_lineas < max_lineas Then Return False
        MessageBox.Show($"Llegó al límite de líneas en esta factura ({max_lineas}).")
        Return True
    End Function

    Private Sub guardar()
        ' A description is required for both insert and update.
        If String.IsNullOrEmpty(txtDescripcion.Text) Then
            MessageBox.Show("Por favor ingrese un nombre.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDescripcion.Focus()
            Exit Sub
        End If
        If modo_agregar Then
            ' Line limits are checked only when adding; editing never changes the line count.
            If crear_siguiente() Then Exit Sub
            ' Builds a new record with a placeholder id; after insert, .id is used to reselect the
            ' new row.
            Dim linea As New LineaVentaImpresion(Int32.MinValue)
            With linea
                .idRelacion = Me.m_venta.id
                .cantidad = txtCantidad.Numero
                .codigo = txtCodigo.Text.Trim
                .descripcion = txtDescripcion.Text.Trim

                ' Both currencies are stored. In a dollar sale the typed price and discount are
                ' dollars and local amounts are derived from tasa_dolares at 5 decimals; otherwise
                ' it runs the other way.
                If Me.m_venta.es_dolarizada Then
                    .monto_dolares = txtPrecio.Numero
                    .descuento_dolares = txtDescuento.Monto
                    .monto = Moneda.deDolares(.monto_dolares, Me.m_venta.tasa_dolares, 5)
                    .descuento = Moneda.deDolares(.descuento_dolares, Me.m_venta.tasa_dolares, 5)
                Else
                    .monto = txtPrecio.Numero
                    .descuento = txtDescuento.Monto
                    .monto_dolares = Moneda.aDolares(.monto, Me.m_venta.tasa_dolares, 5)
                    .descuento_dolares = Moneda.aDolares(.descuento, Me.m_venta.tasa_dolares, 5)
                End If
                ' On a closed month the typed fields stay as they are and nothing is reloaded.
                Try
                    .insert(False)
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.setFocus()
                    Exit Sub
                End Try
                Me.cargar_lineas()
                Me.seleccionar_linea(.id)
            End With
        Else
            ' Edit mode identifies the record by the currently selected row's id.
            With New LineaVentaImpresion(Me.dgvLineas.SelectedRows(0).Cells("id").Value)
                .cantidad = txtCantidad.Numero
                .codigo = txtCodigo.Text.Trim
                .descripcion = txtDescripcion.Text.Trim

                If Me.m_venta.es_dolarizada Then
                    .monto_dolares = txtPrecio.Numero
                    .descuento_dolares = txtDescuento.Monto
                    .monto = Moneda.deDolares(.monto_dolares, Me.m_venta.tasa_dolares, 5)
                    .descuento = Moneda.deDolares(.descuento_dolares, Me.m_venta.tasa_dolares, 5)
                Else
                    .monto = txtPrecio.Numero
                    .descuento = txtDescuento.Monto
                    .monto_dolares = Moneda.aDolares(.monto, Me.m_venta.tasa_dolares, 5)
                    .descuento_dolares = Moneda.aDolares(.descuento, Me.m_venta.tasa_dolares, 5)
                End If
                Try
                    .update()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.setFocus()
                    Exit Sub
                End Try
                Me.cargar_lineas()
                Me.seleccionar_linea(.id)
                ' After an update the form returns to add mode and focus goes to the grid.
                Me.modo_agregar = True
                dgvLineas.Focus()
            End With
        End If

        ' Clears the fields for the next entry; txtCodigo keeps its text.
        txtCantidad.numero = 1
        Me.setFocus()
        txtDescripcion.Clear()
        Me.txtPrecio.numero = 0D
        txtDescuento.reset()
        Me.calcular_subtotal()
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' Sets ReadOnly and TabStop from the user's task permissions. ModificarSubtotal makes the
    ''' subtotal editable and locks the discount, because an edited subtotal is turned back into a
    ''' unit price.
    ''' </summary>
    Private Sub dar_permisos()
        Me.txtPrecio.ReadOnly = Not Permiso.permitido(Tarea.Tareas.ModificarPrecios)
        Me.txtPrecio.TabStop = Permiso.permitido(Tarea.Tareas.ModificarPrecios)
        Me.txtDescuento.ReadOnly = Not Permiso.permitido(Tarea.Tareas.DescuentosVentas)
        Me.txtDescuento.TabStop = Permiso.permitido(Tarea.Tareas.DescuentosVentas)
        Me.btnDescuentos.Enabled = Permiso.permitido(Tarea.Tareas.DescuentosVentas)
        If Permiso.permitido(Tarea.Tareas.ModificarSubtotal) Then
            Me.txtDescuento.ReadOnly = True
            Me.txtDescuento.TabStop = False
            Me.btnDescuentos.Enabled = False
        End If
        Me.txtSubtotal.ReadOnly = Not Permiso.permitido(Tarea.Tareas.ModificarSubtotal)
        Me.txtSubtotal.TabStop = Permiso.permitido(Tarea.Tareas.ModificarSubtotal)
    End Sub

    ''' <summary>
    ''' Scans the grid for the id; if no row matches, nothing is selected. CurrentCell goes to the
    ''' visible codigo column.
    ''' </summary>
    Private Sub seleccionar_linea(ByVal id As Integer)
        For Each row As DataGridViewRow In Me.dgvLineas.Rows
            If row.Cells.Item("id").Value = id Then
                row.Selected = True
                Me.dgvLineas.CurrentCell = row.Cells.Item("codigo")
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes every selected row after one confirmation. A closed month stops the loop at that
    ''' row, while a foreign-key error reports the problem and moves on to the next row.
    ''' </summary>
    Private Sub eliminar_lineas()
        If Not Me._permitido_editar Then Exit Sub
        Dim pregunta As String = String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas")
        If DialogResult.No = MessageBox.Show(pregunta, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
        For Each row As DataGridViewRow In Me.dgvLineas.SelectedRows
            Dim linea As New LineaVentaImpresion(row.Cells.Item("id").Value)
            Try
                linea.delete()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.setFocus()
                Exit Sub
            Catch ex As Dal.LlaveForaneaException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Next
        Me.lblTotal.moneda = Me.m_venta.subtotal
        Me.cargar_lineas()
        Me.calcular_subtotal()
        Me.actualizar_total()
        Me.modo_agregar = True
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' The total is refreshed here rather than in guardar, so Enter, which goes through
    ''' PerformClick, refreshes it too.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
        Me.actualizar_total()
    End Sub

    Private Sub txtDescuento_Validated(sender As Object, e As EventArgs) Handles txtDescuento.Validated
        Me.calcular_subtotal()
    End Sub

    Private Sub txtCantidad_Validated(sender As Object, e As EventArgs) Handles txtCantidad.Validated
        ' An empty quantity falls back to 1 before recomputing.
        If txtCantidad.TextLength = 0 Then
            txtCantidad.numero = 1
        End If
        calcular_subtotal()
    End Sub

    Private Sub txtPrecio_Validated(sender As Object, e As EventArgs) Handles txtPrecio.Validated
        Me.calcular_subtotal()
    End Sub

    ''' <summary>
    ''' Rows from a warehouse exit show purple and rows from a work sheet show green; salida_bodega
    ''' is checked first, so it wins when both are set.
    ''' </summary>
    Private Sub dgvLineas_CellFormatting(sender As System.Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvLineas.CellFormatting
        If Not inicializado Then Exit Sub
        If Utilidades.nz_integer(Me.dgvLineas.Rows(e.RowIndex).Cells("salida_bodega").Value) > 0 Then
            e.CellStyle.ForeColor = Color.Purple
            e.CellStyle.SelectionBackColor = Color.Purple
        ElseIf Utilidades.nz_integer(Me.dgvLineas.Rows(e.RowIndex).Cells("hoja_trabajo").Value) > 0 Then
            e.CellStyle.ForeColor = Color.Green
            e.CellStyle.SelectionBackColor = Color.Green
        End If
    End Sub

    ''' <summary>
    ''' SuppressKeyPress stops the grid's own Enter and Delete handling, so Enter edits the row
    ''' instead of moving down.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If Not Me._permitido_editar Then Exit Sub
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                editar_linea()
            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminar_lineas()
        End Select
    End Sub

    Private Sub dgvLineas_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        Me.editar_linea()
    End Sub

    ''' <summary>
    ''' Leaving the selected row drops edit mode, so a pending edit cannot be saved onto a different
    ''' row.
    ''' </summary>
    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If Not Me.registrar_rowleave Then Exit Sub
        Me.modo_agregar = True
    End Sub

    ''' <summary>
    ''' Escape cancels editing. If a top-panel control has focus, focus moves to the grid first,
    ''' then returns to txtCantidad with its text selected. It marks the key as handled, which
    ''' Form_KeyDown checks.
    ''' </summary>
    Private Sub EditarLineasVentaImpresion_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            e.Handled = True
            Me.modo_agregar = True
            For Each ctrl As Control In Me.pnlTop.Controls
                If ctrl.Focused Then
                    Me.dgvLineas.Focus()
                    Exit For
                End If
            Next
            Me.txtCantidad.Focus()
            Me.txtCantidad.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Copies the sale's own lines into print lines through the sale, then reloads. Any error is
    ''' shown, and the grid is not reloaded.
    ''' </summary>
    Private Sub btnDetalle_Click(sender As Object, e As EventArgs) Handles btnDetalle.Click
        Try

            m_venta.lineas_a_impresion()
            Me.cargar_lineas()
            Me.actualizar_total()
            RaiseEvent Actualizado()

        Catch exb As Exception
            MessageBox.Show(exb.Message, My.Application.Info.Title,
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as btnDetalle, but it imports warehouse exits.
    ''' </summary>
    Private Sub btnSalidas_Click(sender As Object, e As EventArgs) Handles btnSalidas.Click
        Try
            m_venta.salidas_bodega_a_impresion()
            Me.cargar_lineas()
            Me.actualizar_total()
            RaiseEvent Actualizado()
        Catch exb As Exception
            MessageBox.Show(exb.Message, My.Application.Info.Title,
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow, importing work sheets.
    ''' </summary>
    Private Sub btnHojas_Click(sender As Object, e As EventArgs) Handles btnHojas.Click
        Try
            m_venta.hojas_trabajo_a_impresion()
            Me.cargar_lineas()
            Me.actualizar_total()
            RaiseEvent Actualizado()
        Catch exb As Exception
            MessageBox.Show(exb.Message, My.Application.Info.Title,
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' A True result from validar cancels validation, keeping focus in txtDescuento and skipping
    ''' the Validated recompute.
    ''' </summary>
    Private Sub txtDescuento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDescuento.Validating
        e.Cancel = txtDescuento.validar(txtCantidad.Numero * txtPrecio.Numero, True)
    End Sub

    Private Sub txtSubtotal_Enter(sender As Object, e As EventArgs) Handles txtSubtotal.Enter
        subtotalOriginal = txtSubtotal.Numero
    End Sub

    ''' <summary>
    ''' Turns an edited subtotal into a unit price. With cantidad 3, a new subtotal of 100, 4 price
    ''' decimals and no discount, the price becomes 33.3333, and calcular_subtotal gives 99.9999,
    ''' which rounds to 100.00. A zero cantidad is skipped to avoid dividing by zero.
    ''' </summary>
    Private Sub txtSubtotal_Validated(sender As Object, e As EventArgs) Handles txtSubtotal.Validated
        If Not Me.inicializado Then Exit Sub
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.ModificarSubtotal) Then Exit Sub
        Dim cantidad As Decimal = txtCantidad.Numero

        If cantidad <> 0 AndAlso subtotalOriginal <> txtSubtotal.Numero Then
            txtPrecio.numero = Decimal.Round(txtSubtotal.Numero / cantidad, Sesion.parametros.decimales_precio_unitario_ventas, MidpointRounding.ToEven)
            Me.calcular_subtotal()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' WithEvents routes the dialog's Seleccion event to aplicar_descuento; the instance is reused
    ''' while se_puede_abrir accepts it.
    ''' </summary>
    Private WithEvents f_descuento As SeleccionarDescuento
    Private Sub btnDescuentos_Click(sender As Object, e As EventArgs) Handles btnDescuentos.Click
        If Not Utilidades.se_puede_abrir(f_descuento) Then
            f_descuento = New SeleccionarDescuento("Aplicar descuento general ...", SeleccionarDescuento.mostrar.Porcentaje)
        End If
        f_descuento.ShowDialog(Me)
    End Sub

    Private lista_precios_como_descuento As Boolean

    ''' <summary>
    ''' Acts only on keys not already handled: Escape returns to add mode with the grid focused,
    ''' Alt+C closes the form, and Enter clicks Guardar.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not e.Handled Then
            If e.KeyCode = Keys.Escape Then
                e.SuppressKeyPress = True
                Me.modo_agregar = True
                Me.dgvLineas.Focus()
            ElseIf e.KeyCode = Keys.C AndAlso e.Alt Then
                Me.Close()
            End If
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                Me.btnGuardar.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up and down buttons need a selection, since their handlers read SelectedRows(0).
    ''' </summary>
    Private Sub dgvLineas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLineas.SelectionChanged
        If Me.dgvLineas.SelectedRows.Count = 0 Then
            btnSubir.Enabled = False
            btnBajar.Enabled = False
            Exit Sub
        End If
        btnSubir.Enabled = True
        btnBajar.Enabled = True
    End Sub

    ''' <summary>
    ''' The sale reorders the line; the reload loses the selection, so the moved line is found again
    ''' by id.
    ''' </summary>
    Private Sub btnSubir_Click(sender As Object, e As EventArgs) Handles btnSubir.Click
        Dim id As Integer = Utilidades.nz_integer(Me.dgvLineas.SelectedRows(0).Cells("id").Value)
        Me.m_venta.subirOrdenLineaImpresion(id)
        Me.cargar_lineas()
        Me.dgvLineas.ClearSelection()
        For Each row As DataGridViewRow In Me.dgvLineas.Rows
            If Utilidades.nz_integer(row.Cells("id").Value) = id Then
                row.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    Private Sub btnBajar_Click(sender As Object, e As EventArgs) Handles btnBajar.Click
        Dim id As Integer = Utilidades.nz_integer(Me.dgvLineas.SelectedRows(0).Cells("id").Value)
        Me.m_venta.bajarOrdenLineaImpresion(id)
        Me.cargar_lineas()
        Me.dgvLineas.ClearSelection()
        For Each row As DataGridViewRow In Me.dgvLineas.Rows
            If Utilidades.nz_integer(row.Cells("id").Value) = id Then
                row.Selected = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the chosen percentage to the sale's print lines through Venta, then reloads and
    ''' refreshes the total. Only porcentaje is passed on.
    ''' </summary>
    Private Sub aplicar_descuento(porcentaje As Decimal, monto As Decimal) Handles f_descuento.Seleccion
        Venta.aplicar_descuento_impresion(Me.m_venta.id, porcentaje, m_venta.es_dolarizada)
        Me.cargar_lineas()
        Me.actualizar_total()
        RaiseEvent Actualizado()
    End Sub
End Class
End Namespace
