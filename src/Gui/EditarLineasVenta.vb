' Lets the user add, edit and delete the lines of one sale, which is passed to the constructor.
' Load sets the currency format and grid columns, applies session parameters and permissions,
' fills the product combos and binds the grid, and only then sets inicializado, which every event
' handler checks first. Two flags drive the entry row: modo_agregar chooses between insert and
' update, and modo_abierto chooses between a catalog product and a free-text line. Prices come
' from the sale's price list and are stored in both currencies using the sale's rate. Search forms
' held in fields feed products, warehouse exits and work sheets back through their events, and
' each change to the lines raises Actualizado.
Imports DORSANIA.Dal
Imports DORSANIA.My.Resources
Namespace Gui
''' <summary>
''' Form bound to a single sale. The entry controls on pnlTop build one line at a time, and
''' dgvLineas shows the lines already saved.
''' </summary>
Public Class EditarLineasVenta
    Inherits Form

    ''' <summary>
    ''' Sale given to the constructor. Its id, currency flag, dollar rate, warehouse and series are
    ''' read on every load and save.
    ''' </summary>
    Private m As Venta
    ''' <summary>
    ''' Set by permitidoEditar. When it is False, editar_linea and the grid's Enter and Delete keys
    ''' do nothing.
    ''' </summary>
    Private _permitido_editar As Boolean
    ''' <summary>
    ''' Filled by dar_permisos from the VentasCodigoAbierto task. editar_linea refuses to load an
    ''' open line when it is False.
    ''' </summary>
    Private _permitido_abiertos As Boolean
    ''' <summary>
    ''' Copied from the sale in Load and passed to Producto.listaPrecios on every price lookup.
    ''' </summary>
    Private lista_precios As Integer
    ''' <summary>
    ''' Stays False until the end of Load. Assigning data sources and values during Load fires
    ''' SelectedIndexChanged, Validating and CheckedChanged, and this flag keeps those handlers from
    ''' reloading prices or showing validation messages too early.
    ''' </summary>
    Private inicializado As Boolean
    ''' <summary>
    ''' Starts False, so dgvLineas_RowLeave ignores row changes until editar_linea has run.
    ''' editar_linea clears it around its forced focus move so that leaving the row then does not
    ''' switch back to add mode.
    ''' </summary>
    Private registrar_rowleave As Boolean
    ''' <summary>
    ''' From the usar_lector parameter. When True, the product comes from a code typed or scanned
    ''' into txtCodigo, the quantity box is hidden, and every quantity is taken as 1.
    ''' </summary>
    Private usarLector As Boolean
    ''' <summary>
    ''' Local money format, replaced with a dollar pattern for dollarized sales. The total label,
    ''' the subtotal and discount boxes, and grid columns 5 and 6 all use it.
    ''' </summary>
    Private formatoMoneda As String

    ''' <summary>
    ''' Cerrado is declared for the owner. Actualizado is raised after lines are inserted, updated,
    ''' deleted or discounted so the owner can refresh.
    ''' </summary>
    Public Event Cerrado()
    Public Event Actualizado()

    ''' <summary>
    ''' Subtotal captured when txtSubtotal gains focus. txtSubtotal_Validated compares against it to
    ''' tell whether the user actually changed the value.
    ''' </summary>
    Private subtotalOriginal As Decimal
    ''' <summary>
    ''' From requerir_existencias_al_vender. When True, too little stock blocks the save; otherwise
    ''' only a warning is shown in lblAviso.
    ''' </summary>
    Private requerido_existencias As Boolean

    'control de buscadores
    Private WithEvents f_salidas As BusquedaSalidasBodega
    Private WithEvents f_hojas As BusquedaHojasTrabajo
    Private WithEvents f_descuento As SeleccionarDescuento

    'parametros
    Private lista_precios_como_descuento As Boolean

    ''' <summary>
    ''' The controls must exist before permitidoEditar touches the buttons and menu items, so
    ''' InitializeComponent runs first.
    ''' </summary>
    Public Sub New(ByRef venta As Venta, permitido_editar As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m = venta
        permitidoEditar(permitido_editar)
        Me.Size = New Size(900, 595)

    End Sub

    ''' <summary>
    ''' The order of calls matters. crear_columnas reads formatoMoneda, so the format is set first.
    ''' cargar_cbbs returns early when usarLector is set, so ajustar_segun_parametros runs before
    ''' it. cambiar_modo runs after usarLector is known.
    ''' </summary>
    Private Sub EditarLineasVenta_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'lista de precios
        lista_precios = m.lista_precios
        ' The price list's mostrar_como_descuento setting decides how cargarPrecio splits price
        ' and discount.
        lista_precios_como_descuento = New ListaPrecios(lista_precios).mostrar_como_descuento

        Me.Text = "Detalle Venta No." + m.numero

        formatoMoneda = Constantes.FMoneda
        If m.es_dolarizada Then
            ' Dollarized sales show amounts with a dollar sign and negatives in parentheses.
            formatoMoneda = "$#,##0.00;($#,##0.00)"
        End If
        lblTotal.moneda(formatoMoneda) = Decimal.Zero
        ' Unit price display uses the sale's currency and the number of decimals configured for
        ' unit prices in sales.
        txtPrecio.Formato = Venta.FPrecioUnitario(m.es_dolarizada)
        txtPrecio.decimales = Sesion.parametros.decimales_precio_unitario_ventas
        txtSubtotal.Formato = formatoMoneda
        txtDescuento.Formato = formatoMoneda
        dgvLineas.AutoGenerateColumns = False
        ' Columns 5 and 6 copy formatoMoneda when they are created, so the columns must be built
        ' after the format is chosen.
        crear_columnas()
        ajustar_segun_parametros()
        dar_permisos()
        ' Binding the combos fires SelectedIndexChanged, but inicializado is still False, so
        ' cargar_cbbs loads the first product's price itself.
        cargar_cbbs(False)
        cargar_lineas()
        ' ajustar_segun_parametros may already have run cambiar_modo through the modo_abierto
        ' setter, but that happened before usarLector was read. This call lays out the controls
        ' with the final reader setting.
        cambiar_modo()

        'opciones de cobrar solo aplica si no es la serie de la farmacia
        MenuStrip1.Visible = m.idReferenciaContacto > Integer.MinValue

        'iconos
        Me.Icon = My.Resources.caja

        ' Through the setter, this hides the "editing" label, labels the button "Agregar" and
        ' resets the quantity to 1.
        modo_agregar = True

        ' Mark the Form as Initialized
        inicializado = True

        'default cantidad
        Dim cantidad = Decimal.One
        If Not usarLector Then
            cantidad = txtCantidad.Numero
        End If
        txtCantidad.Numero = cantidad
        ' Gives the discount box the gross amount (price × quantity) it is measured against,
        ' before any price is loaded.
        txtDescuento.validar(txtPrecio.Numero * cantidad, True)

        'cargar precio si no es de cuenta
        If Not modo_abierto Then
            ' Open lines have no catalog price, so only product lines load one here. The True flag
            ' overwrites price and discount.
            cargarPrecio(cbbCodigo.SelectedValue, True)
        End If
        calcular_subtotal()
        actualizar_total()
        setFocus()
    End Sub

    ''' <summary>
    ''' Add/edit flag. Entering add mode relabels the button and resets the quantity to 1. Edit mode
    ''' is set only by editar_linea, and the save routines then update the row selected in the grid.
    ''' </summary>
    Private Property modo_agregar As Boolean
        Set(value As Boolean)
            _modo_agregar = value
            If _modo_agregar Then
                lblEditando.Visible = False
                btnGuardar.Text = "Agregar"
                txtCantidad.Numero = Decimal.One
            Else
                lblEditando.Visible = True
                btnGuardar.Text = "Guardar"
            End If
        End Set
        Get
            Return _modo_agregar
        End Get
    End Property
    Private _modo_agregar As Boolean

    ''' <summary>
    ''' Open-line mode uses a free-text description instead of a product. The setter rebuilds the
    ''' layout at once through cambiar_modo.
    ''' </summary>
    Private Property modo_abierto As Boolean
        Set(value As Boolean)
            _modo_abierto = value
            cambiar_modo()
        End Set
        Get
            Return _modo_abierto
        End Get
    End Property
    Private _modo_abierto As Boolean

    ''' <summary>
    ''' Public so the owner can lock or unlock editing after construction. When editing is allowed,
    ''' the discount button still needs the DescuentosVentas task.
    ''' </summary>
    Public Sub permitidoEditar(permitido As Boolean)
        _permitido_editar = permitido
        If permitido Then
            btnDescuentos.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.DescuentosVentas)
        Else
            btnDescuentos.Enabled = False
        End If
        SalidasDeBodegaToolStripMenuItem.Enabled = permitido
        HojasDeTrabajoToolStripMenuItem.Enabled = permitido
        btnGuardar.Enabled = permitido
    End Sub

    ''' <summary>
    ''' In reader mode focus goes to the code box, but open mode hides that box, so quantity takes
    ''' focus there. Without a reader, quantity always gets focus.
    ''' </summary>
    Private Sub setFocus()
        'focus
        If usarLector Then
            txtCodigo.Focus()
            txtCodigo.SelectAll()
            If modo_abierto Then
                txtCantidad.Focus()
                txtCantidad.SelectAll()
            End If
        Else
            txtCantidad.Focus()
            txtCantidad.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Applies session parameters: default open mode (only for users allowed open codes), stock
    ''' requirement, reader use and which combo the Tab key visits.
    ''' </summary>
    Private Sub ajustar_segun_parametros()
        Dim par = Sesion.parametros

        If Permiso.permitido(Tarea.Tareas.VentasCodigoAbierto) Then
            chkAbierto.Checked = par.default_abierto
            ' Assigning the property, not only the checkbox, makes cambiar_modo run with the new
            ' mode.
            modo_abierto = chkAbierto.Checked
        End If
        requerido_existencias = par.requerir_existencias_al_vender

        usarLector = par.usar_lector
        ' Only the combo named by campo_estandar_agregar_productos keeps its tab stop, so Tab
        ' skips the other one. Any value other than "código" leaves the name combo as the tab
        ' stop.
        If par.campo_estandar_agregar_productos = "código" Then
            cbbNombre.TabStop = False
        Else
            cbbCodigo.TabStop = False
        End If

        'si usa lector
        If usarLector Then
            cbbCodigo.Visible = False
            cbbNombre.Visible = False
            labelNombre.Visible = True
            txtCodigo.Visible = True
            labelCantidad.Visible = False
            txtCantidad.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Builds ten unbound-type text columns bound by DataPropertyName to the line table. The code
    ''' reaches cells both by name ("id", "codigo", "nombre", "precio", "descuento",
    ''' "salida_bodega", "hoja_trabajo") and by position (0 id, 1 quantity, 3 name), so renaming or
    ''' reordering these columns breaks editar_linea, chequear_asociaciones and seleccionar_linea.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .Columns.AddRange(New DataGridViewColumn() {
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn()}) 'para columnas ocultas

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False 'id de la linea 
            .Columns(1).DataPropertyName = "cantidad"
            .Columns(1).HeaderText = "Cantidad"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).Width = 60
            .Columns(2).DataPropertyName = "producto"
            .Columns(2).HeaderText = "Código"
            ' Matches the code column to the code combo's width so the grid lines up under the
            ' entry row.
            .Columns(2).Width = cbbCodigo.Width
            .Columns(2).Name = "codigo"
            .Columns(3).DataPropertyName = "nombre"
            .Columns(3).HeaderText = "Nombre"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).Name = "nombre"
            .Columns(4).DataPropertyName = "precio"
            .Columns(4).Name = "precio"
            .Columns(4).HeaderText = "Precio"
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = Venta.FPrecioUnitario(m.es_dolarizada)
            .Columns(4).Width = 70
            .Columns(5).DataPropertyName = "descuento"
            .Columns(5).HeaderText = "Descuento"
            .Columns(5).Name = "descuento"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = formatoMoneda
            .Columns(5).Width = 70
            .Columns(6).DataPropertyName = "subtotal"
            .Columns(6).HeaderText = "Subtotal"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = formatoMoneda
            .Columns(6).Width = 90
            .Columns(7).DataPropertyName = "id_producto"
            .Columns(7).Visible = False
            ' Hidden link columns. dgvLineas_CellFormatting reads them to colour lines that came
            ' from a warehouse exit or a work sheet.
            .Columns(8).DataPropertyName = "salida_bodega"
            .Columns(8).Visible = False
            .Columns(8).Name = "salida_bodega"
            .Columns(9).DataPropertyName = "hoja_trabajo"
            .Columns(9).Visible = False
            .Columns(9).Name = "hoja_trabajo"
        End With
    End Sub

    ''' <summary>
    ''' Without a reader, fills both product combos and their autocomplete lists from the sales
    ''' product list, then loads the price of the product left selected.
    ''' </summary>
    Private Sub cargar_cbbs(Optional para_editar As Boolean = False)
        If usarLector Then Return

        Dim data = Producto.listaVentas(False, True)
        'para la lista de autocompletar
        Dim codigos(data.Rows.Count - 1) As String
        Dim nombres(data.Rows.Count - 1) As String
        For i = 0 To data.Rows.Count - 1
            codigos(i) = data.Rows(i)("codigo").ToString
            nombres(i) = data.Rows(i)("nombre").ToString
        Next
        'cargar los combobox
        With cbbCodigo
            .DisplayMember = "codigo"
            .ValueMember = "id"
            ' Both combos bind to the same DataTable and share the form's binding context, so
            ' choosing a code moves the name combo to the same product and the reverse.
            .DataSource = data
            .AutoCompleteCustomSource.AddRange(codigos)
        End With
        With cbbNombre
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = data
            .AutoCompleteCustomSource.AddRange(nombres)
        End With
        'cargar precio al producto actual
        cargarPrecio(cbbCodigo.SelectedValue, True)
    End Sub

    ''' <summary>
    ''' Replacing DataSource rebuilds the rows and loses the selection, which is why each save calls
    ''' seleccionar_linea afterwards. Dollarized sales use the dollar query.
    ''' </summary>
    Private Sub cargar_lineas()
        If m.es_dolarizada Then
            dgvLineas.DataSource = LineaVenta.lineasDolares(m.id)
        Else
            dgvLineas.DataSource = LineaVenta.lineas(m.id)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while the open checkbox is ticked or when the id is 0 (no product). With
    ''' cambioProducto True it overwrites price and discount from the list. With False it only
    ''' refreshes the product message, clears the stock warning and recalculates. Example with
    ''' list-as-discount: ficha 100, list discount 15, quantity 3 gives price 100, discount 45 on a
    ''' gross of 300, and subtotal 255.
    ''' </summary>
    Private Sub cargarPrecio(idProducto As Integer, Optional cambioProducto As Boolean = False)
        If Not chkAbierto.Checked AndAlso idProducto <> 0 Then
            Dim p = Producto.listaPrecios(idProducto, lista_precios)
            Dim precio As Decimal = txtPrecio.Numero
            Dim precioActual As Decimal = p.precioActual
            Dim precioFicha As Decimal = p.precioFicha
            Dim descuento = p.descuento
            ' Dollarized sales take every list figure in dollars, so the price box and stored
            ' dollar amounts share one currency.
            If m.es_dolarizada Then
                precioActual = p.precioActualDolares
                precioFicha = p.precioFichaDolares
                descuento = p.descuentoDolares
            End If

            ' With list-as-discount, the base price stays visible and the discount scales with
            ' quantity. Otherwise the list's current price is used directly and any discount is
            ' cleared.
            If lista_precios_como_descuento Then
                Dim cantidad = Decimal.One
                If Not usarLector Then
                    cantidad = txtCantidad.Numero
                End If
                If cambioProducto Then
                    txtPrecio.Numero = precioFicha
                    txtDescuento.setMonto(cantidad * descuento, cantidad * precioFicha)
                End If
            ElseIf cambioProducto Then
                txtPrecio.Numero = precioActual
                txtDescuento.reset()
            End If
            ' Shows the product's own message, and blanks any stock warning left over from an
            ' earlier product.
            lblMensaje.Text = Producto.mostrar_mensaje(idProducto)
            lblAviso.Text = ""
            calcular_subtotal()
        End If
    End Sub

    ''' <summary>
    ''' Shows the sale's total with the sale's currency format.
    ''' </summary>
    Private Sub actualizar_total()
        lblTotal.moneda(formatoMoneda) = m.total
    End Sub

    ''' <summary>
    ''' Subtotal is quantity × price − discount, rounded to 2 decimals with banker's rounding. For
    ''' example, 2 × 1.0625 = 2.125 becomes 2.12, while 3 × 10.125 = 30.375 becomes 30.38.
    ''' </summary>
    Private Sub calcular_subtotal()
        Dim cantidad = Decimal.One
        If Not usarLector Then
            cantidad = txtCantidad.Numero
        End If
        Dim subtotal = Decimal.Round(cantidad * txtPrecio.Numero - txtDescuento.Monto, 2, MidpointRounding.ToEven)
        txtSubtotal.Numero = subtotal
    End Sub

    ''' <summary>
    ''' Copies the selected row into the entry controls and switches to edit mode. The line is
    ''' reloaded by id to learn whether it is an open line.
    ''' </summary>
    Private Sub editar_linea()
        If Not _permitido_editar OrElse dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Dim r = dgvLineas.SelectedRows(0)
        Dim l = New LineaVenta(r.Cells(0).Value)
        If l.codigo_abierto And Not _permitido_abiertos Then Exit Sub
        ' Changing the checkbox fires chkAbierto_CheckedChanged, which sets modo_abierto, forces
        ' add mode and clears description and price. The lines below then refill those fields, and
        ' modo_agregar = False must stay after them.
        chkAbierto.Checked = l.codigo_abierto
        Dim cantidad = Decimal.One
        If Not usarLector Then
            ' Quantity comes from grid column 1. In reader mode it stays 1 and the hidden box is
            ' not touched.
            cantidad = CType(r.Cells(1).Value, Decimal)
            txtCantidad.Numero = cantidad
        End If
        If modo_abierto Then
            ' Open lines show their description in the name column (index 3), which goes back into
            ' the description box.
            txtDescripcion.Text = r.Cells(3).Value
        Else
            If usarLector Then
                ' Setting the combo text selects the matching catalog entry, and the shared
                ' binding keeps code and name together.
                txtCodigo.Text = r.Cells("codigo").Value
                labelNombre.Text = r.Cells("nombre").Value
            Else
                cbbCodigo.Text = r.Cells("codigo").Value
                cbbNombre.Text = r.Cells("nombre").Value
            End If
        End If
        txtPrecio.Numero = r.Cells("precio").Value
        ' The stored discount is written as text and validated against the row's gross amount so
        ' the discount box has a consistent state.
        txtDescuento.Text = r.Cells("descuento").Value.ToString
        txtDescuento.validar(cantidad * txtPrecio.Numero, True)
        calcular_subtotal()
        'este hack es para que el validando del txtdescuento recalcule el descuento segun porcentaje antes de perder el foco
        registrar_rowleave = False
        ' Cycling focus from btnGuardar makes the current control lose focus. registrar_rowleave
        ' is off so the grid's RowLeave during this move does not drop back into add mode.
        pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
        registrar_rowleave = True
        'focus
        setFocus()
        modo_agregar = False
        ' Lets the owner refresh even though nothing was saved, since the entry row now reflects
        ' the chosen line.
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' Returns True when the caller must not insert: the series/document limit is reached, whether
    ''' the user declined or a follow-up sale was created or failed. Returns False when there is
    ''' room. With a limit of 20 and 20 lines, the prompt appears and the current line is not added
    ''' to either sale.
    ''' </summary>
    Private Function crear_siguiente() As Boolean
        'si tiene ya el limite de lineas en esta factura,
        'crear una nueva factura a partir de las lineas seleccionadas
        Dim max = SerieVenta.max_lineas(m.serie, m.tipo_documento)
        Dim lineas_actuales = m.total_lineas
        If lineas_actuales >= max Then
            Dim dialog = MessageBox.Show($"Llegó al límite de líneas en esta factura ({max}), ¿desea continuar en una nueva factura?",
                                         Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If dialog = DialogResult.No Then
                Return True
            End If
            Try
                ' Errors while creating the follow-up sale are shown and still return True, so no
                ' line is added.
                m.crear_siguiente(False)
                MessageBox.Show("La siguiente venta fue creada con éxito.",
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Saves an open (free-text) line. A description is required. Add mode checks the line limit
    ''' and inserts; edit mode updates the selected row and returns to add mode. The entry row is
    ''' then cleared for the next line.
    ''' </summary>
    Private Sub guardar_abierto()
        If String.IsNullOrEmpty(txtDescripcion.Text) Then
            MessageBox.Show("Por favor ingrese un nombre.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDescripcion.Focus()
            Exit Sub
        End If
        If modo_agregar Then
            'chequear que se pueda crear la nueva linea
            If crear_siguiente() Then
                Exit Sub
            End If
            Dim linea As New LineaVenta
            With linea
                .idRelacion = m.id
                .cantidad = txtCantidad.Numero
                ' Amounts typed in the sale's own currency are stored as-is, and the other
                ' currency is derived from the sale's rate with 5 decimals. Both currency pairs
                ' are always written.
                If m.es_dolarizada Then
                    .monto_dolares = txtPrecio.Numero
                    .descuento_dolares = txtDescuento.Monto
                    .monto = Moneda.deDolares(.monto_dolares, m.tasa_dolares, 5)
                    .descuento = Moneda.deDolares(.descuento_dolares, m.tasa_dolares, 5)
                Else
                    .monto = txtPrecio.Numero
                    .descuento = txtDescuento.Monto
                    .monto_dolares = Moneda.aDolares(.monto, m.tasa_dolares, 5)
                    .descuento_dolares = Moneda.aDolares(.descuento, m.tasa_dolares, 5)
                End If
                .descripcion = txtDescripcion.Text
                Try
                    ' Only a closed-month error is caught here. It stops the save and leaves the
                    ' entry values so the user can retry.
                    .insert()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    setFocus()
                    Exit Sub
                End Try
                'actualizar datagridview
                cargar_lineas()
                ' The reload loses the selection, so the new line is found again by the id the
                ' insert produced.
                seleccionar_linea(linea.id)
            End With
        Else
            ' Edit mode relies on a selected row, which editar_linea guarantees before switching
            ' to edit mode.
            Dim linea As New LineaVenta(dgvLineas.SelectedRows(0).Cells("id").Value)
            With linea
                .cantidad = txtCantidad.Numero
                If m.es_dolarizada Then
                    .monto_dolares = txtPrecio.Numero
                    .descuento_dolares = txtDescuento.Monto
                    .monto = Moneda.deDolares(.monto_dolares, m.tasa_dolares, 5)
                    .descuento = Moneda.deDolares(.descuento_dolares, m.tasa_dolares, 5)
                Else
                    .monto = txtPrecio.Numero
                    .descuento = txtDescuento.Monto
                    .monto_dolares = Moneda.aDolares(.monto, m.tasa_dolares, 5)
                    .descuento_dolares = Moneda.aDolares(.descuento, m.tasa_dolares, 5)
                End If
                .descripcion = txtDescripcion.Text
                Try
                    .update()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    setFocus()
                    Exit Sub
                End Try
                'actualizar datagridview
                cargar_lineas()
                seleccionar_linea(linea.id)
                ' After an update the form returns to add mode, and focus moves to the grid where
                ' the updated line is selected.
                modo_agregar = True
                dgvLineas.Focus()
            End With
        End If
        'reset
        txtCantidad.Numero = 1
        setFocus()
        txtDescripcion.Clear()
        txtPrecio.Numero = 0
        txtDescuento.reset()
        calcular_subtotal()
    End Sub

    ''' <summary>
    ''' Saves a catalog product line. Without a reader, the product argument is replaced by the
    ''' combo's selection. With a reader, it is the product found by escanearCodigo. Stock and
    ''' linked-document checks run before the line limit, insert or update.
    ''' </summary>
    Private Sub guardarNormal(producto As Producto)
        'check numero seleccionado
        If Not usarLector Then
            ' An empty catalog cannot yield a product, so the save stops with an error.
            If cbbCodigo.Items.Count = 0 Then
                MessageBox.Show("No hay productos en el catálogo de productos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            producto = New Producto(cbbCodigo.SelectedValue)
            ' An id of Integer.MinValue means no product was loaded for the combo's value, so the
            ' user is sent back to pick one.
            If producto.id = Integer.MinValue Then
                MessageBox.Show("Por favor seleccione un producto.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cbbCodigo.Focus()
                cbbCodigo.DroppedDown = True
                Exit Sub
            End If
        End If

        'checkear si hay disponibles
        If Not chequear_existencias_suficientes(producto) Then Exit Sub

        'validar que existan todos los seleccionado(salida,hoja)(si es producto abierto, continuar)
        If Not chequear_asociaciones() Then Exit Sub

        ' Both checks above may exit, so nothing is written unless stock and linked quantities
        ' allow the new amount.
        If modo_agregar Then
            'chequear que se pueda crear la nueva linea
            If crear_siguiente() Then
                Exit Sub
            End If
            Dim linea As New LineaVenta
            With linea
                .idRelacion = m.id
                If usarLector Then
                    ' Each scan adds exactly one unit in reader mode.
                    .cantidad = Decimal.One
                Else
                    .cantidad = txtCantidad.Numero
                End If
                If m.es_dolarizada Then
                    .monto_dolares = txtPrecio.Numero
                    .descuento_dolares = txtDescuento.Monto
                    .monto = Moneda.deDolares(.monto_dolares, m.tasa_dolares, 5)
                    .descuento = Moneda.deDolares(.descuento_dolares, m.tasa_dolares, 5)
                Else
                    .monto = txtPrecio.Numero
                    .descuento = txtDescuento.Monto
                    .monto_dolares = Moneda.aDolares(.monto, m.tasa_dolares, 5)
                    .descuento_dolares = Moneda.aDolares(.descuento, m.tasa_dolares, 5)
                End If
                .producto = producto.id
                Try
                    ' Discount limits apply only to lines with a non-zero discount and to users
                    ' without IgnorarLimitesDescuentos. Add mode passes the grid's row count as
                    ' the last argument, and edit mode passes the selected row's index.
                    If .descuento <> 0 AndAlso Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.IgnorarLimitesDescuentos) Then
                        LimitesDescuentoProductos.validar(.producto, .cantidad, .descuento, .monto, dgvLineas.Rows.Count)
                    End If
                    .insert()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    setFocus()
                    Exit Sub
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    setFocus()
                    Exit Sub
                End Try
                'actualizar datagridview
                cargar_lineas()
                seleccionar_linea(linea.id)
            End With
            'reset
            txtCantidad.Numero = 1
            setFocus()
        Else
            Dim linea As New LineaVenta(dgvLineas.SelectedRows(0).Cells("id").Value)
            With linea
                If usarLector Then
                    .cantidad = Decimal.One
                Else
                    .cantidad = txtCantidad.Numero
                End If
                If m.es_dolarizada Then
                    .monto_dolares = txtPrecio.Numero
                    .descuento_dolares = txtDescuento.Monto
                    .monto = Moneda.deDolares(.monto_dolares, m.tasa_dolares, 5)
                    .descuento = Moneda.deDolares(.descuento_dolares, m.tasa_dolares, 5)
                Else
                    .monto = txtPrecio.Numero
                    .descuento = txtDescuento.Monto
                    .monto_dolares = Moneda.aDolares(.monto, m.tasa_dolares, 5)
                    .descuento_dolares = Moneda.aDolares(.descuento, m.tasa_dolares, 5)
                End If
                ' The product may change on edit, so the line is repointed to the chosen product
                ' before updating.
                .producto = producto.id
                Try
                    If .descuento <> 0 AndAlso Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.IgnorarLimitesDescuentos) Then
                        LimitesDescuentoProductos.validar(.producto, .cantidad, .descuento, .monto, dgvLineas.SelectedRows(0).Index)
                    End If
                    .update()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    setFocus()
                    Exit Sub
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    setFocus()
                    Exit Sub
                End Try
                'actualizar datagridview
                cargar_lineas()
                seleccionar_linea(linea.id)
                modo_agregar = True
                dgvLineas.Focus()
            End With
        End If
        ' Reloads the current combo product's price and discount so the next line starts from list
        ' values rather than the last typed ones.
        cargarPrecio(cbbCodigo.SelectedValue, True)

        'usar_lector
        If usarLector Then
            ' The reader clears the scanned code and puts back the name placeholder, ready for the
            ' next scan.
            txtCodigo.Clear()
            labelNombre.Text = "< nombre >"
        Else
            txtCantidad.Numero = Decimal.One
        End If
        setFocus()
    End Sub

    ''' <summary>
    ''' Products without inventory always pass. Otherwise the quantity is compared with the stock of
    ''' the sale's warehouse. When editing the same product, the line's own quantity is added back:
    ''' 5 in stock plus 3 already on the line lets the quantity rise to 8. A shortage blocks only
    ''' when stock is required; otherwise it writes a warning and returns True.
    ''' </summary>
    Private Function chequear_existencias_suficientes(producto As Producto) As Boolean
        If Not producto.lleva_inventario Then
            Return True
        End If
        'checkear si hay disponibles para la cantidad
        Dim disponibles As Decimal = Nothing
        disponibles = producto(m.bodega)
        'si es edicion, cargar los disponibles de la linea
        If Not modo_agregar Then
            'cantidad que ya lleva la linea
            Dim linea As New LineaVenta(dgvLineas.SelectedRows(0).Cells("id").Value)
            'si es el mismo producto, acumular la cantidad en el disponible
            If producto.id = linea.producto Then
                ' The line's current units were already taken from stock, so they count as
                ' available for the same product.
                disponibles += linea.cantidad
            End If
        End If
        'cantidad actual del combo de cantidad
        Dim cantidad = Decimal.One
        If Not usarLector Then
            cantidad = txtCantidad.Numero
        End If
        If cantidad > disponibles Then
            If requerido_existencias Then
                MessageBox.Show(String.Format("No hay existencias suficientes, el disponible es de {0}.", disponibles),
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                setFocus()
                Return False
            Else
                ' A non-blocking warning that shows the available quantity and the missing amount.
                lblAviso.Text = $"No hay disponible suficiente para una entrega inmediata.
Disponible: {disponibles.ToString}, Faltante: {(cantidad - disponibles).ToString}"
            End If
        Else
            lblAviso.Text = ""
        End If
        Return True
    End Function
    ''' <summary>
    ''' Applies only when editing. A line linked to a warehouse exit, or else to a work sheet, may
    ''' not exceed that document's quantity plus the units the line already holds. When both flags
    ''' are set, only the warehouse exit is checked.
    ''' </summary>
    Private Function chequear_asociaciones() As Boolean
        If modo_agregar Then
            Return True
        End If
        Dim linea As New LineaVenta(dgvLineas.SelectedRows(0).Cells(0).Value)
        If linea.tiene_salida_bodega Then
            ' Remaining quantity of this product on the linked warehouse exit. Adding the line's
            ' own units gives the ceiling for the new quantity.
            Dim cantidad_ As Decimal = SalidaBodega.cantidad(linea.producto, linea.salida_bodega)
            'cantidad que ya lleva la linea
            cantidad_ += linea.cantidad
            Dim cantidad = Decimal.One
            If Not usarLector Then
                cantidad = txtCantidad.Numero
            End If
            If cantidad > cantidad_ Then
                MessageBox.Show($"Según la salida de bodega asociada, la cantidad no puede ser mayor de {cantidad_.ToString}.",
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                setFocus()
                Return False
            End If
        ElseIf linea.tiene_hoja_trabajo Then
            ' Same ceiling rule as the warehouse exit, applied to the linked work sheet.
            Dim cantidad_ As Decimal = HojaTrabajo.cantidad(linea.producto, linea.hoja_trabajo)
            'cantidad que ya lleva la linea
            cantidad_ += linea.cantidad
            Dim cantidad = Decimal.One
            If Not usarLector Then
                cantidad = txtCantidad.Numero
            End If
            If cantidad > cantidad_ Then
                MessageBox.Show($"Según la hoja de trabajo asociada, la cantidad no puede ser mayor de {cantidad_.ToString}.",
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                setFocus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rearranges the entry row for the current mode. Open mode is taller, shows the description
    ''' and quantity and always unlocks the price. Product mode locks the price for users without
    ''' ModificarPrecios and shows either the reader controls or the two combos.
    ''' </summary>
    Private Sub cambiar_modo()
        If modo_abierto Then
            TableLayoutPanel1.RowStyles(0).Height = 128
            lblCodigo.Text = "Nombre"
            lblMensaje.Text = String.Empty
            'reactivar el precio
            txtPrecio.ReadOnly = False
            txtPrecio.TabStop = True
            'mostrar campo descripcion y ocultar los demas
            txtDescripcion.Visible = True
            txtCodigo.Visible = False
            lblNombre.Visible = False
            labelNombre.Visible = False
            txtCantidad.Visible = True
            labelCantidad.Visible = True
            cbbCodigo.Visible = False
            cbbNombre.Visible = False
        Else
            ' Product mode uses the shorter top row because the description box is hidden.
            TableLayoutPanel1.RowStyles(0).Height = 100
            lblCodigo.Visible = True
            lblCodigo.Text = "Código"
            txtDescripcion.Visible = False
            ' Only the locking branch exists here, so an unlocked price from open mode stays
            ' editable for users with ModificarPrecios.
            If Not Permiso.permitido(Tarea.Tareas.ModificarPrecios) Then
                'desactivar el precio
                txtPrecio.ReadOnly = True
                txtPrecio.TabStop = False
            End If
            'si usa lector
            If usarLector Then
                cbbCodigo.Visible = False
                lblNombre.Visible = False
                labelNombre.Visible = True
                cbbNombre.Visible = False
                txtCodigo.Visible = True
                labelCantidad.Visible = False
                txtCantidad.Visible = False
            Else
                cbbCodigo.Visible = True
                lblNombre.Visible = True
                labelNombre.Visible = False
                cbbNombre.Visible = True
                txtCodigo.Visible = False
                labelCantidad.Visible = True
                txtCantidad.Visible = True
            End If
        End If
        'poner focus
        setFocus()
    End Sub

    ''' <summary>
    ''' Sets which amount boxes the user may edit. Price needs ModificarPrecios, discount needs
    ''' DescuentosVentas, and subtotal needs ModificarSubtotal.
    ''' </summary>
    Private Sub dar_permisos()
        txtPrecio.ReadOnly = Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.ModificarPrecios)
        txtPrecio.TabStop = Sesion.permitidos.tareaPermitida(Tarea.Tareas.ModificarPrecios)
        txtDescuento.ReadOnly = Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.DescuentosVentas)
        txtDescuento.TabStop = Sesion.permitidos.tareaPermitida(Tarea.Tareas.DescuentosVentas)
        btnDescuentos.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.DescuentosVentas)
        ' An editable subtotal back-computes the price, so the discount box and the general
        ' discount button are locked for those users even if they hold DescuentosVentas.
        If Sesion.permitidos.tareaPermitida(Tarea.Tareas.ModificarSubtotal) Then
            'si puede modificar descuentos y subtotales, el unico modificable seria de ultimo el descuento
            txtDescuento.ReadOnly = True
            txtDescuento.TabStop = False
            btnDescuentos.Enabled = False
        End If
        'subtotal
        txtSubtotal.ReadOnly = Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.ModificarSubtotal)
        txtSubtotal.TabStop = Sesion.permitidos.tareaPermitida(Tarea.Tareas.ModificarSubtotal)
        'abiertos
        _permitido_abiertos = Sesion.permitidos.tareaPermitida(Tarea.Tareas.VentasCodigoAbierto)
        chkAbierto.Visible = Sesion.permitidos.tareaPermitida(Tarea.Tareas.VentasCodigoAbierto)
    End Sub

    ''' <summary>
    ''' Finds the row by id with a linear scan and selects it. If no row matches, nothing is
    ''' selected. CurrentCell uses the visible code column because the id column is hidden.
    ''' </summary>
    Private Sub seleccionar_linea(id As Integer)
        For Each r As DataGridViewRow In dgvLineas.Rows
            If r.Cells("id").Value = id Then
                r.Selected = True
                dgvLineas.CurrentCell = r.Cells("codigo")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' After confirmation, deletes each selected row. A closed-month error stops the loop at once
    ''' and leaves earlier deletions in place without refreshing. A foreign-key error skips only
    ''' that line, and the loop moves on to the next.
    ''' </summary>
    Private Sub eliminar_lineas()
        If DialogResult.No = MessageBox.Show(String.Format(DeseaEliminarVarios, "las líneas seleccionadas"),
                                             Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        End If
        For Each r As DataGridViewRow In dgvLineas.SelectedRows
            Dim linea As New LineaVenta(r.Cells("id").Value)
            Try
                linea.delete()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                setFocus()
                Exit Sub
            Catch ex As LlaveForaneaException
                MessageBox.Show("No se puede eliminar porque ya fue devuelto en una nota de crédito.",
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Next

        'actualizar total
        lblTotal.moneda = m.subtotal

        'reload
        cargar_lineas()
        ' After the reload, the entry subtotal and the sale total are recalculated and the form
        ' returns to add mode.
        calcular_subtotal()
        actualizar_total()
        modo_agregar = True
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' Looks up the trimmed code and returns Nothing when it is empty or not found (id 0). A match
    ''' fills the name label and rewrites the code box with the stored code. Prices load only when
    ''' asked, so editing a line keeps the price taken from the grid.
    ''' </summary>
    Private Function escanearCodigo(cargarPrecios As Boolean) As Producto
        Dim codigo = txtCodigo.Text.Trim
        If String.IsNullOrEmpty(codigo) Then Return Nothing
        Dim idProducto = Producto.buscar_por_codigo(codigo)
        If idProducto = 0 Then
            MessageBox.Show("No se encontró el código: " + codigo, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Nothing
        End If
        Dim encontrado As New Producto(idProducto)
        labelNombre.Text = encontrado.nombre
        txtCodigo.Text = encontrado.codigo
        If cargarPrecios Then cargarPrecio(idProducto, True)
        Return encontrado
    End Function

#Region "EVENTOS VALIDANDO/CLOSING"

    ''' <summary>
    ''' Only the code combo is handled because the name combo shares its binding and changes with
    ''' it.
    ''' </summary>
    Private Sub cbbCodigo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCodigo.SelectedIndexChanged
        If inicializado Then
            cargarPrecio(cbbCodigo.SelectedValue, True)
        End If
    End Sub

    ''' <summary>
    ''' An empty text clears the selection. Focus is then held in the combo until a list item is
    ''' chosen, unless the list is empty.
    ''' </summary>
    Private Sub cbbCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbCodigo.Validating
        If inicializado Then
            If String.IsNullOrEmpty(cbbCodigo.Text) Then
                cbbCodigo.SelectedIndex = -1
            End If
            ' Items.Count is used as a Boolean, so any non-zero count counts as True.
            If cbbCodigo.SelectedIndex <= -1 AndAlso cbbCodigo.Items.Count Then
                e.Cancel = True
                MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cbbCodigo.DroppedDown = True
            End If
        End If
    End Sub

    Private Sub cbbNombre_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbNombre.Validating
        If inicializado Then
            If String.IsNullOrEmpty(cbbNombre.Text) Then
                cbbNombre.SelectedIndex = -1
            End If
            If cbbNombre.SelectedIndex <= -1 AndAlso cbbNombre.Items.Count Then
                e.Cancel = True
                MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cbbNombre.DroppedDown = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Routes the save to open, combo or scanned-product handling. The total is refreshed and
    ''' Actualizado is raised after any of these paths, even when the save stopped early.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        'guardar
        If modo_abierto Then
            guardar_abierto()
        Else
            If Not usarLector Then
                ' nz_integer turns a missing selection into an integer before the product is
                ' built.
                guardarNormal(New Producto(Utilidades.nz_integer(cbbCodigo.SelectedValue)))
            Else
                ' Add mode reloads the scanned product's price. Edit mode keeps the price already
                ' on screen.
                Dim escaneado = escanearCodigo(modo_agregar)
                If Not IsNothing(escaneado) Then guardarNormal(escaneado)
            End If
        End If
        actualizar_total()
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' Passing False keeps the price the user typed and only refreshes the message and subtotal.
    ''' </summary>
    Private Sub txtDescuento_Validated(sender As Object, e As EventArgs) Handles txtDescuento.Validated
        If inicializado Then
            cargarPrecio(cbbCodigo.SelectedValue, False)
            calcular_subtotal()
        End If
    End Sub

    ''' <summary>
    ''' An empty quantity becomes 1. The price is reloaded with True so a list discount scales with
    ''' the new quantity, which also replaces any price typed earlier.
    ''' </summary>
    Private Sub txtCantidad_Validated(sender As Object, e As EventArgs) Handles txtCantidad.Validated
        If inicializado Then
            'redondeo
            If txtCantidad.TextLength = 0 Then
                txtCantidad.Numero = 1
            End If
            cargarPrecio(cbbCodigo.SelectedValue, True)
            calcular_subtotal()
        End If
    End Sub

    ''' <summary>
    ''' In reader mode the product is found from the code box. An unknown code shows a message,
    ''' focus returns to the code box, and cargarPrecio gets id 0 and skips the price.
    ''' </summary>
    Private Sub txtPrecio_Validated(sender As Object, e As EventArgs) Handles txtPrecio.Validated
        If inicializado Then
            Dim idProducto As Integer
            If usarLector Then
                idProducto = Producto.buscar_por_codigo(txtCodigo.Text)
                If idProducto = 0 Then
                    MessageBox.Show("No se encontró el código: " + txtCodigo.Text, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtCodigo.Focus()
                End If
            Else
                idProducto = cbbCodigo.SelectedValue
            End If
            cargarPrecio(idProducto, False)
            calcular_subtotal()
        End If
    End Sub

    ''' <summary>
    ''' Closes the product, warehouse-exit and work-sheet search windows that are still open so they
    ''' do not outlive this form.
    ''' </summary>
    Private Sub EditarLineasVenta_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        'cerrar los forms de busqueda que esten abiertos
        Utilidades.cerrar_si_se_puede(f_busqueda)
        Utilidades.cerrar_si_se_puede(f_salidas)
        Utilidades.cerrar_si_se_puede(f_hojas)
    End Sub

#End Region

#Region "PROPIEDADES DEL DGV"

    ''' <summary>
    ''' Colours lines linked to a warehouse exit purple and lines linked to a work sheet green. The
    ''' warehouse exit wins when both are set, and nz_integer handles empty cells.
    ''' </summary>
    Private Sub dgvLineas_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvLineas.CellFormatting
        If inicializado Then
            'resaltar las lineas seleccionadas
            If Utilidades.nz_integer(dgvLineas.Rows(e.RowIndex).Cells("salida_bodega").Value) > 0 Then
                'si es parte de una salida de bodega
                e.CellStyle.ForeColor = Color.Purple
                e.CellStyle.SelectionBackColor = Color.Purple
            ElseIf Utilidades.nz_integer(dgvLineas.Rows(e.RowIndex).Cells("hoja_trabajo").Value) > 0 Then
                'si es parte de una hoja de trabajo
                e.CellStyle.ForeColor = Color.Green
                e.CellStyle.SelectionBackColor = Color.Green
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter edits the selected line and Delete removes the selected lines. SuppressKeyPress stops
    ''' the grid's own handling, such as Enter moving down a row.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If inicializado And _permitido_editar AndAlso dgvLineas.SelectedRows.Count Then
            Select Case e.KeyCode
                Case Keys.Enter
                    e.SuppressKeyPress = True
                    editar_linea()
                Case Keys.Delete
                    e.SuppressKeyPress = True
                    eliminar_lineas()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking any cell edits the selected line. editar_linea checks permission and
    ''' selection itself.
    ''' </summary>
    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub

    ''' <summary>
    ''' Once editing has started, moving to another row cancels edit mode so a later save inserts
    ''' rather than updates.
    ''' </summary>
    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If inicializado AndAlso registrar_rowleave Then
            'reactivar el modo_agregar al dar click en la grilla
            modo_agregar = True
        End If
    End Sub
    ''' <summary>
    ''' Escape returns to add mode and puts focus back in the quantity box.
    ''' </summary>
    Private Sub EditarLineasVenta_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not inicializado Then Return
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            e.Handled = True
            modo_agregar = True
            ' Bouncing focus through the grid makes the focused entry control lose focus, so its
            ' validation handlers run before focus returns to quantity.
            For Each c As Control In pnlTop.Controls
                If c.Focused Then
                    dgvLineas.Focus()
                    Exit For
                End If
            Next
            txtCantidad.Focus()
            txtCantidad.SelectAll()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Keeps focus in the discount box while validar reports a problem with the discount for the
    ''' current gross amount.
    ''' </summary>
    Private Sub txtDescuento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDescuento.Validating
        If Not inicializado Then Return
        e.Cancel = txtDescuento.validar(txtCantidad.Numero * txtPrecio.Numero, True)
    End Sub

    Private Sub txtSubtotal_Enter(sender As Object, e As EventArgs) Handles txtSubtotal.Enter
        subtotalOriginal = txtSubtotal.Numero
    End Sub

    ''' <summary>
    ''' Allowed only with ModificarSubtotal, and only when the subtotal changed and the quantity is
    ''' not zero. The price is derived as subtotal ÷ quantity using the unit-price decimals. For
    ''' example, 100 over 3 units with 4 decimals gives 33.3333, and recalculating with no discount
    ''' shows 99.9999, rounded to 100.00.
    ''' </summary>
    Private Sub txtSubtotal_Validated(sender As Object, e As EventArgs) Handles txtSubtotal.Validated
        If Not inicializado OrElse Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.ModificarSubtotal) Then Exit Sub
        'recalcular el precio a partir del subtotal
        Dim cantidad = Decimal.One
        If Not usarLector Then
            cantidad = txtCantidad.Numero
        End If
        If subtotalOriginal <> txtSubtotal.Numero AndAlso cantidad <> Decimal.Zero Then
            txtPrecio.Numero = Decimal.Round(txtSubtotal.Numero / cantidad, Sesion.parametros.decimales_precio_unitario_ventas, MidpointRounding.ToEven)
            calcular_subtotal()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Switching between open and product lines always returns to add mode and clears the
    ''' description. Open mode zeroes price and discount. Product mode focuses the code box, or
    ''' selects the first catalog entry and shows its message.
    ''' </summary>
    Private Sub chkAbierto_CheckedChanged(sender As Object, e As EventArgs) Handles chkAbierto.CheckedChanged
        If inicializado Then
            modo_abierto = chkAbierto.Checked
            modo_agregar = True
            txtDescripcion.Text = String.Empty
            If modo_abierto Then
                txtPrecio.Numero = Decimal.Zero
                txtDescuento.reset()
            Else
                If usarLector Then
                    txtCodigo.Focus()
                    txtCodigo.SelectAll()
                Else
                    If cbbCodigo.Items.Count > 0 Then cbbCodigo.SelectedIndex = 0
                    ' An empty catalog makes the value convert to 0, and cargarPrecio then skips
                    ' it.
                    cargarPrecio(CInt(cbbCodigo.SelectedValue), False)
                End If
            End If
            calcular_subtotal()
        End If
    End Sub

    ''' <summary>
    ''' The sale is reloaded by id so the search uses its current contact. An open search window is
    ''' reused instead of being recreated.
    ''' </summary>
    Private Sub SalidasDeBodegaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalidasDeBodegaToolStripMenuItem.Click
        Dim ventaActual As New Venta(m.id)
        If Not Utilidades.se_puede_abrir(f_salidas) Then
            f_salidas = New BusquedaSalidasBodega(New Contacto(ventaActual.idReferenciaContacto))
        End If
        f_salidas.Show()
        f_salidas.Focus()
    End Sub

    ''' <summary>
    ''' Same reuse rule as the warehouse-exit search, opening work sheets for the sale's current
    ''' contact.
    ''' </summary>
    Private Sub HojasDeTrabajoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HojasDeTrabajoToolStripMenuItem.Click
        Dim ventaActual As New Venta(m.id)
        If Not Utilidades.se_puede_abrir(f_hojas) Then
            f_hojas = New BusquedaHojasTrabajo(New Contacto(ventaActual.idReferenciaContacto), False)
        End If
        f_hojas.Show()
        f_hojas.Focus()
    End Sub

    ''' <summary>
    ''' The discount picker is modal, and its Seleccion event applies the percentage to every line
    ''' of the sale through aplicar_descuento.
    ''' </summary>
    Private Sub btnDescuentos_Click(sender As Object, e As EventArgs) Handles btnDescuentos.Click
        If Not Utilidades.se_puede_abrir(f_descuento) Then
            f_descuento = New SeleccionarDescuento("Aplicar descuento general ...", SeleccionarDescuento.mostrar.Porcentaje)
        End If
        f_descuento.ShowDialog(Me)
    End Sub

#Region "BUSQUEDA DE PRODUCTO"

    ''' <summary>
    ''' Form-level shortcuts. F3 opens the product search set to the sale's warehouse, F7 switches
    ''' company unless only one exists, Alt+C closes the form, and Escape returns to add mode.
    ''' Enter, checked after the other keys, saves through btnGuardar.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If inicializado AndAlso Not e.Handled Then
            'buscar producto
            If e.KeyCode = Keys.F3 Then
                If Not Utilidades.se_puede_abrir(f_busqueda) Then
                    f_busqueda = New BusquedaProductos(True, True, False, 0)
                End If
                f_busqueda.Show()
                f_busqueda.Focus()
                ' The warehouse is set after Show so the search form's controls are already
                ' loaded.
                f_busqueda.cbbBodega.SelectedValue = m.bodega

                e.Handled = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Escape Then
                e.SuppressKeyPress = True
                modo_agregar = True
                dgvLineas.Focus()
            ElseIf e.KeyCode = Keys.F7 Then
                If Empresa.unica Then Exit Sub
                If Not Utilidades.se_puede_abrir(f_empresa) Then
                    f_empresa = New EmpresaActual
                End If
                f_empresa.Show()
                f_empresa.Focus()
                e.Handled = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.C AndAlso e.Alt Then
                Me.Close()
            End If
            'Guardar linea de venta
            If e.KeyCode = Keys.Enter Then
                e.Handled = True 'avoid merge cells 
                btnGuardar.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in the code box only looks up the product and loads its price.
    ''' </summary>
    Private Sub txtCodigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigo.KeyDown
        If Not inicializado Then Return
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            escanearCodigo(True)
        End If
    End Sub

    ''' <summary>
    ''' Receives the product picked in the search window. Reader mode fills the code and name and
    ''' loads the price directly. Otherwise setting the combo value triggers SelectedIndexChanged,
    ''' which loads the price.
    ''' </summary>
    Private Sub seleccion_producto(id As Object) Handles f_busqueda.seleccionado
        If usarLector Then
            Dim idProducto = Utilidades.nz_integer(id)
            Dim encontrado As New Producto(idProducto)
            labelNombre.Text = encontrado.nombre
            txtCodigo.Text = encontrado.codigo
            cargarPrecio(idProducto, True)
        Else
            cbbCodigo.SelectedValue = id
        End If
    End Sub

#End Region

#Region "COBROS"

    ''' <summary>
    ''' Inserts every line of the chosen warehouse exit into this sale, and refreshes only when the
    ''' insert reports success.
    ''' </summary>
    Private Sub salida_seleccionada(salida As SalidaBodega) Handles f_salidas.seleccionado
        If salida.insertar_lineas_venta(m.id) Then
            RaiseEvent Actualizado()
            cargar_lineas()
            actualizar_total()
        End If
    End Sub

    ''' <summary>
    ''' Multiple selection ignores each insert's result and always refreshes once after the loop.
    ''' </summary>
    Private Sub salidas_seleccionadas(salidas As List(Of SalidaBodega)) Handles f_salidas.seleccionados
        For Each s In salidas
            s.insertar_lineas_venta(m.id)
        Next
        cargar_lineas()
        actualizar_total()
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' Inserts the chosen work sheet's lines into this sale, and refreshes only when the insert
    ''' reports success.
    ''' </summary>
    Private Sub hoja_seleccionada(hoja As HojaTrabajo) Handles f_hojas.seleccionado
        If hoja.insertar_lineas_venta(m.id) Then
            RaiseEvent Actualizado()
            cargar_lineas()
            actualizar_total()
        End If
    End Sub

    ''' <summary>
    ''' Inserts every chosen work sheet in order, then refreshes once after the loop.
    ''' </summary>
    Private Sub hojas_seleccionadas(hojas As List(Of HojaTrabajo)) Handles f_hojas.seleccionados
        For Each s In hojas
            s.insertar_lineas_venta(m.id)
        Next
        cargar_lineas()
        actualizar_total()
        RaiseEvent Actualizado()
    End Sub

#End Region

#Region "descuento"

    ''' <summary>
    ''' Applies the picked percentage to all lines of the sale in its currency, then reloads the
    ''' grid and total. Errors are shown and leave the lines as they were loaded.
    ''' </summary>
    Private Sub aplicar_descuento(porcentaje As Decimal, monto As Decimal) Handles f_descuento.Seleccion
        Try
            Venta.aplicar_descuento(m.id, porcentaje, m.es_dolarizada)
            cargar_lineas()
            actualizar_total()
            RaiseEvent Actualizado()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

End Class
End Namespace
