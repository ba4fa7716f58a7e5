Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarVenta
    Inherits FormEdicion

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnSolicitudes = New System.Windows.Forms.Button()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.chkInmediata = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.lblTotalEntregas = New System.Windows.Forms.Label()
        Me.btnEntregas = New System.Windows.Forms.Button()
        Me.lblAvisoEdicion = New System.Windows.Forms.Label()
        Me.lblTotalLineasDevoluciones = New DORSANIA.General.Controles.LabelFormato()
        Me.btnDevoluciones = New System.Windows.Forms.Button()
        Me.grCliente = New System.Windows.Forms.GroupBox()
        Me.btnQuitar = New System.Windows.Forms.Button()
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
        Me.grFactura = New System.Windows.Forms.GroupBox()
        Me.chkExportacion = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.cbbBodega = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbbListaPrecios = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnCrearNueva = New System.Windows.Forms.Button()
        Me.cbbSerie = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.cbbDoc = New DORSANIA.General.Controles.Edicion.ComboBox()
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
        Me.grPago = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTasa = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.btnDolares = New System.Windows.Forms.Button()
        Me.lblPagoDolares = New System.Windows.Forms.Label()
        Me.txtVueltoDolares = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtDolares = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDetalleTarjeta = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.btnCheque = New System.Windows.Forms.Button()
        Me.btnTarjeta = New System.Windows.Forms.Button()
        Me.btnEfectivo = New System.Windows.Forms.Button()
        Me.lblPago = New System.Windows.Forms.Label()
        Me.txtPagoVuelto = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.lblVuelto = New DORSANIA.General.Controles.LabelFormato()
        Me.txtCheque = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtTarjeta = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtEfectivo = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtNumCheque = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.cbbTarjeta = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblVueltoEtiqueta = New System.Windows.Forms.Label()
        Me.lblVueltoDolares = New DORSANIA.General.Controles.LabelFormato()
        Me.grItems = New System.Windows.Forms.GroupBox()
        Me.btnObservaciones = New System.Windows.Forms.Button()
        Me.btnAnticipos = New System.Windows.Forms.Button()
        Me.lblSolicitudes = New System.Windows.Forms.Label()
        Me.btnCotizaciones = New System.Windows.Forms.Button()
        Me.labelTotalLineasCotizaciones = New DORSANIA.General.Controles.LabelFormato()
        Me.lblTotalLineasAnticipos = New DORSANIA.General.Controles.LabelFormato()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.grTotales = New System.Windows.Forms.GroupBox()
        Me.labelPagar = New System.Windows.Forms.Label()
        Me.labelAnticipos = New System.Windows.Forms.Label()
        Me.lblDescuento = New DORSANIA.General.Controles.LabelFormato()
        Me.lblDevoluciones = New DORSANIA.General.Controles.LabelFormato()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblSubtotal = New DORSANIA.General.Controles.LabelFormato()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblAnticipos = New DORSANIA.General.Controles.LabelFormato()
        Me.lblPagar = New DORSANIA.General.Controles.LabelFormato()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.cbbUsuario = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.grCliente.SuspendLayout()
        Me.grFactura.SuspendLayout()
        Me.grPago.SuspendLayout()
        Me.grItems.SuspendLayout()
        Me.grTotales.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(412, 632)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(178, 37)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnSolicitudes
        '
        Me.btnSolicitudes.Enabled = False
        Me.btnSolicitudes.Location = New System.Drawing.Point(32, 220)
        Me.btnSolicitudes.Name = "btnSolicitudes"
        Me.btnSolicitudes.Size = New System.Drawing.Size(142, 28)
        Me.btnSolicitudes.TabIndex = 6
        Me.btnSolicitudes.Text = "   F11 Solicitudes de Cobro"
        Me.btnSolicitudes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSolicitudes.UseVisualStyleBackColor = True
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.Location = New System.Drawing.Point(47, 21)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(69, 13)
        Me.lblUsuario.TabIndex = 170
        Me.lblUsuario.Text = "Operado por:"
        '
        'chkInmediata
        '
        Me.chkInmediata.AutoSize = True
        Me.chkInmediata.Location = New System.Drawing.Point(244, 80)
        Me.chkInmediata.Name = "chkInmediata"
        Me.chkInmediata.Size = New System.Drawing.Size(112, 17)
        Me.chkInmediata.TabIndex = 10
        Me.chkInmediata.TabStop = False
        Me.chkInmediata.Text = "Entrega &Inmediata"
        Me.chkInmediata.UseVisualStyleBackColor = True
        '
        'lblTotalEntregas
        '
        Me.lblTotalEntregas.AutoSize = True
        Me.lblTotalEntregas.Location = New System.Drawing.Point(193, 92)
        Me.lblTotalEntregas.Name = "lblTotalEntregas"
        Me.lblTotalEntregas.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalEntregas.TabIndex = 139
        Me.lblTotalEntregas.Text = "0"
        Me.lblTotalEntregas.UseCompatibleTextRendering = True
        '
        'btnEntregas
        '
        Me.btnEntregas.Enabled = False
        Me.btnEntregas.Location = New System.Drawing.Point(32, 84)
        Me.btnEntregas.Name = "btnEntregas"
        Me.btnEntregas.Size = New System.Drawing.Size(142, 28)
        Me.btnEntregas.TabIndex = 2
        Me.btnEntregas.Text = "   F6 Entregas"
        Me.btnEntregas.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEntregas.UseVisualStyleBackColor = True
        '
        'lblAvisoEdicion
        '
        Me.lblAvisoEdicion.AutoSize = True
        Me.lblAvisoEdicion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvisoEdicion.ForeColor = System.Drawing.Color.Red
        Me.lblAvisoEdicion.Location = New System.Drawing.Point(408, 16)
        Me.lblAvisoEdicion.Name = "lblAvisoEdicion"
        Me.lblAvisoEdicion.Size = New System.Drawing.Size(304, 20)
        Me.lblAvisoEdicion.TabIndex = 8
        Me.lblAvisoEdicion.Text = "No se puede editar porque ya fue impresa"
        Me.lblAvisoEdicion.Visible = False
        '
        'lblTotalLineasDevoluciones
        '
        Me.lblTotalLineasDevoluciones.AutoSize = True
        Me.lblTotalLineasDevoluciones.Location = New System.Drawing.Point(193, 58)
        Me.lblTotalLineasDevoluciones.Name = "lblTotalLineasDevoluciones"
        Me.lblTotalLineasDevoluciones.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineasDevoluciones.TabIndex = 139
        Me.lblTotalLineasDevoluciones.Text = "0"
        Me.lblTotalLineasDevoluciones.UseCompatibleTextRendering = True
        '
        'btnDevoluciones
        '
        Me.btnDevoluciones.Enabled = False
        Me.btnDevoluciones.Location = New System.Drawing.Point(32, 50)
        Me.btnDevoluciones.Name = "btnDevoluciones"
        Me.btnDevoluciones.Size = New System.Drawing.Size(142, 28)
        Me.btnDevoluciones.TabIndex = 1
        Me.btnDevoluciones.TabStop = False
        Me.btnDevoluciones.Text = "   F2 Devoluciones"
        Me.btnDevoluciones.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDevoluciones.UseVisualStyleBackColor = True
        '
        'grCliente
        '
        Me.grCliente.Controls.Add(Me.btnQuitar)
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
        Me.grCliente.Location = New System.Drawing.Point(50, 44)
        Me.grCliente.Name = "grCliente"
        Me.grCliente.Size = New System.Drawing.Size(447, 203)
        Me.grCliente.TabIndex = 0
        Me.grCliente.TabStop = False
        Me.grCliente.Text = "C&liente"
        '
        'btnQuitar
        '
        Me.btnQuitar.Location = New System.Drawing.Point(355, 175)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitar.TabIndex = 6
        Me.btnQuitar.Text = "&Quitar"
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'lblCliente
        '
        Me.lblCliente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCliente.Location = New System.Drawing.Point(91, 148)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(337, 20)
        Me.lblCliente.TabIndex = 171
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(285, 175)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 5
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(215, 175)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 4
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'lblDoc
        '
        Me.lblDoc.AutoSize = True
        Me.lblDoc.Location = New System.Drawing.Point(11, 152)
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
        Me.txtTelefono.Size = New System.Drawing.Size(336, 20)
        Me.txtTelefono.TabIndex = 3
        '
        'lblTelefono
        '
        Me.lblTelefono.AutoSize = True
        Me.lblTelefono.Location = New System.Drawing.Point(10, 121)
        Me.lblTelefono.Name = "lblTelefono"
        Me.lblTelefono.Size = New System.Drawing.Size(51, 17)
        Me.lblTelefono.TabIndex = 167
        Me.lblTelefono.Text = "Teléfono:"
        Me.lblTelefono.UseCompatibleTextRendering = True
        '
        'lblDireccion
        '
        Me.lblDireccion.AutoSize = True
        Me.lblDireccion.Location = New System.Drawing.Point(11, 79)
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
        Me.txtDireccion.Size = New System.Drawing.Size(337, 36)
        Me.txtDireccion.TabIndex = 2
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(91, 50)
        Me.txtNombre.MaxLength = 200
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(337, 20)
        Me.txtNombre.TabIndex = 1
        '
        'txtNit
        '
        Me.txtNit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNit.Location = New System.Drawing.Point(90, 24)
        Me.txtNit.MaxLength = 200
        Me.txtNit.Name = "txtNit"
        Me.txtNit.Size = New System.Drawing.Size(338, 20)
        Me.txtNit.TabIndex = 0
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(11, 53)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(48, 17)
        Me.lblNombre.TabIndex = 165
        Me.lblNombre.Text = "Nombre:"
        Me.lblNombre.UseCompatibleTextRendering = True
        '
        'lblNit
        '
        Me.lblNit.AutoSize = True
        Me.lblNit.Location = New System.Drawing.Point(11, 27)
        Me.lblNit.Name = "lblNit"
        Me.lblNit.Size = New System.Drawing.Size(54, 17)
        Me.lblNit.TabIndex = 164
        Me.lblNit.Text = "NIT / CUI:"
        Me.lblNit.UseCompatibleTextRendering = True
        '
        'grFactura
        '
        Me.grFactura.Controls.Add(Me.chkExportacion)
        Me.grFactura.Controls.Add(Me.cbbBodega)
        Me.grFactura.Controls.Add(Me.Label8)
        Me.grFactura.Controls.Add(Me.cbbListaPrecios)
        Me.grFactura.Controls.Add(Me.Label5)
        Me.grFactura.Controls.Add(Me.btnCrearNueva)
        Me.grFactura.Controls.Add(Me.cbbSerie)
        Me.grFactura.Controls.Add(Me.chkInmediata)
        Me.grFactura.Controls.Add(Me.cbbDoc)
        Me.grFactura.Controls.Add(Me.Label3)
        Me.grFactura.Controls.Add(Me.chkanulado)
        Me.grFactura.Controls.Add(Me.chkImpreso)
        Me.grFactura.Controls.Add(Me.Label1)
        Me.grFactura.Controls.Add(Me.cbbVendedores)
        Me.grFactura.Controls.Add(Me.lblVence)
        Me.grFactura.Controls.Add(Me.cbbVence)
        Me.grFactura.Controls.Add(Me.txtEmision)
        Me.grFactura.Controls.Add(Me.lblEmision)
        Me.grFactura.Controls.Add(Me.txtNumero)
        Me.grFactura.Controls.Add(Me.lblNumero)
        Me.grFactura.Location = New System.Drawing.Point(50, 253)
        Me.grFactura.Name = "grFactura"
        Me.grFactura.Size = New System.Drawing.Size(447, 219)
        Me.grFactura.TabIndex = 1
        Me.grFactura.TabStop = False
        Me.grFactura.Text = "&Documento"
        '
        'chkExportacion
        '
        Me.chkExportacion.AutoSize = True
        Me.chkExportacion.Location = New System.Drawing.Point(244, 27)
        Me.chkExportacion.Name = "chkExportacion"
        Me.chkExportacion.Size = New System.Drawing.Size(82, 17)
        Me.chkExportacion.TabIndex = 183
        Me.chkExportacion.TabStop = False
        Me.chkExportacion.Text = "E&xportación"
        Me.chkExportacion.UseVisualStyleBackColor = True
        '
        'cbbBodega
        '
        Me.cbbBodega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbBodega.FormattingEnabled = True
        Me.cbbBodega.Location = New System.Drawing.Point(89, 185)
        Me.cbbBodega.Name = "cbbBodega"
        Me.cbbBodega.restrict_values = False
        Me.cbbBodega.Size = New System.Drawing.Size(338, 21)
        Me.cbbBodega.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 188)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 17)
        Me.Label8.TabIndex = 182
        Me.Label8.Text = "Bodega:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'cbbListaPrecios
        '
        Me.cbbListaPrecios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbListaPrecios.FormattingEnabled = True
        Me.cbbListaPrecios.Location = New System.Drawing.Point(90, 158)
        Me.cbbListaPrecios.Name = "cbbListaPrecios"
        Me.cbbListaPrecios.restrict_values = False
        Me.cbbListaPrecios.Size = New System.Drawing.Size(338, 21)
        Me.cbbListaPrecios.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 161)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 17)
        Me.Label5.TabIndex = 180
        Me.Label5.Text = "Lista Precios:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'btnCrearNueva
        '
        Me.btnCrearNueva.Enabled = False
        Me.btnCrearNueva.Location = New System.Drawing.Point(309, 102)
        Me.btnCrearNueva.Name = "btnCrearNueva"
        Me.btnCrearNueva.Size = New System.Drawing.Size(119, 23)
        Me.btnCrearNueva.TabIndex = 11
        Me.btnCrearNueva.TabStop = False
        Me.btnCrearNueva.Text = "Crear &Nueva"
        Me.btnCrearNueva.UseVisualStyleBackColor = True
        '
        'cbbSerie
        '
        Me.cbbSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSerie.FormattingEnabled = True
        Me.cbbSerie.Location = New System.Drawing.Point(92, 51)
        Me.cbbSerie.Name = "cbbSerie"
        Me.cbbSerie.restrict_values = False
        Me.cbbSerie.Size = New System.Drawing.Size(146, 21)
        Me.cbbSerie.TabIndex = 1
        '
        'cbbDoc
        '
        Me.cbbDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbDoc.FormattingEnabled = True
        Me.cbbDoc.Items.AddRange(New Object() {"Factura", "Recibo"})
        Me.cbbDoc.Location = New System.Drawing.Point(91, 25)
        Me.cbbDoc.Name = "cbbDoc"
        Me.cbbDoc.restrict_values = False
        Me.cbbDoc.Size = New System.Drawing.Size(147, 21)
        Me.cbbDoc.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 17)
        Me.Label3.TabIndex = 170
        Me.Label3.Text = "Tipo Doc:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'chkanulado
        '
        Me.chkanulado.AutoSize = True
        Me.chkanulado.Location = New System.Drawing.Point(362, 80)
        Me.chkanulado.Name = "chkanulado"
        Me.chkanulado.Size = New System.Drawing.Size(65, 17)
        Me.chkanulado.TabIndex = 8
        Me.chkanulado.TabStop = False
        Me.chkanulado.Text = "&Anulada"
        Me.chkanulado.UseVisualStyleBackColor = True
        '
        'chkImpreso
        '
        Me.chkImpreso.AutoSize = True
        Me.chkImpreso.Enabled = False
        Me.chkImpreso.Location = New System.Drawing.Point(365, 28)
        Me.chkImpreso.Name = "chkImpreso"
        Me.chkImpreso.Size = New System.Drawing.Size(63, 17)
        Me.chkImpreso.TabIndex = 9
        Me.chkImpreso.TabStop = False
        Me.chkImpreso.Text = "I&mpresa"
        Me.chkImpreso.UseVisualStyleBackColor = True
        Me.chkImpreso.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 135)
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
        Me.cbbVendedores.Location = New System.Drawing.Point(90, 131)
        Me.cbbVendedores.Name = "cbbVendedores"
        Me.cbbVendedores.restrict_values = False
        Me.cbbVendedores.Size = New System.Drawing.Size(338, 21)
        Me.cbbVendedores.TabIndex = 5
        '
        'lblVence
        '
        Me.lblVence.AutoSize = True
        Me.lblVence.Location = New System.Drawing.Point(11, 106)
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
        Me.cbbVence.Location = New System.Drawing.Point(91, 104)
        Me.cbbVence.Name = "cbbVence"
        Me.cbbVence.restrict_values = False
        Me.cbbVence.Size = New System.Drawing.Size(212, 21)
        Me.cbbVence.TabIndex = 4
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(91, 78)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(147, 20)
        Me.txtEmision.TabIndex = 3
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEmision
        '
        Me.lblEmision.AutoSize = True
        Me.lblEmision.Location = New System.Drawing.Point(11, 81)
        Me.lblEmision.Name = "lblEmision"
        Me.lblEmision.Size = New System.Drawing.Size(48, 17)
        Me.lblEmision.TabIndex = 165
        Me.lblEmision.Text = "Emisión:"
        Me.lblEmision.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(244, 51)
        Me.txtNumero.MaxLength = 200
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(184, 20)
        Me.txtNumero.TabIndex = 2
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(11, 55)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 164
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'grPago
        '
        Me.grPago.Controls.Add(Me.Label6)
        Me.grPago.Controls.Add(Me.txtTasa)
        Me.grPago.Controls.Add(Me.btnDolares)
        Me.grPago.Controls.Add(Me.lblPagoDolares)
        Me.grPago.Controls.Add(Me.txtVueltoDolares)
        Me.grPago.Controls.Add(Me.txtDolares)
        Me.grPago.Controls.Add(Me.Label4)
        Me.grPago.Controls.Add(Me.txtDetalleTarjeta)
        Me.grPago.Controls.Add(Me.btnCheque)
        Me.grPago.Controls.Add(Me.btnTarjeta)
        Me.grPago.Controls.Add(Me.btnEfectivo)
        Me.grPago.Controls.Add(Me.lblPago)
        Me.grPago.Controls.Add(Me.txtPagoVuelto)
        Me.grPago.Controls.Add(Me.lblVuelto)
        Me.grPago.Controls.Add(Me.txtCheque)
        Me.grPago.Controls.Add(Me.txtTarjeta)
        Me.grPago.Controls.Add(Me.txtEfectivo)
        Me.grPago.Controls.Add(Me.txtNumCheque)
        Me.grPago.Controls.Add(Me.cbbTarjeta)
        Me.grPago.Controls.Add(Me.lblVueltoEtiqueta)
        Me.grPago.Controls.Add(Me.lblVueltoDolares)
        Me.grPago.Location = New System.Drawing.Point(50, 478)
        Me.grPago.Name = "grPago"
        Me.grPago.Size = New System.Drawing.Size(447, 132)
        Me.grPago.TabIndex = 2
        Me.grPago.TabStop = False
        Me.grPago.Text = "Pago"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(338, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 17)
        Me.Label6.TabIndex = 183
        Me.Label6.Text = "Tasa:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'txtTasa
        '
        Me.txtTasa.decimales = 2
        Me.txtTasa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTasa.Formato = "g"
        Me.txtTasa.Location = New System.Drawing.Point(377, 103)
        Me.txtTasa.MaxLength = 50
        Me.txtTasa.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTasa.Name = "txtTasa"
        Me.txtTasa.Size = New System.Drawing.Size(51, 20)
        Me.txtTasa.TabIndex = 182
        Me.txtTasa.Text = "Q0.00"
        '
        'btnDolares
        '
        Me.btnDolares.Location = New System.Drawing.Point(11, 99)
        Me.btnDolares.Name = "btnDolares"
        Me.btnDolares.Size = New System.Drawing.Size(64, 26)
        Me.btnDolares.TabIndex = 175
        Me.btnDolares.Text = "&Dólares"
        Me.btnDolares.UseVisualStyleBackColor = True
        '
        'lblPagoDolares
        '
        Me.lblPagoDolares.AutoSize = True
        Me.lblPagoDolares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPagoDolares.Location = New System.Drawing.Point(158, 106)
        Me.lblPagoDolares.Name = "lblPagoDolares"
        Me.lblPagoDolares.Size = New System.Drawing.Size(34, 17)
        Me.lblPagoDolares.TabIndex = 178
        Me.lblPagoDolares.Text = "&Pago:"
        Me.lblPagoDolares.UseCompatibleTextRendering = True
        '
        'txtVueltoDolares
        '
        Me.txtVueltoDolares.decimales = 2
        Me.txtVueltoDolares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtVueltoDolares.Formato = "g"
        Me.txtVueltoDolares.Location = New System.Drawing.Point(196, 103)
        Me.txtVueltoDolares.MaxLength = 50
        Me.txtVueltoDolares.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtVueltoDolares.Name = "txtVueltoDolares"
        Me.txtVueltoDolares.Size = New System.Drawing.Size(58, 20)
        Me.txtVueltoDolares.TabIndex = 177
        Me.txtVueltoDolares.Text = "Q0.00"
        '
        'txtDolares
        '
        Me.txtDolares.decimales = 2
        Me.txtDolares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDolares.Formato = "g"
        Me.txtDolares.Location = New System.Drawing.Point(89, 103)
        Me.txtDolares.MaxLength = 50
        Me.txtDolares.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDolares.Name = "txtDolares"
        Me.txtDolares.Size = New System.Drawing.Size(63, 20)
        Me.txtDolares.TabIndex = 176
        Me.txtDolares.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(260, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 17)
        Me.Label4.TabIndex = 179
        Me.Label4.Text = "Vuelto:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'txtDetalleTarjeta
        '
        Me.txtDetalleTarjeta.Location = New System.Drawing.Point(299, 49)
        Me.txtDetalleTarjeta.MaxLength = 200
        Me.txtDetalleTarjeta.Name = "txtDetalleTarjeta"
        Me.txtDetalleTarjeta.Size = New System.Drawing.Size(129, 20)
        Me.txtDetalleTarjeta.TabIndex = 6
        '
        'btnCheque
        '
        Me.btnCheque.Location = New System.Drawing.Point(11, 73)
        Me.btnCheque.Name = "btnCheque"
        Me.btnCheque.Size = New System.Drawing.Size(64, 23)
        Me.btnCheque.TabIndex = 7
        Me.btnCheque.Text = "C&heque"
        Me.btnCheque.UseVisualStyleBackColor = True
        '
        'btnTarjeta
        '
        Me.btnTarjeta.Location = New System.Drawing.Point(11, 46)
        Me.btnTarjeta.Name = "btnTarjeta"
        Me.btnTarjeta.Size = New System.Drawing.Size(64, 23)
        Me.btnTarjeta.TabIndex = 3
        Me.btnTarjeta.Text = "&Tarjeta"
        Me.btnTarjeta.UseVisualStyleBackColor = True
        '
        'btnEfectivo
        '
        Me.btnEfectivo.Location = New System.Drawing.Point(11, 20)
        Me.btnEfectivo.Name = "btnEfectivo"
        Me.btnEfectivo.Size = New System.Drawing.Size(64, 23)
        Me.btnEfectivo.TabIndex = 0
        Me.btnEfectivo.Text = "&Efectivo"
        Me.btnEfectivo.UseVisualStyleBackColor = True
        '
        'lblPago
        '
        Me.lblPago.AutoSize = True
        Me.lblPago.Location = New System.Drawing.Point(158, 25)
        Me.lblPago.Name = "lblPago"
        Me.lblPago.Size = New System.Drawing.Size(34, 17)
        Me.lblPago.TabIndex = 2
        Me.lblPago.Text = "&Pago:"
        Me.lblPago.UseCompatibleTextRendering = True
        '
        'txtPagoVuelto
        '
        Me.txtPagoVuelto.decimales = 2
        Me.txtPagoVuelto.Formato = "g"
        Me.txtPagoVuelto.Location = New System.Drawing.Point(198, 22)
        Me.txtPagoVuelto.MaxLength = 50
        Me.txtPagoVuelto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPagoVuelto.Name = "txtPagoVuelto"
        Me.txtPagoVuelto.Size = New System.Drawing.Size(56, 20)
        Me.txtPagoVuelto.TabIndex = 2
        Me.txtPagoVuelto.Text = "Q0.00"
        '
        'lblVuelto
        '
        Me.lblVuelto.Location = New System.Drawing.Point(299, 25)
        Me.lblVuelto.Name = "lblVuelto"
        Me.lblVuelto.Size = New System.Drawing.Size(109, 17)
        Me.lblVuelto.TabIndex = 168
        Me.lblVuelto.Text = "Q0.00"
        Me.lblVuelto.UseCompatibleTextRendering = True
        '
        'txtCheque
        '
        Me.txtCheque.decimales = 2
        Me.txtCheque.Formato = "g"
        Me.txtCheque.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtCheque.Location = New System.Drawing.Point(89, 75)
        Me.txtCheque.MaxLength = 50
        Me.txtCheque.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCheque.Name = "txtCheque"
        Me.txtCheque.Size = New System.Drawing.Size(63, 20)
        Me.txtCheque.TabIndex = 8
        Me.txtCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarjeta
        '
        Me.txtTarjeta.decimales = 2
        Me.txtTarjeta.Formato = "g"
        Me.txtTarjeta.Location = New System.Drawing.Point(89, 48)
        Me.txtTarjeta.MaxLength = 50
        Me.txtTarjeta.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTarjeta.Name = "txtTarjeta"
        Me.txtTarjeta.Size = New System.Drawing.Size(63, 20)
        Me.txtTarjeta.TabIndex = 4
        Me.txtTarjeta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEfectivo
        '
        Me.txtEfectivo.decimales = 2
        Me.txtEfectivo.Formato = "g"
        Me.txtEfectivo.Location = New System.Drawing.Point(89, 22)
        Me.txtEfectivo.MaxLength = 50
        Me.txtEfectivo.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtEfectivo.Name = "txtEfectivo"
        Me.txtEfectivo.Size = New System.Drawing.Size(63, 20)
        Me.txtEfectivo.TabIndex = 1
        Me.txtEfectivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNumCheque
        '
        Me.txtNumCheque.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumCheque.Location = New System.Drawing.Point(158, 75)
        Me.txtNumCheque.MaxLength = 200
        Me.txtNumCheque.Name = "txtNumCheque"
        Me.txtNumCheque.Size = New System.Drawing.Size(270, 20)
        Me.txtNumCheque.TabIndex = 9
        '
        'cbbTarjeta
        '
        Me.cbbTarjeta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTarjeta.FormattingEnabled = True
        Me.cbbTarjeta.Location = New System.Drawing.Point(158, 48)
        Me.cbbTarjeta.Name = "cbbTarjeta"
        Me.cbbTarjeta.restrict_values = False
        Me.cbbTarjeta.Size = New System.Drawing.Size(135, 21)
        Me.cbbTarjeta.TabIndex = 5
        '
        'lblVueltoEtiqueta
        '
        Me.lblVueltoEtiqueta.AutoSize = True
        Me.lblVueltoEtiqueta.Location = New System.Drawing.Point(261, 25)
        Me.lblVueltoEtiqueta.Name = "lblVueltoEtiqueta"
        Me.lblVueltoEtiqueta.Size = New System.Drawing.Size(40, 17)
        Me.lblVueltoEtiqueta.TabIndex = 167
        Me.lblVueltoEtiqueta.Text = "Vuelto:"
        Me.lblVueltoEtiqueta.UseCompatibleTextRendering = True
        '
        'lblVueltoDolares
        '
        Me.lblVueltoDolares.AutoSize = True
        Me.lblVueltoDolares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblVueltoDolares.Location = New System.Drawing.Point(299, 106)
        Me.lblVueltoDolares.Name = "lblVueltoDolares"
        Me.lblVueltoDolares.Size = New System.Drawing.Size(35, 17)
        Me.lblVueltoDolares.TabIndex = 181
        Me.lblVueltoDolares.Text = "Q0.00"
        Me.lblVueltoDolares.UseCompatibleTextRendering = True
        '
        'grItems
        '
        Me.grItems.Controls.Add(Me.btnObservaciones)
        Me.grItems.Controls.Add(Me.btnAnticipos)
        Me.grItems.Controls.Add(Me.lblSolicitudes)
        Me.grItems.Controls.Add(Me.btnSolicitudes)
        Me.grItems.Controls.Add(Me.btnCotizaciones)
        Me.grItems.Controls.Add(Me.lblTotalEntregas)
        Me.grItems.Controls.Add(Me.labelTotalLineasCotizaciones)
        Me.grItems.Controls.Add(Me.lblTotalLineasAnticipos)
        Me.grItems.Controls.Add(Me.lblTotalLineasDevoluciones)
        Me.grItems.Controls.Add(Me.lblTotalLineas)
        Me.grItems.Controls.Add(Me.btnEntregas)
        Me.grItems.Controls.Add(Me.btnDevoluciones)
        Me.grItems.Controls.Add(Me.btnLineas)
        Me.grItems.Location = New System.Drawing.Point(3, 3)
        Me.grItems.Name = "grItems"
        Me.grItems.Size = New System.Drawing.Size(238, 255)
        Me.grItems.TabIndex = 3
        Me.grItems.TabStop = False
        Me.grItems.Text = "Editar"
        '
        'btnObservaciones
        '
        Me.btnObservaciones.Enabled = False
        Me.btnObservaciones.Location = New System.Drawing.Point(32, 118)
        Me.btnObservaciones.Name = "btnObservaciones"
        Me.btnObservaciones.Size = New System.Drawing.Size(142, 28)
        Me.btnObservaciones.TabIndex = 3
        Me.btnObservaciones.Text = "   F8 Observaciones"
        Me.btnObservaciones.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnObservaciones.UseVisualStyleBackColor = True
        '
        'btnAnticipos
        '
        Me.btnAnticipos.Enabled = False
        Me.btnAnticipos.Location = New System.Drawing.Point(32, 152)
        Me.btnAnticipos.Name = "btnAnticipos"
        Me.btnAnticipos.Size = New System.Drawing.Size(142, 28)
        Me.btnAnticipos.TabIndex = 4
        Me.btnAnticipos.Text = "   F9 Anticipos"
        Me.btnAnticipos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnticipos.UseVisualStyleBackColor = True
        '
        'lblSolicitudes
        '
        Me.lblSolicitudes.AutoSize = True
        Me.lblSolicitudes.Location = New System.Drawing.Point(193, 228)
        Me.lblSolicitudes.Name = "lblSolicitudes"
        Me.lblSolicitudes.Size = New System.Drawing.Size(10, 17)
        Me.lblSolicitudes.TabIndex = 141
        Me.lblSolicitudes.Text = "0"
        Me.lblSolicitudes.UseCompatibleTextRendering = True
        '
        'btnCotizaciones
        '
        Me.btnCotizaciones.Enabled = False
        Me.btnCotizaciones.Location = New System.Drawing.Point(32, 186)
        Me.btnCotizaciones.Name = "btnCotizaciones"
        Me.btnCotizaciones.Size = New System.Drawing.Size(142, 28)
        Me.btnCotizaciones.TabIndex = 5
        Me.btnCotizaciones.TabStop = False
        Me.btnCotizaciones.Text = "   F10 Cotizaciones"
        Me.btnCotizaciones.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCotizaciones.UseVisualStyleBackColor = True
        '
        'labelTotalLineasCotizaciones
        '
        Me.labelTotalLineasCotizaciones.AutoSize = True
        Me.labelTotalLineasCotizaciones.Location = New System.Drawing.Point(193, 194)
        Me.labelTotalLineasCotizaciones.Name = "labelTotalLineasCotizaciones"
        Me.labelTotalLineasCotizaciones.Size = New System.Drawing.Size(10, 17)
        Me.labelTotalLineasCotizaciones.TabIndex = 139
        Me.labelTotalLineasCotizaciones.Text = "0"
        Me.labelTotalLineasCotizaciones.UseCompatibleTextRendering = True
        '
        'lblTotalLineasAnticipos
        '
        Me.lblTotalLineasAnticipos.AutoSize = True
        Me.lblTotalLineasAnticipos.Location = New System.Drawing.Point(193, 160)
        Me.lblTotalLineasAnticipos.Name = "lblTotalLineasAnticipos"
        Me.lblTotalLineasAnticipos.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineasAnticipos.TabIndex = 139
        Me.lblTotalLineasAnticipos.Text = "0"
        Me.lblTotalLineasAnticipos.UseCompatibleTextRendering = True
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.AutoSize = True
        Me.lblTotalLineas.Location = New System.Drawing.Point(193, 24)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineas.TabIndex = 139
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(32, 16)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(142, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "   F1 Detalle"
        Me.btnLineas.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(228, 632)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(178, 37)
        Me.btnGuardar.TabIndex = 6
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'grTotales
        '
        Me.grTotales.Controls.Add(Me.labelPagar)
        Me.grTotales.Controls.Add(Me.labelAnticipos)
        Me.grTotales.Controls.Add(Me.lblDescuento)
        Me.grTotales.Controls.Add(Me.lblDevoluciones)
        Me.grTotales.Controls.Add(Me.Label10)
        Me.grTotales.Controls.Add(Me.btnImprimir)
        Me.grTotales.Controls.Add(Me.Label2)
        Me.grTotales.Controls.Add(Me.lblSubtotal)
        Me.grTotales.Controls.Add(Me.lblTotal)
        Me.grTotales.Controls.Add(Me.Label9)
        Me.grTotales.Controls.Add(Me.Label7)
        Me.grTotales.Controls.Add(Me.lblAnticipos)
        Me.grTotales.Controls.Add(Me.lblPagar)
        Me.grTotales.Location = New System.Drawing.Point(3, 264)
        Me.grTotales.Name = "grTotales"
        Me.grTotales.Size = New System.Drawing.Size(238, 220)
        Me.grTotales.TabIndex = 4
        Me.grTotales.TabStop = False
        Me.grTotales.Text = "Monto"
        '
        'labelPagar
        '
        Me.labelPagar.AutoSize = True
        Me.labelPagar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.labelPagar.Location = New System.Drawing.Point(16, 140)
        Me.labelPagar.Name = "labelPagar"
        Me.labelPagar.Size = New System.Drawing.Size(68, 24)
        Me.labelPagar.TabIndex = 169
        Me.labelPagar.Text = "a Pagar:"
        Me.labelPagar.UseCompatibleTextRendering = True
        '
        'labelAnticipos
        '
        Me.labelAnticipos.AutoSize = True
        Me.labelAnticipos.Location = New System.Drawing.Point(16, 119)
        Me.labelAnticipos.Name = "labelAnticipos"
        Me.labelAnticipos.Size = New System.Drawing.Size(65, 17)
        Me.labelAnticipos.TabIndex = 167
        Me.labelAnticipos.Text = "(-) Anticipos"
        Me.labelAnticipos.UseCompatibleTextRendering = True
        '
        'lblDescuento
        '
        Me.lblDescuento.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDescuento.Location = New System.Drawing.Point(112, 68)
        Me.lblDescuento.Name = "lblDescuento"
        Me.lblDescuento.Size = New System.Drawing.Size(103, 17)
        Me.lblDescuento.TabIndex = 160
        Me.lblDescuento.Text = "Q0.00"
        Me.lblDescuento.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDescuento.UseCompatibleTextRendering = True
        '
        'lblDevoluciones
        '
        Me.lblDevoluciones.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDevoluciones.Location = New System.Drawing.Point(112, 48)
        Me.lblDevoluciones.Name = "lblDevoluciones"
        Me.lblDevoluciones.Size = New System.Drawing.Size(103, 17)
        Me.lblDevoluciones.TabIndex = 159
        Me.lblDevoluciones.Text = "Q0.00"
        Me.lblDevoluciones.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDevoluciones.UseCompatibleTextRendering = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 17)
        Me.Label10.TabIndex = 158
        Me.Label10.Text = "(-) Devoluciones:"
        Me.Label10.UseCompatibleTextRendering = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(32, 177)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(171, 33)
        Me.btnImprimir.TabIndex = 1
        Me.btnImprimir.Text = "Imprimir Factura (Ctrl + P)"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 17)
        Me.Label2.TabIndex = 141
        Me.Label2.Text = "(-) Descuento:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'lblSubtotal
        '
        Me.lblSubtotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSubtotal.Location = New System.Drawing.Point(113, 28)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(102, 17)
        Me.lblSubtotal.TabIndex = 139
        Me.lblSubtotal.Text = "Q0.00"
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSubtotal.UseCompatibleTextRendering = True
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(99, 88)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(121, 24)
        Me.lblTotal.TabIndex = 137
        Me.lblTotal.Text = "Q0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTotal.UseCompatibleTextRendering = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 28)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 17)
        Me.Label9.TabIndex = 136
        Me.Label9.Text = "Subtotal:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(16, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 27)
        Me.Label7.TabIndex = 134
        Me.Label7.Text = "Total:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'lblAnticipos
        '
        Me.lblAnticipos.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAnticipos.Location = New System.Drawing.Point(126, 119)
        Me.lblAnticipos.Name = "lblAnticipos"
        Me.lblAnticipos.Size = New System.Drawing.Size(89, 17)
        Me.lblAnticipos.TabIndex = 168
        Me.lblAnticipos.Text = "Q0.00"
        Me.lblAnticipos.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblAnticipos.UseCompatibleTextRendering = True
        '
        'lblPagar
        '
        Me.lblPagar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblPagar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPagar.Location = New System.Drawing.Point(117, 140)
        Me.lblPagar.Name = "lblPagar"
        Me.lblPagar.Size = New System.Drawing.Size(103, 24)
        Me.lblPagar.TabIndex = 170
        Me.lblPagar.Text = "Q0.00"
        Me.lblPagar.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblPagar.UseCompatibleTextRendering = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'cbbUsuario
        '
        Me.cbbUsuario.FormattingEnabled = True
        Me.cbbUsuario.Location = New System.Drawing.Point(122, 18)
        Me.cbbUsuario.Name = "cbbUsuario"
        Me.cbbUsuario.restrict_values = False
        Me.cbbUsuario.Size = New System.Drawing.Size(258, 21)
        Me.cbbUsuario.TabIndex = 169
        Me.cbbUsuario.TabStop = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.grItems)
        Me.FlowLayoutPanel1.Controls.Add(Me.grTotales)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(503, 53)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(250, 557)
        Me.FlowLayoutPanel1.TabIndex = 171
        '
        'EditarVenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(779, 693)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.lblUsuario)
        Me.Controls.Add(Me.cbbUsuario)
        Me.Controls.Add(Me.lblAvisoEdicion)
        Me.Controls.Add(Me.grCliente)
        Me.Controls.Add(Me.grFactura)
        Me.Controls.Add(Me.grPago)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarVenta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Editar Venta"
        Me.grCliente.ResumeLayout(False)
        Me.grCliente.PerformLayout()
        Me.grFactura.ResumeLayout(False)
        Me.grFactura.PerformLayout()
        Me.grPago.ResumeLayout(False)
        Me.grPago.PerformLayout()
        Me.grItems.ResumeLayout(False)
        Me.grItems.PerformLayout()
        Me.grTotales.ResumeLayout(False)
        Me.grTotales.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grTotales As System.Windows.Forms.GroupBox
    Friend WithEvents lblSubtotal As General.Controles.LabelFormato
    Friend WithEvents lblTotal As General.Controles.LabelFormato
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnLineas As System.Windows.Forms.Button
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents grItems As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalLineas As General.Controles.LabelFormato
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents lblDevoluciones As General.Controles.LabelFormato
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents grPago As System.Windows.Forms.GroupBox
    Friend WithEvents txtNumCheque As General.Controles.Edicion.TextBox
    Friend WithEvents cbbTarjeta As General.Controles.Edicion.ComboBox
    Friend WithEvents lblVueltoEtiqueta As System.Windows.Forms.Label
    Friend WithEvents grFactura As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbbVendedores As General.Controles.Edicion.ComboBox
    Friend WithEvents lblVence As System.Windows.Forms.Label
    Friend WithEvents txtEmision As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblEmision As System.Windows.Forms.Label
    Friend WithEvents txtNumero As General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents grCliente As System.Windows.Forms.GroupBox
    Friend WithEvents btnEditar As System.Windows.Forms.Button
    Friend WithEvents lblDoc As System.Windows.Forms.Label
    Friend WithEvents txtTelefono As General.Controles.Edicion.TextBox
    Friend WithEvents lblTelefono As System.Windows.Forms.Label
    Friend WithEvents lblDireccion As System.Windows.Forms.Label
    Friend WithEvents txtDireccion As General.Controles.Edicion.TextBox
    Friend WithEvents txtNombre As General.Controles.Edicion.TextBox
    Friend WithEvents txtNit As General.Controles.Edicion.TextBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblNit As System.Windows.Forms.Label
    Friend WithEvents txtEfectivo As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtTarjeta As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtCheque As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents lblVuelto As General.Controles.LabelFormato
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents lblDescuento As General.Controles.LabelFormato
    Friend WithEvents lblPago As System.Windows.Forms.Label
    Friend WithEvents txtPagoVuelto As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents lblTotalLineasDevoluciones As General.Controles.LabelFormato
    Friend WithEvents btnDevoluciones As System.Windows.Forms.Button
    Friend WithEvents btnCheque As System.Windows.Forms.Button
    Friend WithEvents btnTarjeta As System.Windows.Forms.Button
    Friend WithEvents btnEfectivo As System.Windows.Forms.Button
    Friend WithEvents lblAvisoEdicion As System.Windows.Forms.Label
    Friend WithEvents lblTotalEntregas As System.Windows.Forms.Label
    Friend WithEvents btnEntregas As System.Windows.Forms.Button
    Friend WithEvents chkInmediata As General.Controles.Edicion.CheckBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents chkImpreso As General.Controles.Edicion.CheckBox
    Friend WithEvents txtDetalleTarjeta As General.Controles.Edicion.TextBox
    Friend WithEvents cbbUsuario As General.Controles.Edicion.ComboBox
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents chkanulado As General.Controles.Edicion.CheckBox
    Friend WithEvents cbbVence As General.Controles.Edicion.ComboBox
    Friend WithEvents btnSolicitudes As System.Windows.Forms.Button
    Friend WithEvents cbbDoc As General.Controles.Edicion.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCotizaciones As System.Windows.Forms.Button
    Friend WithEvents lblSolicitudes As System.Windows.Forms.Label
    Friend WithEvents cbbSerie As General.Controles.Edicion.ComboBox
    Friend WithEvents btnAnticipos As System.Windows.Forms.Button
    Friend WithEvents labelPagar As System.Windows.Forms.Label
    Friend WithEvents labelAnticipos As System.Windows.Forms.Label
    Friend WithEvents lblAnticipos As General.Controles.LabelFormato
    Friend WithEvents lblPagar As General.Controles.LabelFormato
    Friend WithEvents lblTotalLineasAnticipos As General.Controles.LabelFormato
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents btnQuitar As Button
    Friend WithEvents btnCrearNueva As Button
    Friend WithEvents cbbListaPrecios As General.Controles.Edicion.ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents labelTotalLineasCotizaciones As General.Controles.LabelFormato
    Friend WithEvents btnDolares As Button
    Friend WithEvents lblPagoDolares As Label
    Friend WithEvents txtVueltoDolares As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtDolares As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label4 As Label
    Friend WithEvents lblVueltoDolares As General.Controles.LabelFormato
    Friend WithEvents Label6 As Label
    Friend WithEvents txtTasa As General.Controles.TextBoxDecimal
    Friend WithEvents cbbBodega As General.Controles.Edicion.ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents btnObservaciones As System.Windows.Forms.Button
    Friend WithEvents chkExportacion As General.Controles.Edicion.CheckBox
End Class
End Namespace
