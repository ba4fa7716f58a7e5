' Edits one book-type product in a dialog, either creating a new record or loading an existing one
' by id. The constructor formats the inputs, fills the autocomplete lists, builds or loads the
' ProductoLibro record, applies edit permissions and the discount-limit state, and only then sets
' inicializado so that change handlers begin copying control values into the record. Most fields
' are written back as the user types or leaves a control, but author, subject area, collection,
' review and presentation are copied only when saving. guardar validates, inserts or updates,
' raises OnActualizado, and then either resets for further entry or closes. Secondary windows for
' prices, conversions, images and extra fields are built from the same record and are closed
' together with this form.
Imports DORSANIA.Dal

Namespace Gui
Public Class EditarProductoLibro
    ''' <summary>
    ''' Holds the product being edited. Every handler writes into it once inicializado is set, and
    ''' guardar persists it.
    ''' </summary>
    Dim m As ProductoLibro
    Dim f_precios As EditarPreciosProductos
    Dim f_imagen As SeleccionarImagen
    Dim f_campos As EditarCamposAdicionalesProducto
    ''' <summary>
    ''' Declared WithEvents so that actualizar_conversiones can handle its Actualizado event and
    ''' refresh the conversion line count.
    ''' </summary>
    Private WithEvents f_conversiones As EditarConversionesProducto

    ''' <summary>
    ''' Read once in the constructor from Sesion.parametros. It decides whether txtPrecio holds the
    ''' local price or the dollar price, and which cost and margin figures actualizar_costos shows.
    ''' </summary>
    Dim preciosEnDolares As Boolean

    ''' <summary>
    ''' Integer.MinValue as id_producto means a new product. The order matters: fields are formatted
    ''' and the record is loaded before the permission checks, and those checks run before
    ''' inicializado is set so that filling the controls does not fire the handlers that write back
    ''' into the record.
    ''' </summary>
    Public Sub New(Optional id_producto% = Integer.MinValue)
        InitializeComponent()

        Icon = My.Resources.catalogo

        Size = New Size(710, 755)

        Me.id = id_producto
        txtMonto.Formato = FMoneda
        txtPorcentaje.decimales = 6
        txtPorcentaje.Formato = FPorcentaje(3)
        txtCosto.Formato = FMoneda

        preciosEnDolares = Sesion.parametros.precios_en_dolares

        ' In dollar mode the three cost labels get a dollar display format through their indexed
        ' setter, starting at zero. actualizar_costos later fills them with the same format.
        If preciosEnDolares Then
            lblPrecioSinIva("$#,##0.00;($#,##0.00)") = 0
            lblCosto("$#,##0.00;($#,##0.00)") = 0
            lblUltimaCompra("$#,##0.00;($#,##0.00)") = 0
        End If

        txtPrecio.Formato = Venta.FPrecioUnitario(preciosEnDolares)
        txtPrecio.decimales = Sesion.parametros.decimales_precio_unitario_ventas
        txtMinimo.Formato = FDecimales(2)
        txtMaximo.Formato = FDecimales(2)
        txtFobQuetzales.Formato = FMoneda
        txtFobDolares.Formato = "$#,##0.00;($#,##0.00)"
        txtAutor.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtAutor.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtAutor.AutoCompleteCustomSource = ProductoLibro.listaAutores()

        txtAreaTematica.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtAreaTematica.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtAreaTematica.AutoCompleteCustomSource = ProductoLibro.listaAreasTematicas()

        txtColeccion.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtColeccion.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtColeccion.AutoCompleteCustomSource = ProductoLibro.listaColecciones()

        txtPresentacion.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtPresentacion.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtPresentacion.AutoCompleteCustomSource = ProductoLibro.listaPresentaciones()

        ' True only when the caller passed no id. For example, New EditarProductoLibro() gives
        ' nuevo_registro = True, and New EditarProductoLibro(15) loads product 15.
        nuevo_registro = id_producto = Integer.MinValue
        cargar_categorias()
        btnListas.Visible = ListaPrecios.hay_varias
        If nuevo_registro Then
            inicializar()
        Else
            cargarDatos()
            btnImagenes.Enabled = True
            btnCamposAdicionales.Enabled = True
        End If
        ' Runs for both new and loaded records, so the cost, margin and stock labels always
        ' reflect the record's state when the form opens.
        actualizar_costos()
        actualizar_existencias()

        Dim puede_editar = Permiso.permitido(Tarea.Tareas.EditarFichaProducto)
        ' The OrElse keeps the code locked when cargarDatos has already made it read-only because
        ' the product has sales, even for a user with edit permission.
        txtCodigo.ReadOnly = txtCodigo.ReadOnly OrElse Not puede_editar
        chkInactivo.Enabled = puede_editar
        txtNombre.ReadOnly = Not puede_editar
        cbbCategoria.Enabled = puede_editar
        txtAutor.ReadOnly = Not puede_editar
        txtAreaTematica.ReadOnly = Not puede_editar
        txtColeccion.ReadOnly = Not puede_editar
        txtPresentacion.ReadOnly = Not puede_editar
        txtPrecio.ReadOnly = Not puede_editar
        txtReseña.ReadOnly = Not puede_editar
        txtMensaje.ReadOnly = Not puede_editar
        ' AndAlso keeps the type radio buttons disabled when cargarDatos turned them off because
        ' the product has purchases; permission can only restrict further.
        rbProducto.Enabled = rbProducto.Enabled AndAlso puede_editar
        rbServicio.Enabled = rbServicio.Enabled AndAlso puede_editar
        txtCosto.ReadOnly = Not puede_editar
        txtMinimo.ReadOnly = Not puede_editar
        txtMaximo.ReadOnly = Not puede_editar
        txtObservacionesCotizacion.ReadOnly = Not puede_editar

        grLimiteDescuento.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.LimitesDescuentoProductos)
        ' A limit of -1 means no discount limit, and rbDesactivado_CheckedChanged writes the same
        ' value. Otherwise limite_descuento_tipo picks which box shows the stored amount, so a
        ' limit of 5 with type "monto" fills txtMonto with 5 and zeroes txtPorcentaje.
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

        Text = m.titulo(nuevo_registro)

        inicializado = True
    End Sub

    ''' <summary>
    ''' Builds a fresh record using the same Integer.MinValue sentinel as the constructor and shows
    ''' its defaults. Because this runs before inicializado is set, m.codigo keeps the record's own
    ''' default rather than being read back from txtCodigo.
    ''' </summary>
    Private Sub inicializar()
        m = New ProductoLibro(Integer.MinValue)
        With m
            cbbCategoria.SelectedValue = .categoria
            txtCodigo.Text = .codigo
            txtPrecio.numero = .precio
            txtMinimo.numero = .minimo
            txtMaximo.numero = .maximo
            txtFobQuetzales.numero = 0
            txtFobDolares.numero = 0
            .desactivado = False
        End With

    End Sub

    ''' <summary>
    ''' Loads the record by the id set in the constructor and fills every control from it.
    ''' inicializado is still False here, so setting rbProducto or rbServicio does not trigger their
    ''' handlers, which would otherwise wipe the cost and move focus.
    ''' </summary>
    Private Sub cargarDatos()
        m = New ProductoLibro(id)

        ' Once a product has sales its code can no longer be changed from this form.
        If m.tiene_ventas Then
            txtCodigo.ReadOnly = True
        End If

        With m
            txtCodigo.Text = .codigo
            txtNombre.Text = .nombre
            ' txtPrecio shows whichever currency is active. txtPrecio_Validated keeps the other
            ' currency in step when the user edits it.
            If Not preciosEnDolares Then
                txtPrecio.numero = .precio
            Else
                txtPrecio.numero = .precio_dolares
            End If
            txtFobDolares.numero = .fob_dolares
            txtFobQuetzales.numero = .fob_quetzales
            txtAutor.Text = .autor
            txtAreaTematica.Text = .area_tematica
            txtColeccion.Text = .coleccion
            txtReseña.Text = .resena
            txtPresentacion.Text = .presentacion
            cbbCategoria.SelectedValue = .categoria
            chkInsumo.Checked = .es_insumo
            chkInactivo.Checked = .desactivado

            ' Inventory items expose minimum and maximum. Services instead expose a manual cost
            ' and have their minimum and maximum forced to zero in the record.
            If .lleva_inventario Then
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
                .minimo = 0
                .maximo = 0
                txtMinimo.Clear()
                txtMaximo.Clear()
                txtMinimo.Enabled = False
                txtMaximo.Enabled = False
            End If

            ' Supplies cannot have their sale price edited; chkInsumo_CheckedChanged applies the
            ' same rule when the box is toggled later.
            txtPrecio.Enabled = Not .es_insumo
            calcular_lineas()
            btnListas.Enabled = True
            btnConversiones.Enabled = True
            txtMensaje.Text = .mensaje
            txtObservacionesCotizacion.Text = .observaciones_cotizacion

            ' A product with purchases cannot switch between product and service, and labelAviso
            ' is shown to tell the user why the options are greyed out.
            If m.tiene_compras Then
                rbProducto.Enabled = False
                rbServicio.Enabled = False
                labelAviso.Visible = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Categories are bound sorted by id, and id serves as both the displayed text and the value,
    ''' so SelectedValue matches the record's categoria directly.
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
    ''' Recomputes the cost, last purchase price and margin labels for the active currency, using a
    ''' one-year window ending today. It is called at startup, on price edits, on type changes and
    ''' on every change to the service cost.
    ''' </summary>
    Private Sub actualizar_costos()
        If Not preciosEnDolares Then
            m.costo_ultimo_periodo(Date.Today.AddYears(-1), Date.Today)
            Dim precio_ultima_compra = m.ultimo_precio_compra_sin_iva()

            lblPrecioSinIva.moneda = m.precio_sin_iva
            lblCosto.moneda = m.costo_actual
            lblUltimaCompra.moneda = precio_ultima_compra
            lblMargen.porcentaje(2) = m.margen
            ' The purchase margin compares the price without tax against the last purchase price.
            ' The stored margin shown above comes from the record itself.
            lblMargenCompra.porcentaje(2) = Utilidades.margen(m.precio_sin_iva, precio_ultima_compra)
        Else
            m.costo_ultimo_periodo(Date.Today.AddYears(-1), Date.Today)
            Dim precio_ultima_compra As Decimal = m.ultimo_precio_compra_sin_iva_dolares()

            lblPrecioSinIva("$#,##0.00;($#,##0.00)") = m.precio_dolares_sin_iva
            lblCosto("$#,##0.00;($#,##0.00)") = m.costo_actual_dolares
            lblUltimaCompra("$#,##0.00;($#,##0.00)") = precio_ultima_compra
            lblMargen.porcentaje(2) = m.margen_dolares
            lblMargenCompra.porcentaje(2) = Utilidades.margen(m.precio_dolares_sin_iva, precio_ultima_compra)
        End If
    End Sub

    ''' <summary>
    ''' Shows the warehouse stock, pending deliveries and available quantity with the general "g"
    ''' format, so whole quantities print without decimals.
    ''' </summary>
    Private Sub actualizar_existencias()
        lblEnBodega.Text = m.totalEnBodega.ToString("g")
        lblPendiente.Text = m.pendientes_entrega_total.ToString("g")
        lblDisponible.Text = m.disponibleActual(-1).ToString("g")
    End Sub

    ''' <summary>
    ''' Returns the saved product's id when the dialog ends with OK, and 0 otherwise, so a caller
    ''' such as a purchase-line editor can pick up a newly created product.
    ''' </summary>
    Public Overloads Function ShowDialog(ByRef Owner As EditarLineasCompra) As Integer
        If MyBase.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ShowDialog = m.id
        Else
            ShowDialog = 0
        End If
    End Function

    ''' <summary>
    ''' Shows how many conversion lines the product has, looked up by id. It is refreshed after
    ''' loading and whenever the conversions window raises Actualizado.
    ''' </summary>
    Private Sub calcular_lineas()
        lblLineasConversiones.Text = Producto.total_lineas_conversiones(m.id)
    End Sub

    ''' <summary>
    ''' A new conversions window is created only when Utilidades.se_puede_abrir rejects the current
    ''' one; otherwise the existing window is shown and focused again.
    ''' </summary>
    Private Sub ver_conversiones()
        If Not Utilidades.se_puede_abrir(f_conversiones) Then
            f_conversiones = New EditarConversionesProducto(m)
        End If
        f_conversiones.Show()
        f_conversiones.Focus()
    End Sub

    Private WithEvents f_imagenes As EditarImagenes
    Private Sub ver_imagenes()
        If Not Utilidades.se_puede_abrir(f_imagenes) Then
            f_imagenes = New EditarImagenes(m)
        End If
        f_imagenes.Show()
        f_imagenes.Focus()
    End Sub

    ''' <summary>
    ''' Checks are ordered so that the first failing one stops the save and focuses its field. The
    ''' checks are: branch-office mode, empty code, empty name, and maximum below minimum.
    ''' </summary>
    Protected Overrides Sub guardar()
        Dim parametros = New ParametroGeneral
        If parametros.es_sucursal Then
            MessageBox.Show("No puede modificar productos porque el sistema está configurado como sucursal.",
                           Application.ProductName,
                           MessageBoxButtons.OK,
                           MessageBoxIcon.Warning)
            Return
        End If

        If String.IsNullOrEmpty(m.codigo) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Código"),
                           Application.ProductName,
                           MessageBoxButtons.OK,
                           MessageBoxIcon.Warning)
            txtCodigo.Focus()
            Return
        End If

        If String.IsNullOrEmpty(m.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"),
                           Application.ProductName,
                           MessageBoxButtons.OK,
                           MessageBoxIcon.Warning)
            txtNombre.Focus()
            Return
        End If

        ' Only inventory items are checked, so a service with its minimum and maximum zeroed
        ' passes. For example, minimum 10 and maximum 5 is rejected.
        If m.lleva_inventario AndAlso m.maximo < m.minimo Then
            MessageBox.Show("El máximo no puede ser menor al mínimo.",
                          Application.ProductName,
                          MessageBoxButtons.OK,
                          MessageBoxIcon.Warning)
            txtMaximo.Focus()
            Return
        End If

        ' These five text fields have no change handlers, so this is the only place where their
        ' control values reach the record.
        With m
            .autor = txtAutor.Text
            .area_tematica = txtAreaTematica.Text
            .coleccion = txtColeccion.Text
            .resena = txtReseña.Text
            .presentacion = txtPresentacion.Text
        End With

        Try
            ' After an insert, id and nuevo_registro are updated so that a later save on the same
            ' form performs an update instead of a second insert, and the windows that need an id
            ' are enabled.
            If nuevo_registro Then
                m.insert()

                btnConversiones.Enabled = True
                btnImagenes.Enabled = True
                id = m.id
                nuevo_registro = False
            Else
                m.update()
            End If

            OnActualizado(m.id)

            Text = m.titulo(nuevo_registro)

            ' Set before the reset or close, so the ShowDialog overload sees OK and returns m.id.
            DialogResult = Windows.Forms.DialogResult.OK

            'si hay varias listas de precios, entonces limpiar el registro para continuar
            If ListaPrecios.hay_varias Then
                ' With several price lists the form stays open after saving, presumably so the
                ' per-list prices can be edited, and the existing comment describes the reset.
                ' With a single list the form closes right away.
                reset(btnConversiones)
            Else
                Close()
            End If

        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the window title in step with the name as it is typed.
    ''' </summary>
    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If inicializado Then
            m.nombre = txtNombre.Text
            Text = m.titulo(nuevo_registro)
        End If
    End Sub

    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
        If inicializado Then
            m.codigo = txtCodigo.Text
        End If
    End Sub


    ''' <summary>
    ''' Runs when the field loses focus, not on every keystroke. The edited currency is stored as
    ''' entered, and the other currency is derived at the current dollar rate, rounded to 2
    ''' decimals, so both prices always stay in step.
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
            'precio modificará otros también
            actualizar_costos()
        End If
    End Sub

    Private Sub cbbCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCategoria.SelectedIndexChanged
        If inicializado Then
            m.categoria = cbbCategoria.SelectedValue.ToString
        End If
    End Sub

    Private Sub txtMensaje_TextChanged(sender As Object, e As EventArgs) Handles txtMensaje.TextChanged
        If inicializado Then
            m.mensaje = txtMensaje.Text
        End If
    End Sub

    ''' <summary>
    ''' Switching to an inventory product clears the compound flag and empties and disables the
    ''' service cost, then moves focus to the minimum. The Checked test skips the event raised by
    ''' the radio button being unchecked.
    ''' </summary>
    Private Sub rbProducto_CheckedChanged(sender As Object, e As EventArgs) Handles rbProducto.CheckedChanged
        If inicializado AndAlso rbProducto.Checked Then
            With m
                .lleva_inventario = True
                txtMinimo.Enabled = True
                lblMinimo.Enabled = True
                txtMaximo.Enabled = True
                lblMaximo.Enabled = True
                .es_compuesto = False
                With txtCosto
                    .Text = String.Empty
                    .numero = 0
                    .Enabled = False
                    .BackColor = SystemColors.Control
                End With
                lblCostoServicio.Enabled = False
                txtMinimo.Focus()
                txtMinimo.SelectAll()
                modificado = True

                actualizar_costos()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Switching to a service resets the service cost to zero in both the record and the box, and
    ''' focuses it for entry. Minimum and maximum are disabled but not cleared in the record here.
    ''' </summary>
    Private Sub rbServicio_CheckedChanged(sender As Object, e As EventArgs) Handles rbServicio.CheckedChanged
        If inicializado AndAlso rbServicio.Checked Then
            m.lleva_inventario = False
            txtCosto.Enabled = True
            txtCosto.BackColor = SystemColors.Window
            lblCostoServicio.Enabled = True
            txtMinimo.Enabled = False
            lblMinimo.Enabled = False
            txtMaximo.Enabled = False
            lblMaximo.Enabled = False
            modificado = True
            m.costo_servicio = 0
            txtCosto.numero = 0
            txtCosto.Focus()
            txtCosto.SelectAll()

            actualizar_costos()
        End If
    End Sub

    Private Sub chkInsumo_CheckedChanged(sender As Object, e As EventArgs) Handles chkInsumo.CheckedChanged
        If inicializado Then
            m.es_insumo = chkInsumo.Checked
            txtPrecio.Enabled = Not m.es_insumo
        End If
    End Sub


    ''' <summary>
    ''' Fires on every keystroke, so the margins recompute live as the service cost is typed.
    ''' </summary>
    Private Sub txtCosto_TextChanged(sender As Object, e As EventArgs) Handles txtCosto.TextChanged
        If inicializado Then
            m.costo_servicio = txtCosto.Numero
            actualizar_costos()
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Minimum and maximum reach the record only on Validated. guardar's max-below-min check
    ''' compares those stored values, not the raw text.
    ''' </summary>
    Private Sub txtMinimo_Validated(sender As Object, e As EventArgs) Handles txtMinimo.Validated
        If inicializado Then
            m.minimo = txtMinimo.Numero
        End If
    End Sub

    Private Sub txtMaximo_Validated(sender As Object, e As EventArgs) Handles txtMaximo.Validated
        If inicializado Then
            m.maximo = txtMaximo.Numero
        End If
    End Sub

    Private Sub chkInactivo_CheckedChanged(sender As Object, e As EventArgs) Handles chkInactivo.CheckedChanged
        If inicializado Then
            m.desactivado = chkInactivo.Checked
        End If
    End Sub

    Private Sub btnListas_Click(sender As Object, e As EventArgs) Handles btnListas.Click
        If Not Utilidades.se_puede_abrir(f_precios) Then
            f_precios = New EditarPreciosProductos(m)
        End If
        f_precios.Show()
        f_precios.Focus()
    End Sub

    ''' <summary>
    ''' Closes every secondary window this form may have opened, so none is left editing a record
    ''' whose form has gone.
    ''' </summary>
    Private Sub EditarProductoLibro_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_precios)
        Utilidades.cerrar_si_se_puede(f_conversiones)
        Utilidades.cerrar_si_se_puede(f_imagen)
        Utilidades.cerrar_si_se_puede(f_campos)
        Utilidades.cerrar_si_se_puede(f_imagenes)
    End Sub

    ''' <summary>
    ''' F1 opens images and F2 opens conversions, but only while their buttons are enabled, which
    ''' for a new product means after its first save.
    ''' </summary>
    Private Sub EditarProductoLibro_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 And btnImagenes.Enabled Then
            ver_imagenes()
        ElseIf e.KeyCode = Keys.F2 And btnConversiones.Enabled Then
            ver_conversiones()
        End If
    End Sub

    Private Sub btnImagenes_Click(sender As Object, e As EventArgs) Handles btnImagenes.Click
        ver_imagenes()
    End Sub

    Private Sub btnConversiones_Click(sender As Object, e As EventArgs) Handles btnConversiones.Click
        ver_conversiones()
    End Sub


    Private Sub btnCamposAdicionales_Click(sender As Object, e As EventArgs) Handles btnCamposAdicionales.Click
        If Not Utilidades.se_puede_abrir(f_campos) Then
            f_campos = New EditarCamposAdicionalesProducto(m)
        End If
        f_campos.Show()
        f_campos.Focus()
    End Sub

    ''' <summary>
    ''' Stored trimmed, so leading and trailing spaces are never saved.
    ''' </summary>
    Private Sub txtObservacionesCotizacion_TextChanged(sender As Object, e As EventArgs) Handles txtObservacionesCotizacion.TextChanged
        If inicializado Then
            m.observaciones_cotizacion = txtObservacionesCotizacion.Text.Trim
        End If
    End Sub

    Private Sub txtFobQuetzales_Validated(sender As Object, e As EventArgs) Handles txtFobQuetzales.Validated
        If inicializado Then
            m.fob_quetzales = txtFobQuetzales.Numero
        End If
    End Sub

    Private Sub txtFobDolares_Validated(sender As Object, e As EventArgs) Handles txtFobDolares.Validated
        If inicializado Then
            m.fob_dolares = txtFobDolares.Numero
        End If
    End Sub

    ''' <summary>
    ''' Changing the limit type zeroes both boxes and enables only the matching one. The amount
    ''' itself reaches the record only when txtPorcentaje or txtMonto is validated.
    ''' </summary>
    Private Sub rbPorcentaje_CheckedChanged(sender As Object, e As EventArgs) Handles rbPorcentaje.CheckedChanged
        If inicializado Then
            txtMonto.numero = 0
            txtMonto.Enabled = False
            txtPorcentaje.numero = 0
            txtPorcentaje.Enabled = True
            txtPorcentaje.Focus()
            m.limite_descuento_tipo = "porcentaje"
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
            m.limite_descuento_tipo = "monto"
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Disabling the limit stores -1, the same value the constructor treats as no limit.
    ''' </summary>
    Private Sub rbDesactivado_CheckedChanged(sender As Object, e As EventArgs) Handles rbDesactivado.CheckedChanged
        If inicializado Then
            txtMonto.numero = 0
            txtMonto.Enabled = False
            txtPorcentaje.numero = 0
            txtPorcentaje.Enabled = False
            'dejar el tipo de descuento por defecto 
            m.limite_descuento_tipo = "porcentaje"
            m.limite_descuento = -1
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the percentage as typed, using the 6 decimals set in the constructor.
    ''' limite_descuento_tipo was already set by the radio handler.
    ''' </summary>
    Private Sub txtPorcentaje_Validated(sender As Object, e As EventArgs) Handles txtPorcentaje.Validated
        If inicializado Then
            m.limite_descuento = txtPorcentaje.Numero
            modificado = True
        End If
    End Sub

    Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If inicializado Then
            m.limite_descuento = txtMonto.Numero
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Raised by the conversions window, so the line count label updates as soon as conversions are
    ''' edited.
    ''' </summary>
    Private Sub actualizar_conversiones() Handles f_conversiones.Actualizado
        calcular_lineas()
    End Sub

End Class
End Namespace
