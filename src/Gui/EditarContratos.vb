' Edits the contracts of one project in a window with three tabs: contracts, their detail lines
' and their print lines, each with its own grid, entry fields and save button. The top grid lists
' the project's contracts, and selecting one loads its detail and print grids through
' actualizarDetalles and cargar_lineas, which also refresh the count and total labels. A shared
' modo_agregar flag decides whether the active tab's save inserts a new record or updates the row
' picked with Enter or a double click; tab changes, row leaves and successful saves set it back to
' adding. The inicializado flag keeps the combo and quantity handlers from reloading catalog
' prices until Load has finished and while an edit is being loaded. Most actions that change data
' first check whether the project is closed and show a notice instead.
Imports System.ComponentModel
Imports DORSANIA.Dal
Namespace Gui

''' <summary>
''' Child window bound to one Proyecto; its id is the project id, so update events it raises
''' identify the project whose contracts changed.
''' </summary>
Public Class EditarContratos
    Implements IFormHijo

    ''' <summary>
    ''' Project whose contracts are shown; its id filters the contract grid and its cerrado flag
    ''' blocks changes.
    ''' </summary>
    Private p As Proyecto
    ''' <summary>
    ''' False until Load has bound the combos and loaded the grids, and briefly set False again in
    ''' editarDetalle; while False, the combo, quantity and selection handlers skip price reloads
    ''' and detail refreshes.
    ''' </summary>
    Private inicializado As Boolean

    ''' <summary>
    ''' Image selection window, reused between clicks while Utilidades.se_puede_abrir accepts it.
    ''' </summary>
    Private f_imagen As SeleccionarImagen

    ''' <summary>
    ''' Save button that Enter presses when no grid has focus; set to the contracts button on Load
    ''' and switched by the F4, F1 and F2 shortcuts.
    ''' </summary>
    Private GuardarButton As System.Windows.Forms.Button

    ''' <summary>
    ''' Sale search window; its seleccionado event is what finally links a sale to the selected
    ''' contract, in seleccion_venta.
    ''' </summary>
    Private WithEvents f_busqueda_ventas As BusquedaVentas

    Public Event Cerrado()

    ''' <summary>
    ''' Una línea fue agregada o eliminada
    ''' </summary>
    Public Event Actualizado()

    ''' <summary>
    ''' La pantalla empieza en modo agregar
    ''' </summary>
    ''' <remarks></remarks>
    Private _modo_agregar As Boolean

    Private _id As Integer

    ''' <summary>
    ''' Raised with the project id after contracts are saved or deleted, so a parent form can
    ''' refresh what it shows for that project.
    ''' </summary>
    Public Event HijoActualizado As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado

    ''' <summary>
    ''' The button text comes from the modo_agregar property, not from the agregar argument, so it
    ''' reads "&amp;Agregar" in add mode and "&amp;Guardar" in edit mode; agregar only controls the
    ''' "editing" label, which is hidden when agregar is True.
    ''' </summary>
    Private Sub toggleModoAgregar(etiqueta As Label, btn As Button, agregar As Boolean)
        Dim texto As String = "&Agregar"
        If Not modo_agregar Then
            texto = "&Guardar"
        End If
        btn.Text = texto
        etiqueta.Visible = Not agregar
    End Sub

    ''' <summary>
    ''' Setting this property also updates the three save buttons and their "editing" labels, so it
    ''' must be assigned through the property and not through the field.
    ''' </summary>
    Private Property modo_agregar As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(value As Boolean)
            _modo_agregar = value
            ' All three labels are hidden first; then, in edit mode, only the label of the
            ' selected tab is shown again, so at most one "editing" label is visible at a time.
            toggleModoAgregar(labelEditandoContratos, btnGuardar, True)
            toggleModoAgregar(labelEditandoDetalle, btnGuardarDetalle, True)
            toggleModoAgregar(labelEditandoImpresion, btnGuardarImpresion, True)
            If Not _modo_agregar Then
                If tabOperar.SelectedTab Is tabContratos Then
                    toggleModoAgregar(labelEditandoContratos, btnGuardar, False)
                End If
                If tabOperar.SelectedTab Is tabDetalle Then
                    toggleModoAgregar(labelEditandoDetalle, btnGuardarDetalle, False)
                End If
                If tabOperar.SelectedTab Is tabImpresion Then
                    toggleModoAgregar(labelEditandoImpresion, btnGuardarImpresion, False)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Part of IFormHijo; it holds the project id assigned in the constructor.
    ''' </summary>
    Public Property id As Integer Implements IFormHijo.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' Passes the given id, or Nothing by default, to HijoActualizado listeners.
    ''' </summary>
    Protected Sub OnActualizado(Optional id As Object = Nothing)
        RaiseEvent HijoActualizado(id)
    End Sub

    Public Sub cerrar() Implements IFormHijo.cerrar
        Close()
    End Sub

    ''' <summary>
    ''' Sets up sizes, money formats and default quantities, then creates the grid columns, so every
    ''' grid has its named columns before Load binds any data.
    ''' </summary>
    Public Sub New(ByRef proyecto As Proyecto)
        InitializeComponent()
        Me.Size = New Size(1310, 800)
        Me.MinimumSize = New Size(1270, 790)

        'Este formulario es hijo, por lo tanto:
        Me.id = proyecto.id

        Me.p = proyecto
        Me.Text = "Contratos del Proyecto" + ": " + proyecto.nombre_completo

        ' Money fields use the shared currency format and a minimum of 0; the quantity fields
        ' start at 1 so a freshly loaded price gives one unit's subtotal.
        txtMonto.Formato = Constantes.FMoneda
        txtMonto.Minimo = 0
        txtMontoDescontado.Formato = Constantes.FMoneda
        txtMontoDescontado.Minimo = 0
        txtSubtotalDetalle.Formato = Constantes.FMoneda
        txtSubtotalDetalle.Minimo = 0
        txtDescuentoDetalle.Formato = Constantes.FMoneda
        txtDescuentoDetalle.Minimo = 0
        txtCantidadDetalle.Numero = 1
        txtSubtotalImpresion.Formato = Constantes.FMoneda
        txtSubtotalImpresion.Minimo = 0
        txtDescuentoImpresion.Formato = Constantes.FMoneda
        txtDescuentoImpresion.Minimo = 0
        txtCantidadImpresion.Numero = 1

        ' Columns must exist before the first data binding because AutoGenerateColumns is turned
        ' off there and other methods read cells by column name.
        crear_columnas()
        Me.Icon = My.Resources.catalogo

    End Sub

    ''' <summary>
    ''' Order matters here: combos and grids are loaded while inicializado is still False, so their
    ''' change events do nothing, and actualizarDetalles is called explicitly because
    ''' dgvLineas_SelectionChanged skips it until initialization ends.
    ''' </summary>
    Private Sub EditarContratos_Load(sender As Object, e As EventArgs) Handles Me.Load
        cargar_cbbs()
        cargar_lineas(True, False, False)
        tabOperar.SelectedTab = tabContratos
        toggle(tlpContratos, tlpHeaderContratos, True)
        actualizarDetalles()
        GuardarButton = Me.btnGuardar
        ' Going through the property sets the button texts and hides the editing labels before the
        ' user sees the form.
        modo_agregar = True
        inicializado = True
    End Sub

#Region "Funciones y rutinas"

    ''' <summary>
    ''' Binds the code and name combos to one shared DataView of sale products, so both use the same
    ''' position and picking a code also shows its name, and the reverse.
    ''' </summary>
    Private Sub cargar_cbbs()
        Dim vista As New DataView(Producto.listaVentas(False, True))
        With cbbCodigo
            .DataSource = vista
            .DisplayMember = "codigo"
            .ValueMember = "id"
        End With
        With cbbNombre
            .DataSource = vista
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        ' Loads the first product's price directly, because SelectedIndexChanged is ignored while
        ' inicializado is False.
        cargarPrecio(CInt(cbbCodigo.SelectedValue), True)

    End Sub

    Private Sub proyectoCerrado()
        MessageBox.Show("El proyecto está cerrado. Para hacer modificaciones debe quitarle la fecha fin.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Looks up the product's sheet price and discount in the general price list from the session
    ''' parameters, then fills the detail subtotal and discount; nothing changes for open lines
    ''' (chkAbierto checked) or when the id is 0, as with an empty combo.
    ''' </summary>
    Private Sub cargarPrecio(ByVal idProducto As Integer, Optional ByVal cambioProducto As Boolean = False)
        If Not chkAbierto.Checked AndAlso Not idProducto = 0 Then
            Dim preciosProducto As Producto.Precios = Producto.listaPrecios(idProducto, Sesion.parametros.lista_precios_general)
            Dim precio As Decimal = preciosProducto.precioFicha
            Dim descuento As Decimal = preciosProducto.descuento
            calcular_subtotal(precio, descuento)
        End If
    End Sub

    ''' <summary>
    ''' Subtotal is quantity times unit price minus the discount, rounded to 2 decimals with
    ''' banker's rounding; for quantity 3, price 10.005 and discount 1 it gives 30.015 - 1 = 29.015,
    ''' which rounds to the even 29.02.
    ''' </summary>
    Private Sub calcular_subtotal(ByVal actual As Decimal, descuento As Decimal)
        Dim subtotal As Decimal
        subtotal = Decimal.Round((txtCantidadDetalle.Numero * actual) - descuento, 2, MidpointRounding.ToEven)
        txtDescuentoDetalle.Numero = descuento
        txtSubtotalDetalle.Numero = subtotal
    End Sub

    ''' <summary>
    ''' Actualiza las líneas de detalles e impresión del contrato si está seleccionado alguno.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub actualizarDetalles()
        ' The detail and print tabs can only save when a contract is selected, because their
        ' records take the contract id from the selected top row.
        Dim algunAceptado As Boolean = dgvLineas.SelectedRows.Count > 0
        btnGuardarDetalle.Enabled = algunAceptado
        labelAvisoDetalle.Visible = Not algunAceptado
        btnGuardarImpresion.Enabled = algunAceptado
        labelAvisoImpresion.Visible = Not algunAceptado

        ' Ids of the currently selected detail and print rows are remembered because reloading the
        ' grids replaces their data source and drops the selection.
        Dim idDetalleSeleccionado As Integer = 0
        Dim idImpresionSeleccionada As Integer = 0

        If Me.dgvDetalle.SelectedRows.Count > 0 Then
            idDetalleSeleccionado = Utilidades.nz_integer(Me.dgvDetalle.SelectedRows.Item(0).Cells.Item("id").Value)
        End If

        If Me.dgvImpresion.SelectedRows.Count > 0 Then
            idImpresionSeleccionada = Utilidades.nz_integer(Me.dgvImpresion.SelectedRows.Item(0).Cells.Item("id").Value)
        End If


        ' Contracts are not reloaded, so the contract selection that drives the two lower grids
        ' stays in place; if a remembered id is no longer present, seleccionar_linea leaves that
        ' grid unselected.
        cargar_lineas(False, True, True)
        seleccionar_linea(dgvDetalle, idDetalleSeleccionado)
        seleccionar_linea(dgvImpresion, idImpresionSeleccionada)


    End Sub

    ''' <summary>
    ''' Builds fixed columns for the three grids; other methods read cells by the Name given here,
    ''' and for the detail and print grids those names differ from the data fields (subtotal for
    ''' monto, descontado for monto_descontado).
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .AutoGenerateColumns = False
            ' Ten columns, indexes 0 to 9; the two check box columns at 4 and 5 show the iva and
            ' descuento_aplicado fields.
            .Columns.AddRange(New DataGridViewColumn(9) {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewCheckBoxColumn, New DataGridViewCheckBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})
            .Columns.Item(0).DataPropertyName = "id"
            .Columns.Item(0).Name = "id"
            .Columns.Item(0).Visible = False
            .Columns.Item(1).DataPropertyName = "fecha_emision"
            .Columns.Item(1).Name = "fecha_emision"
            .Columns.Item(1).HeaderText = "Fecha"
            .Columns.Item(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns.Item(1).Width = 80
            .Columns.Item(2).DataPropertyName = "numero"
            .Columns.Item(2).HeaderText = "Número"
            .Columns.Item(2).Width = 50
            .Columns.Item(2).Name = "numero"
            .Columns.Item(3).DataPropertyName = "descripcion"
            .Columns.Item(3).HeaderText = "Descripción"
            .Columns.Item(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns.Item(3).FillWeight = 1
            .Columns.Item(3).Name = "descripcion"
            .Columns.Item(4).DataPropertyName = "iva"
            .Columns.Item(4).HeaderText = "IVA"
            .Columns.Item(4).Width = 40
            .Columns.Item(4).Name = "iva"
            .Columns.Item(5).DataPropertyName = "descuento_aplicado"
            .Columns.Item(5).HeaderText = "Desc."
            .Columns.Item(5).Width = 40
            .Columns.Item(5).Name = "descuento_aplicado"
            .Columns.Item(6).DataPropertyName = "venta_numero"
            .Columns.Item(6).HeaderText = "Venta"
            .Columns.Item(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns.Item(6).FillWeight = 1
            .Columns.Item(6).Name = "venta_numero"
            .Columns.Item(7).DataPropertyName = "monto_descontado"
            .Columns.Item(7).Name = "monto_descontado"
            .Columns.Item(7).HeaderText = "Monto Descontado"
            .Columns.Item(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(7).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns.Item(7).Width = 90
            .Columns.Item(8).DataPropertyName = "monto"
            .Columns.Item(8).Name = "monto"
            .Columns.Item(8).HeaderText = "Monto"
            .Columns.Item(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(8).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns.Item(8).Width = 90

            ' Hidden sale id column; abrirVenta reads it, and the sale buttons and seleccion_venta
            ' overwrite it in place without reloading.
            .Columns.Item(9).DataPropertyName = "venta"
            .Columns.Item(9).Name = "venta"
            .Columns.Item(9).Visible = False
        End With
        With dgvDetalle
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn(5) {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})
            .Columns.Item(0).DataPropertyName = "id"
            .Columns.Item(0).Name = "id"
            .Columns.Item(0).Visible = False
            .Columns.Item(1).DataPropertyName = "cantidad"
            .Columns.Item(1).HeaderText = "Cantidad"
            .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(1).Width = 60
            .Columns.Item(2).DataPropertyName = "codigo"
            .Columns.Item(2).HeaderText = "Código"
            ' The code column takes the code combo's width, so the grid lines up with the entry
            ' fields above it.
            .Columns.Item(2).Width = Me.cbbCodigo.Width
            .Columns.Item(2).Name = "codigo"
            .Columns.Item(3).DataPropertyName = "nombre"
            .Columns.Item(3).HeaderText = "Nombre"
            .Columns.Item(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns.Item(3).Name = "nombre"

            .Columns.Item(4).DataPropertyName = "monto_descontado"
            .Columns.Item(4).Name = "descontado"
            .Columns.Item(4).HeaderText = "Descontado"
            .Columns.Item(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(4).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns.Item(4).Width = 90

            .Columns.Item(5).DataPropertyName = "monto"
            .Columns.Item(5).Name = "subtotal"
            .Columns.Item(5).HeaderText = "Subtotal"
            .Columns.Item(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(5).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns.Item(5).Width = 90


        End With
        With dgvImpresion
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn(5) {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})
            .Columns.Item(0).DataPropertyName = "id"
            .Columns.Item(0).Name = "id"
            .Columns.Item(0).Visible = False
            .Columns.Item(1).DataPropertyName = "cantidad"
            .Columns.Item(1).HeaderText = "Cantidad"
            .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(1).Width = 60
            .Columns.Item(2).DataPropertyName = "codigo"
            .Columns.Item(2).HeaderText = "Código"
            .Columns.Item(2).Width = Me.cbbCodigo.Width
            .Columns.Item(2).Name = "codigo"
            .Columns.Item(3).DataPropertyName = "descripcion"
            .Columns.Item(3).HeaderText = "Nombre"
            .Columns.Item(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns.Item(3).Name = "nombre"
            .Columns.Item(4).DataPropertyName = "monto_descontado"
            .Columns.Item(4).Name = "descontado"
            .Columns.Item(4).HeaderText = "Descontado"
            .Columns.Item(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(4).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns.Item(4).Width = 90
            .Columns.Item(5).DataPropertyName = "monto"
            .Columns.Item(5).Name = "subtotal"
            .Columns.Item(5).HeaderText = "Subtotal"
            .Columns.Item(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(5).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns.Item(5).Width = 90


        End With
    End Sub

    ''' <summary>
    ''' Carga las líneas del contrato
    ''' </summary>
    ''' <param name="contratos">Indicador de carga</param>
    ''' <param name="detalle">Indicador de carga</param>
    ''' <param name="impresion">Indicador de carga</param>
    ''' <remarks></remarks>
    Private Sub cargar_lineas(Optional contratos As Boolean = False, Optional detalle As Boolean = False, Optional impresion As Boolean = False)
        ' Each flag reloads one grid independently; cargar_lineas(True, True, True) reloads
        ' everything, and the detail and print parts depend on whatever contract row is selected
        ' at that moment.
        If contratos Then
            Me.dgvLineas.DataSource = Proyecto.contratos(Me.p.id)
            ' Count and totals are recalculated from the bound rows; null amounts count as 0
            ' through nz_decimal.
            labelCantidadContratos.Numero = dgvLineas.Rows.Count
            Dim total As Decimal = 0
            Dim totalDescontado As Decimal = 0
            With dgvLineas.Rows
                For Each fila As DataGridViewRow In dgvLineas.Rows
                    total += Utilidades.nz_decimal(fila.Cells("monto").Value)
                    totalDescontado += Utilidades.nz_decimal(fila.Cells("monto_descontado").Value)
                Next
                labelTotalContratos.Moneda = total
                labelDescuentoContratos.Moneda = totalDescontado
            End With
            ' A freshly loaded contract list leaves the lower grids without a selection.
            dgvDetalle.ClearSelection()
            dgvImpresion.ClearSelection()
        End If

        If detalle Then
            Dim total As Decimal = 0
            Dim totalDescontado As Decimal = 0
            With dgvLineas
                If .SelectedRows.Count > 0 Then
                    ' Detail lines are read for the first selected contract; with no contract
                    ' selected the grid is emptied and the totals below come out as 0.
                    dgvDetalle.DataSource = Contrato.detalle(Utilidades.nz_integer(.SelectedRows.Item(0).Cells.Item("id").Value))
                    For Each fila As DataGridViewRow In dgvDetalle.Rows
                        ' Totals are summed through the column names subtotal and descontado, not
                        ' the data field names.
                        total += Utilidades.nz_decimal(fila.Cells("subtotal").Value)
                        totalDescontado += Utilidades.nz_decimal(fila.Cells("descontado").Value)
                    Next
                Else
                    dgvDetalle.DataSource = Nothing
                End If
                labelCantidadDetalle.Numero = dgvDetalle.Rows.Count
                labelTotalDetalle.Moneda = total
                labelDescuentoDetalle.Moneda = totalDescontado
                ' Loading one lower grid clears the selection of the other, so only one lower line
                ' is ever in play for editing.
                dgvImpresion.ClearSelection()
            End With
        End If

        If impresion Then
            Dim total As Decimal = 0
            Dim totalDescontado As Decimal = 0
            With dgvLineas
                If .SelectedRows.Count > 0 Then
                    dgvImpresion.DataSource = Contrato.impresion(Utilidades.nz_integer(.SelectedRows.Item(0).Cells.Item("id").Value))
                    For Each fila As DataGridViewRow In dgvImpresion.Rows
                        total += Utilidades.nz_decimal(fila.Cells("subtotal").Value)
                        totalDescontado += Utilidades.nz_decimal(fila.Cells("descontado").Value)
                    Next
                Else
                    dgvImpresion.DataSource = Nothing
                End If
                labelCantidadImpresion.Numero = dgvImpresion.Rows.Count
                labelTotalImpresion.Moneda = total
                labelDescuentoImpresion.Moneda = totalDescontado
                dgvDetalle.ClearSelection()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Carga la línea del contrato seleccionado para agregar/editar los detalles del mismo
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <remarks></remarks>
    Private Sub editar_linea(ByVal dgv As DataGridView)

        If dgv.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        If p.cerrado Then
            proyectoCerrado()
            Exit Sub
        End If
        If dgv Is dgvLineas Then
            editarContrato(dgv.SelectedRows.Item(0))
            dgvDetalle.ClearSelection()
            dgvImpresion.ClearSelection()
        End If
        If dgv Is dgvDetalle Then
            editarDetalle(dgv.SelectedRows.Item(0))
            dgvImpresion.ClearSelection()
        End If
        If dgv Is dgvImpresion Then
            editarImpresion(dgv.SelectedRows.Item(0))
            dgvDetalle.ClearSelection()
        End If

        ' Edit mode is set after the row is loaded because editarDetalle changes chkAbierto, whose
        ' handler resets modo_agregar to True; reversing these steps would leave the form in add
        ' mode and the save would insert a copy.
        modo_agregar = False
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' Reads the contract fresh from its id instead of from the grid cells, then shows the tab and
    ''' fills the contract fields; IVA is shown as checked when the stored iva is above 0.
    ''' </summary>
    Private Sub editarContrato(ByVal dgvRow As DataGridViewRow)
        tabOperar.SelectedTab = tabContratos

        With dgvRow
            Dim linea As New Contrato(CInt(.Cells.Item("id").Value))
            With linea
                Me.txtFecha.Fecha = .fecha_emision
                Me.txtNumero.Text = .numero
                Me.txtDescripcion.Text = .descripcion
                txtMonto.Numero = .monto
                txtMontoDescontado.Numero = .monto_descontado
                chkIva.Checked = (.iva > 0)
                chkDescuentoAplicado.Checked = (.descuento_aplicado)
            End With
            txtFecha.Focus()
            txtFecha.SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' Integer.MinValue as product marks an open line with free text instead of a catalog product;
    ''' setting chkAbierto first swaps the visible controls before the values are put in.
    ''' </summary>
    Private Sub editarDetalle(ByVal dgvRow As DataGridViewRow)
        tabOperar.SelectedTab = tabDetalle
        With dgvRow
            Dim linea As New ContratoDetalle(CInt(.Cells.Item("id").Value))
            With linea
                txtCantidadDetalle.Numero = .cantidad
                Dim abierto As Boolean = (.producto = Integer.MinValue)
                chkAbierto.Checked = abierto
                txtDescripcionDetalle.Text = .descripcion
                If Not abierto Then
                    ' Clearing inicializado stops cbbCodigo_SelectedIndexChanged from reloading
                    ' the catalog price, which would overwrite the saved subtotal and discount
                    ' put in the fields below.
                    inicializado = False
                    cbbCodigo.SelectedValue = .producto
                    inicializado = True
                End If
                ' Stored amounts are written last so they win over any price the combo or checkbox
                ' handlers may have loaded above.
                txtSubtotalDetalle.Numero = .monto
                txtDescuentoDetalle.Numero = .monto_descontado
            End With

            txtCantidadDetalle.Focus()
            txtCantidadDetalle.SelectAll()

        End With
    End Sub

    ''' <summary>
    ''' Fills the print fields from the stored print line; no product lookup is involved, so no
    ''' guard is needed.
    ''' </summary>
    Private Sub editarImpresion(ByVal dgvRow As DataGridViewRow)
        tabOperar.SelectedTab = tabImpresion
        With dgvRow
            Dim linea As New ContratoImpresion(CInt(.Cells.Item("id").Value))
            With linea
                txtSubtotalImpresion.Numero = .monto
                txtDescuentoImpresion.Numero = .monto_descontado
                txtCantidadImpresion.Numero = .cantidad
                txtCodigoImpresion.Text = .codigo
                txtDescripcionImpresion.Text = .descripcion
            End With
            txtCantidadImpresion.Focus()
            txtCantidadImpresion.SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' Builds a new contract (id Integer.MinValue) in add mode or loads the selected one in edit
    ''' mode, copies the fields, validates, then inserts or updates; failures are reported by
    ''' exception type and focus moves to the field that failed.
    ''' </summary>
    Private Sub guardarContrato()

        Try
            Dim linea As Contrato
            If modo_agregar Then
                linea = New Contrato(Integer.MinValue)
            Else
                linea = New Contrato(CInt(dgvLineas.SelectedRows.Item(0).Cells.Item("id").Value))
            End If
            linea.proyecto = p.id
            linea.fecha_emision = txtFecha.Fecha
            linea.numero = txtNumero.Text
            linea.descripcion = txtDescripcion.Text
            linea.monto = txtMonto.Numero
            linea.monto_descontado = txtMontoDescontado.Numero
            linea.descuento_aplicado = chkDescuentoAplicado.Checked
            linea.lleva_iva(chkIva.Checked)
            ' Validation runs after the fields are copied but before insert or update, so nothing
            ' is written when it throws.
            comprobarContrato()
            If modo_agregar Then
                linea.insert()
            Else
                linea.update()
            End If

            ' After saving, the list is reloaded, the saved contract is reselected, and
            ' limpiarContrato prefills the fields for the next contract based on this one.
            cargar_lineas(True, False, False)
            seleccionar_linea(dgvLineas, linea.id)
            limpiarContrato(linea)
            txtFecha.Focus()
            txtFecha.SelectAll()

            modo_agregar = True
            Me.dgvLineas.Focus()
            RaiseEvent Actualizado()
            RaiseEvent HijoActualizado(Me.id)
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If ex.campo = "txtNumero" Then
                txtNumero.Focus()
            End If
            If ex.campo = "txtFecha" Then
                txtFecha.Focus()
            End If
            If ex.campo = "txtMontoDescontado" Then
                txtMontoDescontado.Focus()
            End If
        Catch ex2 As LlaveDuplicadaException
            MessageBox.Show("El número de contrato ya existe, por favor ingrese uno nuevo.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.txtNumero.Focus()
            Me.txtNumero.SelectAll()
        Catch ex3 As ProyectoCerradoException
            MessageBox.Show(ex3.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Validates first, then builds or loads the detail line, ties it to the selected contract and
    ''' saves it; the save button is only enabled while a contract is selected, which this method
    ''' relies on.
    ''' </summary>
    Private Sub guardarDetalle()

        Try
            comprobarDetalle()
            Dim linea As ContratoDetalle
            If modo_agregar Then
                linea = New ContratoDetalle(Integer.MinValue)
            Else
                linea = New ContratoDetalle(CInt(dgvDetalle.SelectedRows.Item(0).Cells.Item("id").Value))
            End If
            With linea
                .contrato = Utilidades.nz_integer(dgvLineas.SelectedRows.Item(0).Cells.Item("id").Value)
                .cantidad = txtCantidadDetalle.Numero
                .descripcion = txtDescripcionDetalle.Text.Trim
                ' For open lines no product is assigned, so producto keeps whatever value the
                ' ContratoDetalle constructor gave it.
                If Not chkAbierto.Checked Then
                    .producto = Utilidades.nz_integer(cbbCodigo.SelectedValue)
                End If

                .monto = txtSubtotalDetalle.Numero
                .monto_descontado = txtDescuentoDetalle.Numero

            End With
            If modo_agregar Then
                linea.insert()
            Else
                linea.update()
            End If
            ' Add mode is restored before reloading so the next save creates a new line; only the
            ' detail grid is reloaded, which keeps the contract selection.
            modo_agregar = True
            cargar_lineas(False, True, False)
            seleccionar_linea(dgvDetalle, linea.id)
            limpiarDetalle()
            txtCantidadDetalle.Focus()
            txtCantidadDetalle.SelectAll()
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If ex.campo = "txtDescripcionDetalle" Then
                txtDescripcionDetalle.Focus()
            End If
            If ex.campo = "txtDescuentoDetalle" Then
                txtDescuentoDetalle.Focus()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as guardarDetalle for print lines: validate, build or load, link to the selected
    ''' contract, save, reload only the print grid and reselect the saved line.
    ''' </summary>
    Private Sub guardarImpresion()

        Try
            comprobarImpresion()
            Dim linea As ContratoImpresion
            If modo_agregar Then
                linea = New ContratoImpresion(Integer.MinValue)
            Else
                linea = New ContratoImpresion(CInt(dgvImpresion.SelectedRows.Item(0).Cells.Item("id").Value))
            End If
            With linea
                .contrato = Utilidades.nz_integer(dgvLineas.SelectedRows.Item(0).Cells.Item("id").Value)
                .cantidad = txtCantidadImpresion.Numero
                .codigo = txtCodigoImpresion.Text
                .descripcion = txtDescripcionImpresion.Text.Trim
                .monto = txtSubtotalImpresion.Numero
                .monto_descontado = txtDescuentoImpresion.Numero

            End With

            If modo_agregar Then
                linea.insert()
            Else
                linea.update()
            End If
            modo_agregar = True
            cargar_lineas(False, False, True)
            Me.seleccionar_linea(dgvImpresion, linea.id)
            limpiarImpresion()
            txtCantidadImpresion.Focus()
            txtCantidadImpresion.SelectAll()
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If ex.campo = "txtCodigoImpresion" Then
                txtCodigoImpresion.Focus()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sends the save to the handler of whichever tab is active; the three button clicks and Enter
    ''' all end here.
    ''' </summary>
    Private Sub guardar()
        If p.cerrado Then
            proyectoCerrado()
            Exit Sub
        End If
        If tabOperar.SelectedTab Is tabContratos Then
            guardarContrato()
        End If
        If tabOperar.SelectedTab Is tabDetalle Then
            guardarDetalle()
        End If

        If tabOperar.SelectedTab Is tabImpresion Then
            guardarImpresion()
        End If
    End Sub

    ''' <summary>
    ''' A contract needs a date and a number; the discount check only applies when both amounts are
    ''' above 0, so amount 100 with discount 150 fails, while amount 0 with discount 150 passes.
    ''' </summary>
    Private Sub comprobarContrato()
        ' Comparing a date with Nothing tests for the type's default value, which is how an empty
        ' date field reads here.
        If txtFecha.Fecha = Nothing Then
            Throw New CampoRequeridoException(String.Format(My.Resources.CampoVacio, "Fecha"), "txtFecha")
        End If
        If String.IsNullOrEmpty(txtNumero.Text) Then
            Throw New CampoRequeridoException(String.Format(My.Resources.CampoVacio, "Número"), "txtNumero")
        End If
        If txtMontoDescontado.Numero > 0 And txtMonto.Numero > 0 And txtMontoDescontado.Numero > txtMonto.Numero Then
            Throw New CampoRequeridoException("El monto descontado no puede ser mayor al monto.", "txtMontoDescontado")
        End If
    End Sub

    ''' <summary>
    ''' An open line needs a description; a product line takes its name from the catalog, so it has
    ''' no such check.
    ''' </summary>
    Private Sub comprobarDetalle()
        If chkAbierto.Checked And txtDescripcionDetalle.Text = "" Then
            Throw New CampoRequeridoException(String.Format(My.Resources.CampoVacio, "Descripcion"), "txtDescripcionDetalle")
        End If
        If txtDescuentoDetalle.Numero > 0 And txtSubtotalDetalle.Numero > 0 And txtDescuentoDetalle.Numero > txtSubtotalDetalle.Numero Then
            Throw New CampoRequeridoException("El monto descontado no puede ser mayor al subtotal.", "txtDescuentoDetalle")
        End If
    End Sub

    ''' <summary>
    ''' A print line needs a code or a description; it passes when either one is filled after
    ''' trimming.
    ''' </summary>
    Private Sub comprobarImpresion()
        If txtCodigoImpresion.Text.Trim = "" And txtDescripcionImpresion.Text.Trim = "" Then
            Throw New CampoRequeridoException("Ingrese un código o una descripción.", "txtCodigoImpresion")
        End If
        If txtDescuentoImpresion.Numero > 0 And txtSubtotalImpresion.Numero > 0 And txtDescuentoImpresion.Numero > txtSubtotalImpresion.Numero Then
            Throw New CampoRequeridoException("El monto descontado no puede ser mayor al subtotal.", "txtDescuentoImpresion")
        End If
    End Sub

    ''' <summary>
    ''' Without a contract, empties every field to defaults (IVA checked, discount not applied);
    ''' with one, proposes the next contract in series from it.
    ''' </summary>
    Private Sub limpiarContrato(Optional linea As Contrato = Nothing)
        If IsNothing(linea) Then
            Me.txtFecha.borrar()
            Me.txtNumero.ResetText()
            Me.txtDescripcion.ResetText()
            txtMonto.Numero = 0
            txtMontoDescontado.Numero = 0
            chkIva.Checked = True
            chkDescuentoAplicado.Checked = False
            txtFecha.Focus()

        Else
            ' The next contract's date is one month later; if the saved date is the last day of
            ' its month, the last day of the next month is used instead, so a 30th at a 30-day
            ' month's end proposes the 31st of the following month, while a 15th proposes the next
            ' 15th.
            Dim fecha_year_mes_siguiente As Date = DateAdd(DateInterval.Month, 1, linea.fecha_emision)
            Dim fecha_maxima As Date = Utilidades.ultimo_dia_mes(fecha_year_mes_siguiente.Month, fecha_year_mes_siguiente.Year)

            If linea.fecha_emision = Utilidades.ultimo_dia_mes(linea.fecha_emision.Month, linea.fecha_emision.Year) Then
                Me.txtFecha.Fecha = fecha_maxima
            Else
                Me.txtFecha.Fecha = fecha_year_mes_siguiente
            End If

            ' Number and description are advanced by Utilidades helpers so a monthly series can be
            ' typed with little editing; amounts, IVA and discount are copied unchanged.
            Me.txtNumero.Text = Utilidades.inc_correl(linea.numero)
            Me.txtDescripcion.Text = Utilidades.subirMeses(linea.descripcion)
            Me.txtDescripcion.Text = Utilidades.incFraccion(Me.txtDescripcion.Text)
            Me.txtDescripcion.SelectAll()
            chkIva.Checked = (linea.iva > 0)
            chkDescuentoAplicado.Checked = linea.descuento_aplicado
            txtMonto.Numero = linea.monto
            txtMontoDescontado.Numero = linea.monto_descontado
        End If

    End Sub

    ''' <summary>
    ''' Quantity goes back to 1; open lines have their amounts and text emptied, while product lines
    ''' go back to the first product and reload its price.
    ''' </summary>
    Private Sub limpiarDetalle()
        txtCantidadDetalle.Numero = 1
        If chkAbierto.Checked Then
            txtSubtotalDetalle.Numero = 0
            txtDescuentoDetalle.Numero = 0
            txtDescripcionDetalle.ResetText()
        Else
            cbbCodigo.SelectedIndex = 0
            cargarPrecio(Utilidades.nz_integer(cbbCodigo.SelectedValue))
        End If
        txtCantidadDetalle.Focus()
        txtCantidadDetalle.SelectAll()

    End Sub
    ''' <summary>
    ''' Print lines have no product lookup, so every field is simply set back to empty, zero or 1.
    ''' </summary>
    Private Sub limpiarImpresion()
        txtCantidadImpresion.Numero = 1
        txtSubtotalImpresion.Numero = 0
        txtDescuentoImpresion.Numero = 0
        txtCodigoImpresion.ResetText()
        txtDescripcionImpresion.ResetText()
        txtCantidadImpresion.Focus()
        txtCantidadImpresion.SelectAll()
    End Sub

    ''' <summary>
    ''' Busca una línea de detalle o impresión y la selecciona
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <param name="id">La línea a seleccionar</param>
    ''' <remarks></remarks>
    Private Sub seleccionar_linea(dgv As DataGridView, id As Integer)
        dgv.ClearSelection()
        For Each fila As DataGridViewRow In dgv.Rows
            If CInt(fila.Cells.Item("id").Value) = id Then
                fila.Selected = True

                dgv.FirstDisplayedScrollingRowIndex = fila.Index

                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Elimina las lineas seleccionadas
    ''' </summary>
    ''' <param name="dgv">Las líneas seleccionadas se eliminan de este Grid</param>
    ''' <returns>True si se eliminaron las líneas</returns>
    ''' <remarks></remarks>
    Private Function eliminar_lineas(ByVal dgv As DataGridView) As Boolean
        If p.cerrado Then
            proyectoCerrado()
            Return False
        End If

        Dim contratos As Boolean = dgv Is dgvLineas
        Dim detalles As Boolean = dgv Is dgvDetalle
        Dim impresiones As Boolean = dgv Is dgvImpresion
        Dim tipo As String = "los contratos seleccionados"
        If detalles Then
            tipo = "las líneas de detalle seleccionadas"
        End If
        If impresiones Then
            tipo = "las líneas de impresión seleccionadas"
        End If
        If DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, tipo), Application.ProductName, MessageBoxButtons.YesNo,
                                                MessageBoxIcon.Question) Then
            Return False
        End If

        For Each linea As DataGridViewRow In dgv.SelectedRows
            Try

                If contratos Then
                    Dim registro As New Contrato(CInt(linea.Cells.Item("id").Value))
                    registro.delete()
                End If
                If detalles Then
                    Dim registro As New ContratoDetalle(CInt(linea.Cells.Item("id").Value))
                    registro.delete()
                End If
                If impresiones Then
                    Dim registro As New ContratoImpresion(CInt(linea.Cells.Item("id").Value))
                    registro.delete()
                End If
            Catch ex As ProyectoCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End Try
        Next
        ' Deleting contracts reloads all three grids, since their detail and print lines go with
        ' them; deleting lower lines reloads only that grid, for example detail gives
        ' cargar_lineas(False, True, False).
        cargar_lineas(contratos, If(contratos, True, detalles), If(contratos, True, impresiones))
        modo_agregar = True
        RaiseEvent Actualizado()
        RaiseEvent HijoActualizado(Me.id)
        Return True
    End Function

    ''' <summary>
    ''' Abre la venta del contrato seleccionado
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub abrirVenta()
        Dim id_venta As Integer = Utilidades.nz_integer(dgvLineas.SelectedRows.Item(0).Cells.Item("venta").Value)
        ' An Integer compared with Nothing is compared with 0, so a zero sale id stops here, as
        ' does Integer.MinValue, which marks a contract without a sale.
        If id_venta = Nothing OrElse id_venta = Integer.MinValue Then
            Exit Sub
        End If
        Dim f As EditarVentaOperacion
        f = DirectCast(Sesion.hijosVentas.referencia(id_venta), EditarVentaOperacion)

        If Not Utilidades.se_puede_abrir(f) Then
            f = New EditarVentaOperacion(id_venta, False)
            Sesion.hijosVentas.registrar(f)
        End If
        f.Show()
        f.Focus()
    End Sub

