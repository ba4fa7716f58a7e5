' Lists, adds, edits and deletes the lines of one purchase, and prints product labels for the
' selected lines. The constructor binds the product combos to the contact's product list and the
' grid to a DataView of the purchase's lines, and it reads once whether the accounting month is
' closed; that flag blocks every path that writes. calcularSubtotal keeps quantity, unit price and
' line total consistent. btnAgregar either inserts a new LineaCompra or overwrites the one loaded
' by editarLinea, as modo_agregar says, then reloads the grid and raises Actualizado. The
' discount, import and search windows report back through events, and the label reports open a
' preview when their rendering completes.
Imports DORSANIA.Dal
Imports System.ComponentModel

Namespace Gui
Public Class EditarLineasCompra

  ''' <summary>
  ''' Order matters here: inicializado stays False until the combos and the lines are bound, so the
  ''' SelectedIndexChanged handlers fired by binding don't look up prices yet. The first product's
  ''' details are loaded explicitly afterwards.
  ''' </summary>
  Sub New(ByRef compra As Compra)
    InitializeComponent()

    Me.Text = String.Format("Detalle {0} {1}", compra.tipo_egreso, compra.numero_completo)
    Me.Size = New Size(860, 595)
    m_compra = compra
    txtCantidad.numero = 1
    crearColumnas()
    cargar_cbbs()
    cargarLineas()
    ' Read only once, so reopening the month while this form is open doesn't unlock it; every
    ' write path checks this flag.
    mesCerrado = Not MesAbierto.permitido(m_compra.fecha_contable)
    txtPrecio.Formato = Constantes.FMoneda
    txtSubtotal.Formato = Constantes.FMoneda
    parametros = Sesion.parametros
    inicializado = True
    ' The details need a product id, so with an empty product list the lookup is skipped and the
    ' detail labels stay as designed.
    If cbbCodigo.Items.Count > 0 Then
      actualizarDetalleProducto(cbbCodigo.SelectedValue)
    End If
    txtCantidad.Visible = True
    labelTotalCantidad.Visible = False
    txtCantidad.Focus()
    txtCantidad.SelectAll()
    btnImportar.Visible = True
    ' Going through the property also hides lblEditando and captions the button "Agregar".
    modo_agregar = True
    Me.Icon = My.Resources.compras
  End Sub

  ''' <summary>
  ''' Gates the combo SelectedIndexChanged handlers. editarLinea clears it while it fills the
  ''' fields, so that selecting the line's product and unit doesn't replace its stored amounts with
  ''' the last purchase price.
  ''' </summary>
  Private inicializado As Boolean
  Private id_producto_nuevo As Integer
  ''' <summary>
  ''' WithEvents lets the Seleccion and Actualizado events of these child windows reach
  ''' aplicarDescuento and actualizarImportado.
  ''' </summary>
  Private WithEvents f_descuento As SeleccionarDescuento
  Private WithEvents f_importar As ImportarExcelLineas

  Private m_compra As Compra
  Private mesCerrado As Boolean
  Private parametros As ParametroGeneral
  Private id_compra As Integer
  ' The line that editarLinea loaded; btnAgregar saves over it in edit mode.
  Private id_linea_editada As Integer
  Public Event Cerrado()
  Public Event Actualizado()

  Private WithEvents f_etiquetas As General.Controles.ImprimirEtiquetas
  ''' <summary>
  ''' Both values are passed to the sheet label report as its "total" and "inicial" parameters.
  ''' imprimir_en_hoja recounts the total, and the label dialog's actualizado event sets the start.
  ''' </summary>
  Private cantidad_etiquetas As Integer = 1
  Private etiqueta_inicial As Integer = 1
  Private WithEvents ImpresionEtiquetasSerie As New PerpetuumSoft.Reporting.Components.InlineReportSlot
  Private WithEvents ImpresionEtiquetasCatalogo As New PerpetuumSoft.Reporting.Components.InlineReportSlot

  ''' <summary>
  ''' Columns are set up by index but read elsewhere by Name ("id", "cantidad", "codigo", "nombre",
  ''' "precio_venta"). Renaming any of them breaks deleting, editing or label printing. The hidden
  ''' precio_venta and id columns exist only for those readers.
  ''' </summary>
  Private Sub crearColumnas()
    With dgvLineas
      .AutoGenerateColumns = False
      .Columns.AddRange(
      {
        New DataGridViewTextBoxColumn,
        New DataGridViewTextBoxColumn(),
        New DataGridViewTextBoxColumn,
        New DataGridViewTextBoxColumn(),
        New DataGridViewTextBoxColumn,
        New DataGridViewTextBoxColumn(),
        New DataGridViewTextBoxColumn,
        New DataGridViewTextBoxColumn(),
        New DataGridViewTextBoxColumn(),
        New DataGridViewTextBoxColumn,
        New DataGridViewTextBoxColumn()
      })
      .Columns(0).DataPropertyName = "cantidad"
      .Columns(0).HeaderText = "Cantidad"
      .Columns(0).Name = "cantidad"
      .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
      .Columns(0).Width = 60
      .Columns(1).DataPropertyName = "unidades"
      .Columns(1).HeaderText = "Unidades"
      .Columns(1).Name = "unidades"
      .Columns(1).Width = 150
      .Columns(2).DataPropertyName = "codigo"
      .Columns(2).HeaderText = "Código"
      .Columns(2).Name = "codigo"
      .Columns(2).Width = 120
      .Columns(3).DataPropertyName = "nombre"
      .Columns(3).HeaderText = "Nombre"
      .Columns(3).Name = "nombre"
      .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
      .Columns(4).DataPropertyName = "precio"
      .Columns(4).HeaderText = "Precio"
      .Columns(4).Name = "precio"
      .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      .Columns(4).DefaultCellStyle.Format = Constantes.FMoneda
      .Columns(4).Width = 90
      .Columns(5).DataPropertyName = "subtotal"
      .Columns(5).HeaderText = "Subtotal"
      .Columns(5).Name = "subtotal"
      .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      .Columns(5).DefaultCellStyle.Format = Constantes.FMoneda
      .Columns(5).Width = 90
      .Columns(6).DataPropertyName = "gastos"
      .Columns(6).HeaderText = "Gastos"
      .Columns(6).Name = "gastos"
      .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      .Columns(6).DefaultCellStyle.Format = Constantes.FMoneda
      .Columns(6).Width = 90
      .Columns(7).DataPropertyName = "total"
      .Columns(7).HeaderText = "Total"
      .Columns(7).Name = "total"
      .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      .Columns(7).DefaultCellStyle.Format = Constantes.FMoneda
      .Columns(7).Width = 90
      .Columns(8).DataPropertyName = "precio_venta"
      .Columns(8).Name = "precio_venta"
      .Columns(8).Visible = False
      .Columns(9).DataPropertyName = "id"
      .Columns(9).Name = "id"
      .Columns(9).Visible = False
      .Columns(10).DataPropertyName = "~filtrar"
      .Columns(10).Name = "filtrar"
      .Columns(10).Visible = False
    End With
  End Sub

  ''' <summary>
  ''' Both combos get the same DataTable as their DataSource, so on the form's BindingContext they
  ''' share one binding position. Selecting a product in either one moves the other. The method runs
  ''' again after a product is created, so the new product shows up in the list.
  ''' </summary>
  Private Sub cargar_cbbs()
    Dim dt As DataTable
    dt = Producto.listaCompras(m_compra.idReferenciaContacto)


    With cbbCodigo
      .DisplayMember = "codigo"
      .ValueMember = "id"
      .DataSource = dt
      ' An upper bound of Rows.Count - 1 gives an empty array when there are no rows, so AddRange
      ' adds nothing.
      Dim cbb(dt.Rows.Count - 1) As String
      For i As Integer = 0 To dt.Rows.Count - 1
        cbb(i) = dt.Rows(i)("codigo").ToString
      Next
      .AutoCompleteCustomSource.AddRange(cbb)
    End With

    With cbbNombre
      .DisplayMember = "nombre"
      .ValueMember = "id"
      .DataSource = dt

      Dim cbb(dt.Rows.Count - 1) As String
      For i As Integer = 0 To dt.Rows.Count - 1
        cbb(i) = dt.Rows(i)("nombre").ToString
      Next
      .AutoCompleteCustomSource.AddRange(cbb)
    End With
  End Sub

  Private Sub cargarLineas()
    ' Each reload builds a new DataView, so a filter typed in txtFiltrarLista doesn't carry over;
    ' it is applied again only when that text changes.
    dgvLineas.DataSource = New DataView(Compra.lineas(m_compra.id))

  End Sub

  ''' <summary>
  ''' True keeps the unit price and recomputes the total; False keeps the total and derives the unit
  ''' price. Example: 3 × 12.50 = 37.50, and 37.50 / 3 = 12.50. With a zero quantity the False
  ''' branch leaves the price as it is.
  ''' </summary>
  Private Sub calcularSubtotal(ByVal mantener_fijo_precio As Boolean)
    If mantener_fijo_precio Then
      txtSubtotal.numero = txtCantidad.Numero * txtPrecio.Numero
    ElseIf txtCantidad.Numero <> 0 Then
      txtPrecio.numero = txtSubtotal.Numero / txtCantidad.numero
    End If
  End Sub

  ''' <summary>
  ''' Rebinds the unit combo to the product's conversions and picks the first one. With
  ''' actualizarPrecio it then loads the last purchase price for that product and unit, passing this
  ''' purchase's id and emission date, and recomputes the total from that price. lblUltimoCosto
  ''' copies txtPrecio as it stands at that moment, so it shows the looked-up price only when
  ''' actualizarPrecio is True.
  ''' </summary>
  Private Sub actualizarDetalleProducto(ByVal id_producto As Integer, Optional ByVal actualizarPrecio As Boolean = True)
    Dim p As Producto = New Producto(id_producto)

    With cbbUnidades
      .DataSource = Producto.conversiones_cbb(id_producto)
      ' Assumes the product has at least one conversion, because selecting index 0 in an empty
      ' list throws.
      .SelectedIndex = 0
    End With

    If actualizarPrecio Then
      txtPrecio.numero = Producto.ultimoPrecioCompraSinActual(id_producto, CType(cbbUnidades.SelectedValue, ConversionProducto).id, m_compra.id, m_compra.fecha_emision)
      calcularSubtotal(True)
    End If
    lblPrecio.moneda = p.precio
    lblUltimoCosto.moneda = txtPrecio.Numero
    lblCodigo.Text = p.codigo
    lblNombre.Text = p.nombre
    lblExistencia.decimales = 2
    lblExistencia.numero = p.disponibleActual(-1)

  End Sub

  ''' <summary>
  ''' Only the observations and the quantity are reset. The product, unit, price and subtotal stay,
  ''' so the next line starts from the previous product.
  ''' </summary>
  Private Sub limpiar()
    txtObservaciones.Clear()
    txtCantidad.numero = 1
    txtCantidad.Focus()
    txtCantidad.SelectAll()

  End Sub

  Private Sub seleccionarAgregar(ByVal sender As Object, ByVal e As EventArgs)
    btnAgregar.Focus()
  End Sub

  ''' <summary>
  ''' The setter keeps the screen in step with the mode. Going back to add mode also resets the
  ''' quantity to 1. Edit mode changes only the label and the caption, because editarLinea fills the
  ''' fields itself.
  ''' </summary>
  Private Property modo_agregar() As Boolean
    Get
      Return Me._modo_agregar
    End Get
    Set(ByVal value As Boolean)
      Me._modo_agregar = value
      If value Then
        Me.lblEditando.Visible = False
        Me.btnAgregar.Text = "Agregar"
        txtCantidad.numero = 1
      Else
        Me.lblEditando.Visible = True
        Me.btnAgregar.Text = "Guardar"
      End If
    End Set
  End Property
  Private _modo_agregar As Boolean

  ''' <summary>
  ''' Called on a double click in the grid. Example: a stored line with cantidad 4 and precio 50
  ''' shows a subtotal of 50 and a unit price of 50 / 4 = 12.50.
  ''' </summary>
  Private Sub editarLinea(ByVal l As LineaCompra)
    inicializado = False
    id_linea_editada = l.id
    ' Because of the shared binding, this also moves cbbNombre to the same product.
    cbbCodigo.SelectedValue = l.producto
    actualizarDetalleProducto(l.producto, False)
    ' The line keeps the unit it was bought in; a unit no longer listed leaves the first one.
    cbbUnidades.SelectedItem = If(CType(cbbUnidades.DataSource, List(Of ConversionProducto)).Find(Function(u) u.id = l.unidades_conversion), cbbUnidades.SelectedItem)
    ' l.precio holds the line total, because btnAgregar stores precio = monto = subtotal. It
    ' therefore goes into txtSubtotal, and the unit price is derived from it and the line's
    ' quantity, which must be in its box first.
    txtCantidad.numero = l.cantidad
    txtSubtotal.numero = l.precio
    calcularSubtotal(False)
    txtObservaciones.Text = l.observaciones


    modo_agregar = False
    txtCantidad.Focus()
    txtCantidad.SelectAll()
    inicializado = True
  End Sub

  ''' <summary>
  ''' Only text that matches an item in the list passes. Otherwise a positive buscar_por_codigo
  ''' result means the product exists but isn't in this list, and that is reported.
  ''' IdNoEncontradoException means no product has that code, so it is swallowed and the code falls
  ''' through to offer to create one, except in branches (es_sucursal).
  ''' </summary>
  Private Sub cbbCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbbCodigo.Validating
    ' Empty text forces index -1, so it is rejected below instead of keeping a stale selection.
    If String.IsNullOrEmpty(cbbCodigo.Text) Then cbbCodigo.SelectedIndex = -1
    If cbbCodigo.SelectedIndex > -1 Then Exit Sub
    ' Cancel is set before every remaining path, so none of them lets validation pass.
    e.Cancel = True

    Try
      If Producto.buscar_por_codigo(cbbCodigo.Text) > 0 Then
        MessageBox.Show("El producto seleccionado existe en el catálogo pero tiene la opción 'llevar inventario' desactivada." & vbNewLine &
                        "Por favor seleccione un producto de la lista.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        cbbCodigo.SelectedIndex = 0
        cbbCodigo.DroppedDown = True
        Exit Sub
      End If
    Catch ex As IdNoEncontradoException

    End Try


    If parametros.es_sucursal Then
      GoTo Seleccionar
    End If

    If MessageBox.Show(String.Format("No se encontró el código '{0}', desea crear un nuevo producto?", cbbCodigo.Text), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
      Dim idProducto As Integer = Integer.MinValue
      If parametros.libro_default_en_compras Then
        Dim f_libro As New EditarProductoLibro(Integer.MinValue)
        f_libro.txtCodigo.Text = cbbCodigo.Text
        f_libro.SelectNextControl(f_libro.txtCodigo, True, True, False, True)
        ' The value returned by ShowDialog is used as the new product's id; only a positive value
        ' is treated as a created product.
        idProducto = f_libro.ShowDialog(Me)
      Else
        Dim f_producto As New EditarProducto(Integer.MinValue)
        f_producto.txtCodigo.Text = cbbCodigo.Text
        f_producto.SelectNextControl(f_producto.txtCodigo, True, True, False, True)
        idProducto = f_producto.ShowDialog(Me)
      End If

      ' Reloads the combos so the new product is listed, then selects it. That selection loads its
      ' details through SelectedIndexChanged.
      If idProducto > 0 Then
        Cursor = Cursors.WaitCursor
        cargar_cbbs()
        cbbCodigo.SelectedValue = idProducto
        txtCantidad.Focus()
        Cursor = Cursors.Default
        Exit Sub
      End If

    End If


Seleccionar:
    MessageBox.Show("Por favor seleccione un elemento de la lista.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

    If cbbCodigo.Items.Count <> 0 Then
      cbbCodigo.SelectedIndex = 0
      cbbCodigo.DroppedDown = True
    End If

  End Sub

  ''' <summary>
  ''' Same flow as the code combo, but looking products up by name. A created product is selected
  ''' through cbbCodigo, and the shared binding moves this combo along with it.
  ''' </summary>
  Private Sub cbbNombre_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbbNombre.Validating
    If String.IsNullOrEmpty(cbbNombre.Text) Then cbbNombre.SelectedIndex = -1
    If cbbNombre.SelectedIndex > -1 Then Exit Sub
    e.Cancel = True

    Try
      If Producto.buscar_por_nombre(cbbNombre.Text) > 0 Then
        MessageBox.Show("El producto seleccionado existe en el catálogo pero tiene la opción 'llevar inventario' desactivada." & vbNewLine &
                        "Por favor seleccione un producto de la lista.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        cbbNombre.SelectedIndex = 0
        cbbNombre.DroppedDown = True
        Exit Sub
      End If
    Catch ex As IdNoEncontradoException

    End Try

    If parametros.es_sucursal Then
      GoTo Seleccionar
    End If

    If MessageBox.Show(String.Format("No se encontró el nombre '{0}', desea crear un nuevo producto?", cbbNombre.Text), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then

      Dim idProducto As Integer = Integer.MinValue
      If parametros.libro_default_en_compras Then
        Dim f_libro As New EditarProductoLibro(Integer.MinValue)
        f_libro.txtNombre.Text = cbbNombre.Text
        f_libro.txtCodigo.Focus()
        idProducto = f_libro.ShowDialog(Me)
      Else
        Dim f_producto As New EditarProducto(Integer.MinValue)
        f_producto.txtNombre.Text = cbbNombre.Text
        f_producto.txtNombre.Focus()
        idProducto = f_producto.ShowDialog(Me)
      End If

      If idProducto > 0 Then
        Cursor = Cursors.WaitCursor
        cargar_cbbs()
        cbbCodigo.SelectedValue = idProducto
        txtCantidad.Focus()
        Cursor = Cursors.Default
        Exit Sub
      End If

    End If

Seleccionar:
    MessageBox.Show("Por favor seleccione un elemento de la lista.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    If cbbNombre.Items.Count <> 0 Then
      cbbNombre.SelectedIndex = 0
      cbbNombre.DroppedDown = True
    End If
  End Sub

  ''' <summary>
  ''' Changing either combo reloads the details and the last price, but only after initialisation
  ''' and outside editarLinea.
  ''' </summary>
  Private Sub cbbCodigo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbCodigo.SelectedIndexChanged
    If inicializado Then actualizarDetalleProducto(cbbCodigo.SelectedValue)
  End Sub

  Private Sub cbbNombre_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbNombre.SelectedIndexChanged
    If inicializado Then actualizarDetalleProducto(cbbNombre.SelectedValue)
  End Sub

  ''' <summary>
  ''' Looks up the last purchase price for the new unit and keeps that price fixed. Example: 3 boxes
  ''' at 20.00 give a subtotal of 60.00.
  ''' </summary>
  Private Sub cbbUnidades_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbUnidades.SelectedIndexChanged
    If inicializado Then
      txtPrecio.numero = Producto.ultimoPrecioCompraSinActual(cbbCodigo.SelectedValue, CType(cbbUnidades.SelectedValue, ConversionProducto).id, m_compra.id, m_compra.fecha_emision)
      calcularSubtotal(True)
    End If
  End Sub

  ''' <summary>
  ''' Stores txtSubtotal as the line total in monto, monto_anterior and precio; the unit price is
  ''' not stored, and editarLinea rebuilds it. New lines get orden 1, no discount and the purchase's
  ''' bodega. In edit mode, fields not assigned here, such as bodega, orden and the discounts, are
  ''' not set by this form.
  ''' </summary>
  Private Sub btnAgregar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgregar.Click

    If mesCerrado Then
      MessageBox.Show("No se pueden agregar o modificar líneas porque el mes está cerrado. Puede abrirlo en Operación->Mantenimiento->Meses Abiertos", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If

    If modo_agregar Then
      Dim l As New LineaCompra(Integer.MinValue)
      l.producto = cbbCodigo.SelectedValue
      l.idRelacion = m_compra.id
      l.bodega = m_compra.bodega
      l.cantidad = txtCantidad.Numero
      l.unidades_conversion = CType(cbbUnidades.SelectedValue, ConversionProducto).id
      ' l.conversion is read only after the unit id above is assigned, and the entered quantity is
      ' converted through it.
      l.cantidad_conversion = l.conversion.unidades_convertidas(l.cantidad)
      l.observaciones = txtObservaciones.Text.Trim
      l.orden = 1
      l.porcentaje_descontado = 0
      l.monto_descontado = 0
      ' The total comes from the subtotal box, not from quantity × price; calcularSubtotal keeps
      ' the two in line whenever one of the boxes is validated.
      l.monto = txtSubtotal.Numero
      l.monto_anterior = l.monto
      l.precio = l.monto
      l.insert()
    Else
      ' Saves over the line passed to editarLinea, whatever row is selected in the grid now.
      Dim l As New LineaCompra(id_linea_editada)
      l.producto = cbbCodigo.SelectedValue
      l.cantidad = txtCantidad.Numero
      l.unidades_conversion = CType(cbbUnidades.SelectedValue, ConversionProducto).id
      l.cantidad_conversion = l.conversion.unidades_convertidas(l.cantidad)
      l.observaciones = txtObservaciones.Text.Trim
      l.monto = txtSubtotal.Numero
      l.monto_anterior = l.monto
      l.precio = l.monto
      l.update()
      modo_agregar = True
    End If

    ' Clears the entry fields, reloads the grid so the saved line shows, and returns to add mode
    ' before telling listeners that the purchase changed.
    limpiar()
    cargarLineas()
    modo_agregar = True
    RaiseEvent Actualizado()

  End Sub

  ''' <summary>
  ''' An empty quantity box becomes 1, so the subtotal becomes 1 × price.
  ''' </summary>
  Private Sub txtCantidad_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.Validated
    If txtCantidad.TextLength = 0 Then txtCantidad.numero = 1
    calcularSubtotal(True)
  End Sub

  Private Sub txtPrecio_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecio.Validated
    calcularSubtotal(True)
  End Sub

  ''' <summary>
  ''' A typed total gives the unit price. Example: 100.00 for 8 units gives 12.50.
  ''' </summary>
  Private Sub txtSubtotal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubtotal.Validated
    calcularSubtotal(False)
  End Sub

  Private Sub EditarLineasCompra_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    RaiseEvent Cerrado()
  End Sub

  ''' <summary>
  ''' Deletes every selected row, each by the id in the hidden id column, after one confirmation,
  ''' then reloads once and raises Actualizado once.
  ''' </summary>
  Private Sub dgvLineas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvLineas.KeyDown
    If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
    If e.KeyCode <> Keys.Delete Then Exit Sub
    If mesCerrado Then
      MessageBox.Show("No se pueden eliminar líneas porque el mes está cerrado. Puede abrirlo en Operación->Mantenimiento->Meses Abiertos", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If
    ' Set before the confirmation, so the grid never applies its own Delete handling to the bound
    ' rows.
    e.SuppressKeyPress = True
    If MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"),
                       Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
      Exit Sub
    End If


    For Each row As DataGridViewRow In dgvLineas.SelectedRows
      Dim l As New LineaCompra(CInt(row.Cells("id").Value))
      l.delete()
    Next
    cargarLineas()
    RaiseEvent Actualizado()

  End Sub

  ''' <summary>
  ''' A key already handled elsewhere is left alone. F3 opens the product search, reusing the open
  ''' one if se_puede_abrir allows, and its selection comes back through seleccion_producto. Escape
  ''' leaves edit mode and moves focus between the grid and the entry panel. Alt+C closes the form.
  ''' Enter is tested outside that chain, so it triggers btnAgregar from anywhere on the form.
  ''' </summary>
  Protected Overrides Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.Handled Then Exit Sub
    If e.KeyCode = Keys.F3 Then
      If Not se_puede_abrir(f_busqueda) Then
        f_busqueda = New BusquedaProductos(True, False, False, 0)
      End If
      f_busqueda.Show()
      f_busqueda.Focus()
      e.Handled = True
      e.SuppressKeyPress = True
    ElseIf e.KeyCode = Keys.Escape Then
      ' Only the mode flips. The fields keep the edited line's values, so the next Agregar inserts
      ' them as a new line.
      If Not modo_agregar Then modo_agregar = True
      If Me.dgvLineas.Focused Then
        txtCantidad.Focus()
        txtCantidad.SelectAll()
      Else
        For Each control As Control In Me.pnlTop.Controls
          If control.Focused Then
            Me.dgvLineas.Focus()
            Exit For
          End If
        Next
      End If

      e.Handled = True

    ElseIf e.KeyCode = Keys.C AndAlso e.Alt Then
      Close()
    End If

    If e.KeyCode = Keys.Enter Then
      e.Handled = True
      btnAgregar.PerformClick()
    End If
  End Sub

  Private Sub dgvLineas_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
    If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
    ' Edits the first selected row, not necessarily the cell that was clicked.
    Dim l As New LineaCompra(nz_integer(dgvLineas.SelectedRows(0).Cells("id").Value))
    editarLinea(l)
  End Sub

  Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCerrar.Click
    ' Closes the import window first, because it works on this purchase.
    cerrar_si_se_puede(f_importar)
    Me.Close()
  End Sub

  Private Sub btnDescuentos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDescuentos.Click
    If mesCerrado Then
      MessageBox.Show("No se pueden hacer cambios porque el mes está cerrado. Puede abrirlo en Operación->Mantenimiento->Meses Abiertos", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If

    ' The dialog is modal. Its Seleccion event calls aplicarDescuento, which applies the discount
    ' to the whole purchase.
    If Not se_puede_abrir(f_descuento) Then
      f_descuento = New SeleccionarDescuento("Aplicar descuento general ...", SeleccionarDescuento.mostrar.Porcentaje)
    End If
    f_descuento.ShowDialog(Me)
  End Sub

  Private Sub btnImportar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImportar.Click
    If mesCerrado Then
      MessageBox.Show("No se pueden hacer cambios porque el mes está cerrado. Puede abrirlo en Operación->Mantenimiento->Meses Abiertos", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If

    ' The import window is not modal. It reuses the open one when allowed and reports back through
    ' actualizarImportado.
    If Not se_puede_abrir(f_importar) Then
      f_importar = New ImportarExcelLineas(m_compra)
    End If
    f_importar.Show()
  End Sub

  Private Sub btnEtiquetas_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnEtiquetas.Click
    imprimir_en_serie()
  End Sub

  Private Sub btnEtiquetasHoja_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEtiquetasHoja.Click

    imprimir_en_hoja()

  End Sub

  Private Sub txtFiltrarLista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFiltrarLista.KeyDown
    Select Case e.KeyCode
      Case Keys.Escape
        e.SuppressKeyPress = True
        txtFiltrarLista.Clear()
    End Select
  End Sub

  ''' <summary>
  ''' Every space-separated word must appear in filtrar. Example: "caja azul" becomes filtrar LIKE
  ''' '*caja*' AND filtrar LIKE '*azul*'. Replace runs once, so three spaces leave two, which split
  ''' into an empty word whose '**' pattern matches any value.
  ''' </summary>
  Private Sub txtFiltrarLista_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFiltrarLista.TextChanged
    Dim dv = CType(dgvLineas.DataSource, DataView)
    If String.IsNullOrEmpty(txtFiltrarLista.Text) Then
      dv.RowFilter = ""
      Exit Sub
    End If

    Dim palabras = txtFiltrarLista.Text.Trim.Replace("  ", " ")
    Dim rowFilter As String = ""

    For Each palabra As String In palabras.Split(CChar(" "))
      rowFilter &= "filtrar LIKE '*" & escaparFiltro(palabra) & "*' AND "
    Next

    ' Cutting the last four characters drops the trailing "AND ", leaving only a harmless space.
    dv.RowFilter = rowFilter.Remove(rowFilter.Length - 4)
  End Sub

  ''' <summary>
  ''' Puts the LIKE wildcards and brackets inside brackets so the DataView matches them literally,
  ''' and doubles single quotes so they can't end the string literal. Example: "50%" becomes
  ''' "50[%]", and "d'oro" becomes "d''oro".
  ''' </summary>
  Private Function escaparFiltro(ByVal texto As String) As String
    Dim resultado As New System.Text.StringBuilder
    For Each caracter As Char In texto
      Select Case caracter
        Case "*"c, "%"c, "["c, "]"c
          resultado.Append("[").Append(caracter).Append("]")
        Case "'"c
          resultado.Append("''")
        Case Else
          resultado.Append(caracter)
      End Select
    Next
    Return resultado.ToString
  End Function

  ''' <summary>
  ''' Products from the search that don't carry inventory are refused. Any other product is selected
  ''' in cbbCodigo, which loads its details through SelectedIndexChanged.
  ''' </summary>
  Private Overloads Sub seleccion_producto(ByVal id As Object) Handles f_busqueda.seleccionado
    Dim producto As New Producto(CInt(id))
    If Not producto.lleva_inventario Then
      MessageBox.Show("El producto seleccionado existe en el catálogo pero tiene la opción 'llevar inventario' desactivada.",
                      Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If

    cbbCodigo.SelectedValue = id
  End Sub


  Private Sub actualizarImportado() Handles f_importar.Actualizado
    cargarLineas()
    RaiseEvent Actualizado()
  End Sub

  ''' <summary>
  ''' Applies the discount to the whole purchase in storage, then reloads the grid so the new
  ''' amounts show.
  ''' </summary>
  Private Sub aplicarDescuento(ByVal porcentaje As Decimal, ByVal monto As Decimal) Handles f_descuento.Seleccion
    Compra.aplicar_descuento(m_compra.id, porcentaje, monto)
    cargarLineas()
    RaiseEvent Actualizado()
  End Sub

  ''' <summary>
  ''' The dialog chooses the starting position on the sheet. There is one label per unit in the
  ''' selected lines. The report receives the start and the count as parameters, and it opens in
  ''' ImpresionEtiquetasCatalogo_RenderCompleted.
  ''' </summary>
  Private Sub imprimir_en_hoja()
    f_etiquetas = New General.Controles.ImprimirEtiquetas
    f_etiquetas.Icon = My.Resources.catalogo
    If DialogResult.OK <> f_etiquetas.ShowDialog Then Exit Sub

    cantidad_etiquetas = 0
    For Each row As DataGridViewRow In dgvLineas.SelectedRows
      ' CInt rounds fractional quantities to the nearest whole number, with halves going to the
      ' even one: 2.5 gives 2 labels.
      cantidad_etiquetas += CInt(row.Cells("cantidad").Value)
    Next

    Dim dt As New DataTable
    dt.Columns.Add("codigo", Type.GetType("System.String"))
    dt.Columns.Add("nombre", Type.GetType("System.String"))
    dt.Columns.Add("precio", Type.GetType("System.Decimal"))
    Dim hojas As Integer = 1
    ' Labels beyond the first sheet of 30. Example: starting at position 5 with 40 labels gives (5
    ' + 40) - 31 = 14, so hojas becomes 2. Starting at 1 with 30 labels gives 0, so one sheet.
    Dim restantes As Integer = -1 * (30 - (etiqueta_inicial + cantidad_etiquetas) + 1)

    If restantes > 0 Then
      Do
        hojas += 1
        If restantes <= 30 Then
          restantes = 0
        Else
          restantes -= 30
        End If

      Loop While restantes > 0
    End If

    For i As Integer = 1 To hojas
      ' Each label goes into the table once, whatever the number of sheets.
      If i > 1 Then Exit For
      For Each row As DataGridViewRow In dgvLineas.SelectedRows

        For index As Integer = 1 To CInt(row.Cells("cantidad").Value)
          dt.Rows.Add(CStr(row.Cells("codigo").Value), CStr(row.Cells("nombre").Value), CDec(row.Cells("precio_venta").Value))
        Next
      Next
    Next

    ' preparar binds the table to the named report; Prepare renders it, and the preview opens from
    ' RenderCompleted, not here. The cursor is restored on both paths.
    Try
      Formato.preparar(ReportManager1, ImpresionEtiquetasCatalogo, dt, "etiquetas_catalogo")
      ImpresionEtiquetasCatalogo.Prepare()
    Catch ex As Exception
      MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Cursor = Cursors.Default
    End Try
    Cursor = Cursors.Default

  End Sub

  Private Sub ImpresionEtiquetasCatalogo_RenderCompleted(ByVal sender As Object, ByVal e As EventArgs) Handles ImpresionEtiquetasCatalogo.RenderCompleted
    Dim f As New PreviewReport(ImpresionEtiquetasCatalogo)
    f.Icon = My.Resources.reportes
    f.Show(Me)
  End Sub

  ''' <summary>
  ''' Read when the report renders, so it takes the start chosen in the last dialog and the count
  ''' from the last imprimir_en_hoja.
  ''' </summary>
  Private Sub EtiquetasCatalogo_GetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ImpresionEtiquetasCatalogo.GetReportParameter
    e.Parameters("inicial").Value = etiqueta_inicial
    e.Parameters("total").Value = cantidad_etiquetas
  End Sub

  Private Sub EtiquetaSeleccionada(ByVal Indice As Integer) Handles f_etiquetas.actualizado
    etiqueta_inicial = Indice
  End Sub

  ''' <summary>
  ''' Needs at least one selected line and builds one label row per unit, like the sheet version but
  ''' with no starting position; the preview opens from ImpresionEtiquetasSerie_RenderCompleted.
  ''' </summary>
  Private Sub imprimir_en_serie()

    If dgvLineas.SelectedRows.Count = 0 Then
      MessageBox.Show("Por favor seleccione las líneas de las que desea imprimir etiquetas.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If

    Cursor = Cursors.WaitCursor

    Dim dt As New DataTable
    dt.Columns.Add("codigo", Type.GetType("System.String"))
    dt.Columns.Add("nombre", Type.GetType("System.String"))
    dt.Columns.Add("precio", Type.GetType("System.Decimal"))

    For Each row As DataGridViewRow In dgvLineas.SelectedRows
      For i As Integer = 1 To CInt(row.Cells("cantidad").Value)
        dt.Rows.Add(CStr(row.Cells("codigo").Value), CStr(row.Cells("nombre").Value), CDec(row.Cells("precio_venta").Value))
      Next
    Next

    Try
      Formato.preparar(ReportManager1, ImpresionEtiquetasSerie, dt, "etiquetas_serie")
      ImpresionEtiquetasSerie.Prepare()
    Catch ex As Exception
      MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Cursor = Cursors.Default
    End Try
    Cursor = Cursors.Default
  End Sub

  Private Sub ImpresionEtiquetasSerie_RenderCompleted(ByVal sender As Object, ByVal e As EventArgs) Handles ImpresionEtiquetasSerie.RenderCompleted
    Dim f As New PreviewReport(ImpresionEtiquetasSerie)
    f.Icon = My.Resources.reportes
    f.Show(Me)
  End Sub

  Private Sub EditarLineasCompra_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
    ' Brings the form to the front once it is first shown.
    Me.Activate()
  End Sub
End Class
End Namespace
