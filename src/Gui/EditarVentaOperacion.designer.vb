Namespace Gui
Partial Class EditarVentaOperacion
    Inherits DORSANIA.Gui.FormEdicion

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.lblAvisoEdicion = New System.Windows.Forms.Label()
        Me.grCliente = New System.Windows.Forms.GroupBox()
        Me.btnQuitarContacto = New System.Windows.Forms.Button()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.lblDoc = New System.Windows.Forms.Label()
        Me.txtTelefono = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblTelefono = New System.Windows.Forms.Label()
        Me.lblDireccion = New System.Windows.Forms.Label()
        Me.txtDireccion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtNit = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.lblNit = New System.Windows.Forms.Label()
        Me.grDocumento = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbbOrigen = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.chkExportacion = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtFechaEstimadaCobro = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.txtComisionVendedor = New DORSANIA.General.Controles.Edicion.TextBoxPorcentaje()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbbBodega = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbbListaPrecios = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.cbbSerie = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbbLibroIva = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.cbbDoc = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.chkInmediata = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkanulado = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.chkImpreso = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbbVendedores = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblVence = New System.Windows.Forms.Label()
        Me.cbbVence = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblEmision = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.btnCrearNueva = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.cbbUsuario = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.EditarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetalleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetalleImpresiónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DevolucionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetalleProyectosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetallePartidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EntregasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CotizacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ObservacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PagosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnticiposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SolicitudesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PDFVentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnviarPorCorreoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerEnCarpetaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grTotales = New System.Windows.Forms.GroupBox()
        Me.flowTotales = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlTasa = New System.Windows.Forms.Panel()
        Me.txtTasa = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pnlDescuento = New System.Windows.Forms.Panel()
        Me.labelDescuento = New System.Windows.Forms.Label()
        Me.labelSubtotal = New System.Windows.Forms.Label()
        Me.lblDescuento = New DORSANIA.General.Controles.LabelFormato()
        Me.lblSubtotal = New DORSANIA.General.Controles.LabelFormato()
        Me.pnlTotal = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.pnlAPagar = New System.Windows.Forms.Panel()
        Me.labelAnticipos = New System.Windows.Forms.Label()
        Me.lblPagar = New DORSANIA.General.Controles.LabelFormato()
        Me.lblAnticipos = New DORSANIA.General.Controles.LabelFormato()
        Me.labelPagar = New System.Windows.Forms.Label()
        Me.pnlImprimir = New System.Windows.Forms.Panel()
        Me.labelImprimirTotal = New System.Windows.Forms.Label()
        Me.labelImprimir = New DORSANIA.General.Controles.LabelFormato()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.grTotalesPartida = New System.Windows.Forms.GroupBox()
        Me.lblDebe = New DORSANIA.General.Controles.LabelFormato()
        Me.lblHaber = New DORSANIA.General.Controles.LabelFormato()
        Me.lblSaldo = New DORSANIA.General.Controles.LabelFormato()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.flpDerecha = New System.Windows.Forms.FlowLayoutPanel()
        Me.grFel = New System.Windows.Forms.GroupBox()
        Me.btnSAT = New System.Windows.Forms.Button()
        Me.labelDatosFEL = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtFelNumero = New System.Windows.Forms.TextBox()
        Me.txtFelSerie = New System.Windows.Forms.TextBox()
        Me.txtFelUuid = New System.Windows.Forms.TextBox()
        Me.grCliente.SuspendLayout()
        Me.grDocumento.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.grTotales.SuspendLayout()
        Me.flowTotales.SuspendLayout()
        Me.pnlTasa.SuspendLayout()
        Me.pnlDescuento.SuspendLayout()
        Me.pnlTotal.SuspendLayout()
        Me.pnlAPagar.SuspendLayout()
        Me.pnlImprimir.SuspendLayout()
        Me.grTotalesPartida.SuspendLayout()
        Me.flpDerecha.SuspendLayout()
        Me.grFel.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(524, 587)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(178, 37)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.Location = New System.Drawing.Point(58, 41)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(69, 13)
        Me.lblUsuario.TabIndex = 170
        Me.lblUsuario.Text = "Operado por:"
        '
        'lblAvisoEdicion
        '
        Me.lblAvisoEdicion.AutoSize = True
        Me.lblAvisoEdicion.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvisoEdicion.ForeColor = System.Drawing.Color.Red
        Me.lblAvisoEdicion.Location = New System.Drawing.Point(521, 2)
        Me.lblAvisoEdicion.Name = "lblAvisoEdicion"
        Me.lblAvisoEdicion.Size = New System.Drawing.Size(282, 18)
        Me.lblAvisoEdicion.TabIndex = 8
        Me.lblAvisoEdicion.Text = "No se puede editar porque ya fue impresa"
        Me.lblAvisoEdicion.Visible = False
        '
        'grCliente
        '
        Me.grCliente.Controls.Add(Me.btnQuitarContacto)
        Me.grCliente.Controls.Add(Me.lblCliente)
        Me.grCliente.Controls.Add(Me.btnBuscar)
        Me.grCliente.Controls.Add(Me.btnEditar)
        Me.grCliente.Controls.Add(Me.lblDoc)
        Me.grCliente.Controls.Add(Me.txtTelefono)
        Me.grCliente.Controls.Add(Me.lblTelefono)
        Me.grCliente.Controls.Add(Me.lblDireccion)
        Me.grCliente.Controls.Add(Me.txtDireccion)
        Me.grCliente.Controls.Add(Me.txtNombre)
        Me.grCliente.Controls.Add(Me.txtNit)
        Me.grCliente.Controls.Add(Me.lblNombre)
        Me.grCliente.Controls.Add(Me.lblNit)
        Me.grCliente.Location = New System.Drawing.Point(49, 71)
        Me.grCliente.Name = "grCliente"
        Me.grCliente.Size = New System.Drawing.Size(469, 214)
        Me.grCliente.TabIndex = 0
        Me.grCliente.TabStop = False
        Me.grCliente.Text = "C&liente"
        '
        'btnQuitarContacto
        '
        Me.btnQuitarContacto.Location = New System.Drawing.Point(386, 170)
        Me.btnQuitarContacto.Name = "btnQuitarContacto"
        Me.btnQuitarContacto.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarContacto.TabIndex = 6
        Me.btnQuitarContacto.Text = "&Quitar"
        Me.btnQuitarContacto.UseVisualStyleBackColor = True
        '
        'lblCliente
        '
        Me.lblCliente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCliente.Location = New System.Drawing.Point(91, 143)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(359, 20)
        Me.lblCliente.TabIndex = 4
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(316, 170)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 5
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(246, 170)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 4
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'lblDoc
        '
        Me.lblDoc.AutoSize = True
        Me.lblDoc.Location = New System.Drawing.Point(14, 147)
        Me.lblDoc.Name = "lblDoc"
        Me.lblDoc.Size = New System.Drawing.Size(43, 17)
        Me.lblDoc.TabIndex = 168
        Me.lblDoc.Text = "Cliente:"
        Me.lblDoc.UseCompatibleTextRendering = True
        '
        'txtTelefono
        '
        Me.txtTelefono.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTelefono.Location = New System.Drawing.Point(91, 118)
        Me.txtTelefono.MaxLength = 200
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(359, 20)
        Me.txtTelefono.TabIndex = 3
        '
        'lblTelefono
        '
        Me.lblTelefono.AutoSize = True
        Me.lblTelefono.Location = New System.Drawing.Point(13, 121)
        Me.lblTelefono.Name = "lblTelefono"
        Me.lblTelefono.Size = New System.Drawing.Size(51, 17)
        Me.lblTelefono.TabIndex = 167
        Me.lblTelefono.Text = "Teléfono:"
        Me.lblTelefono.UseCompatibleTextRendering = True
        '
        'lblDireccion
        '
        Me.lblDireccion.AutoSize = True
        Me.lblDireccion.Location = New System.Drawing.Point(14, 79)
        Me.lblDireccion.Name = "lblDireccion"
        Me.lblDireccion.Size = New System.Drawing.Size(55, 17)
        Me.lblDireccion.TabIndex = 166
        Me.lblDireccion.Text = "Dirección:"
        Me.lblDireccion.UseCompatibleTextRendering = True
        '
        'txtDireccion
        '
        Me.txtDireccion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDireccion.Location = New System.Drawing.Point(91, 76)
        Me.txtDireccion.MaxLength = 200
        Me.txtDireccion.Multiline = True
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(359, 36)
        Me.txtDireccion.TabIndex = 2
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(91, 50)
        Me.txtNombre.MaxLength = 200
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(359, 20)
        Me.txtNombre.TabIndex = 1
        '
        'txtNit
        '
        Me.txtNit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNit.Location = New System.Drawing.Point(91, 24)
        Me.txtNit.MaxLength = 200
        Me.txtNit.Name = "txtNit"
        Me.txtNit.Size = New System.Drawing.Size(359, 20)
        Me.txtNit.TabIndex = 0
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(14, 53)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(48, 17)
        Me.lblNombre.TabIndex = 165
        Me.lblNombre.Text = "Nombre:"
        Me.lblNombre.UseCompatibleTextRendering = True
        '
        'lblNit
        '
        Me.lblNit.AutoSize = True
        Me.lblNit.Location = New System.Drawing.Point(14, 27)
        Me.lblNit.Name = "lblNit"
        Me.lblNit.Size = New System.Drawing.Size(54, 17)
        Me.lblNit.TabIndex = 164
        Me.lblNit.Text = "NIT / CUI:"
        Me.lblNit.UseCompatibleTextRendering = True
        '
        'grDocumento
        '
        Me.grDocumento.Controls.Add(Me.Label2)
        Me.grDocumento.Controls.Add(Me.cbbOrigen)
        Me.grDocumento.Controls.Add(Me.chkExportacion)
        Me.grDocumento.Controls.Add(Me.Label15)
        Me.grDocumento.Controls.Add(Me.txtFechaEstimadaCobro)
        Me.grDocumento.Controls.Add(Me.txtComisionVendedor)
        Me.grDocumento.Controls.Add(Me.Label14)
        Me.grDocumento.Controls.Add(Me.cbbBodega)
        Me.grDocumento.Controls.Add(Me.Label5)
        Me.grDocumento.Controls.Add(Me.cbbListaPrecios)
        Me.grDocumento.Controls.Add(Me.cbbSerie)
        Me.grDocumento.Controls.Add(Me.Label13)
        Me.grDocumento.Controls.Add(Me.cbbLibroIva)
        Me.grDocumento.Controls.Add(Me.cbbDoc)
        Me.grDocumento.Controls.Add(Me.chkInmediata)
        Me.grDocumento.Controls.Add(Me.Label3)
        Me.grDocumento.Controls.Add(Me.chkanulado)
        Me.grDocumento.Controls.Add(Me.chkImpreso)
        Me.grDocumento.Controls.Add(Me.Label1)
        Me.grDocumento.Controls.Add(Me.cbbVendedores)
        Me.grDocumento.Controls.Add(Me.lblVence)
        Me.grDocumento.Controls.Add(Me.cbbVence)
        Me.grDocumento.Controls.Add(Me.txtEmision)
        Me.grDocumento.Controls.Add(Me.lblEmision)
        Me.grDocumento.Controls.Add(Me.txtNumero)
        Me.grDocumento.Controls.Add(Me.lblNumero)
        Me.grDocumento.Location = New System.Drawing.Point(49, 287)
        Me.grDocumento.Name = "grDocumento"
        Me.grDocumento.Size = New System.Drawing.Size(469, 286)
        Me.grDocumento.TabIndex = 1
        Me.grDocumento.TabStop = False
        Me.grDocumento.Text = "&Documento"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 243)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 17)
        Me.Label2.TabIndex = 182
        Me.Label2.Text = "Origen:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'cbbOrigen
        '
        Me.cbbOrigen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOrigen.FormattingEnabled = True
        Me.cbbOrigen.Location = New System.Drawing.Point(91, 240)
        Me.cbbOrigen.Name = "cbbOrigen"
        Me.cbbOrigen.restrict_values = False
        Me.cbbOrigen.Size = New System.Drawing.Size(246, 21)
        Me.cbbOrigen.TabIndex = 0
        Me.cbbOrigen.TabStop = False
        '
        'chkExportacion
        '
        Me.chkExportacion.AutoSize = True
        Me.chkExportacion.Location = New System.Drawing.Point(334, 76)
        Me.chkExportacion.Name = "chkExportacion"
        Me.chkExportacion.Size = New System.Drawing.Size(82, 17)
        Me.chkExportacion.TabIndex = 181
        Me.chkExportacion.TabStop = False
        Me.chkExportacion.Text = "E&xportación"
        Me.chkExportacion.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(267, 108)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(87, 17)
        Me.Label15.TabIndex = 180
        Me.Label15.Text = "Cobro estimado:"
        Me.Label15.UseCompatibleTextRendering = True
        '
        'txtFechaEstimadaCobro
        '
        Me.txtFechaEstimadaCobro.Location = New System.Drawing.Point(360, 105)
        Me.txtFechaEstimadaCobro.MaxLength = 20
        Me.txtFechaEstimadaCobro.Name = "txtFechaEstimadaCobro"
        Me.txtFechaEstimadaCobro.Size = New System.Drawing.Size(90, 20)
        Me.txtFechaEstimadaCobro.TabIndex = 179
        Me.txtFechaEstimadaCobro.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtComisionVendedor
        '
        Me.txtComisionVendedor.Location = New System.Drawing.Point(360, 132)
        Me.txtComisionVendedor.Name = "txtComisionVendedor"
        Me.txtComisionVendedor.Size = New System.Drawing.Size(90, 20)
        Me.txtComisionVendedor.TabIndex = 6
        Me.txtComisionVendedor.Text = "0.000%"
        Me.txtComisionVendedor.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(13, 216)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 17)
        Me.Label14.TabIndex = 178
        Me.Label14.Text = "Bodega:"
        Me.Label14.UseCompatibleTextRendering = True
        '
        'cbbBodega
        '
        Me.cbbBodega.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbBodega.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbBodega.FormattingEnabled = True
        Me.cbbBodega.Location = New System.Drawing.Point(91, 213)
        Me.cbbBodega.Name = "cbbBodega"
        Me.cbbBodega.restrict_values = False
        Me.cbbBodega.Size = New System.Drawing.Size(359, 21)
        Me.cbbBodega.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 189)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 17)
        Me.Label5.TabIndex = 176
        Me.Label5.Text = "Lista Precios:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'cbbListaPrecios
        '
        Me.cbbListaPrecios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbListaPrecios.FormattingEnabled = True
        Me.cbbListaPrecios.Location = New System.Drawing.Point(91, 186)
        Me.cbbListaPrecios.Name = "cbbListaPrecios"
        Me.cbbListaPrecios.restrict_values = False
        Me.cbbListaPrecios.Size = New System.Drawing.Size(359, 21)
        Me.cbbListaPrecios.TabIndex = 8
        '
        'cbbSerie
        '
        Me.cbbSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSerie.FormattingEnabled = True
        Me.cbbSerie.Location = New System.Drawing.Point(91, 53)
        Me.cbbSerie.Name = "cbbSerie"
        Me.cbbSerie.restrict_values = False
        Me.cbbSerie.Size = New System.Drawing.Size(104, 21)
        Me.cbbSerie.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(13, 162)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 17)
        Me.Label13.TabIndex = 174
        Me.Label13.Text = "Libro IVA:"
        Me.Label13.UseCompatibleTextRendering = True
        '
        'cbbLibroIva
        '
        Me.cbbLibroIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbLibroIva.FormattingEnabled = True
        Me.cbbLibroIva.Location = New System.Drawing.Point(91, 159)
        Me.cbbLibroIva.Name = "cbbLibroIva"
        Me.cbbLibroIva.restrict_values = False
        Me.cbbLibroIva.Size = New System.Drawing.Size(263, 21)
        Me.cbbLibroIva.TabIndex = 7
        '
        'cbbDoc
        '
        Me.cbbDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbDoc.FormattingEnabled = True
        Me.cbbDoc.Items.AddRange(New Object() {"Factura", "Recibo"})
        Me.cbbDoc.Location = New System.Drawing.Point(90, 26)
        Me.cbbDoc.Name = "cbbDoc"
        Me.cbbDoc.restrict_values = False
        Me.cbbDoc.Size = New System.Drawing.Size(231, 21)
        Me.cbbDoc.TabIndex = 0
        '
        'chkInmediata
        '
        Me.chkInmediata.AutoSize = True
        Me.chkInmediata.Location = New System.Drawing.Point(334, 53)
        Me.chkInmediata.Name = "chkInmediata"
        Me.chkInmediata.Size = New System.Drawing.Size(112, 17)
        Me.chkInmediata.TabIndex = 12
        Me.chkInmediata.TabStop = False
        Me.chkInmediata.Text = "Entrega &Inmediata"
        Me.chkInmediata.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 17)
        Me.Label3.TabIndex = 170
        Me.Label3.Text = "Tipo Doc:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'chkanulado
        '
        Me.chkanulado.AutoSize = True
        Me.chkanulado.Location = New System.Drawing.Point(334, 30)
        Me.chkanulado.Name = "chkanulado"
        Me.chkanulado.Size = New System.Drawing.Size(65, 17)
        Me.chkanulado.TabIndex = 10
        Me.chkanulado.TabStop = False
        Me.chkanulado.Text = "&Anulada"
        Me.chkanulado.UseVisualStyleBackColor = True
        '
        'chkImpreso
        '
        Me.chkImpreso.AutoSize = True
        Me.chkImpreso.Enabled = False
        Me.chkImpreso.Location = New System.Drawing.Point(405, 30)
        Me.chkImpreso.Name = "chkImpreso"
        Me.chkImpreso.Size = New System.Drawing.Size(63, 17)
        Me.chkImpreso.TabIndex = 11
        Me.chkImpreso.TabStop = False
        Me.chkImpreso.Text = "I&mpresa"
        Me.chkImpreso.UseVisualStyleBackColor = True
        Me.chkImpreso.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 135)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 17)
        Me.Label1.TabIndex = 168
        Me.Label1.Text = "Vendedor:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'cbbVendedores
        '
        Me.cbbVendedores.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVendedores.FormattingEnabled = True
        Me.cbbVendedores.Location = New System.Drawing.Point(90, 132)
        Me.cbbVendedores.Name = "cbbVendedores"
        Me.cbbVendedores.restrict_values = False
        Me.cbbVendedores.Size = New System.Drawing.Size(264, 21)
        Me.cbbVendedores.TabIndex = 5
        '
        'lblVence
        '
        Me.lblVence.AutoSize = True
        Me.lblVence.Location = New System.Drawing.Point(13, 108)
        Me.lblVence.Name = "lblVence"
        Me.lblVence.Size = New System.Drawing.Size(39, 17)
        Me.lblVence.TabIndex = 166
        Me.lblVence.Text = "Vence:"
        Me.lblVence.UseCompatibleTextRendering = True
        '
        'cbbVence
        '
        Me.cbbVence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVence.FormattingEnabled = True
        Me.cbbVence.Location = New System.Drawing.Point(90, 105)
        Me.cbbVence.Name = "cbbVence"
        Me.cbbVence.restrict_values = False
        Me.cbbVence.Size = New System.Drawing.Size(171, 21)
        Me.cbbVence.TabIndex = 4
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(90, 79)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(171, 20)
        Me.txtEmision.TabIndex = 3
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEmision
        '
        Me.lblEmision.AutoSize = True
        Me.lblEmision.Location = New System.Drawing.Point(13, 82)
        Me.lblEmision.Name = "lblEmision"
        Me.lblEmision.Size = New System.Drawing.Size(48, 17)
        Me.lblEmision.TabIndex = 165
        Me.lblEmision.Text = "Emisión:"
        Me.lblEmision.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(201, 54)
        Me.txtNumero.MaxLength = 200
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(120, 20)
        Me.txtNumero.TabIndex = 2
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(13, 56)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 164
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'btnCrearNueva
        '
        Me.btnCrearNueva.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCrearNueva.Enabled = False
        Me.btnCrearNueva.Location = New System.Drawing.Point(158, 587)
        Me.btnCrearNueva.Name = "btnCrearNueva"
        Me.btnCrearNueva.Size = New System.Drawing.Size(176, 37)
        Me.btnCrearNueva.TabIndex = 13
        Me.btnCrearNueva.TabStop = False
        Me.btnCrearNueva.Text = "&Duplicar"
        Me.btnCrearNueva.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(340, 587)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(178, 37)
        Me.btnGuardar.TabIndex = 6
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String() {}, New Object() {})
        Me.ReportManager1.OwnerForm = Me
        '
        'cbbUsuario
        '
        Me.cbbUsuario.FormattingEnabled = True
        Me.cbbUsuario.Location = New System.Drawing.Point(139, 38)
        Me.cbbUsuario.Name = "cbbUsuario"
        Me.cbbUsuario.restrict_values = False
        Me.cbbUsuario.Size = New System.Drawing.Size(360, 21)
        Me.cbbUsuario.TabIndex = 169
        Me.cbbUsuario.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditarToolStripMenuItem, Me.PDFVentaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(834, 24)
        Me.MenuStrip1.TabIndex = 172
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'EditarToolStripMenuItem
        '
        Me.EditarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DetalleToolStripMenuItem, Me.DetalleImpresiónToolStripMenuItem, Me.DevolucionesToolStripMenuItem, Me.DetalleProyectosToolStripMenuItem, Me.DetallePartidaToolStripMenuItem, Me.EntregasToolStripMenuItem, Me.CotizacionesToolStripMenuItem, Me.ObservacionesToolStripMenuItem, Me.PagosToolStripMenuItem, Me.AnticiposToolStripMenuItem, Me.SolicitudesToolStripMenuItem})
        Me.EditarToolStripMenuItem.Name = "EditarToolStripMenuItem"
        Me.EditarToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.EditarToolStripMenuItem.Text = "Editar"
        '
        'DetalleToolStripMenuItem
        '
        Me.DetalleToolStripMenuItem.Enabled = False
        Me.DetalleToolStripMenuItem.Name = "DetalleToolStripMenuItem"
        Me.DetalleToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.DetalleToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.DetalleToolStripMenuItem.Text = "Detalle Venta"
        '
        'DetalleImpresiónToolStripMenuItem
        '
        Me.DetalleImpresiónToolStripMenuItem.Enabled = False
        Me.DetalleImpresiónToolStripMenuItem.Name = "DetalleImpresiónToolStripMenuItem"
        Me.DetalleImpresiónToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.DetalleImpresiónToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.DetalleImpresiónToolStripMenuItem.Text = "Detalle Impresión"
        '
        'DevolucionesToolStripMenuItem
        '
        Me.DevolucionesToolStripMenuItem.Enabled = False
        Me.DevolucionesToolStripMenuItem.Name = "DevolucionesToolStripMenuItem"
        Me.DevolucionesToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.DevolucionesToolStripMenuItem.Text = "Devoluciones"
        '
        'DetalleProyectosToolStripMenuItem
        '
        Me.DetalleProyectosToolStripMenuItem.Enabled = False
        Me.DetalleProyectosToolStripMenuItem.Name = "DetalleProyectosToolStripMenuItem"
        Me.DetalleProyectosToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.DetalleProyectosToolStripMenuItem.Text = "Detalle Proyectos"
        '
        'DetallePartidaToolStripMenuItem
        '
        Me.DetallePartidaToolStripMenuItem.Name = "DetallePartidaToolStripMenuItem"
        Me.DetallePartidaToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.DetallePartidaToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.DetallePartidaToolStripMenuItem.Text = "Detalle Partida"
        '
        'EntregasToolStripMenuItem
        '
        Me.EntregasToolStripMenuItem.Enabled = False
        Me.EntregasToolStripMenuItem.Name = "EntregasToolStripMenuItem"
        Me.EntregasToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.EntregasToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.EntregasToolStripMenuItem.Text = "Entregas"
        '
        'CotizacionesToolStripMenuItem
        '
        Me.CotizacionesToolStripMenuItem.Enabled = False
        Me.CotizacionesToolStripMenuItem.Name = "CotizacionesToolStripMenuItem"
        Me.CotizacionesToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.CotizacionesToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.CotizacionesToolStripMenuItem.Text = "Cotizaciones"
        '
        'ObservacionesToolStripMenuItem
        '
        Me.ObservacionesToolStripMenuItem.Name = "ObservacionesToolStripMenuItem"
        Me.ObservacionesToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.ObservacionesToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.ObservacionesToolStripMenuItem.Text = "Observaciones"
        '
        'PagosToolStripMenuItem
        '
        Me.PagosToolStripMenuItem.Name = "PagosToolStripMenuItem"
        Me.PagosToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.PagosToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.PagosToolStripMenuItem.Text = "Pagos"
        '
        'AnticiposToolStripMenuItem
        '
        Me.AnticiposToolStripMenuItem.Enabled = False
        Me.AnticiposToolStripMenuItem.Name = "AnticiposToolStripMenuItem"
        Me.AnticiposToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.AnticiposToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.AnticiposToolStripMenuItem.Text = "Anticipos"
        '
        'SolicitudesToolStripMenuItem
        '
        Me.SolicitudesToolStripMenuItem.Name = "SolicitudesToolStripMenuItem"
        Me.SolicitudesToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.SolicitudesToolStripMenuItem.Text = "Solicitudes"
        Me.SolicitudesToolStripMenuItem.Visible = False
        '
        'PDFVentaToolStripMenuItem
        '
        Me.PDFVentaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnviarPorCorreoToolStripMenuItem, Me.VerEnCarpetaToolStripMenuItem})
        Me.PDFVentaToolStripMenuItem.Name = "PDFVentaToolStripMenuItem"
        Me.PDFVentaToolStripMenuItem.Size = New System.Drawing.Size(72, 20)
        Me.PDFVentaToolStripMenuItem.Text = "PDF Venta"
        '
        'EnviarPorCorreoToolStripMenuItem
        '
        Me.EnviarPorCorreoToolStripMenuItem.Name = "EnviarPorCorreoToolStripMenuItem"
        Me.EnviarPorCorreoToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.EnviarPorCorreoToolStripMenuItem.Text = "Enviar por correo"
        '
        'VerEnCarpetaToolStripMenuItem
        '
        Me.VerEnCarpetaToolStripMenuItem.Name = "VerEnCarpetaToolStripMenuItem"
        Me.VerEnCarpetaToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.VerEnCarpetaToolStripMenuItem.Text = "Ver en carpeta"
        '
        'grTotales
        '
        Me.grTotales.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grTotales.Controls.Add(Me.flowTotales)
        Me.grTotales.Location = New System.Drawing.Point(3, 181)
        Me.grTotales.Name = "grTotales"
        Me.grTotales.Size = New System.Drawing.Size(270, 250)
        Me.grTotales.TabIndex = 5
        Me.grTotales.TabStop = False
        Me.grTotales.Text = "Totales Venta"
        '
        'flowTotales
        '
        Me.flowTotales.Controls.Add(Me.pnlTasa)
        Me.flowTotales.Controls.Add(Me.pnlDescuento)
        Me.flowTotales.Controls.Add(Me.pnlTotal)
        Me.flowTotales.Controls.Add(Me.pnlAPagar)
        Me.flowTotales.Controls.Add(Me.pnlImprimir)
        Me.flowTotales.Controls.Add(Me.btnImprimir)
        Me.flowTotales.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flowTotales.Location = New System.Drawing.Point(6, 18)
        Me.flowTotales.Name = "flowTotales"
        Me.flowTotales.Size = New System.Drawing.Size(258, 222)
        Me.flowTotales.TabIndex = 185
        '
        'pnlTasa
        '
        Me.pnlTasa.Controls.Add(Me.txtTasa)
        Me.pnlTasa.Controls.Add(Me.Label16)
        Me.pnlTasa.Location = New System.Drawing.Point(3, 3)
        Me.pnlTasa.Name = "pnlTasa"
        Me.pnlTasa.Size = New System.Drawing.Size(255, 26)
        Me.pnlTasa.TabIndex = 141
        '
        'txtTasa
        '
        Me.txtTasa.decimales = 2
        Me.txtTasa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTasa.Formato = "g"
        Me.txtTasa.Location = New System.Drawing.Point(165, 3)
        Me.txtTasa.MaxLength = 50
        Me.txtTasa.Minimo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtTasa.Name = "txtTasa"
        Me.txtTasa.Size = New System.Drawing.Size(78, 20)
        Me.txtTasa.TabIndex = 181
        Me.txtTasa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label16.Location = New System.Drawing.Point(6, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(33, 17)
        Me.Label16.TabIndex = 182
        Me.Label16.Text = "Tasa:"
        Me.Label16.UseCompatibleTextRendering = True
        '
        'pnlDescuento
        '
        Me.pnlDescuento.Controls.Add(Me.labelDescuento)
        Me.pnlDescuento.Controls.Add(Me.labelSubtotal)
        Me.pnlDescuento.Controls.Add(Me.lblDescuento)
        Me.pnlDescuento.Controls.Add(Me.lblSubtotal)
        Me.pnlDescuento.Location = New System.Drawing.Point(3, 35)
        Me.pnlDescuento.Name = "pnlDescuento"
        Me.pnlDescuento.Size = New System.Drawing.Size(255, 37)
        Me.pnlDescuento.TabIndex = 0
        '
        'labelDescuento
        '
        Me.labelDescuento.AutoSize = True
        Me.labelDescuento.Location = New System.Drawing.Point(7, 20)
        Me.labelDescuento.Name = "labelDescuento"
        Me.labelDescuento.Size = New System.Drawing.Size(76, 17)
        Me.labelDescuento.TabIndex = 163
        Me.labelDescuento.Text = "(-) Descuento:"
        Me.labelDescuento.UseCompatibleTextRendering = True
        '
        'labelSubtotal
        '
        Me.labelSubtotal.AutoSize = True
        Me.labelSubtotal.Location = New System.Drawing.Point(6, 3)
        Me.labelSubtotal.Name = "labelSubtotal"
        Me.labelSubtotal.Size = New System.Drawing.Size(49, 17)
        Me.labelSubtotal.TabIndex = 161
        Me.labelSubtotal.Text = "Subtotal:"
        Me.labelSubtotal.UseCompatibleTextRendering = True
        '
        'lblDescuento
        '
        Me.lblDescuento.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDescuento.Location = New System.Drawing.Point(103, 20)
        Me.lblDescuento.Name = "lblDescuento"
        Me.lblDescuento.Size = New System.Drawing.Size(140, 17)
        Me.lblDescuento.TabIndex = 164
        Me.lblDescuento.Text = "Q0.00"
        Me.lblDescuento.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDescuento.UseCompatibleTextRendering = True
        '
        'lblSubtotal
        '
        Me.lblSubtotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSubtotal.Location = New System.Drawing.Point(104, 3)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(139, 17)
        Me.lblSubtotal.TabIndex = 162
        Me.lblSubtotal.Text = "Q0.00"
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSubtotal.UseCompatibleTextRendering = True
        '
        'pnlTotal
        '
        Me.pnlTotal.Controls.Add(Me.Label7)
        Me.pnlTotal.Controls.Add(Me.lblTotal)
        Me.pnlTotal.Location = New System.Drawing.Point(3, 78)
        Me.pnlTotal.Name = "pnlTotal"
        Me.pnlTotal.Size = New System.Drawing.Size(255, 24)
        Me.pnlTotal.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label7.Location = New System.Drawing.Point(6, 2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 24)
        Me.Label7.TabIndex = 138
        Me.Label7.Text = "Total:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(86, 2)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(158, 24)
        Me.lblTotal.TabIndex = 139
        Me.lblTotal.Text = "Q0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTotal.UseCompatibleTextRendering = True
        '
        'pnlAPagar
        '
        Me.pnlAPagar.Controls.Add(Me.labelAnticipos)
        Me.pnlAPagar.Controls.Add(Me.lblPagar)
        Me.pnlAPagar.Controls.Add(Me.lblAnticipos)
        Me.pnlAPagar.Controls.Add(Me.labelPagar)
        Me.pnlAPagar.Location = New System.Drawing.Point(3, 108)
        Me.pnlAPagar.Name = "pnlAPagar"
        Me.pnlAPagar.Size = New System.Drawing.Size(255, 44)
        Me.pnlAPagar.TabIndex = 3
        '
        'labelAnticipos
        '
        Me.labelAnticipos.AutoSize = True
        Me.labelAnticipos.Location = New System.Drawing.Point(7, 3)
        Me.labelAnticipos.Name = "labelAnticipos"
        Me.labelAnticipos.Size = New System.Drawing.Size(65, 17)
        Me.labelAnticipos.TabIndex = 163
        Me.labelAnticipos.Text = "(-) Anticipos"
        Me.labelAnticipos.UseCompatibleTextRendering = True
        '
        'lblPagar
        '
        Me.lblPagar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblPagar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPagar.Location = New System.Drawing.Point(86, 20)
        Me.lblPagar.Name = "lblPagar"
        Me.lblPagar.Size = New System.Drawing.Size(158, 24)
        Me.lblPagar.TabIndex = 166
        Me.lblPagar.Text = "Q0.00"
        Me.lblPagar.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblPagar.UseCompatibleTextRendering = True
        '
        'lblAnticipos
        '
        Me.lblAnticipos.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAnticipos.Location = New System.Drawing.Point(117, 2)
        Me.lblAnticipos.Name = "lblAnticipos"
        Me.lblAnticipos.Size = New System.Drawing.Size(126, 17)
        Me.lblAnticipos.TabIndex = 164
        Me.lblAnticipos.Text = "Q0.00"
        Me.lblAnticipos.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblAnticipos.UseCompatibleTextRendering = True
        '
        'labelPagar
        '
        Me.labelPagar.AutoSize = True
        Me.labelPagar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.labelPagar.Location = New System.Drawing.Point(7, 20)
        Me.labelPagar.Name = "labelPagar"
        Me.labelPagar.Size = New System.Drawing.Size(68, 24)
        Me.labelPagar.TabIndex = 165
        Me.labelPagar.Text = "a Pagar:"
        Me.labelPagar.UseCompatibleTextRendering = True
        '
        'pnlImprimir
        '
        Me.pnlImprimir.Controls.Add(Me.labelImprimirTotal)
        Me.pnlImprimir.Controls.Add(Me.labelImprimir)
        Me.pnlImprimir.Location = New System.Drawing.Point(3, 158)
        Me.pnlImprimir.Name = "pnlImprimir"
        Me.pnlImprimir.Size = New System.Drawing.Size(255, 21)
        Me.pnlImprimir.TabIndex = 140
        '
        'labelImprimirTotal
        '
        Me.labelImprimirTotal.AutoSize = True
        Me.labelImprimirTotal.Location = New System.Drawing.Point(7, 3)
        Me.labelImprimirTotal.Name = "labelImprimirTotal"
        Me.labelImprimirTotal.Size = New System.Drawing.Size(86, 17)
        Me.labelImprimirTotal.TabIndex = 183
        Me.labelImprimirTotal.Text = "Total a Imprimir:"
        Me.labelImprimirTotal.UseCompatibleTextRendering = True
        '
        'labelImprimir
        '
        Me.labelImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelImprimir.Location = New System.Drawing.Point(118, 2)
        Me.labelImprimir.Name = "labelImprimir"
        Me.labelImprimir.Size = New System.Drawing.Size(126, 17)
        Me.labelImprimir.TabIndex = 164
        Me.labelImprimir.Text = "Q0.00"
        Me.labelImprimir.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelImprimir.UseCompatibleTextRendering = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(3, 185)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(255, 33)
        Me.btnImprimir.TabIndex = 0
        Me.btnImprimir.Text = "Imprimir Factura (Ctrl + P)"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'grTotalesPartida
        '
        Me.grTotalesPartida.Controls.Add(Me.lblDebe)
        Me.grTotalesPartida.Controls.Add(Me.lblHaber)
        Me.grTotalesPartida.Controls.Add(Me.lblSaldo)
        Me.grTotalesPartida.Controls.Add(Me.Label6)
        Me.grTotalesPartida.Controls.Add(Me.Label8)
        Me.grTotalesPartida.Controls.Add(Me.Label11)
        Me.grTotalesPartida.Location = New System.Drawing.Point(3, 437)
        Me.grTotalesPartida.Name = "grTotalesPartida"
        Me.grTotalesPartida.Size = New System.Drawing.Size(269, 92)
        Me.grTotalesPartida.TabIndex = 173
        Me.grTotalesPartida.TabStop = False
        Me.grTotalesPartida.Text = "Totales Partida"
        '
        'lblDebe
        '
        Me.lblDebe.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDebe.Location = New System.Drawing.Point(91, 23)
        Me.lblDebe.Name = "lblDebe"
        Me.lblDebe.Size = New System.Drawing.Size(161, 17)
        Me.lblDebe.TabIndex = 139
        Me.lblDebe.Text = "Q 0.00"
        Me.lblDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDebe.UseCompatibleTextRendering = True
        '
        'lblHaber
        '
        Me.lblHaber.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHaber.Location = New System.Drawing.Point(91, 42)
        Me.lblHaber.Name = "lblHaber"
        Me.lblHaber.Size = New System.Drawing.Size(161, 17)
        Me.lblHaber.TabIndex = 138
        Me.lblHaber.Text = "Q 0.00"
        Me.lblHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblHaber.UseCompatibleTextRendering = True
        '
        'lblSaldo
        '
        Me.lblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSaldo.Location = New System.Drawing.Point(91, 63)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(162, 24)
        Me.lblSaldo.TabIndex = 137
        Me.lblSaldo.Text = "Q 0.00"
        Me.lblSaldo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSaldo.UseCompatibleTextRendering = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 17)
        Me.Label6.TabIndex = 136
        Me.Label6.Text = "Debe:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 17)
        Me.Label8.TabIndex = 135
        Me.Label8.Text = "Haber:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(22, 63)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 24)
        Me.Label11.TabIndex = 134
        Me.Label11.Text = "Saldo:"
        Me.Label11.UseCompatibleTextRendering = True
        '
        'flpDerecha
        '
        Me.flpDerecha.Controls.Add(Me.grFel)
        Me.flpDerecha.Controls.Add(Me.grTotales)
        Me.flpDerecha.Controls.Add(Me.grTotalesPartida)
        Me.flpDerecha.Location = New System.Drawing.Point(524, 21)
        Me.flpDerecha.Name = "flpDerecha"
        Me.flpDerecha.Size = New System.Drawing.Size(284, 552)
        Me.flpDerecha.TabIndex = 174
        '
        'grFel
        '
        Me.grFel.Controls.Add(Me.btnSAT)
        Me.grFel.Controls.Add(Me.labelDatosFEL)
        Me.grFel.Controls.Add(Me.Label10)
        Me.grFel.Controls.Add(Me.Label17)
        Me.grFel.Controls.Add(Me.txtFelNumero)
        Me.grFel.Controls.Add(Me.txtFelSerie)
        Me.grFel.Controls.Add(Me.txtFelUuid)
        Me.grFel.Location = New System.Drawing.Point(3, 3)
        Me.grFel.Name = "grFel"
        Me.grFel.Size = New System.Drawing.Size(269, 172)
        Me.grFel.TabIndex = 175
        Me.grFel.TabStop = False
        Me.grFel.Text = "Certificación FEL"
        '
        'btnSAT
        '
        Me.btnSAT.Location = New System.Drawing.Point(174, 143)
        Me.btnSAT.Name = "btnSAT"
        Me.btnSAT.Size = New System.Drawing.Size(78, 23)
        Me.btnSAT.TabIndex = 140
        Me.btnSAT.Text = "Ver en SAT"
        Me.btnSAT.UseVisualStyleBackColor = True
        '
        'labelDatosFEL
        '
        Me.labelDatosFEL.Location = New System.Drawing.Point(6, 101)
        Me.labelDatosFEL.Name = "labelDatosFEL"
        Me.labelDatosFEL.Size = New System.Drawing.Size(246, 62)
        Me.labelDatosFEL.TabIndex = 139
        Me.labelDatosFEL.Text = "< pendiente >"
        Me.labelDatosFEL.UseCompatibleTextRendering = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(34, 17)
        Me.Label10.TabIndex = 138
        Me.Label10.Text = "Serie:"
        Me.Label10.UseCompatibleTextRendering = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 74)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 17)
        Me.Label17.TabIndex = 137
        Me.Label17.Text = "Número:"
        Me.Label17.UseCompatibleTextRendering = True
        '
        'txtFelNumero
        '
        Me.txtFelNumero.Location = New System.Drawing.Point(60, 71)
        Me.txtFelNumero.Name = "txtFelNumero"
        Me.txtFelNumero.ReadOnly = True
        Me.txtFelNumero.Size = New System.Drawing.Size(192, 20)
        Me.txtFelNumero.TabIndex = 2
        '
        'txtFelSerie
        '
        Me.txtFelSerie.Location = New System.Drawing.Point(60, 45)
        Me.txtFelSerie.Name = "txtFelSerie"
        Me.txtFelSerie.ReadOnly = True
        Me.txtFelSerie.Size = New System.Drawing.Size(192, 20)
        Me.txtFelSerie.TabIndex = 1
        '
        'txtFelUuid
        '
        Me.txtFelUuid.Location = New System.Drawing.Point(6, 19)
        Me.txtFelUuid.Name = "txtFelUuid"
        Me.txtFelUuid.ReadOnly = True
        Me.txtFelUuid.Size = New System.Drawing.Size(246, 20)
        Me.txtFelUuid.TabIndex = 0
        '
        'EditarVentaOperacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(834, 636)
        Me.Controls.Add(Me.flpDerecha)
        Me.Controls.Add(Me.lblUsuario)
        Me.Controls.Add(Me.cbbUsuario)
        Me.Controls.Add(Me.lblAvisoEdicion)
        Me.Controls.Add(Me.grCliente)
        Me.Controls.Add(Me.grDocumento)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnCrearNueva)
        Me.Controls.Add(Me.MenuStrip1)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "EditarVentaOperacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Venta"
        Me.grCliente.ResumeLayout(False)
        Me.grCliente.PerformLayout()
        Me.grDocumento.ResumeLayout(False)
        Me.grDocumento.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.grTotales.ResumeLayout(False)
        Me.flowTotales.ResumeLayout(False)
        Me.pnlTasa.ResumeLayout(False)
        Me.pnlTasa.PerformLayout()
        Me.pnlDescuento.ResumeLayout(False)
        Me.pnlDescuento.PerformLayout()
        Me.pnlTotal.ResumeLayout(False)
        Me.pnlTotal.PerformLayout()
        Me.pnlAPagar.ResumeLayout(False)
        Me.pnlAPagar.PerformLayout()
        Me.pnlImprimir.ResumeLayout(False)
        Me.pnlImprimir.PerformLayout()
        Me.grTotalesPartida.ResumeLayout(False)
        Me.grTotalesPartida.PerformLayout()
        Me.flpDerecha.ResumeLayout(False)
        Me.grFel.ResumeLayout(False)
        Me.grFel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
