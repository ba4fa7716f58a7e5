' Lets the user add, edit and delete the lines of a purchase order (OrdenCompra), either as
' catalogue products picked from code and name combo boxes filtered by the order's supplier, or as
' free-text "open" lines with a typed name. Enter or a double-click on a grid row copies that row
' into the top panel and switches to edit mode; btnGuardar then inserts or updates through
' LineaOrdenCompra, reloads the grid, recomputes the order amount and raises Actualizado. Amounts
' are typed in dollars or in the other currency according to es_dolarizada, and the second amount
' is derived with the order's rate. Lines can also be imported from quotations or a spreadsheet
' through secondary forms that this window opens and closes with itself.
Namespace Gui
Public Class EditarLineasOrdenCompra
    Inherits Form

    ''' <summary>
    ''' Every save, price lookup and total reads this order, so it must be set before any helper
    ''' that touches it runs.
    ''' </summary>
    Private WithEvents m As OrdenCompra ' Orden de Compra
    Private _permitido_editar As Boolean ' Indica si el usuario tiene permiso de editar líneas
    Private inicializado As Boolean ' Indica si ya se inicializó el formulario
    ''' <summary>
    ''' Turned off briefly in editar_linea so that moving focus out of the grid does not fire
    ''' RowLeave and switch back to add mode, which would reset the quantity just loaded.
    ''' </summary>
    Private registrar_rowleave As Boolean ' Indica si se debe registrar el evento Rowleave
    Public Event Cerrado() ' Evento que se lanza cuando se cierra el formulario.
    ''' <summary>
    ''' Raised after lines are saved, deleted, imported or loaded for editing, so a listening form
    ''' can refresh the order.
    ''' </summary>
    Public Event Actualizado() ' Evento que se lanza cuando dgvLineas es actualizado.
    Private WithEvents f_descuento As SeleccionarDescuento
    Private WithEvents f_busqueda_cotizaciones As BusquedaCotizaciones
    Private WithEvents f_importar As ImportarExcelLineasOrdenCompra
    ''' <summary>
    ''' Shared by lblTotal, txtPrecio, txtSubtotal and the price and subtotal grid columns; set in
    ''' actualizarMoneda.
    ''' </summary>
    Dim formatoMoneda As String

    ''' <summary>
    ''' The order of steps matters: actualizarMoneda must come before crear_columnas because the
    ''' column formats copy formatoMoneda, and cargar_cbbs runs while inicializado is still False,
    ''' so the SelectedIndexChanged events raised by binding the combos reach cargarPrecio and are
    ''' ignored there.
    ''' </summary>
    Public Sub New(ByRef ordenCompra As OrdenCompra, permitido_editar As Boolean)
        ' Llamada necesaria para el diseñador de Windows Forms.
        InitializeComponent()

        Me.Size = New Drawing.Size(900, 595)

        Me.m = ordenCompra

        ' Agregamos el Moneda
        actualizarMoneda()

        ' Cambiar título
        Me.Text = "Detalle Orden de Compra No." & ordenCompra.numero

        ' Crear Columnas del dgvLineas
        Me.dgvLineas.AutoGenerateColumns = False
        crear_columnas()

        ' Cargar combos
        cargar_cbbs()

        ' Cargar líneas
        cargar_lineas()

        ' Iniciar cantidad a 1
        Me.txtCantidad.numero = 1

        ' Cargar subtotal a 1
        calcular_subtotal()

        ' Colocar total
        Me.actualizar_total()

        ' The permission is stored only now, but it is read later at run time in editar_linea,
        ' dgvLineas_KeyDown and for the state of btnGuardar.
        _permitido_editar = permitido_editar
        Me.Icon = My.Resources.clientes
        ' Going through the property also sets the button caption and hides the editing label.
        Me.modo_agregar = True

        btnGuardar.Enabled = _permitido_editar

        inicializado = True
    End Sub

    ''' <summary>
    ''' True while btnGuardar inserts a new line; False while it updates the grid row currently
    ''' selected.
    ''' </summary>
    Private _modo_agregar As Boolean
    Private Property modo_agregar As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(value As Boolean)
            _modo_agregar = value

            ' Vaciar controles
            If _modo_agregar Then
                lblEditando.Visible = False
                btnGuardar.Text = "Agregar"

                ' Dejar la cantidad en 1
                txtCantidad.numero = 1
            Else
                lblEditando.Visible = True
                btnGuardar.Text = "Guardar"
            End If
        End Set
    End Property

    Dim _modo_abierto As Boolean
    ''' <summary>
    ''' The setter calls cambiar_modo, so the panel layout always follows this flag.
    ''' </summary>
    Private Property modo_abierto As Boolean
        Get
            Return _modo_abierto
        End Get
        Set(value As Boolean)
            _modo_abierto = value
            cambiar_modo()
        End Set
    End Property

    ''' <summary>
    ''' In open mode the name is free text and the price is editable, because there is no catalogue
    ''' product to take a price from; otherwise the code and name combos replace the description
    ''' box.
    ''' </summary>
    Public Sub cambiar_modo()
        If modo_abierto Then
            Me.TableLayoutPanel1.RowStyles(0).Height = 128

            Me.lblCodigo.Text = "Nombre"
            Me.lblNombre.Visible = False
            Me.txtPrecio.ReadOnly = False
            Me.txtPrecio.TabStop = True
            Me.txtDescripcion.Visible = True
            Me.txtCantidad.Visible = True
            Me.cbbCodigo.Visible = False
            Me.cbbNombre.Visible = False
        Else
            Me.TableLayoutPanel1.RowStyles(0).Height = 100

            Me.lblCodigo.Visible = True
            Me.lblCodigo.Text = "Código"
            Me.lblNombre.Visible = True
            Me.txtDescripcion.Visible = False
            Me.cbbCodigo.Visible = True
            Me.cbbNombre.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Dollarized orders show negatives in parentheses with a dollar sign; the label is reset to 0
    ''' so it picks up the new format before actualizar_total writes the real amount.
    ''' </summary>
    Public Sub actualizarMoneda()
        If m.es_dolarizada Then
            formatoMoneda = "$#,##0.00;($#,##0.00)"
        Else
            formatoMoneda = Constantes.FMoneda
        End If
        lblTotal.moneda(formatoMoneda) = 0

        txtPrecio.Formato = formatoMoneda
        txtSubtotal.Formato = formatoMoneda
    End Sub

    ''' <summary>
    ''' Columns are rebuilt from scratch with fixed indexes and names; editar_linea, guardar and
    ''' seleccionar_linea read cells by the names "id", "cantidad", "codigo", "nombre" and "precio",
    ''' and editar_linea reads index 0 as the id.
    ''' </summary>
    Sub crear_columnas()
        With dgvLineas
            .Columns.Clear()
            .Columns.AddRange(New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn())
            ' id
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            ' cantidad
            .Columns(1).DataPropertyName = "cantidad"
            .Columns(1).Name = "cantidad"
            .Columns(1).HeaderText = "Cantidad"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).Width = 60

            ' codigo
            .Columns(2).DataPropertyName = "producto"
            .Columns(2).HeaderText = "Código"
            ' Same width as the code combo so the grid column lines up under it.
            .Columns(2).Width = Me.cbbCodigo.Width
            .Columns(2).Name = "codigo"

            ' nombre
            .Columns(3).DataPropertyName = "nombre"
            .Columns(3).HeaderText = "Nombre"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).Name = "nombre"

            ' precio
            .Columns(4).DataPropertyName = "precio"
            .Columns(4).Name = "precio"
            .Columns(4).HeaderText = "Precio"
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = formatoMoneda
            .Columns(4).Width = 60

            ' subtotal
            .Columns(5).DataPropertyName = "subtotal"
            .Columns(5).HeaderText = "Subtotal"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = formatoMoneda
            .Columns(5).Width = 60

            ' id_producto
            .Columns(6).DataPropertyName = "id_producto"
            .Columns(6).Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Both combos are bound to the same DataView object, so in one BindingContext they share a
    ''' CurrencyManager: picking a code moves the name combo to the same product and the other way
    ''' round.
    ''' </summary>
    Private Sub cargar_cbbs(Optional para_editar As Boolean = False)
        Dim codigos As New DataView(Producto.listaCompras(m.proveedor))
        With cbbCodigo
            .DataSource = codigos
            .DisplayMember = "codigo"
            .ValueMember = "id"
        End With

        With cbbNombre
            .DataSource = codigos
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' Rebinding replaces the grid rows and drops the previous selection, so callers that want a
    ''' row highlighted call seleccionar_linea afterwards.
    ''' </summary>
    Public Sub cargar_lineas()
        Me.dgvLineas.DataSource = OrdenCompra.lineas(m.id)
    End Sub

    ''' <summary>
    ''' Shows the amount stored on the order; callers run m.actualizarMonto first when lines have
    ''' changed.
    ''' </summary>
    Public Sub actualizar_total()
        lblTotal.moneda(formatoMoneda) = m.total
    End Sub

    ''' <summary>
    ''' Subtotal is quantity times unit price, for example 3 × 12.50 = 37.50.
    ''' </summary>
    Public Sub calcular_subtotal()
        Dim subtotal As Decimal = txtCantidad.Numero * txtPrecio.Numero
        txtSubtotal.numero = subtotal
    End Sub

    ''' <summary>
    ''' Copies the first selected row into the input controls and switches to edit mode; the later
    ''' save uses the same selected row's id.
    ''' </summary>
    Private Sub editar_linea()
        If Not _permitido_editar Then Exit Sub
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub

        With dgvLineas.SelectedRows(0)
            ' Agregar datos a la linea
            Dim linea As New LineaOrdenCompra(CInt(.Cells(0).Value))

            ' Set first because changing the check fires chkAbierto_CheckedChanged, which clears
            ' the description, resets the price and returns to add mode; the fields below are
            ' filled after that so they are not wiped.
            chkAbierto.Checked = linea.codigo_abierto
            txtCantidad.numero = CDec(.Cells("cantidad").Value)

            If modo_abierto Then
                txtDescripcion.Text = .Cells("nombre").Value
            Else
                cbbCodigo.Text = .Cells("codigo").Value
                cbbNombre.Text = .Cells("nombre").Value
            End If

            ' nz_decimal is used here for a price cell that may hold no value.
            txtPrecio.numero = Utilidades.nz_decimal(.Cells("precio").Value)

            calcular_subtotal()

            ' Moving focus out of the grid would raise RowLeave and reset the quantity to 1, so
            ' the flag is held off for the duration of the move.
            registrar_rowleave = False
            Me.pnlTop.SelectNextControl(Me.btnGuardar, True, True, True, True)
            registrar_rowleave = True

        End With

        txtCantidad.Focus()
        txtCantidad.SelectAll()

        ' Done last, since the setter for True would reset the quantity loaded above.
        modo_agregar = False

        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' Saves a catalogue product line: validates the selection, then inserts a new line in add mode
    ''' or updates the selected grid row in edit mode.
    ''' </summary>
    Private Sub guardar()
        ' Validar si hay productos
        If cbbCodigo.Items.Count = 0 Then
            MessageBox.Show("No hay productos en el catálogo de productos.",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Validar el producto
        Dim p As New Producto(CInt(cbbCodigo.SelectedValue))
        ' A product whose id comes back as Integer.MinValue is treated as no selection, and the
        ' list is opened for the user.
        If p.id = Integer.MinValue Then
            MessageBox.Show("Por favor seleccione un producto.",
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbCodigo.Focus()
            cbbCodigo.DroppedDown = True
            Exit Sub
        End If

        ' ¿Es Nuevo o Edita?
        If modo_agregar Then
            ' Es Nuevo

            ' Crear linea
            Dim linea As New LineaOrdenCompra(Integer.MinValue)
            With linea
                .idRelacion = m.id
                .cantidad = txtCantidad.Numero
                ' In a dollarized order the typed subtotal is in dollars and the other amount is
                ' converted with the order's rate; otherwise the reverse conversion fills
                ' monto_dolares.
                If m.es_dolarizada Then
                    .monto_dolares = txtSubtotal.Numero
                    .monto = Moneda.deDolares(txtSubtotal.Numero, m.tasa, 2)
                Else
                    .monto = txtSubtotal.Numero
                    .monto_dolares = Moneda.aDolares(txtSubtotal.Numero, m.tasa, 2)
                End If
                .producto = p.id
                Try
                    .insert()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                    Exit Sub
                End Try

                ' Recargar líneas
                cargar_lineas()
                seleccionar_linea(.id)

                ' Borrar datos de la linea
                txtCantidad.numero = 1
            End With
            txtCantidad.Focus()
            txtCantidad.SelectAll()
        Else
            ' Es Edita

            ' Crea la linea
            Dim linea As New LineaOrdenCompra(CInt(dgvLineas.SelectedRows(0).Cells("id").Value))
            With linea
                .cantidad = txtCantidad.Numero
                If m.es_dolarizada Then
                    .monto_dolares = txtSubtotal.Numero
                    .monto = Moneda.deDolares(txtSubtotal.Numero, m.tasa, 2)
                Else
                    .monto = txtSubtotal.Numero
                    .monto_dolares = Moneda.aDolares(txtSubtotal.Numero, m.tasa, 2)
                End If
                .producto = p.id
                Try
                    .update()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                    Exit Sub
                End Try

                ' Recargar líneas
                cargar_lineas()
                seleccionar_linea(linea.id)

                ' Cambiar a modo agregar
                modo_agregar = True
            End With
            Me.dgvLineas.Focus() ' Enfocar el DGV

        End If
    End Sub

    ''' <summary>
    ''' Same flow as guardar, but for a free-text line that stores the trimmed description instead
    ''' of a product id.
    ''' </summary>
    Private Sub guardarAbierto()
        ' Validar el Nombre
        If String.IsNullOrEmpty(Me.txtDescripcion.Text) Then
            MessageBox.Show("Por favor ingrese un nombre.",
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDescripcion.Focus()
            Exit Sub
        End If

        ' ¿Es Nuevo o Edita?
        If modo_agregar Then
            ' Es Nuevo

            ' Crear linea
            Dim linea As New LineaOrdenCompra(Integer.MinValue)
            With linea
                .idRelacion = m.id
                .cantidad = txtCantidad.Numero
                If m.es_dolarizada Then
                    .monto_dolares = txtSubtotal.Numero
                    .monto = Moneda.deDolares(txtSubtotal.Numero, m.tasa, 2)
                Else
                    .monto = txtSubtotal.Numero
                    .monto_dolares = Moneda.aDolares(txtSubtotal.Numero, m.tasa, 2)
                End If
                .descripcion = txtDescripcion.Text.Trim
                Try
                    .insert()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                    Exit Sub
                End Try

                ' Recargar líneas
                cargar_lineas()
                seleccionar_linea(linea.id)

                ' Borrar datos de la linea
                txtDescripcion.Clear()
                txtCantidad.numero = 1
            End With
            txtCantidad.Focus()
            txtCantidad.SelectAll()
        Else
            ' Es Edita

            ' Crea la linea
            Dim linea As New LineaOrdenCompra(CInt(dgvLineas.SelectedRows(0).Cells("id").Value))
            With linea
                .cantidad = txtCantidad.Numero
                If m.es_dolarizada Then
                    .monto_dolares = txtSubtotal.Numero
                    .monto = Moneda.deDolares(txtSubtotal.Numero, m.tasa, 2)
                Else
                    .monto = txtSubtotal.Numero
                    .monto_dolares = Moneda.aDolares(txtSubtotal.Numero, m.tasa, 2)
                End If
                .descripcion = txtDescripcion.Text.Trim
                Try
                    .update()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                    Exit Sub
                End Try

                ' Recargar líneas
                cargar_lineas()
                seleccionar_linea(linea.id)

                ' Cambiar a modo agregar
                modo_agregar = True
            End With
            Me.dgvLineas.Focus() ' Enfocar el DGV

        End If
    End Sub

    ''' <summary>
    ''' Linear search over the grid rows; if the id is not found nothing is selected. Setting
    ''' CurrentCell makes the matched row the current row as well as selected.
    ''' </summary>
    Private Sub seleccionar_linea(id As Integer)
        For Each row As DataGridViewRow In dgvLineas.Rows
            If CInt(row.Cells("id").Value) = id Then
                row.Selected = True
                dgvLineas.CurrentCell = row.Cells("codigo")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Any answer other than No goes ahead. Each selected line is deleted in the database and then
    ''' removed from the grid; a MesCerradoException stops the loop, leaving lines deleted before it
    ''' removed, and exits before the totals are recomputed or Actualizado is raised.
    ''' </summary>
    Private Sub eliminar_lineas()
        If Windows.Forms.DialogResult.No <> MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"),
                                                       Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then

            For Each row As DataGridViewRow In dgvLineas.SelectedRows
                Dim linea As New LineaOrdenCompra(CInt(row.Cells("id").Value))
                Try
                    linea.delete()
                    dgvLineas.Rows.Remove(row)
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                    Exit Sub
                End Try
            Next
            ' The order amount is recomputed from the remaining lines before the total label reads
            ' it.
            m.actualizarMonto()
            calcular_subtotal()
            actualizar_total()
            modo_agregar = True

            RaiseEvent Actualizado()
        End If
    End Sub

    ''' <summary>
    ''' Ignored until the constructor finishes, so binding the combos does not overwrite the initial
    ''' price.
    ''' </summary>
    Private Sub cargarPrecio()
        If Not inicializado Then Exit Sub

        ' Cargar precio correspondiente:
        Dim id_producto As Integer = Utilidades.nz_integer(cbbCodigo.SelectedValue)
        ' A product id of zero or less is treated as nothing selected, and the price is left as it
        ' is.
        If id_producto > 0 Then
            Dim prod As New Producto(id_producto)
            ' A positive FOB price in the order's currency wins; otherwise the last purchase price
            ' without IVA is used, converted to dollars for a dollarized order.
            If m.es_dolarizada Then
                If prod.fob_dolares > 0 Then
                    txtPrecio.numero = prod.fob_dolares
                Else
                    txtPrecio.numero = Moneda.aDolares(prod.ultimo_precio_compra_sin_iva, m.tasa, 2)
                End If
            Else
                If prod.fob_quetzales > 0 Then
                    txtPrecio.numero = prod.fob_quetzales
                Else
                    txtPrecio.numero = prod.ultimo_precio_compra_sin_iva
                End If
            End If
            calcular_subtotal()
        End If
    End Sub

    ''' <summary>
    ''' Switching between open and catalogue mode always starts a new line: open lines begin at
    ''' price 0, and catalogue lines begin on the first product with its price loaded.
    ''' </summary>
    Private Sub chkAbierto_CheckedChanged(sender As Object, e As EventArgs) Handles chkAbierto.CheckedChanged
        modo_abierto = chkAbierto.Checked
        modo_agregar = True
        txtDescripcion.Text = String.Empty

        If modo_abierto Then
            txtPrecio.numero = 0
        Else
            ' Setting the index fires SelectedIndexChanged only if it changes, so cargarPrecio is
            ' also called directly for the case where index 0 was already selected.
            If cbbCodigo.Items.Count > 0 Then cbbCodigo.SelectedIndex = 0
            cargarPrecio()
        End If

        calcular_subtotal()
    End Sub

    ''' <summary>
    ''' An empty text clears the selection; focus cannot leave the combo without a valid item unless
    ''' the catalogue is empty, in which case guardar reports the empty catalogue instead.
    ''' </summary>
    Private Sub cbbCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbCodigo.Validating
        ' Validar si esta vacío el ComboBox
        If String.IsNullOrEmpty(cbbCodigo.Text) Then
            cbbCodigo.SelectedIndex = -1
        End If
        ' Validar si hay algún elemento seleccionado.
        If cbbCodigo.SelectedIndex <= -1 AndAlso cbbCodigo.Items.Count <> 0 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbbCodigo.DroppedDown = True
        End If
    End Sub

    Private Sub cbbCodigo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCodigo.SelectedIndexChanged
        cargarPrecio()
    End Sub

    Private Sub cbbNombre_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbNombre.Validating
        ' Validar si esta vacío el ComboBox
        If String.IsNullOrEmpty(cbbNombre.Text) Then
            cbbNombre.SelectedIndex = -1
        End If
        ' Validar si hay algún elemento seleccionado.
        If cbbNombre.SelectedIndex <= -1 AndAlso cbbNombre.Items.Count <> 0 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbbNombre.DroppedDown = True
        End If
    End Sub

    Private Sub cbbNombre_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbNombre.SelectedIndexChanged
        cargarPrecio()
    End Sub

    ''' <summary>
    ''' The order amount is recomputed and Actualizado is raised after either save path, including
    ''' when that path returned early because of validation or a MesCerradoException.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        If modo_abierto Then
            guardarAbierto()
        Else
            guardar()
        End If
        m.actualizarMonto()

        ' Actualizar el total
        actualizar_total()

        ' Actualizar orden
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' An emptied quantity falls back to 1 before the subtotal is recomputed.
    ''' </summary>
    Private Sub txtCantidad_Validated(sender As Object, e As EventArgs) Handles txtCantidad.Validated
        If txtCantidad.TextLength = 0 Then txtCantidad.numero = 1

        calcular_subtotal()
    End Sub

    Private Sub txtPrecio_Validated(sender As Object, e As EventArgs) Handles txtPrecio.Validated
        calcular_subtotal()
    End Sub

    ''' <summary>
    ''' Closes the secondary windows this form opened so none outlives it.
    ''' </summary>
    Private Sub EditarLineasOrdenCompra_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_busqueda)
        Utilidades.cerrar_si_se_puede(f_busqueda_cotizaciones)
        Utilidades.cerrar_si_se_puede(f_importar)
    End Sub

    ''' <summary>
    ''' Enter edits the selected row and Delete removes the selected rows; SuppressKeyPress keeps
    ''' the grid from also running its own handling of those keys.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If Not _permitido_editar Then Exit Sub
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True ' Evitar que siga subscribiendo métodos del control
                editar_linea()
            Case Keys.Delete
                e.SuppressKeyPress = True ' Evitar que siga subscribiendo métodos del control
                eliminar_lineas()
        End Select
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub

    ''' <summary>
    ''' Leaving a row cancels any edit in progress, except during the focus move done inside
    ''' editar_linea.
    ''' </summary>
    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        ' El row del DataGridView sale, entonces osea que ya no se está editando.
        If registrar_rowleave Then
            modo_agregar = True
        End If
    End Sub

    ''' <summary>
    ''' F3 opens or reuses a product search for the order's supplier, F7 opens the current company
    ''' window only when more than one company exists, Escape cancels an edit and returns focus to
    ''' the grid, and Alt+C closes the form.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F3 Busca productos
        If e.KeyCode = Keys.F3 Then
            If Not Utilidades.se_puede_abrir(f_busqueda) Then
                f_busqueda = New BusquedaProductos(True, True, False, m.proveedor)
            End If
            f_busqueda.Show()
            f_busqueda.Focus()
        ElseIf e.KeyCode = Keys.F7 Then
            If Not Empresa.unica Then
                If Not Utilidades.se_puede_abrir(f_empresa) Then
                    f_empresa = New EmpresaActual()
                End If
                f_empresa.Show()
                f_empresa.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Me.modo_agregar = True
            dgvLineas.Focus()
        ElseIf e.KeyCode = Keys.C AndAlso e.Alt Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Typing a subtotal back-computes the unit price, rounded to 2 decimals with banker's
    ''' rounding: 100 for 3 units gives 33.33, and 0.25 for 2 units gives 0.125, which rounds to
    ''' 0.12. A zero quantity is skipped to avoid dividing by zero.
    ''' </summary>
    Private Sub txtSubtotal_Validated(sender As Object, e As EventArgs) Handles txtSubtotal.Validated
        If txtCantidad.Numero = 0 Then Exit Sub
        txtPrecio.numero = Decimal.Round(txtSubtotal.Numero / txtCantidad.Numero, 2,
                                            MidpointRounding.ToEven)
    End Sub

#Region "Botónes"

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reuses the open quotation search if it can still be shown; its seleccionado event is handled
    ''' by seleccion_cotizacion.
    ''' </summary>
    Private Sub btnImportarCotizacion_Click(sender As Object, e As EventArgs) Handles btnImportarCotizacion.Click
        If Not Utilidades.se_puede_abrir(f_busqueda_cotizaciones) Then
            f_busqueda_cotizaciones = New BusquedaCotizaciones()
        End If
        f_busqueda_cotizaciones.Show()
        f_busqueda_cotizaciones.Focus()
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportarExcel.Click
        If Not Utilidades.se_puede_abrir(f_importar) Then
            ' The import form receives this order and reports back through its Actualizado event,
            ' handled by importarLineas.
            f_importar = New ImportarExcelLineasOrdenCompra(m)
        End If
        f_importar.Show()
    End Sub

#End Region

    ''' <summary>
    ''' Setting the value moves both combos through their shared binding, and the resulting
    ''' SelectedIndexChanged loads the product's price.
    ''' </summary>
    Private Sub seleccion_producto(id As Object) Handles f_busqueda.seleccionado
        cbbCodigo.SelectedValue = id
    End Sub

    ''' <summary>
    ''' The order itself imports the lines of the chosen quotations; here the grid is reloaded and
    ''' the total shown again.
    ''' </summary>
    Private Sub seleccion_cotizacion(lista As List(Of Integer)) Handles f_busqueda_cotizaciones.seleccionado

        m.importarLineasCotizaciones(lista)
        cargar_lineas()
        actualizar_total()

        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' The spreadsheet import has already written the lines; only the grid, the total and listeners
    ''' need refreshing.
    ''' </summary>
    Private Sub importarLineas() Handles f_importar.Actualizado
        cargar_lineas()
        actualizar_total()
        RaiseEvent Actualizado()
    End Sub

End Class
End Namespace