#End Region

#Region "Subs"

    ''' <summary>
    ''' Reloads the catalog price when the user picks another product; skipped during Load and while
    ''' editarDetalle sets the stored product.
    ''' </summary>
    Private Sub cbbCodigo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbCodigo.SelectedIndexChanged
        If inicializado Then
            cargarPrecio(CInt(cbbCodigo.SelectedValue), True)
        End If
    End Sub

    ''' <summary>
    ''' Shared by both product combos: clearing the text empties the selection, and an empty
    ''' selection in a non-empty list cancels leaving the combo, shows a warning and drops the list
    ''' open.
    ''' </summary>
    Private Sub cbbCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbbCodigo.Validating, cbbNombre.Validating
        If inicializado Then
            Dim cbb As ComboBox = DirectCast(sender, ComboBox)
            If String.IsNullOrEmpty(cbb.Text) Then
                cbb.SelectedIndex = -1
            End If
            If cbb.SelectedIndex <= -1 AndAlso Not cbb.Items.Count = 0 Then
                e.Cancel = True
                MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cbb.DroppedDown = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' A changed quantity recalculates the subtotal from the catalog price; open lines are left
    ''' alone by cargarPrecio.
    ''' </summary>
    Private Sub txtCantidadDetalle_Validated(sender As Object, e As System.EventArgs) Handles txtCantidadDetalle.Validated
        If inicializado Then
            cargarPrecio(Utilidades.nz_integer(cbbCodigo.SelectedValue))
        End If
    End Sub

    ''' <summary>
    ''' Duplicates the selected contract, reloads the list and opens the copy in edit mode; a
    ''' duplicate key means the next number in the series already exists, which is why only the last
    ''' contract of a series can be copied.
    ''' </summary>
    Private Sub btnDuplicar_Click(sender As System.Object, e As System.EventArgs) Handles btnDuplicar.Click
        If dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If p.cerrado Then

            proyectoCerrado()
            Exit Sub
        End If

        tabOperar.SelectedTab = tabContratos

        Try
            Dim nuevo As Contrato = Contrato.duplicar(CInt(dgvLineas.SelectedRows.Item(0).Cells("id").Value))
            cargar_lineas(True, False, False)
            seleccionar_linea(dgvLineas, nuevo.id)
            editar_linea(dgvLineas)
        Catch ex As LlaveDuplicadaException
            MessageBox.Show(String.Format("Ya existe un contrato con el número {0}, solo se puede duplicar el último.", Utilidades.inc_correl(CStr(dgvLineas.SelectedRows.Item(0).Cells("numero").Value))), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' One handler for the three save buttons; guardar picks the work by the active tab, not by the
    ''' button clicked.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardarImpresion.Click, btnGuardarDetalle.Click, btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Enter edits and Delete removes the selected rows in any of the three grids; suppressing the
    ''' key stops the grid from also moving to the next row.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvLineas.KeyDown, dgvDetalle.KeyDown, dgvImpresion.KeyDown
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        If dgv.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If p.cerrado Then
            proyectoCerrado()
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                editar_linea(dgv)
            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminar_lineas(dgv)
        End Select
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick, dgvDetalle.CellDoubleClick, dgvImpresion.CellDoubleClick
        editar_linea(DirectCast(sender, DataGridView))
    End Sub

    ''' <summary>
    ''' Leaving a row in any grid drops edit mode, so a later save cannot update a row that is no
    ''' longer the one being edited.
    ''' </summary>
    Private Sub dgvLineas_RowLeave(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.RowLeave, dgvDetalle.RowLeave, dgvImpresion.RowLeave
        modo_agregar = True
    End Sub

    ''' <summary>
    ''' Enter outside the grids presses the current save button; Escape empties the contract fields
    ''' and returns to the list; F4, F1 and F2 switch to the contracts, detail and print tabs,
    ''' highlight that panel and point GuardarButton at its save button.
    ''' </summary>
    Private Sub EditarContratos_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Not (dgvLineas.Focused Or dgvDetalle.Focused Or dgvImpresion.Focused) Then
            ' Grids are excluded because Enter there means edit the row, handled in
            ' dgvLineas_KeyDown.
            GuardarButton.PerformClick()
        End If

        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            modo_agregar = True
            limpiarContrato()
            dgvLineas.Focus()
            Exit Sub
        End If

        If e.KeyCode = Keys.F4 Then
            e.SuppressKeyPress = True
            modo_agregar = True
            tabOperar.SelectedTab = tabContratos
            toggle(tlpContratos, tlpHeaderContratos, True)
            toggle(tlpDetalle, tlpHeaderDetalle, False)
            toggle(tlpImpresion, tlpHeaderImpresion, False)
            GuardarButton = Me.btnGuardar
            ' Going to the contracts tab clears both lower selections; the detail and print
            ' shortcuts clear only the other lower grid's selection.
            dgvDetalle.ClearSelection()
            dgvImpresion.ClearSelection()
            Exit Sub
        End If

        If e.KeyCode = Keys.F1 Then
            e.SuppressKeyPress = True
            modo_agregar = True
            tabOperar.SelectedTab = tabDetalle
            toggle(tlpContratos, tlpHeaderContratos, False)
            toggle(tlpDetalle, tlpHeaderDetalle, True)
            toggle(tlpImpresion, tlpHeaderImpresion, False)
            GuardarButton = Me.btnGuardarDetalle
            dgvImpresion.ClearSelection()
            Exit Sub
        End If

        If e.KeyCode = Keys.F2 Then
            e.SuppressKeyPress = True
            modo_agregar = True
            tabOperar.SelectedTab = tabImpresion
            toggle(tlpContratos, tlpHeaderContratos, False)
            toggle(tlpDetalle, tlpHeaderDetalle, False)
            toggle(tlpImpresion, tlpHeaderImpresion, True)
            GuardarButton = Me.btnGuardarImpresion
            dgvDetalle.ClearSelection()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Closes the sale search window, when it can be closed, together with this form.
    ''' </summary>
    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Utilidades.cerrar_si_se_puede(f_busqueda_ventas)
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Opens the image selection window for the selected contract with the PDF type; an already
    ''' open window is brought forward instead of creating another.
    ''' </summary>
    Private Sub btnImagen_Click(sender As System.Object, e As System.EventArgs) Handles btnImagen.Click
        If dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If p.cerrado Then

            proyectoCerrado()
            Exit Sub
        End If

        Dim contratoSeleccionado As New Contrato(CInt(dgvLineas.SelectedRows.Item(0).Cells("id").Value))
        If Not Utilidades.se_puede_abrir(f_imagen) Then
            f_imagen = New SeleccionarImagen(contratoSeleccionado, SeleccionarImagen.tipoImagen.PDF)
        End If
        f_imagen.Show()
        f_imagen.Focus()

    End Sub

    ''' <summary>
    ''' Shows the contract's stored file; when the file is missing, the image selection window opens
    ''' instead so one can be attached.
    ''' </summary>
    Private Sub btnVer_Click(sender As System.Object, e As System.EventArgs) Handles btnVer.Click
        If dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Dim contratoSeleccionado As New Contrato(CInt(dgvLineas.SelectedRows.Item(0).Cells("id").Value))
        Try
            Sesion.verImagen(contratoSeleccionado)
        Catch ex As IO.FileNotFoundException
            If Not Utilidades.se_puede_abrir(f_imagen) Then
                f_imagen = New SeleccionarImagen(contratoSeleccionado, SeleccionarImagen.tipoImagen.PDF)
            End If
            f_imagen.Show()
            f_imagen.Focus()

        End Try
    End Sub

    ''' <summary>
    ''' Marks one panel as active: a border on the panel and bold text on its header labels, or no
    ''' border and regular text when inactive.
    ''' </summary>
    Private Sub toggle(ByVal tlp As TableLayoutPanel, ByVal tlpHeader As TableLayoutPanel, ByVal activo As Boolean)
        If activo Then
            tlp.BorderStyle = BorderStyle.FixedSingle
        Else
            tlp.BorderStyle = BorderStyle.None
        End If

        For Each ctr As Control In tlpHeader.Controls
            If TypeOf ctr Is Label Or TypeOf ctr Is DORSANIA.General.Controles.LabelFormato Then
                Dim etiqueta As Label = DirectCast(ctr, Label)

                If activo Then
                    ' The new font keeps the other style bits and only adds or removes Bold, so an
                    ' italic label stays italic.
                    etiqueta.Font = New System.Drawing.Font(etiqueta.Font, etiqueta.Font.Style Or Drawing.FontStyle.Bold)
                Else
                    etiqueta.Font = New System.Drawing.Font(etiqueta.Font, etiqueta.Font.Style And (Not Drawing.FontStyle.Bold))
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Any tab change returns to add mode and highlights the panel of the selected tab, then
    ''' focuses or selects that tab's first field.
    ''' </summary>
    Private Sub tabOperar_Selected(sender As System.Object, e As System.EventArgs) Handles tabOperar.Selected
        modo_agregar = True
        toggle(tlpContratos, tlpHeaderContratos, tabContratos Is Me.tabOperar.SelectedTab)
        toggle(tlpDetalle, tlpHeaderDetalle, tabDetalle Is Me.tabOperar.SelectedTab)
        toggle(tlpImpresion, tlpHeaderImpresion, tabImpresion Is Me.tabOperar.SelectedTab)
        If tabContratos Is Me.tabOperar.SelectedTab Then
            txtFecha.Focus()
        End If
        If tabDetalle Is Me.tabOperar.SelectedTab Then
            txtCantidadDetalle.SelectAll()
        End If
        If tabImpresion Is Me.tabOperar.SelectedTab Then
            txtCantidadImpresion.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Enables the lower save buttons only while a contract is selected; once initialized, a new
    ''' contract selection reloads its detail and print lines.
    ''' </summary>
    Private Sub dgvLineas_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles dgvLineas.SelectionChanged
        btnGuardarDetalle.Enabled = Me.dgvLineas.SelectedRows.Count > 0
        labelAvisoDetalle.Visible = Not btnGuardarDetalle.Enabled
        btnGuardarImpresion.Enabled = btnGuardarDetalle.Enabled
        labelAvisoImpresion.Visible = Not btnGuardarDetalle.Enabled
        If Not inicializado _
        OrElse Me.dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        actualizarDetalles()
    End Sub

    ''' <summary>
    ''' Selecting a detail row clears the print selection, unless the print grid has focus, so at
    ''' most one of the two lower grids keeps a selection.
    ''' </summary>
    Private Sub dgvDetalle_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles dgvDetalle.SelectionChanged
        If dgvImpresion.SelectedRows.Count = 0 OrElse dgvImpresion.Focused Then
            Exit Sub
        End If
        dgvImpresion.ClearSelection()
    End Sub
    Private Sub dgvImpresion_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles dgvImpresion.SelectionChanged
        If dgvDetalle.SelectedRows.Count = 0 OrElse dgvDetalle.Focused Then
            Exit Sub
        End If
        dgvDetalle.ClearSelection()
    End Sub

    ''' <summary>
    ''' Switches a detail line between free text and catalog product; either way the form returns to
    ''' add mode, and checking the box clears the product and the amounts.
    ''' </summary>
    Private Sub chkAbierto_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAbierto.CheckedChanged
        modo_agregar = True
        Dim abierto As Boolean = chkAbierto.Checked
        txtDescripcionDetalle.Visible = abierto
        cbbCodigo.Visible = Not abierto
        cbbNombre.Visible = Not abierto
        labelNombreDetalle.Visible = Not abierto
        If abierto Then
            txtDescripcionDetalle.Focus()
            cbbCodigo.SelectedIndex = -1
            labelCodigoDetalle.Text = "Descripción"
            txtSubtotalDetalle.Numero = 0
            txtDescuentoDetalle.Numero = 0
        Else
            txtDescripcionDetalle.Text = String.Empty
            If cbbCodigo.Items.Count > 0 Then
                ' Choosing the first product raises SelectedIndexChanged when the index changes,
                ' and that handler loads its price once the form is initialized.
                cbbCodigo.SelectedIndex = 0
            End If
            labelCodigoDetalle.Text = "Código"
        End If
    End Sub

    ''' <summary>
    ''' The row index is taken before deleting so that, after the reload, the row above the deleted
    ''' one can be selected.
    ''' </summary>
    Private Sub btnEliminarContrato_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminarContrato.Click
        If dgvLineas.Rows.Count = 0 Then
            Exit Sub
        End If
        If p.cerrado Then
            proyectoCerrado()
            Exit Sub
        End If
        Dim i As Integer = dgvLineas.SelectedRows.Item(0).Index
        If eliminar_lineas(dgvLineas) Then
            cargar_lineas(True, False, False)
            If i > 0 Then
                dgvLineas.Rows.Item(i - 1).Selected = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Two questions: whether to delete every contract and, only when some have sales, whether
    ''' those sales go too; answering No to the second keeps the sales.
    ''' </summary>
    Private Sub btnBorrarTodos_Click(sender As System.Object, e As System.EventArgs) Handles btnBorrarTodos.Click
        If dgvLineas.Rows.Count = 0 Then
            Exit Sub
        End If

        If p.cerrado Then
            proyectoCerrado()
            Exit Sub
        End If
        If DialogResult.No = MessageBox.Show("¿Desea eliminar todos los contratos?", My.Application.Info.Title, MessageBoxButtons.YesNo,
                                             MessageBoxIcon.Question) Then
            Exit Sub
        End If
        Dim eliminar_ventas As DialogResult = DialogResult.No
        If p.contratosTienenVentas() Then
            eliminar_ventas = MessageBox.Show("Algunos contratos tienen ventas asociadas ¿Desea eliminarlos también?", My.Application.Info.Title, MessageBoxButtons.YesNo,
                                          MessageBoxIcon.Question)
        End If

        p.borrarContratos(eliminar_ventas = DialogResult.Yes)
        ' All three grids are reloaded because every contract and its lines were removed.
        cargar_lineas(True, True, True)
    End Sub

    ''' <summary>
    ''' Search windows opened from this form are closed with it.
    ''' </summary>
    Private Sub EditarContratos_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_busqueda)
        Utilidades.cerrar_si_se_puede(f_busqueda_ventas)
    End Sub

    ''' <summary>
    ''' After removing the link, the grid cells are updated in place: Integer.MinValue in the sale
    ''' id column is the value abrirVenta treats as no sale.
    ''' </summary>
    Private Sub btnQuitarVenta_Click(sender As System.Object, e As System.EventArgs) Handles btnQuitarVenta.Click
        If dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If p.cerrado Then
            proyectoCerrado()
            Exit Sub
        End If
        If DialogResult.No = MessageBox.Show("¿Desea quitar la asociación de la venta del contrato seleccionado?", My.Application.Info.Title, MessageBoxButtons.YesNo,
                                                MessageBoxIcon.Question) Then

            Exit Sub
        End If

        Contrato.quitarVentaAsociada(Utilidades.nz_integer(dgvLineas.SelectedRows.Item(0).Cells.Item("id").Value))
        dgvLineas.SelectedRows.Item(0).Cells("venta").Value = Integer.MinValue
        dgvLineas.SelectedRows.Item(0).Cells("venta_numero").Value = ""
    End Sub

    ''' <summary>
    ''' Only opens the sale search; the contract is linked later, when that window raises
    ''' seleccionado and seleccion_venta runs.
    ''' </summary>
    Private Sub btnAsociarVenta_Click(sender As System.Object, e As System.EventArgs) Handles btnAsociarVenta.Click
        If dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If p.cerrado Then
            proyectoCerrado()
            Exit Sub
        End If
        ' A contract that already has a sale asks before replacing it.
        If Contrato.tieneVentaAsociada(Utilidades.nz_integer(dgvLineas.SelectedRows.Item(0).Cells.Item("id").Value)) > 0 Then
            If DialogResult.No = MessageBox.Show("El contrato seleccionado ya tiene una venta asociada, ¿desea reemplazarla?", My.Application.Info.Title, MessageBoxButtons.YesNo,
                                                    MessageBoxIcon.Question) Then

                Exit Sub
            End If
        End If
        If Not Utilidades.se_puede_abrir(f_busqueda_ventas) Then
            f_busqueda_ventas = New BusquedaVentas()
        End If
        f_busqueda_ventas.Show()
        f_busqueda_ventas.Focus()


    End Sub

    ''' <summary>
    ''' Opens the linked sale; abrirVenta itself does nothing when the contract has no sale.
    ''' </summary>
    Private Sub btnAbrirVenta_Click(sender As System.Object, e As System.EventArgs) Handles btnAbrirVenta.Click
        If dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        abrirVenta()

    End Sub

    ''' <summary>
    ''' Refuses when a sale is already linked; otherwise creates a sale for the contract, project
    ''' and client, writes its number and id into the row, then opens it.
    ''' </summary>
    Private Sub btnGenerarVenta_Click(sender As System.Object, e As System.EventArgs) Handles btnGenerarVenta.Click
        If dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If p.cerrado Then
            proyectoCerrado()
            Exit Sub
        End If
        If Contrato.tieneVentaAsociada(Utilidades.nz_integer(dgvLineas.SelectedRows.Item(0).Cells.Item("id").Value)) > 0 Then
            MessageBox.Show("El contrato seleccionado ya tiene una venta asociada, quite primero la asociación y luego puede generar una nueva.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim nuevaVenta As Venta = Venta.generarParaContrato(Utilidades.nz_integer(dgvLineas.SelectedRows.Item(0).Cells.Item("id").Value), p.id, p.cliente)
        dgvLineas.SelectedRows.Item(0).Cells("venta_numero").Value = nuevaVenta.get_numero_completo(True)
        ' The id cell is filled before abrirVenta because that method reads the sale id from this
        ' cell, not from storage.
        dgvLineas.SelectedRows.Item(0).Cells("venta").Value = nuevaVenta.id
        abrirVenta()
    End Sub

    ''' <summary>
    ''' Creates print lines from the contract's detail lines, reloads only the print grid and loads
    ''' its last displayed row into the print fields.
    ''' </summary>
    Private Sub btnCopiarDetalle_Click(sender As System.Object, e As System.EventArgs) Handles btnCopiarDetalle.Click
        If dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If p.cerrado Then
            proyectoCerrado()
            Exit Sub
        End If
        Contrato.impresionDesdeDetalle(Utilidades.nz_integer(dgvLineas.SelectedRows.Item(0).Cells.Item("id").Value))
        cargar_lineas(False, False, True)
        ' GetLastRow returns -1 when no row is displayed, in which case no line is loaded into the
        ' fields.
        Dim ultima As Integer = dgvImpresion.Rows.GetLastRow(DataGridViewElementStates.Displayed)
        If ultima >= 0 Then
            editarImpresion(dgvImpresion.Rows(ultima))
        End If
    End Sub

    ''' <summary>
    ''' A product picked in the product search is applied only while the detail tab is active;
    ''' setting the combo also loads its price through SelectedIndexChanged.
    ''' </summary>
    Private Sub seleccion_producto(id As Object) Handles f_busqueda.seleccionado
        If tabOperar.SelectedTab Is Me.tabDetalle Then
            Me.cbbCodigo.SelectedValue = id
        End If

    End Sub

    ''' <summary>
    ''' Links the chosen sale to the selected contract and updates the row's sale id, sale number
    ''' and applied discount cells in place instead of reloading the list.
    ''' </summary>
    Private Sub seleccion_venta(id As Object) Handles f_busqueda_ventas.seleccionado
        If dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Contrato.asociarVenta(Utilidades.nz_integer(dgvLineas.SelectedRows.Item(0).Cells.Item("id").Value), Utilidades.nz_integer(id))
        With Me.dgvLineas.SelectedRows.Item(0)
            .Cells.Item("venta").Value = Utilidades.nz_integer(id)

            .Cells.Item("venta_numero").Value = (New Venta(Utilidades.nz_integer(id))).get_numero_completo(True)

            .Cells.Item("descuento_aplicado").Value = False
        End With

    End Sub
End Class
End Namespace
