' Shows the return lines recorded against one sale in a grid and lets the user add, edit and
' delete them. Products are picked through two combo boxes, by code or by name. The unit price
' comes from the sale's price list, or from the client's list when the sale has a client. Every
' change is written through DevolucionVenta, then the grid and the total are reloaded from
' storage. After changes the form raises Actualizado, and it raises Cerrado when it closes.
Namespace Gui
Public Class EditarDevolucionesVenta

    Private id_venta As Integer
    Private numero_venta_origen As String
    Private m As Venta
    ''' <summary>
    ''' Stays False until Load has bound the combos, so selection changes raised during binding do
    ''' not load prices.
    ''' </summary>
    Private inicializado As Boolean

    Private _permitido_editar As Boolean
    ''' <summary>
    ''' When False, RowLeave leaves edit mode alone. editar_linea clears it while it moves focus out
    ''' of the grid.
    ''' </summary>
    Private registrar_rowleave As Boolean
    Public Event Cerrado()
    Public Event Actualizado()
    ''' <summary>
    ''' When True, focus goes back to the code combo after each action instead of the quantity box.
    ''' </summary>
    Private usarLector As Boolean

    Public Sub New(venta As Venta, permitido_editar As Boolean)

        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.id_venta = venta.id
        Me.m = venta
        numero_venta_origen = venta.numero
        Text = "Devoluciones Venta No." & venta.numero

        ' Columns must exist before the grid is bound: AutoGenerateColumns is off, so binding only
        ' fills columns whose DataPropertyName matches.
        crear_columnas()
        cargar_lineas()
        txtCantidad.set_numero(1)

        ' Either of the two permissions is enough to unlock price entry.
        If Sesion.permitidos.tareaPermitida(Tarea.Tareas.ModificarPrecios) Or
            Sesion.permitidos.tareaPermitida(Tarea.Tareas.ModificarSubtotal) Then
            txtPrecio.ReadOnly = False
        End If

        usarLector = Sesion.parametros.usar_lector
        If Sesion.parametros.campo_estandar_agregar_productos = "código" Then
            cbbNombre.TabStop = False
        Else
            cbbCodigo.TabStop = False
        End If

        ' The reader setting overrides the choice above: both combos become tab stops and the
        ' quantity box is skipped.
        If usarLector Then
            cbbCodigo.TabStop = True
            cbbNombre.TabStop = True
            txtCantidad.TabStop = False
        End If

        txtPrecio.formato = Venta.FPrecioUnitario(False)
        permitidoEditar(permitido_editar)
        Icon = My.Resources.caja
    End Sub

    Private Sub EditarDevolucionesVenta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Assigning DataSource selects the first product, but inicializado is still False here, so
        ' the price is loaded explicitly below.
        cargar_cbbs()
        modo_agregar = True

        btnGuardar.Enabled = _permitido_editar
        cargar_precio()
        calcular_subtotal()
        actualizar_total()

        inicializado = True
    End Sub

    Private _modo_agregar As Boolean
    ''' <summary>
    ''' Switches between adding a new line and saving the line loaded by editar_linea, and updates
    ''' the label and button text to match.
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


    Public Sub permitidoEditar(permitido As Boolean)
        _permitido_editar = permitido
        btnGuardar.Enabled = permitido
    End Sub

    Private Sub crear_columnas()
        Dim d = dgvLineas
        d.AutoGenerateColumns = False

        ' Index 0 and index 6 hold the line id and product id; they are hidden but read by name
        ' elsewhere.
        d.Columns.AddRange(New DataGridViewColumn() {
        New DataGridViewTextBoxColumn(),
        New DataGridViewTextBoxColumn(),
        New DataGridViewTextBoxColumn(),
        New DataGridViewTextBoxColumn(),
        New DataGridViewTextBoxColumn(),
        New DataGridViewTextBoxColumn(),
        New DataGridViewTextBoxColumn()})

        d.Columns(0).DataPropertyName = "id"
        d.Columns(0).Name = "id"
        d.Columns(0).Visible = False

        d.Columns(1).DataPropertyName = "cantidad"
        d.Columns(1).Name = "cantidad"
        d.Columns(1).HeaderText = "Cantidad"
        d.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        d.Columns(1).Width = 60

        d.Columns(2).DataPropertyName = "codigo"
        d.Columns(2).Name = "codigo"
        d.Columns(2).HeaderText = "Código"
        d.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        d.Columns(2).FillWeight = 40

        d.Columns(3).DataPropertyName = "nombre"
        d.Columns(3).Name = "nombre"
        d.Columns(3).HeaderText = "Nombre"
        d.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        d.Columns(3).FillWeight = 60

        d.Columns(4).DataPropertyName = "monto"
        d.Columns(4).Name = "monto"
        d.Columns(4).HeaderText = "Precio"
        d.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        d.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        d.Columns(4).DefaultCellStyle.Format = Venta.FPrecioUnitario(False)
        d.Columns(4).Width = 80

        d.Columns(5).DataPropertyName = "subtotal"
        d.Columns(5).Name = "subtotal"
        d.Columns(5).HeaderText = "Subtotal"
        d.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        d.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        d.Columns(5).DefaultCellStyle.Format = Constantes.FMoneda
        d.Columns(5).Width = 80

        d.Columns(6).DataPropertyName = "id_producto"
        d.Columns(6).Name = "id_producto"
        d.Columns(6).Visible = False

        d = Nothing
    End Sub

    Private Sub cargar_cbbs()
        ' Both combos bind to the same table object, so they share the form's position for it and
        ' choosing a product in either one moves the other.
        Dim ds = Producto.lista_devoluciones

        'Código
        With cbbCodigo
            .DisplayMember = "codigo"
            .ValueMember = "id"
            .DataSource = ds
            ' With no rows this declares an empty array, so AddRange adds nothing.
            Dim columnas(ds.Rows.Count - 1) As String
            For i As Integer = 0 To ds.Rows.Count - 1
                columnas(i) = ds.Rows(i)("codigo").ToString
            Next
            .AutoCompleteCustomSource.AddRange(columnas)
        End With
        'Nombre
        With cbbNombre
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = ds
            Dim columnas(ds.Rows.Count - 1) As String
            For i As Integer = 0 To ds.Rows.Count - 1
                columnas(i) = ds.Rows(i)("nombre").ToString
            Next
            .AutoCompleteCustomSource.AddRange(columnas)
        End With
    End Sub

    Private Sub cargar_lineas()
        dgvLineas.DataSource = DevolucionVenta.lista(id_venta)
    End Sub

    Private Sub actualizar_total()
        ' Builds a new Venta from the id each time rather than reusing the one passed to the
        ' constructor.
        Dim v As New Venta(id_venta)
        lblTotal.moneda = v.total_devoluciones
    End Sub

    Private Sub calcular_subtotal()
        ' Rounds to cents with midpoint to even: for example 2 × 1.0125 = 2.025 becomes 2.02, not
        ' 2.03.
        Dim subtotal As Decimal = Decimal.Round(txtCantidad.Numero * txtPrecio.Monto, 2, MidpointRounding.ToEven)
        txtSubtotal.Text = subtotal.ToString(Constantes.FMoneda)
    End Sub

    Private Sub setFocus()
        If usarLector Then
            cbbCodigo.Focus()
            cbbCodigo.SelectAll()
        Else
            txtCantidad.Focus()
            txtCantidad.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected row into the input fields and switches to save mode, so the next
    ''' btnGuardar click updates that line.
    ''' </summary>
    Private Sub editar_linea()
        If _permitido_editar = False OrElse dgvLineas.SelectedRows.Count = 0 Then
            Return
        End If
        modo_agregar = False

        Dim d = dgvLineas.SelectedRows(0)

        ' Setting only the code combo is enough, because the name combo follows the shared
        ' binding.
        cbbCodigo.SelectedValue = CInt(d.Cells("id_producto").Value)
        txtCantidad.set_numero(CDec(d.Cells("cantidad").Value))
        txtPrecio.set_monto(CDec(d.Cells("monto").Value))
        calcular_subtotal()

        ' Moving focus from the grid into the top panel can raise RowLeave, which would reset to
        ' add mode. Suppressing it keeps edit mode.
        registrar_rowleave = False
        pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
        registrar_rowleave = True

        d = Nothing

        RaiseEvent Actualizado()
    End Sub

    Private Sub cargar_precio()
        Dim v As New Venta(id_venta)

        'determinar que lista de precios utilizar
        Dim n_lista_precios As Integer = v.lista_precios
        If v.tiene_cliente Then
            n_lista_precios = v.ref_cliente.lista_precios
        End If

        txtPrecio.set_monto(Producto.precio_actual(CInt(cbbCodigo.SelectedValue), n_lista_precios))
        calcular_subtotal()
    End Sub

    Private Sub eliminar_lineas()
        If _permitido_editar = False Then
            Exit Sub
        End If
        If MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Exit Sub
        End If

        ' A closed-month error stops the loop at once; lines already deleted stay deleted. Other
        ' errors are shown, and the loop goes on to the next row.
        For Each d As DataGridViewRow In dgvLineas.SelectedRows
            Dim l As New DevolucionVenta(CInt(d.Cells("id").Value))
            Try
                l.delete()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                setFocus()
                Exit Sub
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

        Next

        cargar_lineas()
        actualizar_total()
        modo_agregar = True
        RaiseEvent Actualizado()
    End Sub

    Private Sub modificar_linea()
        If _permitido_editar = False Then
            Exit Sub
        End If

        ' Expects a selected row. Only editar_linea enters save mode, and it requires one.
        Dim l As New DevolucionVenta(CInt(dgvLineas.SelectedRows(0).Cells("id").Value))

        l.producto = CInt(cbbCodigo.SelectedValue)
        l.cantidad = txtCantidad.Numero
        l.monto = txtPrecio.Monto

        ' Only the closed-month error is caught here; on that error the grid, the mode and the
        ' focus are left as they were.
        Try
            l.update()
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            setFocus()
            Exit Sub
        End Try

        cargar_lineas()
        seleccionar_linea(l.id)
        l = Nothing

        modo_agregar = True
        dgvLineas.Focus()
    End Sub

    Private Sub insertar_linea()
        If _permitido_editar = False Then
            Exit Sub
        End If

        ' Integer.MinValue stands for a line not yet stored; after insert, l.id is used to find
        ' the new row.
        Dim l As New DevolucionVenta(Integer.MinValue)
        l.producto = CInt(cbbCodigo.SelectedValue)
        l.cantidad = txtCantidad.Numero
        l.monto = txtPrecio.Monto
        l.venta = id_venta

        Try
            l.insert()
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            setFocus()
            Exit Sub
        End Try

        cargar_lineas()
        seleccionar_linea(l.id)
        l = Nothing

        ' Quantity goes back to 1 so the next product can be added at once.
        txtCantidad.set_numero(1)
        setFocus()
    End Sub

    ''' <summary>
    ''' Scans rows linearly. CurrentCell is set to the visible code cell, because making a hidden
    ''' cell current throws.
    ''' </summary>
    Private Sub seleccionar_linea(id As Integer)
        For Each d As DataGridViewRow In dgvLineas.Rows

            If CInt(d.Cells("id").Value) = id Then
                d.Selected = True
                dgvLineas.CurrentCell = d.Cells("codigo")
                Exit Sub
            End If

        Next
    End Sub

    Private Sub cbbCodigo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCodigo.SelectedIndexChanged
        ' Ignores selection changes raised while the combos are being bound.
        If inicializado Then
            cargar_precio()
            calcular_subtotal()
        End If
    End Sub

    Private Sub txtCantidad_Validated(sender As Object, e As EventArgs) Handles txtCantidad.Validated
        ' An emptied quantity field falls back to 1 rather than giving a zero subtotal.
        If txtCantidad.TextLength = 0 Then
            txtCantidad.set_numero(1)
        End If

        calcular_subtotal()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' The mode was set by editar_linea, RowLeave, Escape or a completed save.
        If modo_agregar Then
            insertar_linea()
        Else
            modificar_linea()
        End If

        ' Runs even if the insert or update stopped on a closed-month error.
        actualizar_total()
        RaiseEvent Actualizado()
    End Sub

    Private Sub EditarDevolucionesVenta_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        RaiseEvent Cerrado()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If _permitido_editar = False OrElse dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Enter
                ' Suppressing Enter keeps the grid from moving to the next row before the selected
                ' row is read.
                e.SuppressKeyPress = True
                editar_linea()

            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminar_lineas()

        End Select
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub

    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If registrar_rowleave = False Then
            Exit Sub
        End If

        ' Leaving a row cancels any edit in progress. Changes not yet saved in the fields stay
        ' there but will be added as a new line.
        modo_agregar = True
    End Sub

    Private Sub EditarDevolucionesVenta_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            ' Escape drops edit mode and returns focus to the grid.
            modo_agregar = True
            dgvLineas.Focus()
        End If
    End Sub
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub seleccion_producto(id As Object) Handles f_busqueda.seleccionado
        ' Setting the code combo raises SelectedIndexChanged, which loads the price for the chosen
        ' product.
        cbbCodigo.SelectedValue = CInt(id)
    End Sub
End Class
End Namespace
