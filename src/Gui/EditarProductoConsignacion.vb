' Edits a consignment product in a form, creating one when no id is passed or loading an existing
' one by id. The constructor fills the controls from a Producto held in m, applies edit
' permissions and the discount-limit state, and only then sets inicializado, so the change
' handlers copy control values into m only after loading is done. Each handler writes straight
' into m, and guardar checks m, inserts or updates it, then closes with DialogResult OK. Price
' lists, images and additional fields open in separate windows that share the same m, and they are
' closed along with this form.
Option Strict On
Option Explicit On
Imports System.Data

Namespace Gui
Public Class EditarProductoConsignacion
    ''' <summary>
    ''' Product being edited; created in inicializar or cargar_datos and passed to the child windows
    ''' opened from this form.
    ''' </summary>
    Private m As Producto
    Private f_precios As EditarPreciosProductos
    Private f_imagenes As EditarImagenes
    Private f_campos As EditarCamposAdicionalesProducto
    ''' <summary>
    ''' Read once from the session parameters; when true, the price box and the cost labels work in
    ''' dollars instead of the local currency.
    ''' </summary>
    Private preciosEnDolares As Boolean

    ''' <summary>
    ''' Integer.MinValue marks a new product, which sets nuevo_registro and decides whether
    ''' inicializar or cargar_datos runs.
    ''' </summary>
    Sub New(Optional ByVal id_producto As Integer = Integer.MinValue)
        InitializeComponent()
        Me.Icon = My.Resources.catalogo
        Me.Size = New Size(730, 595)
        Me.id = id_producto
        txtMonto.Formato = Constantes.FMoneda
        txtPorcentaje.decimales = 6
        txtPorcentaje.Formato = Constantes.FPorcentaje(3)
        preciosEnDolares = Sesion.parametros.precios_en_dolares
        ' In dollar mode the cost labels are zeroed through their format-taking indexed property,
        ' so they use the dollar pattern before actualizarCostos fills them.
        If preciosEnDolares Then
            lblPrecioSinIva("$#,##0.00;($#,##0.00)") = 0
            lblUltimaCompra("$#,##0.00;($#,##0.00)") = 0
        End If
        txtPrecio.Formato = Venta.FPrecioUnitario(preciosEnDolares)
        txtPrecio.decimales = Sesion.parametros.decimales_precio_unitario_ventas
        Me.nuevo_registro = (id_producto = Integer.MinValue)
        cargarCategorias()
        ' The price-list button is shown only when more than one price list exists.
        If ListaPrecios.hay_varias() = False Then
            btnListas.Visible = False
        Else
            btnListas.Visible = True
        End If
        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
            ' Images and additional fields need a saved product, so they are enabled here only for
            ' existing records; guardar enables images after an insert.
            btnImagenes.Enabled = True
            btnCamposAdicionales.Enabled = True
        End If
        actualizarCostos()
        actualizarExistencias()
        Dim editar As Boolean = Permiso.permitido(Tarea.Tareas.EditarFichaProducto)
        ' The code becomes fixed once an existing product has sales; AndAlso keeps tiene_ventas
        ' from being read for a new record.
        txtCodigo.ReadOnly = Not editar OrElse (Not nuevo_registro AndAlso m.tiene_ventas)
        Me.chkInactivo.Enabled = editar
        txtNombre.ReadOnly = Not editar
        cbbCategoria.Enabled = editar
        txtPrecio.ReadOnly = Not editar
        txtMensaje.ReadOnly = Not editar
        txtObservacionesCotizacion.ReadOnly = Not editar
        grLimiteDescuento.Enabled = Sesion.permitidos().tareaPermitida(Tarea.Tareas.LimitesDescuentoProductos)
        ' A limit of -1 means no discount limit. Otherwise limite_descuento_tipo chooses which box
        ' holds the value: for example, type monto with a limit of 50 checks rbMonto and puts 50
        ' in txtMonto. Any other type leaves the radio buttons as designed. These Checked changes
        ' run before inicializado is set, so their handlers do not zero the loaded values.
        If m.limite_descuento = -1 Then
            rbDesactivado.Checked = True
            txtPorcentaje.Enabled = False
            txtPorcentaje.numero = 0
            txtMonto.Enabled = False
            txtMonto.numero = 0
        Else
            Select Case m.limite_descuento_tipo
                Case "porcentaje"
                    rbPorcentaje.Checked = True
                    txtPorcentaje.Enabled = True
                    txtPorcentaje.numero = m.limite_descuento
                    txtMonto.Enabled = False
                    txtMonto.numero = 0
                Case "monto"
                    rbMonto.Checked = True
                    txtPorcentaje.Enabled = False
                    txtPorcentaje.numero = 0
                    txtMonto.Enabled = True
                    txtMonto.numero = m.limite_descuento
            End Select
        End If
        Me.Text = m.titulo(nuevo_registro, True)
        ' From here on, the change handlers write control values into m; before this point,
        ' filling the controls leaves the product untouched.
        inicializado = True
    End Sub

    Private Sub inicializar()
        ' A fresh product starts active and flagged as consignment, set after the controls are
        ' filled from its defaults.
        m = New Producto(Integer.MinValue)
        With m
            cbbCategoria.SelectedValue = .categoria
            txtCodigo.Text = .codigo
            txtPrecio.numero = .precio
            .desactivado = False
            .es_consignacion = True
        End With
    End Sub

    Private Sub cargar_datos()
        m = New Producto(id)
        If m.tiene_ventas Then txtCodigo.ReadOnly = True
        With m
            txtCodigo.Text = .codigo
            txtNombre.Text = .nombre
            ' The price box shows the session currency, matching how txtPrecio_Validated reads it
            ' back.
            If Not preciosEnDolares Then
                txtPrecio.numero = .precio
            Else
                txtPrecio.numero = .precio_dolares
            End If
            cbbCategoria.SelectedValue = .categoria
            chkInactivo.Checked = .desactivado
            ' Minimum and maximum stock are zeroed on the loaded product each time it is opened
            ' here.
            .minimo = 0
            .maximo = 0

            ' The price cannot be edited for products marked as supplies.
            Me.txtPrecio.Enabled = Not .es_insumo
            Me.btnListas.Enabled = True
            txtMensaje.Text = .mensaje
            txtObservacionesCotizacion.Text = .observaciones_cotizacion
        End With
    End Sub

    Private Sub cargarCategorias()
        ' Categories are sorted by id, and the id is both shown and used as the selected value,
        ' which m.categoria stores as text.
        Dim dv As New DataView(Categoria.listaTodas())
        dv.Sort = "id"
        With cbbCategoria
            .DisplayMember = "id"
            .ValueMember = "id"
            .DataSource = dv
        End With
    End Sub

    ''' <summary>
    ''' Shows the price without tax, the latest cost and the margin between them in the session
    ''' currency; runs at load and again after each price change.
    ''' </summary>
    Private Sub actualizarCostos()
        Dim ultimo_costo As Decimal
        If Not preciosEnDolares Then
            ultimo_costo = m.costo_actual
            lblPrecioSinIva.moneda = m.precio_sin_iva
            lblUltimaCompra.moneda = ultimo_costo
            lblMargenCompra.porcentaje(2) = Utilidades.margen(m.precio_sin_iva, ultimo_costo)
        Else
            ultimo_costo = m.costo_actual_dolares
            lblPrecioSinIva("$#,##0.00;($#,##0.00)") = m.precio_dolares_sin_iva
            lblUltimaCompra("$#,##0.00;($#,##0.00)") = ultimo_costo
            lblMargenCompra.porcentaje(2) = Utilidades.margen(m.precio_dolares_sin_iva, ultimo_costo)
        End If
    End Sub

    ''' <summary>
    ''' Shows stock in the warehouse, pending deliveries and the available quantity, all with the
    ''' general numeric format.
    ''' </summary>
    Private Sub actualizarExistencias()
        Me.lblEnBodega.Text = m.totalEnBodega.ToString("g")
        Me.lblPendiente.Text = m.pendientes_entrega_total().ToString("g")
        Me.lblDisponible.Text = m.disponibleActual(-1).ToString("g")
    End Sub

    Private Sub ver_imagenes()
        ' Reuses the open images window when se_puede_abrir allows it; otherwise builds a new one
        ' for the current product.
        If Utilidades.se_puede_abrir(f_imagenes) = False Then
            f_imagenes = New EditarImagenes(Me.m)
        End If
        f_imagenes.Show()
        f_imagenes.Focus()
    End Sub

    Protected Overrides Sub guardar()
        ' Saving is refused entirely when the system is configured as a branch.
        Dim p As New ParametroGeneral()
        If p.es_sucursal Then
            MessageBox.Show("No puede modificar productos porque el sistema está configurado como sucursal.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        ' Required fields are checked on m rather than on the boxes, since the TextChanged
        ' handlers have already copied them there.
        If String.IsNullOrEmpty(m.codigo) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Código"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCodigo.Focus()
            Exit Sub
        End If
        If String.IsNullOrEmpty(m.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
            Exit Sub
        End If
        Try
            ' After an insert, the new id is kept in the form and the record stops counting as
            ' new, so the title reflects a saved product.
            If nuevo_registro Then
                m.insert()
                btnListas.Enabled = True
                Me.id = m.id
                btnImagenes.Enabled = True
                nuevo_registro = False
            Else
                m.update()
            End If
            OnActualizado(m.id)
            Me.Text = m.titulo(nuevo_registro, False)
            DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As DORSANIA.Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the window title in step with the name as it is typed.
    ''' </summary>
    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If inicializado Then
            m.nombre = txtNombre.Text
            Me.Text = m.titulo(nuevo_registro, True)
        End If
    End Sub

    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
        If inicializado Then
            m.codigo = txtCodigo.Text
        End If
    End Sub

    ''' <summary>
    ''' Runs on Validated, so the price is stored only when focus leaves the box. Both currencies
    ''' are kept in step: the entered amount goes into its own field and the other is converted at
    ''' the current dollar rate, rounded to 2 decimals. For example, entering 100 in local mode sets
    ''' precio to 100 and precio_dolares to the converted value.
    ''' </summary>
    Private Sub txtPrecio_Validated(sender As Object, e As EventArgs) Handles txtPrecio.Validated
        If inicializado Then
            If Not preciosEnDolares Then
                m.precio = txtPrecio.Numero
                m.precio_dolares = Moneda.aDolares(m.precio, New ParametroGeneral().tasa_dolares, 2)
            Else
                m.precio_dolares = txtPrecio.Numero
                m.precio = Moneda.deDolares(m.precio_dolares, New ParametroGeneral().tasa_dolares, 2)
            End If
            actualizarCostos()
        End If
    End Sub

    Private Sub cbbCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCategoria.SelectedIndexChanged
        If inicializado Then
            ' The selected category id is stored on the product as text.
            m.categoria = cbbCategoria.SelectedValue.ToString()
        End If
    End Sub

    Private Sub txtMensaje_TextChanged(sender As Object, e As EventArgs) Handles txtMensaje.TextChanged
        If inicializado Then
            m.mensaje = txtMensaje.Text
        End If
    End Sub

    Private Sub rbProducto_CheckedChanged(sender As Object, e As EventArgs)
        If inicializado Then
            m.lleva_inventario = True
            m.es_compuesto = False
            modificado = True
            actualizarCostos()
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub chkInactivo_CheckedChanged(sender As Object, e As EventArgs) Handles chkInactivo.CheckedChanged
        If inicializado Then
            m.desactivado = chkInactivo.Checked
        End If
    End Sub

    Private Sub btnListas_Click(sender As Object, e As EventArgs) Handles btnListas.Click
        If Utilidades.se_puede_abrir(f_precios) = False Then
            f_precios = New EditarPreciosProductos(m)
        End If
        f_precios.Show()
        f_precios.Focus()
    End Sub

    ''' <summary>
    ''' Child windows opened from this form are closed with it, if they are still open.
    ''' </summary>
    Private Sub EditarProductoConsignacion_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_precios)
        Utilidades.cerrar_si_se_puede(f_imagenes)
        Utilidades.cerrar_si_se_puede(f_campos)
    End Sub

    Private Sub btnCamposAdicionales_Click(sender As Object, e As EventArgs) Handles btnCamposAdicionales.Click
        If Utilidades.se_puede_abrir(f_campos) = False Then
            f_campos = New EditarCamposAdicionalesProducto(m)
        End If
        f_campos.Show()
        f_campos.Focus()
    End Sub

    ''' <summary>
    ''' Quote notes are stored trimmed.
    ''' </summary>
    Private Sub txtObservacionesCotizacion_TextChanged(sender As Object, e As EventArgs) Handles txtObservacionesCotizacion.TextChanged
        If inicializado Then
            m.observaciones_cotizacion = txtObservacionesCotizacion.Text.Trim
        End If
    End Sub

    Private Sub EditarProductoConsignacion_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 opens the images window, but only once the product has been saved and the button
        ' enabled.
        If (e.KeyCode = Keys.F1) And btnImagenes.Enabled Then
            ver_imagenes()
        End If
    End Sub

    Private Sub btnImagenes_Click(sender As Object, e As EventArgs) Handles btnImagenes.Click
        ver_imagenes()
    End Sub

    ''' <summary>
    ''' Switching the limit type clears both boxes and enables only the chosen one;
    ''' m.limite_descuento itself changes only when a box is validated.
    ''' </summary>
    Private Sub rbPorcentaje_CheckedChanged(sender As Object, e As EventArgs) Handles rbPorcentaje.CheckedChanged
        If inicializado Then
            txtMonto.numero = 0
            txtMonto.Enabled = False
            txtPorcentaje.numero = 0
            txtPorcentaje.Enabled = True
            txtPorcentaje.Focus()
            Me.m.limite_descuento_tipo = "porcentaje"
            modificado = True
        End If
    End Sub

    Private Sub rbMonto_CheckedChanged(sender As Object, e As EventArgs) Handles rbMonto.CheckedChanged
        If inicializado Then
            txtMonto.numero = 0
            txtMonto.Enabled = True
            txtPorcentaje.numero = 0
            txtPorcentaje.Enabled = False
            txtMonto.Focus()
            Me.m.limite_descuento_tipo = "monto"
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Disabling stores the -1 marker that the constructor reads back, and resets the type to
    ''' porcentaje.
    ''' </summary>
    Private Sub rbDesactivado_CheckedChanged(sender As Object, e As EventArgs) Handles rbDesactivado.CheckedChanged
        If inicializado Then
            txtMonto.numero = 0
            txtMonto.Enabled = False
            txtPorcentaje.numero = 0
            txtPorcentaje.Enabled = False
            m.limite_descuento_tipo = "porcentaje"
            m.limite_descuento = -1
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' The typed limit reaches m only on validation; which box is in use follows the type chosen
    ''' with the radio buttons.
    ''' </summary>
    Private Sub txtPorcentaje_Validated(sender As Object, e As EventArgs) Handles txtPorcentaje.Validated
        If inicializado Then
            Me.m.limite_descuento = txtPorcentaje.Numero
            modificado = True
        End If
    End Sub

    Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If inicializado Then
            Me.m.limite_descuento = txtMonto.Numero
            modificado = True
        End If
    End Sub
End Class
End Namespace
