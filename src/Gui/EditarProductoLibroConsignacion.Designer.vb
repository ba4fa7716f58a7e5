Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class EditarProductoLibroConsignacion
    Inherits FormEdicion

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.txtCodigo = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.cbbCategoria = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblCategoria = New System.Windows.Forms.Label()
        Me.txtMensaje = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.txtPrecio = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.lblEnBodega = New DORSANIA.General.Controles.LabelFormato()
        Me.lblEtiquetaExistencia = New System.Windows.Forms.Label()
        Me.lblEtiquetaUltimaCompra = New System.Windows.Forms.Label()
        Me.lblUltimaCompra = New DORSANIA.General.Controles.LabelFormato()
        Me.lblPrecioSinIva = New DORSANIA.General.Controles.LabelFormato()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grPrecio = New System.Windows.Forms.GroupBox()
        Me.lblEtiquetaMargen = New System.Windows.Forms.Label()
        Me.lblMargenCompra = New DORSANIA.General.Controles.LabelFormato()
        Me.btnListas = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtPresentacion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtColeccion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtAreaTematica = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAutor = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkInactivo = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.btnCamposAdicionales = New System.Windows.Forms.Button()
        Me.chkInsumo = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.grExistencia = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDisponible = New DORSANIA.General.Controles.LabelFormato()
        Me.lblPendiente = New DORSANIA.General.Controles.LabelFormato()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.grImagenes = New System.Windows.Forms.GroupBox()
        Me.btnImagenes = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabReseña = New System.Windows.Forms.TabPage()
        Me.txtReseña = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtObservacionesCotizacion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.tabMensaje = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grLimiteDescuento = New System.Windows.Forms.GroupBox()
        Me.txtPorcentaje = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.txtMonto = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.rbMonto = New System.Windows.Forms.RadioButton()
        Me.rbPorcentaje = New System.Windows.Forms.RadioButton()
        Me.rbDesactivado = New System.Windows.Forms.RadioButton()
        Me.grPrecio.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grExistencia.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.grImagenes.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabReseña.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.tabMensaje.SuspendLayout()
        Me.grLimiteDescuento.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCodigo
        '
        Me.txtCodigo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodigo.Location = New System.Drawing.Point(91, 25)
        Me.txtCodigo.MaxLength = 75
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(221, 20)
        Me.txtCodigo.TabIndex = 0
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Location = New System.Drawing.Point(13, 28)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(43, 13)
        Me.lblCodigo.TabIndex = 1
        Me.lblCodigo.Text = "Código:"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(13, 54)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(47, 13)
        Me.lblNombre.TabIndex = 3
        Me.lblNombre.Text = "Nombre:"
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(91, 51)
        Me.txtNombre.MaxLength = 30000
        Me.txtNombre.Multiline = True
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNombre.Size = New System.Drawing.Size(291, 79)
        Me.txtNombre.TabIndex = 2
        '
        'cbbCategoria
        '
        Me.cbbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCategoria.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCategoria.FormattingEnabled = True
        Me.cbbCategoria.Location = New System.Drawing.Point(91, 136)
        Me.cbbCategoria.Name = "cbbCategoria"
        Me.cbbCategoria.restrict_values = False
        Me.cbbCategoria.Size = New System.Drawing.Size(291, 21)
        Me.cbbCategoria.TabIndex = 3
        '
        'lblCategoria
        '
        Me.lblCategoria.AutoSize = True
        Me.lblCategoria.Location = New System.Drawing.Point(13, 139)
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.Size = New System.Drawing.Size(57, 13)
        Me.lblCategoria.TabIndex = 6
        Me.lblCategoria.Text = "Categoría:"
        '
        'txtMensaje
        '
        Me.txtMensaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMensaje.Location = New System.Drawing.Point(3, 3)
        Me.txtMensaje.Multiline = True
        Me.txtMensaje.Name = "txtMensaje"
        Me.txtMensaje.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMensaje.Size = New System.Drawing.Size(229, 195)
        Me.txtMensaje.TabIndex = 0
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(374, 545)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(175, 38)
        Me.btnCerrar.TabIndex = 5
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(193, 545)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(175, 38)
        Me.btnGuardar.TabIndex = 4
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'lblPrecio
        '
        Me.lblPrecio.Location = New System.Drawing.Point(13, 269)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(57, 30)
        Me.lblPrecio.TabIndex = 12
        Me.lblPrecio.Text = "Precio de Venta:"
        '
        'txtPrecio
        '
        Me.txtPrecio.decimales = 2
        Me.txtPrecio.Formato = "g"
        Me.txtPrecio.Location = New System.Drawing.Point(91, 269)
        Me.txtPrecio.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(80, 20)
        Me.txtPrecio.TabIndex = 8
        '
        'lblEnBodega
        '
        Me.lblEnBodega.Location = New System.Drawing.Point(150, 40)
        Me.lblEnBodega.Name = "lblEnBodega"
        Me.lblEnBodega.Size = New System.Drawing.Size(62, 13)
        Me.lblEnBodega.TabIndex = 14
        Me.lblEnBodega.Text = "0"
        Me.lblEnBodega.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEtiquetaExistencia
        '
        Me.lblEtiquetaExistencia.AutoSize = True
        Me.lblEtiquetaExistencia.Location = New System.Drawing.Point(15, 40)
        Me.lblEtiquetaExistencia.Name = "lblEtiquetaExistencia"
        Me.lblEtiquetaExistencia.Size = New System.Drawing.Size(63, 13)
        Me.lblEtiquetaExistencia.TabIndex = 15
        Me.lblEtiquetaExistencia.Text = "En Bodega:"
        '
        'lblEtiquetaUltimaCompra
        '
        Me.lblEtiquetaUltimaCompra.AutoSize = True
        Me.lblEtiquetaUltimaCompra.Location = New System.Drawing.Point(15, 42)
        Me.lblEtiquetaUltimaCompra.Name = "lblEtiquetaUltimaCompra"
        Me.lblEtiquetaUltimaCompra.Size = New System.Drawing.Size(115, 13)
        Me.lblEtiquetaUltimaCompra.TabIndex = 20
        Me.lblEtiquetaUltimaCompra.Text = "Último Recibo (sin IVA:"
        '
        'lblUltimaCompra
        '
        Me.lblUltimaCompra.Location = New System.Drawing.Point(200, 42)
        Me.lblUltimaCompra.Name = "lblUltimaCompra"
        Me.lblUltimaCompra.Size = New System.Drawing.Size(65, 13)
        Me.lblUltimaCompra.TabIndex = 21
        Me.lblUltimaCompra.Text = "Q0.00"
        Me.lblUltimaCompra.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrecioSinIva
        '
        Me.lblPrecioSinIva.Location = New System.Drawing.Point(200, 20)
        Me.lblPrecioSinIva.Name = "lblPrecioSinIva"
        Me.lblPrecioSinIva.Size = New System.Drawing.Size(65, 13)
        Me.lblPrecioSinIva.TabIndex = 23
        Me.lblPrecioSinIva.Text = "Q0.00"
        Me.lblPrecioSinIva.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 20)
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
        Me.grPrecio.Controls.Add(Me.lblEtiquetaUltimaCompra)
        Me.grPrecio.Controls.Add(Me.lblEtiquetaMargen)
        Me.grPrecio.Controls.Add(Me.lblMargenCompra)
        Me.grPrecio.Location = New System.Drawing.Point(12, 356)
        Me.grPrecio.Name = "grPrecio"
        Me.grPrecio.Size = New System.Drawing.Size(404, 69)
        Me.grPrecio.TabIndex = 1
        Me.grPrecio.TabStop = False
        Me.grPrecio.Text = "Costo y Margen"
        '
        'lblEtiquetaMargen
        '
        Me.lblEtiquetaMargen.AutoSize = True
        Me.lblEtiquetaMargen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEtiquetaMargen.Location = New System.Drawing.Point(306, 21)
        Me.lblEtiquetaMargen.Name = "lblEtiquetaMargen"
        Me.lblEtiquetaMargen.Size = New System.Drawing.Size(43, 13)
        Me.lblEtiquetaMargen.TabIndex = 17
        Me.lblEtiquetaMargen.Text = "Margen"
        '
        'lblMargenCompra
        '
        Me.lblMargenCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMargenCompra.Location = New System.Drawing.Point(292, 42)
        Me.lblMargenCompra.Name = "lblMargenCompra"
        Me.lblMargenCompra.Size = New System.Drawing.Size(57, 13)
        Me.lblMargenCompra.TabIndex = 19
        Me.lblMargenCompra.Text = "0.00%"
        Me.lblMargenCompra.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnListas
        '
        Me.btnListas.Enabled = False
        Me.btnListas.Location = New System.Drawing.Point(18, 84)
        Me.btnListas.Name = "btnListas"
        Me.btnListas.Size = New System.Drawing.Size(194, 28)
        Me.btnListas.TabIndex = 2
        Me.btnListas.Text = "Listas de Precios"
        Me.btnListas.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtPresentacion)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtColeccion)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtAreaTematica)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtAutor)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.chkInactivo)
        Me.GroupBox2.Controls.Add(Me.txtCodigo)
        Me.GroupBox2.Controls.Add(Me.lblCodigo)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Controls.Add(Me.lblNombre)
        Me.GroupBox2.Controls.Add(Me.cbbCategoria)
        Me.GroupBox2.Controls.Add(Me.lblPrecio)
        Me.GroupBox2.Controls.Add(Me.lblCategoria)
        Me.GroupBox2.Controls.Add(Me.txtPrecio)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 36)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(404, 314)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datos Generales"
        '
        'txtPresentacion
        '
        Me.txtPresentacion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPresentacion.Location = New System.Drawing.Point(91, 241)
        Me.txtPresentacion.MaxLength = 300
        Me.txtPresentacion.Name = "txtPresentacion"
        Me.txtPresentacion.Size = New System.Drawing.Size(291, 20)
        Me.txtPresentacion.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 244)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Presentación:"
        '
        'txtColeccion
        '
        Me.txtColeccion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtColeccion.Location = New System.Drawing.Point(91, 215)
        Me.txtColeccion.MaxLength = 300
        Me.txtColeccion.Name = "txtColeccion"
        Me.txtColeccion.Size = New System.Drawing.Size(291, 20)
        Me.txtColeccion.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 219)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Colección:"
        '
        'txtAreaTematica
        '
        Me.txtAreaTematica.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAreaTematica.Location = New System.Drawing.Point(91, 189)
        Me.txtAreaTematica.MaxLength = 200
        Me.txtAreaTematica.Name = "txtAreaTematica"
        Me.txtAreaTematica.Size = New System.Drawing.Size(291, 20)
        Me.txtAreaTematica.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 192)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Área temática:"
        '
        'txtAutor
        '
        Me.txtAutor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAutor.Location = New System.Drawing.Point(91, 163)
        Me.txtAutor.MaxLength = 200
        Me.txtAutor.Name = "txtAutor"
        Me.txtAutor.Size = New System.Drawing.Size(291, 20)
        Me.txtAutor.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 166)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Autor:"
        '
        'chkInactivo
        '
        Me.chkInactivo.AutoSize = True
        Me.chkInactivo.Location = New System.Drawing.Point(321, 27)
        Me.chkInactivo.Name = "chkInactivo"
        Me.chkInactivo.Size = New System.Drawing.Size(64, 17)
        Me.chkInactivo.TabIndex = 1
        Me.chkInactivo.Text = "Inactivo"
        Me.chkInactivo.UseVisualStyleBackColor = True
        '
        'btnCamposAdicionales
        '
        Me.btnCamposAdicionales.Enabled = False
        Me.btnCamposAdicionales.Location = New System.Drawing.Point(18, 49)
        Me.btnCamposAdicionales.Name = "btnCamposAdicionales"
        Me.btnCamposAdicionales.Size = New System.Drawing.Size(194, 28)
        Me.btnCamposAdicionales.TabIndex = 1
        Me.btnCamposAdicionales.Text = "Campos Adicionales"
        Me.btnCamposAdicionales.UseVisualStyleBackColor = True
        '
        'chkInsumo
        '
        Me.chkInsumo.AutoSize = True
        Me.chkInsumo.Location = New System.Drawing.Point(48, 13)
        Me.chkInsumo.Name = "chkInsumo"
        Me.chkInsumo.Size = New System.Drawing.Size(75, 17)
        Me.chkInsumo.TabIndex = 4
        Me.chkInsumo.Text = "Es Insumo"
        Me.chkInsumo.UseVisualStyleBackColor = True
        Me.chkInsumo.Visible = False
        '
        'grExistencia
        '
        Me.grExistencia.Controls.Add(Me.Label3)
        Me.grExistencia.Controls.Add(Me.Label2)
        Me.grExistencia.Controls.Add(Me.lblEtiquetaExistencia)
        Me.grExistencia.Controls.Add(Me.lblEnBodega)
        Me.grExistencia.Controls.Add(Me.lblDisponible)
        Me.grExistencia.Controls.Add(Me.lblPendiente)
        Me.grExistencia.Location = New System.Drawing.Point(3, 136)
        Me.grExistencia.Name = "grExistencia"
        Me.grExistencia.Size = New System.Drawing.Size(239, 83)
        Me.grExistencia.TabIndex = 1
        Me.grExistencia.TabStop = False
        Me.grExistencia.Text = "Existencia"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Pendiente de Entrega:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 17)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Disponible:"
        '
        'lblDisponible
        '
        Me.lblDisponible.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisponible.Location = New System.Drawing.Point(131, 19)
        Me.lblDisponible.Name = "lblDisponible"
        Me.lblDisponible.Size = New System.Drawing.Size(83, 17)
        Me.lblDisponible.TabIndex = 16
        Me.lblDisponible.Text = "0"
        Me.lblDisponible.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPendiente
        '
        Me.lblPendiente.Location = New System.Drawing.Point(150, 58)
        Me.lblPendiente.Name = "lblPendiente"
        Me.lblPendiente.Size = New System.Drawing.Size(62, 13)
        Me.lblPendiente.TabIndex = 19
        Me.lblPendiente.Text = "0"
        Me.lblPendiente.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.grImagenes)
        Me.FlowLayoutPanel1.Controls.Add(Me.grExistencia)
        Me.FlowLayoutPanel1.Controls.Add(Me.TabControl1)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(422, 36)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(258, 472)
        Me.FlowLayoutPanel1.TabIndex = 3
        '
        'grImagenes
        '
        Me.grImagenes.Controls.Add(Me.btnCamposAdicionales)
        Me.grImagenes.Controls.Add(Me.btnImagenes)
        Me.grImagenes.Controls.Add(Me.btnListas)
        Me.grImagenes.Location = New System.Drawing.Point(3, 3)
        Me.grImagenes.Name = "grImagenes"
        Me.grImagenes.Size = New System.Drawing.Size(239, 127)
        Me.grImagenes.TabIndex = 0
        Me.grImagenes.TabStop = False
        '
        'btnImagenes
        '
        Me.btnImagenes.Enabled = False
        Me.btnImagenes.Location = New System.Drawing.Point(18, 14)
        Me.btnImagenes.Name = "btnImagenes"
        Me.btnImagenes.Size = New System.Drawing.Size(194, 28)
        Me.btnImagenes.TabIndex = 0
        Me.btnImagenes.Text = "Imágenes (F1)"
        Me.btnImagenes.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabReseña)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.tabMensaje)
        Me.TabControl1.Location = New System.Drawing.Point(3, 225)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(243, 227)
        Me.TabControl1.TabIndex = 2
        '
        'tabReseña
        '
        Me.tabReseña.Controls.Add(Me.txtReseña)
        Me.tabReseña.Location = New System.Drawing.Point(4, 22)
        Me.tabReseña.Name = "tabReseña"
        Me.tabReseña.Padding = New System.Windows.Forms.Padding(3)
        Me.tabReseña.Size = New System.Drawing.Size(235, 201)
        Me.tabReseña.TabIndex = 1
        Me.tabReseña.Text = "Reseña"
        Me.tabReseña.UseVisualStyleBackColor = True
        '
        'txtReseña
        '
        Me.txtReseña.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtReseña.Location = New System.Drawing.Point(3, 3)
        Me.txtReseña.MaxLength = 300
        Me.txtReseña.Multiline = True
        Me.txtReseña.Name = "txtReseña"
        Me.txtReseña.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReseña.Size = New System.Drawing.Size(229, 195)
        Me.txtReseña.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtObservacionesCotizacion)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(235, 201)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = "Observaciones Cotización"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtObservacionesCotizacion
        '
        Me.txtObservacionesCotizacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtObservacionesCotizacion.Location = New System.Drawing.Point(0, 0)
        Me.txtObservacionesCotizacion.Multiline = True
        Me.txtObservacionesCotizacion.Name = "txtObservacionesCotizacion"
        Me.txtObservacionesCotizacion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservacionesCotizacion.Size = New System.Drawing.Size(235, 201)
        Me.txtObservacionesCotizacion.TabIndex = 2
        '
        'tabMensaje
        '
        Me.tabMensaje.Controls.Add(Me.txtMensaje)
        Me.tabMensaje.Location = New System.Drawing.Point(4, 22)
        Me.tabMensaje.Name = "tabMensaje"
        Me.tabMensaje.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMensaje.Size = New System.Drawing.Size(235, 201)
        Me.tabMensaje.TabIndex = 0
        Me.tabMensaje.Text = "Mensaje al cobrar"
        Me.tabMensaje.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(670, 20)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Consignación"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'grLimiteDescuento
        '
        Me.grLimiteDescuento.Controls.Add(Me.txtPorcentaje)
        Me.grLimiteDescuento.Controls.Add(Me.txtMonto)
        Me.grLimiteDescuento.Controls.Add(Me.rbMonto)
        Me.grLimiteDescuento.Controls.Add(Me.rbPorcentaje)
        Me.grLimiteDescuento.Controls.Add(Me.rbDesactivado)
        Me.grLimiteDescuento.Location = New System.Drawing.Point(12, 431)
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
        'EditarProductoLibroConsignacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(694, 601)
        Me.Controls.Add(Me.grLimiteDescuento)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.grPrecio)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.chkInsumo)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarProductoLibroConsignacion"
        Me.Text = "EditarProducto"
        Me.grPrecio.ResumeLayout(False)
        Me.grPrecio.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grExistencia.ResumeLayout(False)
        Me.grExistencia.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.grImagenes.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tabReseña.ResumeLayout(False)
        Me.tabReseña.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.tabMensaje.ResumeLayout(False)
        Me.tabMensaje.PerformLayout()
        Me.grLimiteDescuento.ResumeLayout(False)
        Me.grLimiteDescuento.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCodigo As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblCodigo As Label
    Friend WithEvents lblNombre As Label
    Friend WithEvents txtNombre As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents cbbCategoria As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents lblCategoria As Label
    Friend WithEvents txtMensaje As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents btnCerrar As Button
    Friend WithEvents btnGuardar As Button
    Friend WithEvents lblPrecio As Label
    Friend WithEvents txtPrecio As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents lblEnBodega As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblEtiquetaExistencia As Label
    Friend WithEvents lblEtiquetaUltimaCompra As Label
    Friend WithEvents lblUltimaCompra As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblPrecioSinIva As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents Label1 As Label
    Friend WithEvents grPrecio As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents grExistencia As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblDisponible As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblPendiente As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents btnListas As Button
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents chkInsumo As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents lblEtiquetaMargen As Label
    Friend WithEvents lblMargenCompra As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents chkInactivo As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents txtColeccion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtAreaTematica As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtAutor As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents tabReseña As TabPage
    Friend WithEvents txtReseña As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents tabMensaje As TabPage
    Friend WithEvents txtPresentacion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents btnCamposAdicionales As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtObservacionesCotizacion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents grImagenes As GroupBox
    Friend WithEvents btnImagenes As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents grLimiteDescuento As GroupBox
    Friend WithEvents txtPorcentaje As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents txtMonto As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents rbMonto As RadioButton
    Friend WithEvents rbPorcentaje As RadioButton
    Friend WithEvents rbDesactivado As RadioButton
End Class
End Namespace
