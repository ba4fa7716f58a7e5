' Lets a user create or edit one product record, holding the working copy in the shared Producto
' field m. The constructor either builds a blank Producto or loads an existing one, fills the
' controls and applies permissions. Only then does it set inicializado, so change handlers stop
' ignoring events and start copying each edit straight into m. guardar validates m and inserts or
' updates it. The child windows for price lists, conversions, images and additional fields all
' receive the same m and are closed with this form. Prices are entered in dollars or local
' currency according to a session parameter, and the other currency is derived from the exchange
' rate.
Imports DORSANIA.Gui.EditarLineasCompra

Namespace Gui

    Public Class EditarProducto
        Inherits FormEdicion

        ''' <summary>
        ''' The product being edited. It is passed to every child window, each handler writes into
        ''' it, and guardar persists it.
        ''' </summary>
        Private m As Producto
        ''' <summary>
        ''' The child windows are created lazily and reused while Utilidades.se_puede_abrir reports
        ''' them as usable; FormClosed closes them all.
        ''' </summary>
        Private f_precios As EditarPreciosProductos
        Private f_campos As EditarCamposAdicionalesProducto
        ''' <summary>
        ''' Declared WithEvents so actualizar_conversiones can handle its Actualizado event and
        ''' refresh the conversion line count.
        ''' </summary>
        Private WithEvents f_conversiones As EditarConversionesProducto
        Private WithEvents f_imagenes As EditarImagenes
        ''' <summary>
        ''' Read once in the constructor. It decides whether txtPrecio edits precio or
        ''' precio_dolares, and which set of cost figures actualizar_costos shows.
        ''' </summary>
        Private preciosEnDolares As Boolean

        ''' <summary>
        ''' Integer.MinValue is the sentinel for a new product. The order of steps matters:
        ''' categories must be bound before values are selected, and inicializado stays False until
        ''' the end, so control assignments made here do not write back into m.
        ''' </summary>
        Public Sub New(Optional ByVal id_producto As System.Int32 = Integer.MinValue)

            ' This call is required by the designer.
            InitializeComponent()
            Me.Icon = My.Resources.catalogo
            MyBase.Size = New Size(750, 715)

            ' Add any initialization after the InitializeComponent() call.
            id = id_producto

            txtMonto.Formato = FMoneda
            txtPorcentaje.decimales = 6
            ' Percent limits get six decimals, while the price box takes its decimal count from a
            ' session parameter.
            txtPorcentaje.Formato = FPorcentaje()

            txtCosto.Formato = FMoneda
            preciosEnDolares = Sesion.parametros.precios_en_dolares
            ' In dollar mode the three cost labels get the dollar format string and start at zero,
            ' before actualizar_costos fills them.
            If (preciosEnDolares) Then
                lblPrecioSinIva("$#,##0.00;($#,##0.00)") = 0D
                lblCosto("$#,##0.00;($#,##0.00)") = 0D
                lblUltimaCompra("$#,##0.00;($#,##0.00)") = 0D
            End If
            ' The price box format follows the chosen currency, so the same control shows either
            ' local or dollar prices.
            txtPrecio.Formato = Venta.FPrecioUnitario(preciosEnDolares)
            txtPrecio.decimales = Sesion.parametros.decimales_precio_unitario_ventas
            txtMinimo.Formato = FDecimales()
            txtMaximo.Formato = FDecimales()
            txtFobQuetzales.Formato = FMoneda
            txtFobDolares.Formato = "$#,##0.00;($#,##0.00)"

            ' For example, New EditarProducto() leaves id_producto at Integer.MinValue, giving
            ' True; New EditarProducto(15) gives False and loads product 15.
            nuevo_registro = (id_producto = Integer.MinValue)
            ' Categories are bound first because inicializar and cargar_datos set
            ' cbbCategoria.SelectedValue, which needs the DataSource already in place.
            cargar_categorias()

            ' The price lists button is shown only when ListaPrecios.hay_varias returns True.
            If (ListaPrecios.hay_varias() = False) Then
                btnListas.Visible = False
            Else
                btnListas.Visible = True
            End If


            ' Only an existing product gets the additional fields and images buttons enabled here.
            ' For a new one, guardar enables images after the first insert.
            If (nuevo_registro) Then
                inicializar()
            Else
                cargar_datos()
                btnCamposAdicionales.Enabled = True
                btnImagenes.Enabled = True
            End If

            ' Both refreshes read from m, so they run after m has been created or loaded.
            actualizar_costos()
            actualizar_existencias()

            Dim permiso_editar As Boolean = Permiso.permitido(DORSANIA.Tarea.Tareas.EditarFichaProducto)

            ' The code is locked without edit permission, or once an existing product has sales.
            ' AndAlso skips m.tiene_ventas for new records.
            txtCodigo.ReadOnly = (permiso_editar = False) OrElse (Not nuevo_registro AndAlso m.tiene_ventas)
            chkInactivo.Enabled = permiso_editar
            txtNombre.ReadOnly = (permiso_editar = False)
            cbbCategoria.Enabled = permiso_editar
            txtPrecio.ReadOnly = (permiso_editar = False)
            txtMensaje.ReadOnly = (permiso_editar = False)
            chkInsumo.Enabled = permiso_editar
            ' The product/service choice is locked once an existing product has purchases.
            ' cargar_datos does the same and also shows labelAviso.
            rbProducto.Enabled = permiso_editar AndAlso (nuevo_registro OrElse Not m.tiene_compras)
            rbServicio.Enabled = permiso_editar AndAlso (nuevo_registro OrElse Not m.tiene_compras)
            txtCosto.ReadOnly = (permiso_editar = False)
            txtMinimo.ReadOnly = (permiso_editar = False)
            txtMaximo.ReadOnly = (permiso_editar = False)
            txtObservacionesCotizacion.ReadOnly = (permiso_editar = False)

            'permisos para limite de descuento
            grLimiteDescuento.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.LimitesDescuentoProductos)

            'limite de descuento
            If (m.limite_descuento = LimitesDescuentoProductos.DESACTIVADO) Then
                rbDesactivado.Checked = True
                txtPorcentaje.Enabled = False
                txtPorcentaje.numero = 0D
                txtMonto.Enabled = False
                txtMonto.numero = 0D
            Else
                Select Case m.limite_descuento_tipo
                    Case "porcentaje"
                        rbPorcentaje.Checked = True
                        txtPorcentaje.Enabled = True
                        txtPorcentaje.numero = m.limite_descuento
                        txtMonto.Enabled = False
                        txtMonto.numero = 0D
                    Case "monto"
                        rbMonto.Checked = True
                        txtPorcentaje.Enabled = False
                        txtPorcentaje.numero = 0D
                        txtMonto.Enabled = True
                        txtMonto.numero = m.limite_descuento
                End Select
            End If

            Me.Text = m.titulo(nuevo_registro)

            ' From here on, TextChanged, CheckedChanged and Validated handlers copy control values
            ' into m and recompute dependent labels.
            inicializado = True

        End Sub

        ''' <summary>
        ''' Creates a Producto with the sentinel id and copies its defaults into the controls. The
        ''' FOB boxes are zeroed instead of read from m.
        ''' </summary>
        Private Sub inicializar()

            m = New Producto(Integer.MinValue)
            With m
                cbbCategoria.SelectedValue = .categoria
                txtCodigo.Text = .codigo
                txtPrecio.numero = .precio
                txtFobQuetzales.numero = 0D
                txtFobDolares.numero = 0D
                txtMinimo.numero = .minimo
                txtMaximo.numero = .maximo
                .desactivado = False
            End With

        End Sub

        ''' <summary>
        ''' Loads the product by id and mirrors its fields into the controls, including the currency
        ''' choice and the stock/service layout.
        ''' </summary>
        Private Sub cargar_datos()

            m = New Producto(id)

            If m.tiene_ventas Then
                txtCodigo.ReadOnly = True
            End If

            With m
                txtCodigo.Text = .codigo
                txtNombre.Text = .nombre

                ' The price box shows the value in the session's currency; the other currency is
                ' kept in m and recomputed when the price is validated.
                If Not preciosEnDolares Then
                    txtPrecio.numero = .precio
                Else
                    txtPrecio.numero = .precio_dolares
                End If

                txtFobDolares.numero = .fob_dolares
                txtFobQuetzales.numero = .fob_quetzales

                cbbCategoria.SelectedValue = .categoria

                chkInsumo.Checked = .es_insumo

                chkInactivo.Checked = .desactivado

                ' A stock product enables minimum and maximum. A service enables the service cost
                ' instead, sets m.minimo and m.maximo to zero, and clears and disables both boxes.
                If (.lleva_inventario) Then
                    rbProducto.Checked = True
                    txtMinimo.Enabled = True
                    txtMinimo.numero = .minimo
                    txtMaximo.Enabled = True
                    txtMaximo.numero = .maximo
                Else
                    rbServicio.Checked = True
                    txtCosto.Enabled = True
                    txtCosto.numero = m.costo_servicio
                    lblCostoServicio.Enabled = True
                    .minimo = 0D
                    .maximo = 0D
                    txtMinimo.Clear()
                    txtMaximo.Clear()
                    txtMinimo.Enabled = False
                    txtMaximo.Enabled = False
                End If

                ' An input product (es_insumo) cannot have its sale price edited;
                ' chkInsumo_CheckedChanged keeps this rule.
                txtPrecio.Enabled = Not .es_insumo

                calcular_lineas()

                btnListas.Enabled = True
                btnConversiones.Enabled = True

                txtMensaje.Text = .mensaje
                txtObservacionesCotizacion.Text = .observaciones_cotizacion

                If (m.tiene_compras) Then
                    rbProducto.Enabled = False
                    rbServicio.Enabled = False
                    labelAviso.Visible = True
                End If

            End With

        End Sub

        ''' <summary>
        ''' Binds categories sorted by id, using id as both the shown text and the selected value;
        ''' m.categoria stores that id as a string.
        ''' </summary>
        Private Sub cargar_categorias()

            Dim v As New DataView(Categoria.listaTodas)
            v.Sort = "id"

            With cbbCategoria
                .DisplayMember = "id"
                .ValueMember = "id"
                .DataSource = v
            End With
        End Sub

        ''' <summary>
        ''' Calls m.costo_ultimo_periodo with a one-year window ending today, then reads the price
        ''' without VAT, current cost, last purchase price and margins. It uses either the local or
        ''' the dollar properties. The purchase margin is computed here from the price without VAT
        ''' and the last purchase price.
        ''' </summary>
        Private Sub actualizar_costos()

            If Not preciosEnDolares Then

                m.costo_ultimo_periodo(Date.Today.AddYears(-1), Date.Today)
                Dim monto_ultima_compra = m.ultimo_precio_compra_sin_iva
                lblPrecioSinIva.moneda = m.precio_sin_iva
                lblCosto.moneda = m.costo_actual
                lblUltimaCompra.moneda = monto_ultima_compra
                lblMargen.porcentaje(2) = m.margen
                lblMargenCompra.porcentaje(2) = Utilidades.margen(m.precio_sin_iva, monto_ultima_compra)
            Else
                m.costo_ultimo_periodo(Date.Today.AddYears(-1), Date.Today)
                Dim monto_ultima_compra_dolares = m.ultimo_precio_compra_sin_iva_dolares
                lblPrecioSinIva("$#,##0.00;($#,##0.00)") = m.precio_dolares_sin_iva
                lblCosto("$#,##0.00;($#,##0.00)") = m.costo_actual_dolares
                lblUltimaCompra("$#,##0.00;($#,##0.00)") = monto_ultima_compra_dolares
                lblMargen.porcentaje(2) = m.margen_dolares
                lblMargenCompra.porcentaje(2) = Utilidades.margen(m.precio_dolares_sin_iva, monto_ultima_compra_dolares)
            End If

        End Sub

        ''' <summary>
        ''' Shows stock in warehouse, quantity pending delivery and available quantity, each
        ''' formatted with the general "g" format.
        ''' </summary>
        Private Sub actualizar_existencias()
            lblEnBodega.Text = m.totalEnBodega.ToString("g")
            lblPendiente.Text = m.pendientes_entrega_total.ToString("g")
            lblDisponible.Text = m.disponibleActual(-1).ToString("g")
        End Sub

        ''' <summary>
        ''' Reuses the open images window when possible, otherwise creates one for m, then brings it
        ''' forward.
        ''' </summary>
        Private Sub ver_imagenes()
            If (Not Utilidades.se_puede_abrir(f_imagenes)) Then
                f_imagenes = New EditarImagenes(m)
            End If
            f_imagenes.Show()
            f_imagenes.Focus()
        End Sub

        ''' <summary>
        ''' Returns m.id when the dialog ends with OK, which guardar sets after a successful save,
        ''' and 0 otherwise. For example, a new product saved as id 42 returns 42.
        ''' </summary>
        Public Overloads Function ShowDialog(ByRef Owner As EditarLineasCompra) As Int32

            If MyBase.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ShowDialog = m.id
            Else
                ShowDialog = 0
            End If

        End Function

        ''' <summary>
        ''' Shows how many conversion lines the product has, looked up by m.id. It is called on load
        ''' and whenever the conversions window raises Actualizado.
        ''' </summary>
        Private Sub calcular_lineas()
            lblLineasConversiones.Text = Producto.total_lineas_conversiones(m.id)
        End Sub

        Private Sub ver_conversiones()
            If (Not Utilidades.se_puede_abrir(f_conversiones)) Then
                f_conversiones = New EditarConversionesProducto(m)
            End If
            f_conversiones.Show()
            f_conversiones.Focus()
        End Sub

        ''' <summary>
        ''' The checks run in order, and each failure shows a message, focuses the field and returns
        ''' without saving: branch-office configuration, empty code, empty name, then maximum below
        ''' minimum. They read m rather than the controls, so they rely on the handlers having
        ''' copied the values.
        ''' </summary>
        Protected Overrides Sub guardar()

            Dim parametro_general As New ParametroGeneral()

            If (parametro_general.es_sucursal) Then
                MessageBox.Show("No puede modificar productos porque el sistema está configurado como sucursal.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            If (String.IsNullOrEmpty(m.codigo)) Then
                MessageBox.Show(String.Format(My.Resources.CampoVacio, "Código"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtCodigo.Focus()
                Exit Sub
            End If

            If (String.IsNullOrEmpty(m.nombre)) Then
                MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNombre.Focus()
                Exit Sub
            End If

            ' Only stock products are checked. For example, minimo 10 with maximo 5 is rejected,
            ' while a service's values are not compared.
            If (m.lleva_inventario AndAlso m.maximo < m.minimo) Then
                MessageBox.Show("El máximo no puede ser menor al mínimo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtMaximo.Focus()
                Exit Sub
            End If

            Try
                ' After the first insert, the new id is copied and nuevo_registro is cleared, so a
                ' later save in the same window runs update instead of inserting again.
                If (nuevo_registro) Then
                    m.insert()
                    btnListas.Enabled = True
                    btnConversiones.Enabled = True
                    btnImagenes.Enabled = True
                    id = m.id
                    nuevo_registro = False
                Else
                    m.update()
                End If
                OnActualizado(m.id)
                Me.Text = m.titulo(nuevo_registro)

                ' OK is set before the form may stay open, so ShowDialog still returns the id if
                ' the user closes it later.
                Me.DialogResult = Windows.Forms.DialogResult.OK

                ' With several price lists the form stays open so prices can be edited per list;
                ' otherwise it closes right after saving.
                If (ListaPrecios.hay_varias) Then
                    reset(btnConversiones)
                Else
                    Me.Close()
                End If

            Catch ex As Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

        End Sub

        ''' <summary>
        ''' The window title is rebuilt on every keystroke, so it tracks the name as it is typed.
        ''' </summary>
        Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
            If (inicializado) Then
                m.nombre = txtNombre.Text
                Me.Text = m.titulo(nuevo_registro)
            End If
        End Sub

        Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
            If (inicializado) Then
                m.codigo = txtCodigo.Text
            End If
        End Sub

        ''' <summary>
        ''' Runs on Validated, after the user leaves the box. It stores the typed price in its own
        ''' currency and derives the other one using tasa_dolares from a freshly created
        ''' ParametroGeneral, then refreshes costs and margins.
        ''' </summary>
        Private Sub txtPrecio_Validated(sender As Object, e As EventArgs) Handles txtPrecio.Validated
            If (inicializado) Then
                If Not preciosEnDolares Then
                    m.precio = txtPrecio.numero
                    m.precio_dolares = Moneda.aDolares(m.precio, (New ParametroGeneral()).tasa_dolares)
                Else
                    m.precio_dolares = txtPrecio.numero
                    m.precio = Moneda.deDolares(m.precio_dolares, (New ParametroGeneral()).tasa_dolares)
                End If
                actualizar_costos()
            End If
        End Sub

        ''' <summary>
        ''' Stores the selected category id as text.
        ''' </summary>
        Private Sub cbbCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCategoria.SelectedIndexChanged
            If (inicializado) Then
                m.categoria = cbbCategoria.SelectedValue.ToString()
            End If
        End Sub

        Private Sub txtMensaje_TextChanged(sender As Object, e As EventArgs) Handles txtMensaje.TextChanged
            If (inicializado) Then
                m.mensaje = txtMensaje.Text
            End If
        End Sub

        ''' <summary>
        ''' Both radio buttons raise CheckedChanged when the choice switches, so the Checked test
        ''' makes only the newly selected one act. Switching to a stock product clears and disables
        ''' the service cost and sets es_compuesto to False.
        ''' </summary>
        Private Sub rbProducto_CheckedChanged(sender As Object, e As EventArgs) Handles rbProducto.CheckedChanged
            If (inicializado AndAlso rbProducto.Checked) Then
                m.lleva_inventario = True
                txtMinimo.Enabled = True
                lblMinimo.Enabled = True
                txtMaximo.Enabled = True
                lblMaximo.Enabled = True
                m.es_compuesto = False
                With txtCosto
                    .Text = String.Empty
                    .numero = 0D
                    .Enabled = False
                    .BackColor = System.Drawing.SystemColors.Control
                End With
                lblCostoServicio.Enabled = False
                txtMinimo.Focus()
                txtMinimo.SelectAll()
                modificado = True

                actualizar_costos()

            End If
        End Sub

        ''' <summary>
        ''' Switching to a service resets costo_servicio to zero and disables the minimum and
        ''' maximum boxes. Unlike cargar_datos, it does not change m.minimo or m.maximo here.
        ''' </summary>
        Private Sub rbServicio_CheckedChanged(sender As Object, e As EventArgs) Handles rbServicio.CheckedChanged
            If (inicializado AndAlso rbServicio.Checked) Then
                m.lleva_inventario = False
                txtCosto.Enabled = True
                txtCosto.BackColor = System.Drawing.SystemColors.Window
                lblCostoServicio.Enabled = True
                txtMinimo.Enabled = False
                lblMinimo.Enabled = False
                txtMaximo.Enabled = False
                lblMaximo.Enabled = False
                modificado = True
                m.costo_servicio = 0D
                txtCosto.numero = 0D
                txtCosto.Focus()
                txtCosto.SelectAll()

                actualizar_costos()

            End If
        End Sub

        Private Sub chkInsumo_CheckedChanged(sender As Object, e As EventArgs) Handles chkInsumo.CheckedChanged
            If (inicializado) Then
                m.es_insumo = chkInsumo.Checked
                txtPrecio.Enabled = Not m.es_insumo
            End If
        End Sub

        ''' <summary>
        ''' TextChanged fires on each keystroke, so the service cost and the cost labels update
        ''' while typing.
        ''' </summary>
        Private Sub txtCosto_TextChanged(sender As Object, e As EventArgs) Handles txtCosto.TextChanged
            If (inicializado) Then
                m.costo_servicio = txtCosto.numero
                actualizar_costos()
            End If
        End Sub

        Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
            guardar()
        End Sub

        ''' <summary>
        ''' Minimum and maximum are copied on Validated, that is, only after focus leaves the box.
        ''' </summary>
        Private Sub txtMinimo_Validated(sender As Object, e As EventArgs) Handles txtMinimo.Validated
            If (inicializado) Then
                m.minimo = txtMinimo.numero
            End If
        End Sub

        Private Sub txtMaximo_Validated(sender As Object, e As EventArgs) Handles txtMaximo.Validated
            If (inicializado) Then
                m.maximo = txtMaximo.numero
            End If
        End Sub

        Private Sub chkInactivo_CheckedChanged(sender As Object, e As EventArgs) Handles chkInactivo.CheckedChanged
            If (inicializado) Then
                m.desactivado = chkInactivo.Checked
            End If
        End Sub

        Private Sub btnListas_Click(sender As Object, e As EventArgs) Handles btnListas.Click
            If (Not Utilidades.se_puede_abrir(f_precios)) Then
                f_precios = New EditarPreciosProductos(m)
            End If
            f_precios.Show()
            f_precios.Focus()
        End Sub

        ''' <summary>
        ''' Closes every child window that Utilidades.cerrar_si_se_puede still considers open, since
        ''' they all hold the same m.
        ''' </summary>
        Private Sub EditarProducto_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
            Utilidades.cerrar_si_se_puede(f_precios)
            Utilidades.cerrar_si_se_puede(f_conversiones)
            Utilidades.cerrar_si_se_puede(f_campos)
            Utilidades.cerrar_si_se_puede(f_imagenes)
        End Sub

        ''' <summary>
        ''' F1 opens images and F2 opens conversions, only while the matching button is enabled, so
        ''' the keys follow the same availability as the buttons.
        ''' </summary>
        Private Sub EditarProducto_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

            If e.KeyCode = Keys.F1 And btnImagenes.Enabled Then
                ver_imagenes()
                Exit Sub
            End If

            If e.KeyCode = Keys.F2 And btnConversiones.Enabled Then
                ver_conversiones()
                Exit Sub
            End If

        End Sub

        Private Sub btnConversiones_Click(sender As Object, e As EventArgs) Handles btnConversiones.Click
            ver_conversiones()
        End Sub

        Private Sub btnImagenes_Click(sender As Object, e As EventArgs) Handles btnImagenes.Click
            ver_imagenes()
        End Sub

        ''' <summary>
        ''' Opens or reuses the additional fields window for m.
        ''' </summary>
        Private Sub btnCamposAdicionales_Click(sender As Object, e As EventArgs) Handles btnCamposAdicionales.Click

            If (Not Utilidades.se_puede_abrir(f_campos)) Then
                f_campos = New EditarCamposAdicionalesProducto(m)
            End If

            f_campos.Show()
            f_campos.Focus()
        End Sub

        ''' <summary>
        ''' Stores quote observations trimmed of surrounding whitespace.
        ''' </summary>
        Private Sub txtObservacionesCotizacion_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtObservacionesCotizacion.TextChanged
            If (inicializado) Then
                m.observaciones_cotizacion = txtObservacionesCotizacion.Text.Trim
            End If
        End Sub

        Private Sub txtFobQuetzales_Validated(sender As Object, e As EventArgs) Handles txtFobQuetzales.Validated
            If (inicializado) Then
                m.fob_quetzales = txtFobQuetzales.numero
            End If
        End Sub

        Private Sub txtFobDolares_Validated(sender As Object, e As EventArgs) Handles txtFobDolares.Validated
            If (inicializado) Then
                m.fob_dolares = txtFobDolares.numero
            End If
        End Sub

        ''' <summary>
        ''' Resets both boxes to zero, enables only the percentage box and sets the type. The value
        ''' itself reaches m.limite_descuento when txtPorcentaje is validated.
        ''' </summary>
        Private Sub rbPorcentaje_CheckedChanged(sender As Object, e As EventArgs) Handles rbPorcentaje.CheckedChanged
            If (inicializado) Then
                txtMonto.numero = 0D
                txtMonto.Enabled = False
                txtPorcentaje.numero = 0D
                txtPorcentaje.Enabled = True
                txtPorcentaje.Focus()
                m.limite_descuento_tipo = "porcentaje"
                modificado = True
            End If
        End Sub

        ''' <summary>
        ''' The same reset as the percentage option, but it enables only the amount box and sets the
        ''' type to "monto".
        ''' </summary>
        Private Sub rbMonto_CheckedChanged(sender As Object, e As EventArgs) Handles rbMonto.CheckedChanged
            If (inicializado) Then
                txtMonto.numero = 0D
                txtMonto.Enabled = True
                txtPorcentaje.numero = 0D
                txtPorcentaje.Enabled = False
                txtMonto.Focus()
                m.limite_descuento_tipo = "monto"
                modificado = True
            End If
        End Sub

        ''' <summary>
        ''' Stores the DESACTIVADO marker in limite_descuento, which is the value the constructor
        ''' compares to restore this option. The type is set to "porcentaje".
        ''' </summary>
        Private Sub rbDesactivado_CheckedChanged(sender As Object, e As EventArgs) Handles rbDesactivado.CheckedChanged
            If (inicializado) Then
                txtMonto.numero = 0D
                txtMonto.Enabled = False
                txtPorcentaje.numero = 0D
                txtPorcentaje.Enabled = False
                m.limite_descuento_tipo = "porcentaje"
                m.limite_descuento = LimitesDescuentoProductos.DESACTIVADO
                modificado = True
            End If
        End Sub

        ''' <summary>
        ''' Percentage and amount both go into the same limite_descuento field;
        ''' limite_descuento_tipo tells which meaning applies.
        ''' </summary>
        Private Sub txtPorcentaje_Validated(sender As Object, e As EventArgs) Handles txtPorcentaje.Validated
            If (inicializado) Then
                m.limite_descuento = txtPorcentaje.numero
                modificado = True
            End If
        End Sub

        Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
            If (inicializado) Then
                m.limite_descuento = txtMonto.numero
                modificado = True
            End If
        End Sub

        Private Sub actualizar_conversiones() Handles f_conversiones.Actualizado
            calcular_lineas()
        End Sub


    End Class

End Namespace
