' A modal form for creating or editing a consignment book product, kept in a ProductoLibro object
' that the controls read from and write back to. The constructor either builds a blank consignment
' product or loads an existing one by id, then fills the controls, applies edit permissions and
' sets the discount-limit controls. Only after that does it set inicializado, which the change and
' validation handlers check before copying control values into the product. guardar validates,
' inserts or updates, and closes with OK, so the overloaded ShowDialog can return the saved id.
' Price, extra-field and image windows are opened on the same product and closed with this form.
Imports DORSANIA.General.Controles.Edicion

Namespace Gui
Public Class EditarProductoLibroConsignacion
    ''' <summary>
    ''' The product being edited; it is created in inicializar or cargarDatos, and every handler and
    ''' guardar read and write this instance.
    ''' </summary>
    Private m As ProductoLibro
    Private f_precios As EditarPreciosProductos
    Private f_campos As EditarCamposAdicionalesProducto
    ''' <summary>
    ''' Taken from the session parameters once in the constructor. It decides whether txtPrecio
    ''' edits precio or precio_dolares, and which cost figures actualizar_costos shows.
    ''' </summary>
    Private preciosEnDolares As Boolean

    ''' <summary>
    ''' The default Integer.MinValue means a new product; any other value is loaded as an existing
    ''' id.
    ''' </summary>
    Public Sub New(Optional ByVal id_producto As Integer = Integer.MinValue)
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = My.Resources.catalogo
        Me.Size = New Size(710, 640)
        Me.id = id_producto
        Me.txtMonto.Formato = Constantes.FMoneda
        Me.txtPorcentaje.decimales = 6
        Me.txtPorcentaje.Formato = Constantes.FPorcentaje(3)

        Me.txtAutor.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Me.txtAutor.AutoCompleteSource = AutoCompleteSource.CustomSource
        ' Each author, subject area, collection and presentation box suggests from its
        ' ProductoLibro list and appends the match as the user types.
        Me.txtAutor.AutoCompleteCustomSource = ProductoLibro.listaAutores

        Me.txtAreaTematica.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Me.txtAreaTematica.AutoCompleteSource = AutoCompleteSource.CustomSource
        Me.txtAreaTematica.AutoCompleteCustomSource = ProductoLibro.listaAreasTematicas

        Me.txtColeccion.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Me.txtColeccion.AutoCompleteSource = AutoCompleteSource.CustomSource
        Me.txtColeccion.AutoCompleteCustomSource = ProductoLibro.listaColecciones

        Me.txtPresentacion.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Me.txtPresentacion.AutoCompleteSource = AutoCompleteSource.CustomSource
        Me.txtPresentacion.AutoCompleteCustomSource = ProductoLibro.listaPresentaciones

        ' This flag chooses between inicializar and cargarDatos below, and between insert and
        ' update in guardar.
        Me.nuevo_registro = (id_producto = Integer.MinValue)
        cargarCategorias()

        preciosEnDolares = Sesion.parametros.precios_en_dolares
        If preciosEnDolares Then
            lblPrecioSinIva("$#,##0.00;($#,##0.00)") = 0D
            lblUltimaCompra("$#,##0.00;($#,##0.00)") = 0D
        End If

        ' The price box's format depends on the currency mode, and its decimals come from the
        ' sales unit-price parameter.
        txtPrecio.Formato = Venta.FPrecioUnitario(preciosEnDolares)
        txtPrecio.decimales = Sesion.parametros.decimales_precio_unitario_ventas

        ' The price-lists button is only shown when more than one price list exists.
        If Not ListaPrecios.hay_varias Then
            btnListas.Visible = False
        Else
            btnListas.Visible = True
        End If

        If Me.nuevo_registro Then
            inicializar()
        Else
            cargarDatos()
        End If

        ' Both refreshes read the product, so they must run after inicializar or cargarDatos has
        ' created it.
        actualizar_costos()
        actualizar_existencias()

        Dim permiso_editar As Boolean = Permiso.permitido(Tarea.Tareas.EditarFichaProducto)

        ' The code stays read-only for users without EditarFichaProducto and for products that
        ' already have sales.
        txtCodigo.ReadOnly = Not permiso_editar OrElse m.tiene_ventas
        chkInactivo.Enabled = permiso_editar
        txtNombre.ReadOnly = Not permiso_editar
        cbbCategoria.Enabled = permiso_editar
        txtAutor.ReadOnly = Not permiso_editar
        txtAreaTematica.ReadOnly = Not permiso_editar
        txtColeccion.ReadOnly = Not permiso_editar
        txtPresentacion.ReadOnly = Not permiso_editar
        txtPrecio.ReadOnly = Not permiso_editar
        txtReseña.ReadOnly = Not permiso_editar
        txtMensaje.ReadOnly = Not permiso_editar
        txtObservacionesCotizacion.ReadOnly = Not permiso_editar

        ' The discount-limit group is enabled only by its own task permission, separate from the
        ' general edit permission.
        grLimiteDescuento.Enabled = Sesion.permitidos().tareaPermitida(Tarea.Tareas.LimitesDescuentoProductos)
        ' A limit of -1 means no discount limit, and rbDesactivado_CheckedChanged writes exactly
        ' that value. Otherwise the type string picks which box holds the amount. With
        ' inicializado still False, checking these radio buttons here does not run their handlers'
        ' resets.
        If m.limite_descuento = -1 Then
            Me.rbDesactivado.Checked = True
            Me.txtPorcentaje.Enabled = False
            Me.txtPorcentaje.numero = 0

            Me.txtMonto.Enabled = False
            Me.txtMonto.numero = 0
        Else
            ' A type other than "porcentaje" or "monto" matches no case, so no radio button is
            ' checked and both boxes keep their designer state.
            Select Case m.limite_descuento_tipo
                Case "porcentaje"
                    Me.rbPorcentaje.Checked = True
                    Me.txtPorcentaje.Enabled = True
                    Me.txtPorcentaje.numero = m.limite_descuento

                    Me.txtMonto.Enabled = False
                    Me.txtMonto.numero = 0
                Case "monto"
                    Me.rbMonto.Checked = True
                    Me.txtPorcentaje.Enabled = False
                    Me.txtPorcentaje.numero = 0

                    Me.txtMonto.Enabled = True
                    Me.txtMonto.numero = m.limite_descuento
            End Select
        End If

        Me.Text = m.titulo(nuevo_registro, False)

        ' This must be the last step. Until it runs, every handler skips its write-back, so
        ' filling the controls above does not mark the product modified or overwrite its values.
        Me.inicializado = True
    End Sub

    Private Sub inicializar()
        ' Integer.MinValue builds an unsaved product. Its default category, code and price are
        ' shown, and it is marked active and consignment before any user input.
        Me.m = New ProductoLibro(Integer.MinValue)
        With Me.m
            Me.cbbCategoria.SelectedValue = .categoria
            Me.txtCodigo.Text = .codigo
            Me.txtPrecio.numero = .precio
            .desactivado = False
            .es_consignacion = True
        End With
    End Sub

    Private Sub cargarDatos()
        ' Loads the existing product by id. A product with sales gets a read-only code field,
        ' which the constructor enforces again.
        Me.m = New ProductoLibro(Me.id)
        If Me.m.tiene_ventas Then
            Me.txtCodigo.ReadOnly = True
        End If

        With Me.m
            Me.txtCodigo.Text = .codigo
            Me.txtNombre.Text = .nombre
            If Not preciosEnDolares Then
                Me.txtPrecio.numero = .precio
            Else
                Me.txtPrecio.numero = .precio_dolares
            End If
            Me.txtAutor.Text = .autor
            Me.txtAreaTematica.Text = .area_tematica
            Me.txtColeccion.Text = .coleccion
            Me.txtReseña.Text = .resena
            Me.txtPresentacion.Text = .presentacion
            Me.cbbCategoria.SelectedValue = .categoria
            Me.chkInsumo.Checked = .es_insumo
            Me.chkInactivo.Checked = .desactivado
            ' The product's minimum and maximum are set to zero in memory as it loads, so a later
            ' update saves them as zero.
            .minimo = 0
            .maximo = 0
            Me.txtPrecio.Enabled = Not .es_insumo

            ' Price lists, extra fields and images need a saved product, so they are enabled here.
            ' For a new product only lists and images are enabled, after guardar inserts it.
            Me.btnListas.Enabled = True
            Me.txtMensaje.Text = .mensaje
            Me.txtObservacionesCotizacion.Text = .observaciones_cotizacion
        End With
        Me.btnCamposAdicionales.Enabled = True
        Me.btnImagenes.Enabled = True
    End Sub

    Private Sub cargarCategorias()
        ' All categories are bound through a view sorted by id, showing and using the id column.
        ' The category change handler stores that id as a string.
        Dim tabla = Categoria.listaTodas
        Dim vista = New DataView(tabla)
        vista.Sort = "id"

        With Me.cbbCategoria
            .DisplayMember = "id"
            .ValueMember = "id"
            .DataSource = vista
        End With
    End Sub

    ''' <summary>
    ''' The label shows the price without IVA, the latest cost and the margin between them, in
    ''' dollars or local currency. It reruns whenever the price is validated.
    ''' </summary>
    Private Sub actualizar_costos()
        Dim costo_mas_reciente As Decimal

        If Not preciosEnDolares Then
            costo_mas_reciente = Me.m.costo_actual

            Me.lblPrecioSinIva.moneda = Me.m.precio_sin_iva
            Me.lblUltimaCompra.moneda = costo_mas_reciente
            Me.lblMargenCompra.porcentaje = Utilidades.margen(Me.m.precio_sin_iva, costo_mas_reciente)
        Else
            costo_mas_reciente = Me.m.costo_actual_dolares

            Me.lblPrecioSinIva("$#,##0.00;($#,##0.00)") = Me.m.precio_dolares_sin_iva
            Me.lblUltimaCompra("$#,##0.00;($#,##0.00)") = costo_mas_reciente
            Me.lblMargenCompra.porcentaje = Utilidades.margen(Me.m.precio_dolares_sin_iva, costo_mas_reciente)
        End If
    End Sub

    Private Sub actualizar_existencias()
        ' Stock in warehouse, pending deliveries and available quantity use the "g" general
        ' numeric format.
        Me.lblEnBodega.Text = Me.m.totalEnBodega.ToString("g")
        Me.lblPendiente.Text = Me.m.pendientes_entrega_total.ToString("g")
        Me.lblDisponible.Text = Me.m(-1).ToString("g")
    End Sub

    ''' <summary>
    ''' Returns the product id when the form closes with OK, which guardar sets after a save, and 0
    ''' otherwise.
    ''' </summary>
    Public Overloads Function ShowDialog(ByRef Owner As EditarLineasCompra) As Integer
        If MyBase.ShowDialog() = DialogResult.OK Then
            Return Me.m.id
        End If

        Return 0
    End Function

    Private Sub ver_imagenes()
        ' If the images window is already open it is reused, otherwise it is created on the same
        ' product object.
        If Not Utilidades.se_puede_abrir(Me.f_imagenes) Then
            Me.f_imagenes = New EditarImagenes(Me.m)
        End If
        Me.f_imagenes.Show()
        Me.f_imagenes.Focus()
    End Sub


    Protected Overrides Sub guardar()
        ' On a branch installation products cannot be saved, so nothing is validated or written.
        If New ParametroGeneral().es_sucursal Then
            MessageBox.Show("No puede modificar productos porque el sistema está configurado como sucursal.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Exit Sub
        End If
        ' Code and name are checked on the product, not the text boxes. The TextChanged handlers
        ' keep them in step once the form is initialized.
        If String.IsNullOrEmpty(Me.m.codigo) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Código"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtCodigo.Focus()
            Exit Sub
        End If
        If String.IsNullOrEmpty(Me.m.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtNombre.Focus()
            Exit Sub
        End If

        ' These five text fields have no change handlers, so their values reach the product only
        ' here, just before saving.
        With Me.m
            .autor = Me.txtAutor.Text
            .area_tematica = Me.txtAreaTematica.Text
            .coleccion = Me.txtColeccion.Text
            .resena = Me.txtReseña.Text
            .presentacion = Me.txtPresentacion.Text
        End With

        Try
            ' After an insert the form takes the new id and clears nuevo_registro, so a later save
            ' is an update and the title reflects an existing record.
            If Me.nuevo_registro Then
                Me.m.insert()
                Me.btnListas.Enabled = True
                Me.btnImagenes.Enabled = True
                Me.id = Me.m.id
                Me.nuevo_registro = False
            Else
                Me.m.update()
            End If

            Me.OnActualizado(Me.m.id)
            Me.Text = Me.m.titulo(nuevo_registro, False)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Close()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If Me.inicializado Then
            Me.m.nombre = Me.txtNombre.Text
            ' Renaming refreshes the window title straight away.
            Me.Text = Me.m.titulo(Me.nuevo_registro, False)
        End If
    End Sub

    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
        If Me.inicializado Then
            Me.m.codigo = Me.txtCodigo.Text
        End If
    End Sub

    ''' <summary>
    ''' The entered price is stored in the mode's currency. The other currency is derived using the
    ''' current dollar rate from a new ParametroGeneral and rounded to 2 decimals, then the cost and
    ''' margin labels are refreshed.
    ''' </summary>
    Private Sub txtPrecio_Validated(sender As Object, e As EventArgs) Handles txtPrecio.Validated
        If Me.inicializado Then
            If Not preciosEnDolares Then
                Me.m.precio = Me.txtPrecio.numero
                Me.m.precio_dolares = Moneda.aDolares(Me.m.precio, New ParametroGeneral().tasa_dolares, 2)
            Else
                Me.m.precio_dolares = Me.txtPrecio.numero
                Me.m.precio = Moneda.deDolares(Me.m.precio_dolares, New ParametroGeneral().tasa_dolares, 2)
            End If

            actualizar_costos()
        End If
    End Sub

    Private Sub cbbCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCategoria.SelectedIndexChanged
        If Me.inicializado Then
            Me.m.categoria = Me.cbbCategoria.SelectedValue.ToString
        End If
    End Sub

    Private Sub txtMensaje_TextChanged(sender As Object, e As EventArgs) Handles txtMensaje.TextChanged
        If Me.inicializado Then
            Me.m.mensaje = Me.txtMensaje.Text
        End If
    End Sub

    Private Sub chkInsumo_CheckedChanged(sender As Object, e As EventArgs) Handles chkInsumo.CheckedChanged
        If Me.inicializado Then
            Me.m.es_insumo = Me.chkInsumo.Checked
            ' Supply items cannot have their price edited, matching the same rule in cargarDatos.
            Me.txtPrecio.Enabled = Not Me.m.es_insumo
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub

    Private Sub chkInactivo_CheckedChanged(sender As Object, e As EventArgs) Handles chkInactivo.CheckedChanged
        If Me.inicializado Then
            Me.m.desactivado = Me.chkInactivo.Checked
        End If
    End Sub

    Private Sub btnListas_Click(sender As Object, e As EventArgs) Handles btnListas.Click
        If Not Utilidades.se_puede_abrir(Me.f_precios) Then
            Me.f_precios = New EditarPreciosProductos(Me.m)
        End If
        Me.f_precios.Show()
        Me.f_precios.Focus()
    End Sub

    Private Sub EditarProductoLibroConsignacion_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closing this form also closes any price, extra-field or image windows it opened on the
        ' same product.
        Utilidades.cerrar_si_se_puede(Me.f_precios)
        Utilidades.cerrar_si_se_puede(Me.f_campos)
        Utilidades.cerrar_si_se_puede(Me.f_imagenes)
    End Sub

    Private Sub btnCamposAdicionales_Click(sender As Object, e As EventArgs) Handles btnCamposAdicionales.Click
        If Not Utilidades.se_puede_abrir(Me.f_campos) Then
            Me.f_campos = New EditarCamposAdicionalesProducto(Me.m)
        End If

        Me.f_campos.Show()
        Me.f_campos.Focus()
    End Sub

    Private Sub txtObservacionesCotizacion_TextChanged(sender As Object, e As EventArgs) Handles txtObservacionesCotizacion.TextChanged
        If inicializado Then
            ' Only the quotation remarks are trimmed before they are stored.
            Me.m.observaciones_cotizacion = Me.txtObservacionesCotizacion.Text.Trim
        End If
    End Sub

    Private Sub EditarProductoLibroConsignacion_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 works as a shortcut for the images button, and only while that button is enabled.
        If e.KeyCode = Keys.F1 And Me.btnImagenes.Enabled Then
            ver_imagenes()
        End If
    End Sub

    Private Sub btnImagenes_Click(sender As Object, e As EventArgs) Handles btnImagenes.Click
        ver_imagenes()
    End Sub

    ''' <summary>
    ''' Switching the limit type clears both boxes and enables only the chosen one. The product's
    ''' amount changes only when that box is validated.
    ''' </summary>
    Private Sub rbPorcentaje_CheckedChanged(sender As Object, e As EventArgs) Handles rbPorcentaje.CheckedChanged
        If inicializado Then
            Me.txtMonto.numero = 0
            Me.txtMonto.Enabled = False

            Me.txtPorcentaje.numero = 0
            Me.txtPorcentaje.Enabled = True
            Me.txtPorcentaje.Focus()

            Me.m.limite_descuento_tipo = "porcentaje"
            modificado = True
        End If
    End Sub

    Private Sub rbMonto_CheckedChanged(sender As Object, e As EventArgs) Handles rbMonto.CheckedChanged
        If inicializado Then
            Me.txtMonto.numero = 0
            Me.txtMonto.Enabled = True

            Me.txtPorcentaje.numero = 0
            Me.txtPorcentaje.Enabled = False
            Me.txtMonto.Focus()

            Me.m.limite_descuento_tipo = "monto"
            modificado = True
        End If
    End Sub

    Private Sub rbDesactivado_CheckedChanged(sender As Object, e As EventArgs) Handles rbDesactivado.CheckedChanged
        If Me.inicializado Then
            Me.txtMonto.numero = 0
            Me.txtMonto.Enabled = False

            Me.txtPorcentaje.numero = 0
            Me.txtPorcentaje.Enabled = False

            ' Disabling stores type "porcentaje" with -1, which the constructor reads back as no
            ' limit.
            Me.m.limite_descuento_tipo = "porcentaje"
            Me.m.limite_descuento = -1
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' The validated percentage becomes the product's discount limit and marks the form modified.
    ''' </summary>
    Private Sub txtPorcentaje_Validated(sender As Object, e As EventArgs) Handles txtPorcentaje.Validated
        If Me.inicializado Then
            Me.m.limite_descuento = Me.txtPorcentaje.numero
            modificado = True
        End If
    End Sub

    Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If Me.inicializado Then
            Me.m.limite_descuento = Me.txtMonto.numero
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Holds the images window so ver_imagenes can reuse it and the FormClosed handler can close
    ''' it.
    ''' </summary>
    Private WithEvents f_imagenes As EditarImagenes
End Class
End Namespace
