Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarProducto
    Inherits FormEdicion

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtCodigo = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.grTipo = New System.Windows.Forms.GroupBox()
        Me.labelAviso = New System.Windows.Forms.Label()
        Me.lblMaximo = New System.Windows.Forms.Label()
        Me.txtMaximo = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.lblMinimo = New System.Windows.Forms.Label()
        Me.txtMinimo = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.lblCostoServicio = New System.Windows.Forms.Label()
        Me.txtCosto = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.rbServicio = New System.Windows.Forms.RadioButton()
        Me.rbProducto = New System.Windows.Forms.RadioButton()
        Me.cbbCategoria = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblCategoria = New System.Windows.Forms.Label()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.txtPrecio = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.lblEnBodega = New DORSANIA.General.Controles.LabelFormato()
        Me.lblEtiquetaExistencia = New System.Windows.Forms.Label()
        Me.lblEtiquetaCosto = New System.Windows.Forms.Label()
        Me.lblCosto = New DORSANIA.General.Controles.LabelFormato()
        Me.lblEtiquetaUltimaCompra = New System.Windows.Forms.Label()
        Me.lblUltimaCompra = New DORSANIA.General.Controles.LabelFormato()
        Me.lblPrecioSinIva = New DORSANIA.General.Controles.LabelFormato()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grPrecio = New System.Windows.Forms.GroupBox()
        Me.lblEtiquetaMargen = New System.Windows.Forms.Label()
        Me.lblMargenCompra = New DORSANIA.General.Controles.LabelFormato()
        Me.lblMargen = New DORSANIA.General.Controles.LabelFormato()
        Me.btnListas = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtFobDolares = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFobQuetzales = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.chkInactivo = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.chkInsumo = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.btnCamposAdicionales = New System.Windows.Forms.Button()
        Me.grExistencia = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDisponible = New DORSANIA.General.Controles.LabelFormato()
        Me.lblPendiente = New DORSANIA.General.Controles.LabelFormato()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.grImagenes = New System.Windows.Forms.GroupBox()
        Me.btnImagenes = New System.Windows.Forms.Button()
        Me.grConversiones = New System.Windows.Forms.GroupBox()
        Me.lblLineasConversiones = New DORSANIA.General.Controles.LabelFormato()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnConversiones = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtObservacionesCotizacion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtMensaje = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.grLimiteDescuento = New System.Windows.Forms.GroupBox()
        Me.txtPorcentaje = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.txtMonto = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.rbMonto = New System.Windows.Forms.RadioButton()
        Me.rbPorcentaje = New System.Windows.Forms.RadioButton()
        Me.rbDesactivado = New System.Windows.Forms.RadioButton()
        Me.grTipo.SuspendLayout()
        Me.grPrecio.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grExistencia.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.grImagenes.SuspendLayout()
        Me.grConversiones.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.grLimiteDescuento.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(97, 44)
        Me.txtCodigo.MaxLength = 40
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(284, 20)
        Me.txtCodigo.TabIndex = 0
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Location = New System.Drawing.Point(44, 47)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(43, 13)
        Me.lblCodigo.TabIndex = 1
        Me.lblCodigo.Text = "Código:"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(40, 73)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(47, 13)
        Me.lblNombre.TabIndex = 3
        Me.lblNombre.Text = "Nombre:"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(97, 70)
        Me.txtNombre.MaxLength = 30000
        Me.txtNombre.Multiline = True
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNombre.Size = New System.Drawing.Size(284, 113)
        Me.txtNombre.TabIndex = 1
        '
        'grTipo
        '
        Me.grTipo.Controls.Add(Me.labelAviso)
        Me.grTipo.Controls.Add(Me.lblMaximo)
        Me.grTipo.Controls.Add(Me.txtMaximo)
        Me.grTipo.Controls.Add(Me.lblMinimo)
        Me.grTipo.Controls.Add(Me.txtMinimo)
        Me.grTipo.Controls.Add(Me.lblCostoServicio)
        Me.grTipo.Controls.Add(Me.txtCosto)
        Me.grTipo.Controls.Add(Me.rbServicio)
        Me.grTipo.Controls.Add(Me.rbProducto)
        Me.grTipo.Location = New System.Drawing.Point(13, 296)
        Me.grTipo.Name = "grTipo"
        Me.grTipo.Size = New System.Drawing.Size(404, 99)
        Me.grTipo.TabIndex = 1
        Me.grTipo.TabStop = False
        Me.grTipo.Text = "Llevar inventario"
        '
        'labelAviso
        '
        Me.labelAviso.AutoSize = True
        Me.labelAviso.ForeColor = System.Drawing.Color.Red
        Me.labelAviso.Location = New System.Drawing.Point(27, 17)
        Me.labelAviso.Name = "labelAviso"
        Me.labelAviso.Size = New System.Drawing.Size(351, 13)
        Me.labelAviso.TabIndex = 10
        Me.labelAviso.Text = "NO SE PUEDE CAMBIAR PORQUE EL PRODUCTO TIENE COMPRAS"
        Me.labelAviso.Visible = False
        '
        'lblMaximo
        '
        Me.lblMaximo.AutoSize = True
        Me.lblMaximo.Location = New System.Drawing.Point(60, 65)
        Me.lblMaximo.Name = "lblMaximo"
        Me.lblMaximo.Size = New System.Drawing.Size(46, 13)
        Me.lblMaximo.TabIndex = 8
        Me.lblMaximo.Text = "Máximo:"
        '
        'txtMaximo
        '
        Me.txtMaximo.decimales = 2
        Me.txtMaximo.Formato = "g"
        Me.txtMaximo.Location = New System.Drawing.Point(111, 62)
        Me.txtMaximo.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMaximo.Name = "txtMaximo"
        Me.txtMaximo.Size = New System.Drawing.Size(72, 20)
        Me.txtMaximo.TabIndex = 3
        '
        'lblMinimo
        '
        Me.lblMinimo.AutoSize = True
        Me.lblMinimo.Location = New System.Drawing.Point(60, 39)
        Me.lblMinimo.Name = "lblMinimo"
        Me.lblMinimo.Size = New System.Drawing.Size(45, 13)
        Me.lblMinimo.TabIndex = 6
        Me.lblMinimo.Text = "Mínimo:"
        '
        'txtMinimo
        '
        Me.txtMinimo.decimales = 2
        Me.txtMinimo.Formato = "g"
        Me.txtMinimo.Location = New System.Drawing.Point(111, 36)
        Me.txtMinimo.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMinimo.Name = "txtMinimo"
        Me.txtMinimo.Size = New System.Drawing.Size(72, 20)
        Me.txtMinimo.TabIndex = 2
        '
        'lblCostoServicio
        '
        Me.lblCostoServicio.AutoSize = True
        Me.lblCostoServicio.Enabled = False
        Me.lblCostoServicio.Location = New System.Drawing.Point(271, 39)
        Me.lblCostoServicio.Name = "lblCostoServicio"
        Me.lblCostoServicio.Size = New System.Drawing.Size(37, 13)
        Me.lblCostoServicio.TabIndex = 4
        Me.lblCostoServicio.Text = "Costo:"
        '
        'txtCosto
        '
        Me.txtCosto.decimales = 2
        Me.txtCosto.Enabled = False
        Me.txtCosto.Formato = "g"
        Me.txtCosto.Location = New System.Drawing.Point(314, 36)
        Me.txtCosto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCosto.Name = "txtCosto"
        Me.txtCosto.Size = New System.Drawing.Size(67, 20)
        Me.txtCosto.TabIndex = 5
        '
        'rbServicio
        '
        Me.rbServicio.AutoSize = True
        Me.rbServicio.Location = New System.Drawing.Point(226, 37)
        Me.rbServicio.Name = "rbServicio"
        Me.rbServicio.Size = New System.Drawing.Size(39, 17)
        Me.rbServicio.TabIndex = 1
        Me.rbServicio.Text = "No"
        Me.rbServicio.UseVisualStyleBackColor = True
        '
        'rbProducto
        '
        Me.rbProducto.AutoSize = True
        Me.rbProducto.Checked = True
        Me.rbProducto.Location = New System.Drawing.Point(18, 37)
        Me.rbProducto.Name = "rbProducto"
        Me.rbProducto.Size = New System.Drawing.Size(36, 17)
        Me.rbProducto.TabIndex = 0
        Me.rbProducto.TabStop = True
        Me.rbProducto.Text = "Sí"
        Me.rbProducto.UseVisualStyleBackColor = True
        '
        'cbbCategoria
        '
        Me.cbbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCategoria.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCategoria.FormattingEnabled = True
        Me.cbbCategoria.Location = New System.Drawing.Point(97, 189)
        Me.cbbCategoria.Name = "cbbCategoria"
        Me.cbbCategoria.restrict_values = False
        Me.cbbCategoria.Size = New System.Drawing.Size(284, 21)
        Me.cbbCategoria.TabIndex = 3
        '
        'lblCategoria
        '
        Me.lblCategoria.AutoSize = True
        Me.lblCategoria.Location = New System.Drawing.Point(30, 192)
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.Size = New System.Drawing.Size(57, 13)
        Me.lblCategoria.TabIndex = 6
        Me.lblCategoria.Text = "Categoría:"
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(404, 623)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(175, 38)
        Me.btnCerrar.TabIndex = 5
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(223, 623)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(175, 38)
        Me.btnGuardar.TabIndex = 4
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Location = New System.Drawing.Point(5, 220)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(86, 13)
        Me.lblPrecio.TabIndex = 12
        Me.lblPrecio.Text = "Precio de Venta:"
        '
        'txtPrecio
        '
        Me.txtPrecio.decimales = 2
        Me.txtPrecio.Formato = "g"
        Me.txtPrecio.Location = New System.Drawing.Point(97, 217)
        Me.txtPrecio.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(107, 20)
        Me.txtPrecio.TabIndex = 4
        '
        'lblEnBodega
        '
        Me.lblEnBodega.Location = New System.Drawing.Point(150, 43)
        Me.lblEnBodega.Name = "lblEnBodega"
        Me.lblEnBodega.Size = New System.Drawing.Size(62, 13)
        Me.lblEnBodega.TabIndex = 14
        Me.lblEnBodega.Text = "0"
        Me.lblEnBodega.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEtiquetaExistencia
        '
        Me.lblEtiquetaExistencia.AutoSize = True
        Me.lblEtiquetaExistencia.Location = New System.Drawing.Point(15, 43)
        Me.lblEtiquetaExistencia.Name = "lblEtiquetaExistencia"
        Me.lblEtiquetaExistencia.Size = New System.Drawing.Size(63, 13)
        Me.lblEtiquetaExistencia.TabIndex = 15
        Me.lblEtiquetaExistencia.Text = "En Bodega:"
        '
        'lblEtiquetaCosto
        '
        Me.lblEtiquetaCosto.AutoSize = True
        Me.lblEtiquetaCosto.Location = New System.Drawing.Point(15, 52)
        Me.lblEtiquetaCosto.Name = "lblEtiquetaCosto"
        Me.lblEtiquetaCosto.Size = New System.Drawing.Size(126, 13)
        Me.lblEtiquetaCosto.TabIndex = 16
        Me.lblEtiquetaCosto.Text = "Costo Promedio (sin IVA):"
        '
        'lblCosto
        '
        Me.lblCosto.Location = New System.Drawing.Point(200, 52)
        Me.lblCosto.Name = "lblCosto"
        Me.lblCosto.Size = New System.Drawing.Size(65, 13)
        Me.lblCosto.TabIndex = 18
        Me.lblCosto.Text = "Q0.00"
        Me.lblCosto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEtiquetaUltimaCompra
        '
        Me.lblEtiquetaUltimaCompra.AutoSize = True
        Me.lblEtiquetaUltimaCompra.Location = New System.Drawing.Point(15, 72)
        Me.lblEtiquetaUltimaCompra.Name = "lblEtiquetaUltimaCompra"
        Me.lblEtiquetaUltimaCompra.Size = New System.Drawing.Size(117, 13)
        Me.lblEtiquetaUltimaCompra.TabIndex = 20
        Me.lblEtiquetaUltimaCompra.Text = "Última Compra (sin IVA:"
        '
        'lblUltimaCompra
        '
        Me.lblUltimaCompra.Location = New System.Drawing.Point(200, 72)
        Me.lblUltimaCompra.Name = "lblUltimaCompra"
        Me.lblUltimaCompra.Size = New System.Drawing.Size(65, 13)
        Me.lblUltimaCompra.TabIndex = 21
        Me.lblUltimaCompra.Text = "Q0.00"
        Me.lblUltimaCompra.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrecioSinIva
        '
        Me.lblPrecioSinIva.Location = New System.Drawing.Point(200, 29)
        Me.lblPrecioSinIva.Name = "lblPrecioSinIva"
        Me.lblPrecioSinIva.Size = New System.Drawing.Size(65, 13)
        Me.lblPrecioSinIva.TabIndex = 23
        Me.lblPrecioSinIva.Text = "Q0.00"
        Me.lblPrecioSinIva.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Precio (sin IVA):"
        '
        'grPrecio
        '
        Me.grPrecio.Controls.Add(Me.Label1)
        Me.grPrecio.Controls.Add(Me.lblPrecioSinIva)
        Me.grPrecio.Controls.Add(Me.lblUltimaCompra)
        Me.grPrecio.Controls.Add(Me.lblEtiquetaCosto)
        Me.grPrecio.Controls.Add(Me.lblEtiquetaUltimaCompra)
        Me.grPrecio.Controls.Add(Me.lblEtiquetaMargen)
        Me.grPrecio.Controls.Add(Me.lblCosto)
        Me.grPrecio.Controls.Add(Me.lblMargenCompra)
        Me.grPrecio.Controls.Add(Me.lblMargen)
        Me.grPrecio.Location = New System.Drawing.Point(13, 401)
        Me.grPrecio.Name = "grPrecio"
        Me.grPrecio.Size = New System.Drawing.Size(404, 105)
        Me.grPrecio.TabIndex = 1
        Me.grPrecio.TabStop = False
        Me.grPrecio.Text = "Costo y Margen"
        '
        'lblEtiquetaMargen
        '
        Me.lblEtiquetaMargen.AutoSize = True
        Me.lblEtiquetaMargen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEtiquetaMargen.Location = New System.Drawing.Point(306, 16)
        Me.lblEtiquetaMargen.Name = "lblEtiquetaMargen"
        Me.lblEtiquetaMargen.Size = New System.Drawing.Size(43, 13)
        Me.lblEtiquetaMargen.TabIndex = 17
        Me.lblEtiquetaMargen.Text = "Margen"
        '
        'lblMargenCompra
        '
        Me.lblMargenCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMargenCompra.Location = New System.Drawing.Point(292, 72)
        Me.lblMargenCompra.Name = "lblMargenCompra"
        Me.lblMargenCompra.Size = New System.Drawing.Size(57, 13)
        Me.lblMargenCompra.TabIndex = 19
        Me.lblMargenCompra.Text = "0.00%"
        Me.lblMargenCompra.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMargen
        '
        Me.lblMargen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMargen.Location = New System.Drawing.Point(292, 52)
        Me.lblMargen.Name = "lblMargen"
        Me.lblMargen.Size = New System.Drawing.Size(57, 13)
        Me.lblMargen.TabIndex = 19
        Me.lblMargen.Text = "0.00%"
        Me.lblMargen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnListas
        '
        Me.btnListas.Enabled = False
        Me.btnListas.Location = New System.Drawing.Point(18, 83)
        Me.btnListas.Name = "btnListas"
        Me.btnListas.Size = New System.Drawing.Size(207, 28)
        Me.btnListas.TabIndex = 5
        Me.btnListas.Text = "Listas de Precios"
        Me.btnListas.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtFobDolares)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtFobQuetzales)
        Me.GroupBox2.Controls.Add(Me.chkInactivo)
        Me.GroupBox2.Controls.Add(Me.txtCodigo)
        Me.GroupBox2.Controls.Add(Me.chkInsumo)
        Me.GroupBox2.Controls.Add(Me.lblCodigo)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Controls.Add(Me.lblNombre)
        Me.GroupBox2.Controls.Add(Me.cbbCategoria)
        Me.GroupBox2.Controls.Add(Me.lblPrecio)
        Me.GroupBox2.Controls.Add(Me.lblCategoria)
        Me.GroupBox2.Controls.Add(Me.txtPrecio)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 9)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(404, 281)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datos Generales"
        '
        'txtFobDolares
        '
        Me.txtFobDolares.decimales = 2
        Me.txtFobDolares.Formato = "g"
        Me.txtFobDolares.Location = New System.Drawing.Point(210, 243)
        Me.txtFobDolares.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFobDolares.Name = "txtFobDolares"
        Me.txtFobDolares.Size = New System.Drawing.Size(107, 20)
        Me.txtFobDolares.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(30, 246)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 13)
        Me.Label5.TabIndex = 183
        Me.Label5.Text = "Costo FOB:"
        '
        'txtFobQuetzales
        '
        Me.txtFobQuetzales.decimales = 2
        Me.txtFobQuetzales.Formato = "g"
        Me.txtFobQuetzales.Location = New System.Drawing.Point(97, 243)
        Me.txtFobQuetzales.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFobQuetzales.Name = "txtFobQuetzales"
        Me.txtFobQuetzales.Size = New System.Drawing.Size(107, 20)
        Me.txtFobQuetzales.TabIndex = 5
        '
        'chkInactivo
        '
        Me.chkInactivo.AutoSize = True
        Me.chkInactivo.Location = New System.Drawing.Point(97, 21)
        Me.chkInactivo.Name = "chkInactivo"
        Me.chkInactivo.Size = New System.Drawing.Size(64, 17)
        Me.chkInactivo.TabIndex = 13
        Me.chkInactivo.TabStop = False
        Me.chkInactivo.Text = "Inactivo"
        Me.chkInactivo.UseVisualStyleBackColor = True
        '
        'chkInsumo
        '
        Me.chkInsumo.AutoSize = True
        Me.chkInsumo.Location = New System.Drawing.Point(167, 21)
        Me.chkInsumo.Name = "chkInsumo"
        Me.chkInsumo.Size = New System.Drawing.Size(75, 17)
        Me.chkInsumo.TabIndex = 4
        Me.chkInsumo.TabStop = False
        Me.chkInsumo.Text = "Es Insumo"
        Me.chkInsumo.UseVisualStyleBackColor = True
        '
        'btnCamposAdicionales
        '
        Me.btnCamposAdicionales.Enabled = False
        Me.btnCamposAdicionales.Location = New System.Drawing.Point(18, 51)
        Me.btnCamposAdicionales.Name = "btnCamposAdicionales"
        Me.btnCamposAdicionales.Size = New System.Drawing.Size(207, 28)
        Me.btnCamposAdicionales.TabIndex = 180
        Me.btnCamposAdicionales.Text = "Campos Adicionales"
        Me.btnCamposAdicionales.UseVisualStyleBackColor = True
        '
        'grExistencia
        '
        Me.grExistencia.Controls.Add(Me.Label3)
        Me.grExistencia.Controls.Add(Me.Label2)
        Me.grExistencia.Controls.Add(Me.lblEtiquetaExistencia)
        Me.grExistencia.Controls.Add(Me.lblEnBodega)
        Me.grExistencia.Controls.Add(Me.lblDisponible)
        Me.grExistencia.Controls.Add(Me.lblPendiente)
        Me.grExistencia.Location = New System.Drawing.Point(3, 201)
        Me.grExistencia.Name = "grExistencia"
        Me.grExistencia.Size = New System.Drawing.Size(246, 85)
        Me.grExistencia.TabIndex = 3
        Me.grExistencia.TabStop = False
        Me.grExistencia.Text = "Existencia"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Pendiente de Entrega:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 17)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Disponible:"
        '
        'lblDisponible
        '
        Me.lblDisponible.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisponible.Location = New System.Drawing.Point(135, 20)
        Me.lblDisponible.Name = "lblDisponible"
        Me.lblDisponible.Size = New System.Drawing.Size(78, 17)
        Me.lblDisponible.TabIndex = 16
        Me.lblDisponible.Text = "0"
        Me.lblDisponible.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPendiente
        '
        Me.lblPendiente.Location = New System.Drawing.Point(150, 60)
        Me.lblPendiente.Name = "lblPendiente"
        Me.lblPendiente.Size = New System.Drawing.Size(62, 13)
        Me.lblPendiente.TabIndex = 19
        Me.lblPendiente.Text = "0"
        Me.lblPendiente.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.grImagenes)
        Me.FlowLayoutPanel1.Controls.Add(Me.grConversiones)
        Me.FlowLayoutPanel1.Controls.Add(Me.grExistencia)
        Me.FlowLayoutPanel1.Controls.Add(Me.TabControl1)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(423, 9)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(264, 576)
        Me.FlowLayoutPanel1.TabIndex = 3
        '
        'grImagenes
        '
        Me.grImagenes.Controls.Add(Me.btnCamposAdicionales)
        Me.grImagenes.Controls.Add(Me.btnImagenes)
        Me.grImagenes.Controls.Add(Me.btnListas)
        Me.grImagenes.Location = New System.Drawing.Point(3, 3)
        Me.grImagenes.Name = "grImagenes"
        Me.grImagenes.Size = New System.Drawing.Size(246, 124)
        Me.grImagenes.TabIndex = 0
        Me.grImagenes.TabStop = False
        '
        'btnImagenes
        '
        Me.btnImagenes.Enabled = False
        Me.btnImagenes.Location = New System.Drawing.Point(18, 19)
        Me.btnImagenes.Name = "btnImagenes"
        Me.btnImagenes.Size = New System.Drawing.Size(207, 28)
        Me.btnImagenes.TabIndex = 0
        Me.btnImagenes.Text = "Imágenes (F1)"
        Me.btnImagenes.UseVisualStyleBackColor = True
        '
        'grConversiones
        '
        Me.grConversiones.Controls.Add(Me.lblLineasConversiones)
        Me.grConversiones.Controls.Add(Me.Label4)
        Me.grConversiones.Controls.Add(Me.btnConversiones)
        Me.grConversiones.Location = New System.Drawing.Point(3, 133)
        Me.grConversiones.Name = "grConversiones"
        Me.grConversiones.Size = New System.Drawing.Size(246, 62)
        Me.grConversiones.TabIndex = 1
        Me.grConversiones.TabStop = False
        Me.grConversiones.Text = "Conversiones"
        '
        'lblLineasConversiones
        '
        Me.lblLineasConversiones.AutoSize = True
        Me.lblLineasConversiones.Location = New System.Drawing.Point(69, 30)
        Me.lblLineasConversiones.Name = "lblLineasConversiones"
        Me.lblLineasConversiones.Size = New System.Drawing.Size(10, 17)
        Me.lblLineasConversiones.TabIndex = 139
        Me.lblLineasConversiones.Text = "0"
        Me.lblLineasConversiones.UseCompatibleTextRendering = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 17)
        Me.Label4.TabIndex = 136
        Me.Label4.Text = "Líneas:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'btnConversiones
        '
        Me.btnConversiones.Enabled = False
        Me.btnConversiones.Location = New System.Drawing.Point(134, 22)
        Me.btnConversiones.Name = "btnConversiones"
        Me.btnConversiones.Size = New System.Drawing.Size(91, 28)
        Me.btnConversiones.TabIndex = 0
        Me.btnConversiones.Text = "Agregar (F2)"
        Me.btnConversiones.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(3, 292)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(253, 209)
        Me.TabControl1.TabIndex = 4
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtObservacionesCotizacion)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(245, 183)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Observaciones Cotización"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtObservacionesCotizacion
        '
        Me.txtObservacionesCotizacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtObservacionesCotizacion.Location = New System.Drawing.Point(3, 3)
        Me.txtObservacionesCotizacion.Multiline = True
        Me.txtObservacionesCotizacion.Name = "txtObservacionesCotizacion"
        Me.txtObservacionesCotizacion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservacionesCotizacion.Size = New System.Drawing.Size(239, 177)
        Me.txtObservacionesCotizacion.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtMensaje)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(245, 183)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Mensaje al Cobrar"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtMensaje
        '
        Me.txtMensaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMensaje.Location = New System.Drawing.Point(3, 3)
        Me.txtMensaje.Multiline = True
        Me.txtMensaje.Name = "txtMensaje"
        Me.txtMensaje.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMensaje.Size = New System.Drawing.Size(239, 177)
        Me.txtMensaje.TabIndex = 0
        '
        'grLimiteDescuento
        '
        Me.grLimiteDescuento.Controls.Add(Me.txtPorcentaje)
        Me.grLimiteDescuento.Controls.Add(Me.txtMonto)
        Me.grLimiteDescuento.Controls.Add(Me.rbMonto)
        Me.grLimiteDescuento.Controls.Add(Me.rbPorcentaje)
        Me.grLimiteDescuento.Controls.Add(Me.rbDesactivado)
        Me.grLimiteDescuento.Location = New System.Drawing.Point(13, 512)
        Me.grLimiteDescuento.Name = "grLimiteDescuento"
        Me.grLimiteDescuento.Size = New System.Drawing.Size(404, 94)
        Me.grLimiteDescuento.TabIndex = 2
        Me.grLimiteDescuento.TabStop = False
        Me.grLimiteDescuento.Text = "Límite de Descuento"
        '
        'txtPorcentaje
        '
        Me.txtPorcentaje.decimales = 3
        Me.txtPorcentaje.Formato = "g"
        Me.txtPorcentaje.Location = New System.Drawing.Point(120, 53)
        Me.txtPorcentaje.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPorcentaje.Name = "txtPorcentaje"
        Me.txtPorcentaje.Size = New System.Drawing.Size(119, 20)
        Me.txtPorcentaje.TabIndex = 5
        '
        'txtMonto
        '
        Me.txtMonto.decimales = 2
        Me.txtMonto.Formato = "g"
        Me.txtMonto.Location = New System.Drawing.Point(245, 53)
        Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(138, 20)
        Me.txtMonto.TabIndex = 4
        '
        'rbMonto
        '
        Me.rbMonto.AutoSize = True
        Me.rbMonto.Location = New System.Drawing.Point(245, 31)
        Me.rbMonto.Name = "rbMonto"
        Me.rbMonto.Size = New System.Drawing.Size(55, 17)
        Me.rbMonto.TabIndex = 2
        Me.rbMonto.Text = "&Monto"
        Me.rbMonto.UseVisualStyleBackColor = True
        '
        'rbPorcentaje
        '
        Me.rbPorcentaje.AutoSize = True
        Me.rbPorcentaje.Location = New System.Drawing.Point(120, 30)
        Me.rbPorcentaje.Name = "rbPorcentaje"
        Me.rbPorcentaje.Size = New System.Drawing.Size(76, 17)
        Me.rbPorcentaje.TabIndex = 1
        Me.rbPorcentaje.Text = "&Porcentaje"
        Me.rbPorcentaje.UseVisualStyleBackColor = True
        '
        'rbDesactivado
        '
        Me.rbDesactivado.AutoSize = True
        Me.rbDesactivado.Checked = True
        Me.rbDesactivado.Location = New System.Drawing.Point(20, 31)
        Me.rbDesactivado.Name = "rbDesactivado"
        Me.rbDesactivado.Size = New System.Drawing.Size(85, 17)
        Me.rbDesactivado.TabIndex = 0
        Me.rbDesactivado.TabStop = True
        Me.rbDesactivado.Text = "&Desactivado"
        Me.rbDesactivado.UseVisualStyleBackColor = True
        '
        'EditarProducto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(734, 676)
        Me.Controls.Add(Me.grLimiteDescuento)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.grPrecio)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.grTipo)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarProducto"
        Me.Text = "EditarProducto"
        Me.grTipo.ResumeLayout(False)
        Me.grTipo.PerformLayout()
        Me.grPrecio.ResumeLayout(False)
        Me.grPrecio.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grExistencia.ResumeLayout(False)
        Me.grExistencia.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.grImagenes.ResumeLayout(False)
        Me.grConversiones.ResumeLayout(False)
        Me.grConversiones.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.grLimiteDescuento.ResumeLayout(False)
        Me.grLimiteDescuento.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtCodigo As General.Controles.Edicion.TextBox
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtNombre As General.Controles.Edicion.TextBox
    Friend WithEvents grTipo As System.Windows.Forms.GroupBox
    Friend WithEvents rbServicio As System.Windows.Forms.RadioButton
    Friend WithEvents rbProducto As System.Windows.Forms.RadioButton
    Friend WithEvents lblCostoServicio As System.Windows.Forms.Label
    Friend WithEvents txtCosto As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents cbbCategoria As General.Controles.Edicion.ComboBox
    Friend WithEvents lblCategoria As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents txtPrecio As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents lblEnBodega As General.Controles.LabelFormato
    Friend WithEvents lblEtiquetaExistencia As System.Windows.Forms.Label
    Friend WithEvents lblEtiquetaCosto As System.Windows.Forms.Label
    Friend WithEvents lblCosto As General.Controles.LabelFormato
    Friend WithEvents lblEtiquetaUltimaCompra As System.Windows.Forms.Label
    Friend WithEvents lblUltimaCompra As General.Controles.LabelFormato
    Friend WithEvents lblPrecioSinIva As General.Controles.LabelFormato
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grPrecio As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grExistencia As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDisponible As General.Controles.LabelFormato
    Friend WithEvents lblPendiente As General.Controles.LabelFormato
    Friend WithEvents lblMargen As General.Controles.LabelFormato
    Friend WithEvents lblMinimo As System.Windows.Forms.Label
    Friend WithEvents txtMinimo As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents lblMaximo As System.Windows.Forms.Label
    Friend WithEvents txtMaximo As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents btnListas As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents chkInsumo As General.Controles.Edicion.CheckBox
    Friend WithEvents grConversiones As System.Windows.Forms.GroupBox
    Friend WithEvents lblLineasConversiones As General.Controles.LabelFormato
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnConversiones As System.Windows.Forms.Button
    Friend WithEvents lblEtiquetaMargen As System.Windows.Forms.Label
    Friend WithEvents lblMargenCompra As General.Controles.LabelFormato
    Friend WithEvents labelAviso As System.Windows.Forms.Label
    Friend WithEvents chkInactivo As General.Controles.Edicion.CheckBox
    Friend WithEvents btnCamposAdicionales As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtObservacionesCotizacion As General.Controles.Edicion.TextBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtMensaje As General.Controles.Edicion.TextBox
    Friend WithEvents grImagenes As System.Windows.Forms.GroupBox
    Friend WithEvents btnImagenes As System.Windows.Forms.Button
    Friend WithEvents txtFobDolares As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtFobQuetzales As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents grLimiteDescuento As System.Windows.Forms.GroupBox
    Friend WithEvents txtPorcentaje As General.Controles.TextBoxDecimal
    Friend WithEvents txtMonto As General.Controles.TextBoxDecimal
    Friend WithEvents rbMonto As System.Windows.Forms.RadioButton
    Friend WithEvents rbPorcentaje As System.Windows.Forms.RadioButton
    Friend WithEvents rbDesactivado As System.Windows.Forms.RadioButton
End Class
End Namespace
