Namespace Gui
Partial Class ParametrosGenerales
    Inherits FormEdicion

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grOpciones = New System.Windows.Forms.GroupBox()
        Me.chkRequerirDetalleContratosProyectos = New System.Windows.Forms.CheckBox()
        Me.chkPreciosDolares = New System.Windows.Forms.CheckBox()
        Me.chkActivarVehiculos = New System.Windows.Forms.CheckBox()
        Me.chkRequerirProveedor = New System.Windows.Forms.CheckBox()
        Me.chkSurtirBodegasDetalleCompras = New System.Windows.Forms.CheckBox()
        Me.chkUsarGruposCategorias = New System.Windows.Forms.CheckBox()
        Me.chkLibroEnCompras = New System.Windows.Forms.CheckBox()
        Me.chkActivarLibro = New System.Windows.Forms.CheckBox()
        Me.chkImprimirAsociados = New System.Windows.Forms.CheckBox()
        Me.chbPreferirFactura = New System.Windows.Forms.CheckBox()
        Me.chkUltimo = New System.Windows.Forms.CheckBox()
        Me.chbMostrarAdministrativo = New System.Windows.Forms.CheckBox()
        Me.tabGeneral = New System.Windows.Forms.TabControl()
        Me.tabParametros = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnBuscarDocs = New System.Windows.Forms.Button()
        Me.txtDocumentos = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkLimiteDescuento = New System.Windows.Forms.CheckBox()
        Me.txtLimiteDescuento = New DORSANIA.General.Controles.Edicion.TextBoxPorcentaje()
        Me.chkMostrarObservaciones = New System.Windows.Forms.CheckBox()
        Me.chkRequerirProyecto = New System.Windows.Forms.CheckBox()
        Me.chkLector = New System.Windows.Forms.CheckBox()
        Me.chkCliente = New System.Windows.Forms.CheckBox()
        Me.chbTarjetaRegalo = New System.Windows.Forms.CheckBox()
        Me.chkExistencias = New System.Windows.Forms.CheckBox()
        Me.chkDetalle = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cbbListaPrecios = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbbLibroIVA = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.cbbTipoDoc = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbbTipo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbbOrigen = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtTasa = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbbVencimientos = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.cbbCampoEstandar = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tabImpresion = New System.Windows.Forms.TabPage()
        Me.groupEcofactura = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.labelUrl2 = New System.Windows.Forms.Label()
        Me.txtUrl2 = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.labelCliente = New System.Windows.Forms.Label()
        Me.txtClave = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtUsuario = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtCliente = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cbbPersoneria = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.chkAgenteRetenedor = New System.Windows.Forms.CheckBox()
        Me.cbbAfiliacionIva = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cbbCertificador = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbbRegimenIsr = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.groupDigifact = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFelUrl = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtFelAppToken = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.tabEnvioFEL = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtAsuntoSmtp = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtCCSmtp = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtMensajeSmtp = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.btnEnviarCorreoPrueba = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtPasswordSmtp = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtPuertoSmtp = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.txtUsuarioSmtp = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtServidorSmtp = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cbbPdfFelAgrupar = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.btnPdfFelCarpeta = New System.Windows.Forms.Button()
        Me.txtPdfFelCarpeta = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.tabEmpresas = New System.Windows.Forms.TabPage()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.txtNITContador = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtNombreContador = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtNIC = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.txtNIIF = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.txtTasaIva = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnEmpresa = New System.Windows.Forms.Button()
        Me.txtUbicacion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.chkSucursal = New System.Windows.Forms.CheckBox()
        Me.txtDireccionEmpresa = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.lblRazon = New System.Windows.Forms.Label()
        Me.txtRazonEmpresa = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNit = New System.Windows.Forms.Label()
        Me.txtNombreEmpresa = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtNitEmpresa = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.tabProyectos = New System.Windows.Forms.TabPage()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.chkNoFacturarCobrosParciales = New System.Windows.Forms.CheckBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.cbbSerie = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cbbDiaLimite = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtDescuento = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtMargen = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtCop = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtAduanales = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtIva = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtArancel = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtEnvio = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.cbbRubroBoletaSueldo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.cbbRubroGasto = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cbbRubroRetencion = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cbbRubroFactura = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cbbRubroHoja = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.cbbRubroSalida = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ConfigurarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PerfilesDeImportaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReferenciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtDecimalesPrecioUnitario = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.grOpciones.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabParametros.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tabImpresion.SuspendLayout()
        Me.groupEcofactura.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.groupDigifact.SuspendLayout()
        Me.tabEnvioFEL.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.tabEmpresas.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.tabProyectos.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(154, 549)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(166, 37)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(326, 549)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(166, 37)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'grOpciones
        '
        Me.grOpciones.Controls.Add(Me.chkRequerirDetalleContratosProyectos)
        Me.grOpciones.Controls.Add(Me.chkPreciosDolares)
        Me.grOpciones.Controls.Add(Me.chkActivarVehiculos)
        Me.grOpciones.Controls.Add(Me.chkRequerirProveedor)
        Me.grOpciones.Controls.Add(Me.chkSurtirBodegasDetalleCompras)
        Me.grOpciones.Controls.Add(Me.chkUsarGruposCategorias)
        Me.grOpciones.Controls.Add(Me.chkLibroEnCompras)
        Me.grOpciones.Controls.Add(Me.chkActivarLibro)
        Me.grOpciones.Controls.Add(Me.chkImprimirAsociados)
        Me.grOpciones.Controls.Add(Me.chbPreferirFactura)
        Me.grOpciones.Controls.Add(Me.chkUltimo)
        Me.grOpciones.Controls.Add(Me.chbMostrarAdministrativo)
        Me.grOpciones.Location = New System.Drawing.Point(80, 31)
        Me.grOpciones.Name = "grOpciones"
        Me.grOpciones.Size = New System.Drawing.Size(453, 323)
        Me.grOpciones.TabIndex = 0
        Me.grOpciones.TabStop = False
        Me.grOpciones.Text = "Opciones"
        '
        'chkRequerirDetalleContratosProyectos
        '
        Me.chkRequerirDetalleContratosProyectos.AutoSize = True
        Me.chkRequerirDetalleContratosProyectos.Location = New System.Drawing.Point(28, 285)
        Me.chkRequerirDetalleContratosProyectos.Name = "chkRequerirDetalleContratosProyectos"
        Me.chkRequerirDetalleContratosProyectos.Size = New System.Drawing.Size(229, 17)
        Me.chkRequerirDetalleContratosProyectos.TabIndex = 12
        Me.chkRequerirDetalleContratosProyectos.Text = "Requerir detalle en contratos de proyectos "
        Me.chkRequerirDetalleContratosProyectos.UseVisualStyleBackColor = True
        '
        'chkPreciosDolares
        '
        Me.chkPreciosDolares.AutoSize = True
        Me.chkPreciosDolares.Location = New System.Drawing.Point(28, 262)
        Me.chkPreciosDolares.Name = "chkPreciosDolares"
        Me.chkPreciosDolares.Size = New System.Drawing.Size(158, 17)
        Me.chkPreciosDolares.TabIndex = 11
        Me.chkPreciosDolares.Text = "Precios de venta en dólares"
        Me.chkPreciosDolares.UseVisualStyleBackColor = True
        '
        'chkActivarVehiculos
        '
        Me.chkActivarVehiculos.AutoSize = True
        Me.chkActivarVehiculos.Location = New System.Drawing.Point(28, 239)
        Me.chkActivarVehiculos.Name = "chkActivarVehiculos"
        Me.chkActivarVehiculos.Size = New System.Drawing.Size(173, 17)
        Me.chkActivarVehiculos.TabIndex = 10
        Me.chkActivarVehiculos.Text = "Activar vehículos en proyectos"
        Me.chkActivarVehiculos.UseVisualStyleBackColor = True
        '
        'chkRequerirProveedor
        '
        Me.chkRequerirProveedor.AutoSize = True
        Me.chkRequerirProveedor.Location = New System.Drawing.Point(28, 216)
        Me.chkRequerirProveedor.Name = "chkRequerirProveedor"
        Me.chkRequerirProveedor.Size = New System.Drawing.Size(221, 17)
        Me.chkRequerirProveedor.TabIndex = 8
        Me.chkRequerirProveedor.Text = "Requerir proveedor en compras al crédito"
        Me.chkRequerirProveedor.UseVisualStyleBackColor = True
        '
        'chkSurtirBodegasDetalleCompras
        '
        Me.chkSurtirBodegasDetalleCompras.AutoSize = True
        Me.chkSurtirBodegasDetalleCompras.Location = New System.Drawing.Point(28, 193)
        Me.chkSurtirBodegasDetalleCompras.Name = "chkSurtirBodegasDetalleCompras"
        Me.chkSurtirBodegasDetalleCompras.Size = New System.Drawing.Size(201, 17)
        Me.chkSurtirBodegasDetalleCompras.TabIndex = 7
        Me.chkSurtirBodegasDetalleCompras.Text = "Surtir bodegas en detalle de compras"
        Me.chkSurtirBodegasDetalleCompras.UseVisualStyleBackColor = True
        '
        'chkUsarGruposCategorias
        '
        Me.chkUsarGruposCategorias.AutoSize = True
        Me.chkUsarGruposCategorias.Location = New System.Drawing.Point(28, 170)
        Me.chkUsarGruposCategorias.Name = "chkUsarGruposCategorias"
        Me.chkUsarGruposCategorias.Size = New System.Drawing.Size(163, 17)
        Me.chkUsarGruposCategorias.TabIndex = 6
        Me.chkUsarGruposCategorias.Text = "Activar grupos de categorías"
        Me.chkUsarGruposCategorias.UseVisualStyleBackColor = True
        '
        'chkLibroEnCompras
        '
        Me.chkLibroEnCompras.AutoSize = True
        Me.chkLibroEnCompras.Location = New System.Drawing.Point(51, 147)
        Me.chkLibroEnCompras.Name = "chkLibroEnCompras"
        Me.chkLibroEnCompras.Size = New System.Drawing.Size(259, 17)
        Me.chkLibroEnCompras.TabIndex = 5
        Me.chkLibroEnCompras.Text = "Utilizar por defecto producto tipo libro en compras"
        Me.chkLibroEnCompras.UseVisualStyleBackColor = True
        '
        'chkActivarLibro
        '
        Me.chkActivarLibro.AutoSize = True
        Me.chkActivarLibro.Location = New System.Drawing.Point(28, 124)
        Me.chkActivarLibro.Name = "chkActivarLibro"
        Me.chkActivarLibro.Size = New System.Drawing.Size(146, 17)
        Me.chkActivarLibro.TabIndex = 4
        Me.chkActivarLibro.Text = "Activar producto tipo libro"
        Me.chkActivarLibro.UseVisualStyleBackColor = True
        '
        'chkImprimirAsociados
        '
        Me.chkImprimirAsociados.AutoSize = True
        Me.chkImprimirAsociados.Location = New System.Drawing.Point(28, 101)
        Me.chkImprimirAsociados.Name = "chkImprimirAsociados"
        Me.chkImprimirAsociados.Size = New System.Drawing.Size(234, 17)
        Me.chkImprimirAsociados.TabIndex = 3
        Me.chkImprimirAsociados.Text = "Imprimir partidas de asociados a transacción"
        Me.chkImprimirAsociados.UseVisualStyleBackColor = True
        '
        'chbPreferirFactura
        '
        Me.chbPreferirFactura.AutoSize = True
        Me.chbPreferirFactura.Location = New System.Drawing.Point(28, 79)
        Me.chbPreferirFactura.Name = "chbPreferirFactura"
        Me.chbPreferirFactura.Size = New System.Drawing.Size(362, 17)
        Me.chbPreferirFactura.TabIndex = 2
        Me.chbPreferirFactura.Text = "Preferir nombre de factura en vez de nombre de cliente en la Búsqueda"
        Me.chbPreferirFactura.UseVisualStyleBackColor = True
        '
        'chkUltimo
        '
        Me.chkUltimo.AutoSize = True
        Me.chkUltimo.Location = New System.Drawing.Point(28, 33)
        Me.chkUltimo.Name = "chkUltimo"
        Me.chkUltimo.Size = New System.Drawing.Size(300, 17)
        Me.chkUltimo.TabIndex = 0
        Me.chkUltimo.Text = "Utilizar último costo de compra en lugar de costo promedio"
        Me.chkUltimo.UseVisualStyleBackColor = True
        '
        'chbMostrarAdministrativo
        '
        Me.chbMostrarAdministrativo.AutoSize = True
        Me.chbMostrarAdministrativo.Location = New System.Drawing.Point(28, 56)
        Me.chbMostrarAdministrativo.Name = "chbMostrarAdministrativo"
        Me.chbMostrarAdministrativo.Size = New System.Drawing.Size(301, 17)
        Me.chbMostrarAdministrativo.TabIndex = 1
        Me.chbMostrarAdministrativo.Text = "Mostrar ""Administrativo"" en estados financieros no fiscales"
        Me.chbMostrarAdministrativo.UseVisualStyleBackColor = True
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.tabParametros)
        Me.tabGeneral.Controls.Add(Me.TabPage1)
        Me.tabGeneral.Controls.Add(Me.tabImpresion)
        Me.tabGeneral.Controls.Add(Me.tabEnvioFEL)
        Me.tabGeneral.Controls.Add(Me.tabEmpresas)
        Me.tabGeneral.Controls.Add(Me.tabProyectos)
        Me.tabGeneral.ItemSize = New System.Drawing.Size(100, 30)
        Me.tabGeneral.Location = New System.Drawing.Point(12, 36)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.SelectedIndex = 0
        Me.tabGeneral.Size = New System.Drawing.Size(605, 498)
        Me.tabGeneral.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabGeneral.TabIndex = 0
        '
        'tabParametros
        '
        Me.tabParametros.Controls.Add(Me.GroupBox4)
        Me.tabParametros.Controls.Add(Me.grOpciones)
        Me.tabParametros.Location = New System.Drawing.Point(4, 34)
        Me.tabParametros.Name = "tabParametros"
        Me.tabParametros.Padding = New System.Windows.Forms.Padding(3)
        Me.tabParametros.Size = New System.Drawing.Size(597, 460)
        Me.tabParametros.TabIndex = 0
        Me.tabParametros.Text = "Parámetros"
        Me.tabParametros.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnBuscarDocs)
        Me.GroupBox4.Controls.Add(Me.txtDocumentos)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Location = New System.Drawing.Point(80, 360)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(453, 79)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Carpeta de imágenes"
        '
        'btnBuscarDocs
        '
        Me.btnBuscarDocs.Location = New System.Drawing.Point(403, 36)
        Me.btnBuscarDocs.Name = "btnBuscarDocs"
        Me.btnBuscarDocs.Size = New System.Drawing.Size(32, 23)
        Me.btnBuscarDocs.TabIndex = 1
        Me.btnBuscarDocs.Text = "..."
        Me.btnBuscarDocs.UseVisualStyleBackColor = True
        '
        'txtDocumentos
        '
        Me.txtDocumentos.Location = New System.Drawing.Point(28, 38)
        Me.txtDocumentos.MaxLength = 200
        Me.txtDocumentos.Name = "txtDocumentos"
        Me.txtDocumentos.Size = New System.Drawing.Size(369, 20)
        Me.txtDocumentos.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(25, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 13)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "Documentos"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 34)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(597, 460)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = "Ventas"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkLimiteDescuento)
        Me.GroupBox5.Controls.Add(Me.txtLimiteDescuento)
        Me.GroupBox5.Controls.Add(Me.chkMostrarObservaciones)
        Me.GroupBox5.Controls.Add(Me.chkRequerirProyecto)
        Me.GroupBox5.Controls.Add(Me.chkLector)
        Me.GroupBox5.Controls.Add(Me.chkCliente)
        Me.GroupBox5.Controls.Add(Me.chbTarjetaRegalo)
        Me.GroupBox5.Controls.Add(Me.chkExistencias)
        Me.GroupBox5.Controls.Add(Me.chkDetalle)
        Me.GroupBox5.Location = New System.Drawing.Point(71, 279)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(462, 165)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Parámetros"
        '
        'chkLimiteDescuento
        '
        Me.chkLimiteDescuento.AutoSize = True
        Me.chkLimiteDescuento.Location = New System.Drawing.Point(15, 112)
        Me.chkLimiteDescuento.Name = "chkLimiteDescuento"
        Me.chkLimiteDescuento.Size = New System.Drawing.Size(188, 17)
        Me.chkLimiteDescuento.TabIndex = 6
        Me.chkLimiteDescuento.Text = "Límite de descuento en productos"
        Me.chkLimiteDescuento.UseVisualStyleBackColor = True
        '
        'txtLimiteDescuento
        '
        Me.txtLimiteDescuento.Decimales = 3
        Me.txtLimiteDescuento.Enabled = False
        Me.txtLimiteDescuento.Location = New System.Drawing.Point(209, 110)
        Me.txtLimiteDescuento.Name = "txtLimiteDescuento"
        Me.txtLimiteDescuento.Size = New System.Drawing.Size(73, 20)
        Me.txtLimiteDescuento.TabIndex = 7
        Me.txtLimiteDescuento.Text = "0.000%"
        Me.txtLimiteDescuento.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'chkMostrarObservaciones
        '
        Me.chkMostrarObservaciones.AutoSize = True
        Me.chkMostrarObservaciones.Location = New System.Drawing.Point(15, 136)
        Me.chkMostrarObservaciones.Name = "chkMostrarObservaciones"
        Me.chkMostrarObservaciones.Size = New System.Drawing.Size(273, 17)
        Me.chkMostrarObservaciones.TabIndex = 8
        Me.chkMostrarObservaciones.Text = "Mostrar observaciones en lugar de detalle de ventas"
        Me.chkMostrarObservaciones.UseVisualStyleBackColor = True
        '
        'chkRequerirProyecto
        '
        Me.chkRequerirProyecto.AutoSize = True
        Me.chkRequerirProyecto.Location = New System.Drawing.Point(246, 31)
        Me.chkRequerirProyecto.Name = "chkRequerirProyecto"
        Me.chkRequerirProyecto.Size = New System.Drawing.Size(111, 17)
        Me.chkRequerirProyecto.TabIndex = 1
        Me.chkRequerirProyecto.Text = "Requerir Proyecto"
        Me.chkRequerirProyecto.UseVisualStyleBackColor = True
        '
        'chkLector
        '
        Me.chkLector.AutoSize = True
        Me.chkLector.Location = New System.Drawing.Point(246, 54)
        Me.chkLector.Name = "chkLector"
        Me.chkLector.Size = New System.Drawing.Size(183, 17)
        Me.chkLector.TabIndex = 3
        Me.chkLector.Text = "Utilizar lector de códigos de barra"
        Me.chkLector.UseVisualStyleBackColor = True
        '
        'chkCliente
        '
        Me.chkCliente.AutoSize = True
        Me.chkCliente.Location = New System.Drawing.Point(15, 31)
        Me.chkCliente.Name = "chkCliente"
        Me.chkCliente.Size = New System.Drawing.Size(101, 17)
        Me.chkCliente.TabIndex = 0
        Me.chkCliente.Text = "Requerir Cliente"
        Me.chkCliente.UseVisualStyleBackColor = True
        '
        'chbTarjetaRegalo
        '
        Me.chbTarjetaRegalo.AutoSize = True
        Me.chbTarjetaRegalo.Location = New System.Drawing.Point(246, 77)
        Me.chbTarjetaRegalo.Name = "chbTarjetaRegalo"
        Me.chbTarjetaRegalo.Size = New System.Drawing.Size(199, 17)
        Me.chbTarjetaRegalo.TabIndex = 5
        Me.chbTarjetaRegalo.Text = "Mostrar tarjeta de regalo en entregas"
        Me.chbTarjetaRegalo.UseVisualStyleBackColor = True
        '
        'chkExistencias
        '
        Me.chkExistencias.AutoSize = True
        Me.chkExistencias.Location = New System.Drawing.Point(15, 54)
        Me.chkExistencias.Name = "chkExistencias"
        Me.chkExistencias.Size = New System.Drawing.Size(221, 17)
        Me.chkExistencias.TabIndex = 2
        Me.chkExistencias.Text = "Requerir existencias suficientes al vender"
        Me.chkExistencias.UseVisualStyleBackColor = True
        '
        'chkDetalle
        '
        Me.chkDetalle.AutoSize = True
        Me.chkDetalle.Location = New System.Drawing.Point(15, 77)
        Me.chkDetalle.Name = "chkDetalle"
        Me.chkDetalle.Size = New System.Drawing.Size(182, 17)
        Me.chkDetalle.TabIndex = 4
        Me.chkDetalle.Text = "Detalle ventas abierto por default"
        Me.chkDetalle.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtDecimalesPrecioUnitario)
        Me.GroupBox2.Controls.Add(Me.Label47)
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.cbbListaPrecios)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cbbLibroIVA)
        Me.GroupBox2.Controls.Add(Me.cbbTipoDoc)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cbbTipo)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cbbOrigen)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtTasa)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cbbVencimientos)
        Me.GroupBox2.Controls.Add(Me.cbbCampoEstandar)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(71, 20)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(462, 253)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Campos Estándar"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(12, 188)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(82, 13)
        Me.Label38.TabIndex = 29
        Me.Label38.Text = "Lista de Precios"
        '
        'cbbListaPrecios
        '
        Me.cbbListaPrecios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbListaPrecios.FormattingEnabled = True
        Me.cbbListaPrecios.Location = New System.Drawing.Point(104, 185)
        Me.cbbListaPrecios.Name = "cbbListaPrecios"
        Me.cbbListaPrecios.restrict_values = False
        Me.cbbListaPrecios.Size = New System.Drawing.Size(341, 21)
        Me.cbbListaPrecios.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 161)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Libro IVA"
        '
        'cbbLibroIVA
        '
        Me.cbbLibroIVA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbLibroIVA.FormattingEnabled = True
        Me.cbbLibroIVA.Location = New System.Drawing.Point(104, 158)
        Me.cbbLibroIVA.Name = "cbbLibroIVA"
        Me.cbbLibroIVA.restrict_values = False
        Me.cbbLibroIVA.Size = New System.Drawing.Size(341, 21)
        Me.cbbLibroIVA.TabIndex = 5
        '
        'cbbTipoDoc
        '
        Me.cbbTipoDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipoDoc.FormattingEnabled = True
        Me.cbbTipoDoc.Items.AddRange(New Object() {"código", "nombre"})
        Me.cbbTipoDoc.Location = New System.Drawing.Point(104, 23)
        Me.cbbTipoDoc.Name = "cbbTipoDoc"
        Me.cbbTipoDoc.Size = New System.Drawing.Size(341, 21)
        Me.cbbTipoDoc.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Tipo documento"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 134)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Tipo de entrega"
        '
        'cbbTipo
        '
        Me.cbbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipo.FormattingEnabled = True
        Me.cbbTipo.Location = New System.Drawing.Point(104, 131)
        Me.cbbTipo.Name = "cbbTipo"
        Me.cbbTipo.restrict_values = False
        Me.cbbTipo.Size = New System.Drawing.Size(341, 21)
        Me.cbbTipo.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 107)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Origen"
        '
        'cbbOrigen
        '
        Me.cbbOrigen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOrigen.FormattingEnabled = True
        Me.cbbOrigen.Location = New System.Drawing.Point(104, 104)
        Me.cbbOrigen.Name = "cbbOrigen"
        Me.cbbOrigen.restrict_values = False
        Me.cbbOrigen.Size = New System.Drawing.Size(341, 21)
        Me.cbbOrigen.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 215)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Tasa Dólares:"
        '
        'txtTasa
        '
        Me.txtTasa.decimales = 2
        Me.txtTasa.Formato = "g"
        Me.txtTasa.Location = New System.Drawing.Point(104, 212)
        Me.txtTasa.Minimo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtTasa.Name = "txtTasa"
        Me.txtTasa.Size = New System.Drawing.Size(100, 20)
        Me.txtTasa.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Plazo"
        '
        'cbbVencimientos
        '
        Me.cbbVencimientos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVencimientos.FormattingEnabled = True
        Me.cbbVencimientos.Location = New System.Drawing.Point(104, 77)
        Me.cbbVencimientos.Name = "cbbVencimientos"
        Me.cbbVencimientos.restrict_values = False
        Me.cbbVencimientos.Size = New System.Drawing.Size(341, 21)
        Me.cbbVencimientos.TabIndex = 2
        '
        'cbbCampoEstandar
        '
        Me.cbbCampoEstandar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbCampoEstandar.FormattingEnabled = True
        Me.cbbCampoEstandar.Items.AddRange(New Object() {"código", "nombre"})
        Me.cbbCampoEstandar.Location = New System.Drawing.Point(104, 50)
        Me.cbbCampoEstandar.Name = "cbbCampoEstandar"
        Me.cbbCampoEstandar.Size = New System.Drawing.Size(341, 21)
        Me.cbbCampoEstandar.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Detalle"
        '
        'tabImpresion
        '
        Me.tabImpresion.Controls.Add(Me.groupEcofactura)
        Me.tabImpresion.Controls.Add(Me.GroupBox1)
        Me.tabImpresion.Controls.Add(Me.groupDigifact)
        Me.tabImpresion.Location = New System.Drawing.Point(4, 34)
        Me.tabImpresion.Name = "tabImpresion"
        Me.tabImpresion.Padding = New System.Windows.Forms.Padding(3)
        Me.tabImpresion.Size = New System.Drawing.Size(597, 460)
        Me.tabImpresion.TabIndex = 2
        Me.tabImpresion.Text = "FEL"
        Me.tabImpresion.UseVisualStyleBackColor = True
        '
        'groupEcofactura
        '
        Me.groupEcofactura.Controls.Add(Me.Label13)
        Me.groupEcofactura.Controls.Add(Me.labelUrl2)
        Me.groupEcofactura.Controls.Add(Me.txtUrl2)
        Me.groupEcofactura.Controls.Add(Me.labelCliente)
        Me.groupEcofactura.Controls.Add(Me.txtClave)
        Me.groupEcofactura.Controls.Add(Me.Label6)
        Me.groupEcofactura.Controls.Add(Me.txtUsuario)
        Me.groupEcofactura.Controls.Add(Me.txtCliente)
        Me.groupEcofactura.Location = New System.Drawing.Point(73, 255)
        Me.groupEcofactura.Name = "groupEcofactura"
        Me.groupEcofactura.Size = New System.Drawing.Size(456, 142)
        Me.groupEcofactura.TabIndex = 25
        Me.groupEcofactura.TabStop = False
        Me.groupEcofactura.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(33, 59)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 13)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Clave:"
        '
        'labelUrl2
        '
        Me.labelUrl2.AutoSize = True
        Me.labelUrl2.Location = New System.Drawing.Point(38, 85)
        Me.labelUrl2.Name = "labelUrl2"
        Me.labelUrl2.Size = New System.Drawing.Size(32, 13)
        Me.labelUrl2.TabIndex = 9
        Me.labelUrl2.Text = "URL:"
        '
        'txtUrl2
        '
        Me.txtUrl2.Location = New System.Drawing.Point(76, 83)
        Me.txtUrl2.Multiline = True
        Me.txtUrl2.Name = "txtUrl2"
        Me.txtUrl2.Size = New System.Drawing.Size(317, 38)
        Me.txtUrl2.TabIndex = 8
        '
        'labelCliente
        '
        Me.labelCliente.AutoSize = True
        Me.labelCliente.Location = New System.Drawing.Point(28, 85)
        Me.labelCliente.Name = "labelCliente"
        Me.labelCliente.Size = New System.Drawing.Size(42, 13)
        Me.labelCliente.TabIndex = 5
        Me.labelCliente.Text = "Cliente:"
        '
        'txtClave
        '
        Me.txtClave.Location = New System.Drawing.Point(76, 56)
        Me.txtClave.Name = "txtClave"
        Me.txtClave.Size = New System.Drawing.Size(317, 20)
        Me.txtClave.TabIndex = 4
        Me.txtClave.UseSystemPasswordChar = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Usuario:"
        '
        'txtUsuario
        '
        Me.txtUsuario.Location = New System.Drawing.Point(76, 30)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(317, 20)
        Me.txtUsuario.TabIndex = 0
        '
        'txtCliente
        '
        Me.txtCliente.Location = New System.Drawing.Point(76, 82)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(317, 20)
        Me.txtCliente.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.cbbPersoneria)
        Me.GroupBox1.Controls.Add(Me.chkAgenteRetenedor)
        Me.GroupBox1.Controls.Add(Me.cbbAfiliacionIva)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.cbbCertificador)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cbbRegimenIsr)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(73, 38)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(456, 211)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(18, 149)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(227, 17)
        Me.Label40.TabIndex = 62
        Me.Label40.Text = "Personería (para emitir recibos de donación)"
        Me.Label40.UseCompatibleTextRendering = True
        '
        'cbbPersoneria
        '
        Me.cbbPersoneria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbPersoneria.FormattingEnabled = True
        Me.cbbPersoneria.Location = New System.Drawing.Point(18, 166)
        Me.cbbPersoneria.Name = "cbbPersoneria"
        Me.cbbPersoneria.restrict_values = False
        Me.cbbPersoneria.Size = New System.Drawing.Size(376, 21)
        Me.cbbPersoneria.TabIndex = 61
        '
        'chkAgenteRetenedor
        '
        Me.chkAgenteRetenedor.AutoSize = True
        Me.chkAgenteRetenedor.Location = New System.Drawing.Point(277, 79)
        Me.chkAgenteRetenedor.Name = "chkAgenteRetenedor"
        Me.chkAgenteRetenedor.Size = New System.Drawing.Size(113, 17)
        Me.chkAgenteRetenedor.TabIndex = 2
        Me.chkAgenteRetenedor.Text = "Agente Retenedor"
        Me.chkAgenteRetenedor.UseVisualStyleBackColor = True
        '
        'cbbAfiliacionIva
        '
        Me.cbbAfiliacionIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbAfiliacionIva.FormattingEnabled = True
        Me.cbbAfiliacionIva.Location = New System.Drawing.Point(17, 77)
        Me.cbbAfiliacionIva.Name = "cbbAfiliacionIva"
        Me.cbbAfiliacionIva.restrict_values = False
        Me.cbbAfiliacionIva.Size = New System.Drawing.Size(254, 21)
        Me.cbbAfiliacionIva.TabIndex = 1
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(14, 61)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(69, 13)
        Me.Label16.TabIndex = 27
        Me.Label16.Text = "Afiliación IVA"
        '
        'cbbCertificador
        '
        Me.cbbCertificador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbCertificador.FormattingEnabled = True
        Me.cbbCertificador.Location = New System.Drawing.Point(17, 119)
        Me.cbbCertificador.Name = "cbbCertificador"
        Me.cbbCertificador.restrict_values = False
        Me.cbbCertificador.Size = New System.Drawing.Size(376, 21)
        Me.cbbCertificador.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Certificador"
        '
        'cbbRegimenIsr
        '
        Me.cbbRegimenIsr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbRegimenIsr.FormattingEnabled = True
        Me.cbbRegimenIsr.Location = New System.Drawing.Point(17, 35)
        Me.cbbRegimenIsr.Name = "cbbRegimenIsr"
        Me.cbbRegimenIsr.restrict_values = False
        Me.cbbRegimenIsr.Size = New System.Drawing.Size(377, 21)
        Me.cbbRegimenIsr.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(14, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Régimen ISR"
        '
        'groupDigifact
        '
        Me.groupDigifact.Controls.Add(Me.Label8)
        Me.groupDigifact.Controls.Add(Me.txtFelUrl)
        Me.groupDigifact.Controls.Add(Me.Label14)
        Me.groupDigifact.Controls.Add(Me.txtFelAppToken)
        Me.groupDigifact.Location = New System.Drawing.Point(74, 253)
        Me.groupDigifact.Name = "groupDigifact"
        Me.groupDigifact.Size = New System.Drawing.Size(456, 190)
        Me.groupDigifact.TabIndex = 3
        Me.groupDigifact.TabStop = False
        Me.groupDigifact.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "URL:"
        '
        'txtFelUrl
        '
        Me.txtFelUrl.Location = New System.Drawing.Point(17, 35)
        Me.txtFelUrl.Multiline = True
        Me.txtFelUrl.Name = "txtFelUrl"
        Me.txtFelUrl.Size = New System.Drawing.Size(376, 38)
        Me.txtFelUrl.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(14, 82)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(63, 13)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "App Token:"
        '
        'txtFelAppToken
        '
        Me.txtFelAppToken.Location = New System.Drawing.Point(17, 98)
        Me.txtFelAppToken.Multiline = True
        Me.txtFelAppToken.Name = "txtFelAppToken"
        Me.txtFelAppToken.Size = New System.Drawing.Size(376, 76)
        Me.txtFelAppToken.TabIndex = 1
        '
        'tabEnvioFEL
        '
        Me.tabEnvioFEL.Controls.Add(Me.GroupBox9)
        Me.tabEnvioFEL.Controls.Add(Me.GroupBox8)
        Me.tabEnvioFEL.Location = New System.Drawing.Point(4, 34)
        Me.tabEnvioFEL.Name = "tabEnvioFEL"
        Me.tabEnvioFEL.Padding = New System.Windows.Forms.Padding(3)
        Me.tabEnvioFEL.Size = New System.Drawing.Size(597, 460)
        Me.tabEnvioFEL.TabIndex = 5
        Me.tabEnvioFEL.Text = "Envío FEL"
        Me.tabEnvioFEL.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label37)
        Me.GroupBox9.Controls.Add(Me.txtAsuntoSmtp)
        Me.GroupBox9.Controls.Add(Me.Label36)
        Me.GroupBox9.Controls.Add(Me.txtCCSmtp)
        Me.GroupBox9.Controls.Add(Me.Label35)
        Me.GroupBox9.Controls.Add(Me.txtMensajeSmtp)
        Me.GroupBox9.Controls.Add(Me.btnEnviarCorreoPrueba)
        Me.GroupBox9.Controls.Add(Me.Label34)
        Me.GroupBox9.Controls.Add(Me.txtPasswordSmtp)
        Me.GroupBox9.Controls.Add(Me.Label33)
        Me.GroupBox9.Controls.Add(Me.Label32)
        Me.GroupBox9.Controls.Add(Me.txtPuertoSmtp)
        Me.GroupBox9.Controls.Add(Me.txtUsuarioSmtp)
        Me.GroupBox9.Controls.Add(Me.Label31)
        Me.GroupBox9.Controls.Add(Me.txtServidorSmtp)
        Me.GroupBox9.Location = New System.Drawing.Point(53, 138)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(478, 293)
        Me.GroupBox9.TabIndex = 3
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Configuración del servidor SMTP"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(54, 168)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(40, 13)
        Me.Label37.TabIndex = 18
        Me.Label37.Text = "Asunto"
        '
        'txtAsuntoSmtp
        '
        Me.txtAsuntoSmtp.Location = New System.Drawing.Point(99, 165)
        Me.txtAsuntoSmtp.Name = "txtAsuntoSmtp"
        Me.txtAsuntoSmtp.Size = New System.Drawing.Size(333, 20)
        Me.txtAsuntoSmtp.TabIndex = 5
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(73, 142)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(21, 13)
        Me.Label36.TabIndex = 16
        Me.Label36.Text = "CC"
        '
        'txtCCSmtp
        '
        Me.txtCCSmtp.Location = New System.Drawing.Point(99, 139)
        Me.txtCCSmtp.Name = "txtCCSmtp"
        Me.txtCCSmtp.Size = New System.Drawing.Size(333, 20)
        Me.txtCCSmtp.TabIndex = 4
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(47, 191)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(47, 13)
        Me.Label35.TabIndex = 14
        Me.Label35.Text = "Mensaje"
        '
        'txtMensajeSmtp
        '
        Me.txtMensajeSmtp.Location = New System.Drawing.Point(99, 191)
        Me.txtMensajeSmtp.Multiline = True
        Me.txtMensajeSmtp.Name = "txtMensajeSmtp"
        Me.txtMensajeSmtp.Size = New System.Drawing.Size(333, 50)
        Me.txtMensajeSmtp.TabIndex = 6
        '
        'btnEnviarCorreoPrueba
        '
        Me.btnEnviarCorreoPrueba.Location = New System.Drawing.Point(283, 247)
        Me.btnEnviarCorreoPrueba.Name = "btnEnviarCorreoPrueba"
        Me.btnEnviarCorreoPrueba.Size = New System.Drawing.Size(149, 28)
        Me.btnEnviarCorreoPrueba.TabIndex = 7
        Me.btnEnviarCorreoPrueba.Text = "Enviar Correo de Prueba"
        Me.btnEnviarCorreoPrueba.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(33, 90)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(61, 13)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "Contraseña"
        '
        'txtPasswordSmtp
        '
        Me.txtPasswordSmtp.Location = New System.Drawing.Point(99, 87)
        Me.txtPasswordSmtp.Name = "txtPasswordSmtp"
        Me.txtPasswordSmtp.Size = New System.Drawing.Size(333, 20)
        Me.txtPasswordSmtp.TabIndex = 2
        Me.txtPasswordSmtp.UseSystemPasswordChar = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(53, 116)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(38, 13)
        Me.Label33.TabIndex = 9
        Me.Label33.Text = "Puerto"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(48, 64)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(43, 13)
        Me.Label32.TabIndex = 8
        Me.Label32.Text = "Usuario"
        '
        'txtPuertoSmtp
        '
        Me.txtPuertoSmtp.Location = New System.Drawing.Point(99, 113)
        Me.txtPuertoSmtp.Minimo = 0
        Me.txtPuertoSmtp.Name = "txtPuertoSmtp"
        Me.txtPuertoSmtp.Numero = 0
        Me.txtPuertoSmtp.Size = New System.Drawing.Size(333, 20)
        Me.txtPuertoSmtp.TabIndex = 3
        Me.txtPuertoSmtp.Text = "0"
        '
        'txtUsuarioSmtp
        '
        Me.txtUsuarioSmtp.Location = New System.Drawing.Point(99, 61)
        Me.txtUsuarioSmtp.Name = "txtUsuarioSmtp"
        Me.txtUsuarioSmtp.Size = New System.Drawing.Size(333, 20)
        Me.txtUsuarioSmtp.TabIndex = 1
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(47, 38)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(46, 13)
        Me.Label31.TabIndex = 5
        Me.Label31.Text = "Servidor"
        '
        'txtServidorSmtp
        '
        Me.txtServidorSmtp.Location = New System.Drawing.Point(99, 35)
        Me.txtServidorSmtp.Name = "txtServidorSmtp"
        Me.txtServidorSmtp.Size = New System.Drawing.Size(333, 20)
        Me.txtServidorSmtp.TabIndex = 0
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label30)
        Me.GroupBox8.Controls.Add(Me.cbbPdfFelAgrupar)
        Me.GroupBox8.Controls.Add(Me.Label29)
        Me.GroupBox8.Controls.Add(Me.btnPdfFelCarpeta)
        Me.GroupBox8.Controls.Add(Me.txtPdfFelCarpeta)
        Me.GroupBox8.Location = New System.Drawing.Point(53, 22)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(478, 110)
        Me.GroupBox8.TabIndex = 2
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "PDF de FEL emitidas"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(31, 63)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(62, 13)
        Me.Label30.TabIndex = 37
        Me.Label30.Text = "Agrupar por"
        '
        'cbbPdfFelAgrupar
        '
        Me.cbbPdfFelAgrupar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbPdfFelAgrupar.FormattingEnabled = True
        Me.cbbPdfFelAgrupar.Location = New System.Drawing.Point(99, 60)
        Me.cbbPdfFelAgrupar.Name = "cbbPdfFelAgrupar"
        Me.cbbPdfFelAgrupar.restrict_values = False
        Me.cbbPdfFelAgrupar.Size = New System.Drawing.Size(295, 21)
        Me.cbbPdfFelAgrupar.TabIndex = 2
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(50, 37)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(44, 13)
        Me.Label29.TabIndex = 35
        Me.Label29.Text = "Carpeta"
        '
        'btnPdfFelCarpeta
        '
        Me.btnPdfFelCarpeta.Location = New System.Drawing.Point(400, 33)
        Me.btnPdfFelCarpeta.Name = "btnPdfFelCarpeta"
        Me.btnPdfFelCarpeta.Size = New System.Drawing.Size(32, 23)
        Me.btnPdfFelCarpeta.TabIndex = 1
        Me.btnPdfFelCarpeta.Text = "..."
        Me.btnPdfFelCarpeta.UseVisualStyleBackColor = True
        '
        'txtPdfFelCarpeta
        '
        Me.txtPdfFelCarpeta.Location = New System.Drawing.Point(100, 34)
        Me.txtPdfFelCarpeta.MaxLength = 200
        Me.txtPdfFelCarpeta.Name = "txtPdfFelCarpeta"
        Me.txtPdfFelCarpeta.Size = New System.Drawing.Size(295, 20)
        Me.txtPdfFelCarpeta.TabIndex = 0
        '
        'tabEmpresas
        '
        Me.tabEmpresas.Controls.Add(Me.TabControl1)
        Me.tabEmpresas.Controls.Add(Me.GroupBox10)
        Me.tabEmpresas.Location = New System.Drawing.Point(4, 34)
        Me.tabEmpresas.Name = "tabEmpresas"
        Me.tabEmpresas.Padding = New System.Windows.Forms.Padding(3)
        Me.tabEmpresas.Size = New System.Drawing.Size(597, 460)
        Me.tabEmpresas.TabIndex = 1
        Me.tabEmpresas.Text = "Empresa"
        Me.tabEmpresas.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(23, 270)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(550, 172)
        Me.TabControl1.TabIndex = 3
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.txtNITContador)
        Me.TabPage4.Controls.Add(Me.txtNombreContador)
        Me.TabPage4.Controls.Add(Me.Label44)
        Me.TabPage4.Controls.Add(Me.Label45)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(542, 146)
        Me.TabPage4.TabIndex = 2
        Me.TabPage4.Text = "Datos del Contador"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'txtNITContador
        '
        Me.txtNITContador.Location = New System.Drawing.Point(80, 21)
        Me.txtNITContador.MaxLength = 50
        Me.txtNITContador.Name = "txtNITContador"
        Me.txtNITContador.Size = New System.Drawing.Size(416, 20)
        Me.txtNITContador.TabIndex = 0
        '
        'txtNombreContador
        '
        Me.txtNombreContador.Location = New System.Drawing.Point(80, 47)
        Me.txtNombreContador.MaxLength = 200
        Me.txtNombreContador.Multiline = True
        Me.txtNombreContador.Name = "txtNombreContador"
        Me.txtNombreContador.Size = New System.Drawing.Size(416, 67)
        Me.txtNombreContador.TabIndex = 1
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(27, 50)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(47, 13)
        Me.Label44.TabIndex = 16
        Me.Label44.Text = "Nombre:"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(46, 24)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(28, 13)
        Me.Label45.TabIndex = 14
        Me.Label45.Text = "NIT:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtNIC)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(542, 146)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = "Texto NIC"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtNIC
        '
        Me.txtNIC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNIC.Location = New System.Drawing.Point(3, 3)
        Me.txtNIC.Multiline = True
        Me.txtNIC.Name = "txtNIC"
        Me.txtNIC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNIC.Size = New System.Drawing.Size(536, 140)
        Me.txtNIC.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtNIIF)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(542, 146)
        Me.TabPage3.TabIndex = 1
        Me.TabPage3.Text = "Texto NIIF"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'txtNIIF
        '
        Me.txtNIIF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNIIF.Location = New System.Drawing.Point(3, 3)
        Me.txtNIIF.Multiline = True
        Me.txtNIIF.Name = "txtNIIF"
        Me.txtNIIF.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNIIF.Size = New System.Drawing.Size(536, 140)
        Me.txtNIIF.TabIndex = 3
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.txtTasaIva)
        Me.GroupBox10.Controls.Add(Me.Label15)
        Me.GroupBox10.Controls.Add(Me.btnEmpresa)
        Me.GroupBox10.Controls.Add(Me.txtUbicacion)
        Me.GroupBox10.Controls.Add(Me.Label39)
        Me.GroupBox10.Controls.Add(Me.chkSucursal)
        Me.GroupBox10.Controls.Add(Me.txtDireccionEmpresa)
        Me.GroupBox10.Controls.Add(Me.Label41)
        Me.GroupBox10.Controls.Add(Me.lblRazon)
        Me.GroupBox10.Controls.Add(Me.txtRazonEmpresa)
        Me.GroupBox10.Controls.Add(Me.lblNit)
        Me.GroupBox10.Controls.Add(Me.txtNombreEmpresa)
        Me.GroupBox10.Controls.Add(Me.txtNitEmpresa)
        Me.GroupBox10.Controls.Add(Me.lblNombre)
        Me.GroupBox10.Location = New System.Drawing.Point(23, 11)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(550, 244)
        Me.GroupBox10.TabIndex = 0
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Datos de la Empresa"
        '
        'txtTasaIva
        '
        Me.txtTasaIva.Location = New System.Drawing.Point(115, 205)
        Me.txtTasaIva.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtTasaIva.Name = "txtTasaIva"
        Me.txtTasaIva.Size = New System.Drawing.Size(100, 20)
        Me.txtTasaIva.TabIndex = 5
        Me.txtTasaIva.Text = "0.000%"
        Me.txtTasaIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTasaIva.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(55, 208)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Tasa IVA:"
        '
        'btnEmpresa
        '
        Me.btnEmpresa.Location = New System.Drawing.Point(377, 196)
        Me.btnEmpresa.Name = "btnEmpresa"
        Me.btnEmpresa.Size = New System.Drawing.Size(157, 37)
        Me.btnEmpresa.TabIndex = 6
        Me.btnEmpresa.Text = "Datos Legales Adicionales"
        Me.btnEmpresa.UseVisualStyleBackColor = True
        '
        'txtUbicacion
        '
        Me.txtUbicacion.Location = New System.Drawing.Point(115, 166)
        Me.txtUbicacion.MaxLength = 250
        Me.txtUbicacion.Name = "txtUbicacion"
        Me.txtUbicacion.Size = New System.Drawing.Size(419, 20)
        Me.txtUbicacion.TabIndex = 4
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(40, 166)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(69, 38)
        Me.Label39.TabIndex = 37
        Me.Label39.Text = "Ubicación (cheques)"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkSucursal
        '
        Me.chkSucursal.AutoSize = True
        Me.chkSucursal.Location = New System.Drawing.Point(399, 18)
        Me.chkSucursal.Name = "chkSucursal"
        Me.chkSucursal.Size = New System.Drawing.Size(135, 17)
        Me.chkSucursal.TabIndex = 0
        Me.chkSucursal.Text = "Manejar como sucursal"
        Me.chkSucursal.UseVisualStyleBackColor = True
        '
        'txtDireccionEmpresa
        '
        Me.txtDireccionEmpresa.Location = New System.Drawing.Point(115, 119)
        Me.txtDireccionEmpresa.MaxLength = 250
        Me.txtDireccionEmpresa.Multiline = True
        Me.txtDireccionEmpresa.Name = "txtDireccionEmpresa"
        Me.txtDireccionEmpresa.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDireccionEmpresa.Size = New System.Drawing.Size(419, 38)
        Me.txtDireccionEmpresa.TabIndex = 3
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(27, 122)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(82, 13)
        Me.Label41.TabIndex = 33
        Me.Label41.Text = "Dirección fiscal:"
        '
        'lblRazon
        '
        Me.lblRazon.AutoSize = True
        Me.lblRazon.Location = New System.Drawing.Point(32, 70)
        Me.lblRazon.Name = "lblRazon"
        Me.lblRazon.Size = New System.Drawing.Size(77, 13)
        Me.lblRazon.TabIndex = 27
        Me.lblRazon.Text = "Nombre Fiscal:"
        '
        'txtRazonEmpresa
        '
        Me.txtRazonEmpresa.Location = New System.Drawing.Point(115, 67)
        Me.txtRazonEmpresa.MaxLength = 250
        Me.txtRazonEmpresa.Name = "txtRazonEmpresa"
        Me.txtRazonEmpresa.Size = New System.Drawing.Size(419, 20)
        Me.txtRazonEmpresa.TabIndex = 1
        '
        'lblNit
        '
        Me.lblNit.AutoSize = True
        Me.lblNit.Location = New System.Drawing.Point(81, 96)
        Me.lblNit.Name = "lblNit"
        Me.lblNit.Size = New System.Drawing.Size(28, 13)
        Me.lblNit.TabIndex = 32
        Me.lblNit.Text = "NIT:"
        '
        'txtNombreEmpresa
        '
        Me.txtNombreEmpresa.Location = New System.Drawing.Point(115, 41)
        Me.txtNombreEmpresa.MaxLength = 200
        Me.txtNombreEmpresa.Name = "txtNombreEmpresa"
        Me.txtNombreEmpresa.Size = New System.Drawing.Size(419, 20)
        Me.txtNombreEmpresa.TabIndex = 0
        '
        'txtNitEmpresa
        '
        Me.txtNitEmpresa.Location = New System.Drawing.Point(115, 93)
        Me.txtNitEmpresa.MaxLength = 50
        Me.txtNitEmpresa.Name = "txtNitEmpresa"
        Me.txtNitEmpresa.Size = New System.Drawing.Size(419, 20)
        Me.txtNitEmpresa.TabIndex = 2
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(13, 44)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(96, 13)
        Me.lblNombre.TabIndex = 30
        Me.lblNombre.Text = "Nombre Comercial:"
        '
        'tabProyectos
        '
        Me.tabProyectos.Controls.Add(Me.GroupBox11)
        Me.tabProyectos.Controls.Add(Me.GroupBox6)
        Me.tabProyectos.Controls.Add(Me.GroupBox3)
        Me.tabProyectos.Location = New System.Drawing.Point(4, 34)
        Me.tabProyectos.Name = "tabProyectos"
        Me.tabProyectos.Padding = New System.Windows.Forms.Padding(3)
        Me.tabProyectos.Size = New System.Drawing.Size(597, 460)
        Me.tabProyectos.TabIndex = 4
        Me.tabProyectos.Text = "Otros"
        Me.tabProyectos.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.chkNoFacturarCobrosParciales)
        Me.GroupBox11.Controls.Add(Me.Label43)
        Me.GroupBox11.Controls.Add(Me.cbbSerie)
        Me.GroupBox11.Controls.Add(Me.Label42)
        Me.GroupBox11.Controls.Add(Me.cbbDiaLimite)
        Me.GroupBox11.Location = New System.Drawing.Point(72, 191)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(462, 109)
        Me.GroupBox11.TabIndex = 1
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Cobros proyectos"
        '
        'chkNoFacturarCobrosParciales
        '
        Me.chkNoFacturarCobrosParciales.AutoSize = True
        Me.chkNoFacturarCobrosParciales.Location = New System.Drawing.Point(135, 78)
        Me.chkNoFacturarCobrosParciales.Name = "chkNoFacturarCobrosParciales"
        Me.chkNoFacturarCobrosParciales.Size = New System.Drawing.Size(159, 17)
        Me.chkNoFacturarCobrosParciales.TabIndex = 2
        Me.chkNoFacturarCobrosParciales.Text = "No facturar cobros parciales"
        Me.chkNoFacturarCobrosParciales.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(48, 54)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(81, 13)
        Me.Label43.TabIndex = 25
        Me.Label43.Text = "Serie de ventas"
        '
        'cbbSerie
        '
        Me.cbbSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSerie.FormattingEnabled = True
        Me.cbbSerie.Location = New System.Drawing.Point(135, 51)
        Me.cbbSerie.Name = "cbbSerie"
        Me.cbbSerie.restrict_values = False
        Me.cbbSerie.Size = New System.Drawing.Size(271, 21)
        Me.cbbSerie.TabIndex = 1
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(18, 28)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(111, 13)
        Me.Label42.TabIndex = 23
        Me.Label42.Text = "Día límite descuentos"
        '
        'cbbDiaLimite
        '
        Me.cbbDiaLimite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbDiaLimite.FormattingEnabled = True
        Me.cbbDiaLimite.Location = New System.Drawing.Point(135, 25)
        Me.cbbDiaLimite.Name = "cbbDiaLimite"
        Me.cbbDiaLimite.restrict_values = False
        Me.cbbDiaLimite.Size = New System.Drawing.Size(271, 21)
        Me.cbbDiaLimite.TabIndex = 0
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.txtDescuento)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Controls.Add(Me.txtMargen)
        Me.GroupBox6.Controls.Add(Me.Label24)
        Me.GroupBox6.Controls.Add(Me.txtCop)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Controls.Add(Me.txtAduanales)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Controls.Add(Me.txtIva)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.txtArancel)
        Me.GroupBox6.Controls.Add(Me.Label28)
        Me.GroupBox6.Controls.Add(Me.txtEnvio)
        Me.GroupBox6.Location = New System.Drawing.Point(72, 306)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(462, 136)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Presupuesto Cotización"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(253, 82)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(59, 13)
        Me.Label17.TabIndex = 30
        Me.Label17.Text = "Descuento"
        '
        'txtDescuento
        '
        Me.txtDescuento.Location = New System.Drawing.Point(318, 79)
        Me.txtDescuento.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Size = New System.Drawing.Size(100, 20)
        Me.txtDescuento.TabIndex = 6
        Me.txtDescuento.Text = "0.000%"
        Me.txtDescuento.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(269, 56)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 13)
        Me.Label21.TabIndex = 28
        Me.Label21.Text = "Margen"
        '
        'txtMargen
        '
        Me.txtMargen.Location = New System.Drawing.Point(318, 53)
        Me.txtMargen.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtMargen.Name = "txtMargen"
        Me.txtMargen.Size = New System.Drawing.Size(100, 20)
        Me.txtMargen.TabIndex = 5
        Me.txtMargen.Text = "0.000%"
        Me.txtMargen.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(283, 30)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(29, 13)
        Me.Label24.TabIndex = 26
        Me.Label24.Text = "COP"
        '
        'txtCop
        '
        Me.txtCop.Location = New System.Drawing.Point(318, 27)
        Me.txtCop.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtCop.Name = "txtCop"
        Me.txtCop.Size = New System.Drawing.Size(100, 20)
        Me.txtCop.TabIndex = 4
        Me.txtCop.Text = "0.000%"
        Me.txtCop.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(25, 108)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(57, 13)
        Me.Label25.TabIndex = 24
        Me.Label25.Text = "Aduanales"
        '
        'txtAduanales
        '
        Me.txtAduanales.Location = New System.Drawing.Point(88, 105)
        Me.txtAduanales.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtAduanales.Name = "txtAduanales"
        Me.txtAduanales.Size = New System.Drawing.Size(100, 20)
        Me.txtAduanales.TabIndex = 3
        Me.txtAduanales.Text = "0.000%"
        Me.txtAduanales.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(58, 82)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(24, 13)
        Me.Label26.TabIndex = 22
        Me.Label26.Text = "IVA"
        '
        'txtIva
        '
        Me.txtIva.Location = New System.Drawing.Point(88, 79)
        Me.txtIva.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(100, 20)
        Me.txtIva.TabIndex = 2
        Me.txtIva.Text = "0.000%"
        Me.txtIva.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(39, 56)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(43, 13)
        Me.Label27.TabIndex = 20
        Me.Label27.Text = "Arancel"
        '
        'txtArancel
        '
        Me.txtArancel.Location = New System.Drawing.Point(88, 53)
        Me.txtArancel.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtArancel.Name = "txtArancel"
        Me.txtArancel.Size = New System.Drawing.Size(100, 20)
        Me.txtArancel.TabIndex = 1
        Me.txtArancel.Text = "0.000%"
        Me.txtArancel.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(46, 30)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(36, 13)
        Me.Label28.TabIndex = 18
        Me.Label28.Text = "Envío"
        '
        'txtEnvio
        '
        Me.txtEnvio.Location = New System.Drawing.Point(88, 27)
        Me.txtEnvio.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtEnvio.Name = "txtEnvio"
        Me.txtEnvio.Size = New System.Drawing.Size(100, 20)
        Me.txtEnvio.TabIndex = 0
        Me.txtEnvio.Text = "0.000%"
        Me.txtEnvio.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label46)
        Me.GroupBox3.Controls.Add(Me.cbbRubroBoletaSueldo)
        Me.GroupBox3.Controls.Add(Me.cbbRubroGasto)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.cbbRubroRetencion)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.cbbRubroFactura)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.cbbRubroHoja)
        Me.GroupBox3.Controls.Add(Me.cbbRubroSalida)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Location = New System.Drawing.Point(72, 33)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(462, 152)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Rubros Proyectos"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(222, 102)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(131, 13)
        Me.Label46.TabIndex = 25
        Me.Label46.Text = "Boleta de Pago de Sueldo"
        '
        'cbbRubroBoletaSueldo
        '
        Me.cbbRubroBoletaSueldo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbRubroBoletaSueldo.FormattingEnabled = True
        Me.cbbRubroBoletaSueldo.Location = New System.Drawing.Point(225, 118)
        Me.cbbRubroBoletaSueldo.Name = "cbbRubroBoletaSueldo"
        Me.cbbRubroBoletaSueldo.restrict_values = False
        Me.cbbRubroBoletaSueldo.Size = New System.Drawing.Size(195, 21)
        Me.cbbRubroBoletaSueldo.TabIndex = 5
        '
        'cbbRubroGasto
        '
        Me.cbbRubroGasto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbRubroGasto.FormattingEnabled = True
        Me.cbbRubroGasto.Items.AddRange(New Object() {"código", "nombre"})
        Me.cbbRubroGasto.Location = New System.Drawing.Point(24, 38)
        Me.cbbRubroGasto.Name = "cbbRubroGasto"
        Me.cbbRubroGasto.Size = New System.Drawing.Size(195, 21)
        Me.cbbRubroGasto.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(21, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(35, 13)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "Gasto"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(225, 62)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(77, 13)
        Me.Label19.TabIndex = 21
        Me.Label19.Text = "Retención ISR"
        '
        'cbbRubroRetencion
        '
        Me.cbbRubroRetencion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbRubroRetencion.FormattingEnabled = True
        Me.cbbRubroRetencion.Location = New System.Drawing.Point(225, 78)
        Me.cbbRubroRetencion.Name = "cbbRubroRetencion"
        Me.cbbRubroRetencion.restrict_values = False
        Me.cbbRubroRetencion.Size = New System.Drawing.Size(195, 21)
        Me.cbbRubroRetencion.TabIndex = 4
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(222, 22)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(86, 13)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "Factura Especial"
        '
        'cbbRubroFactura
        '
        Me.cbbRubroFactura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbRubroFactura.FormattingEnabled = True
        Me.cbbRubroFactura.Location = New System.Drawing.Point(225, 38)
        Me.cbbRubroFactura.Name = "cbbRubroFactura"
        Me.cbbRubroFactura.restrict_values = False
        Me.cbbRubroFactura.Size = New System.Drawing.Size(195, 21)
        Me.cbbRubroFactura.TabIndex = 3
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(21, 102)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(83, 13)
        Me.Label22.TabIndex = 15
        Me.Label22.Text = "Hoja de Trabajo"
        '
        'cbbRubroHoja
        '
        Me.cbbRubroHoja.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbRubroHoja.FormattingEnabled = True
        Me.cbbRubroHoja.Location = New System.Drawing.Point(24, 118)
        Me.cbbRubroHoja.Name = "cbbRubroHoja"
        Me.cbbRubroHoja.restrict_values = False
        Me.cbbRubroHoja.Size = New System.Drawing.Size(195, 21)
        Me.cbbRubroHoja.TabIndex = 2
        '
        'cbbRubroSalida
        '
        Me.cbbRubroSalida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbRubroSalida.FormattingEnabled = True
        Me.cbbRubroSalida.Items.AddRange(New Object() {"código", "nombre"})
        Me.cbbRubroSalida.Location = New System.Drawing.Point(24, 78)
        Me.cbbRubroSalida.Name = "cbbRubroSalida"
        Me.cbbRubroSalida.Size = New System.Drawing.Size(195, 21)
        Me.cbbRubroSalida.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(21, 62)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(91, 13)
        Me.Label23.TabIndex = 13
        Me.Label23.Text = "Salida de Bodega"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfigurarToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(629, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ConfigurarToolStripMenuItem
        '
        Me.ConfigurarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PerfilesDeImportaciónToolStripMenuItem, Me.ReferenciasToolStripMenuItem})
        Me.ConfigurarToolStripMenuItem.Name = "ConfigurarToolStripMenuItem"
        Me.ConfigurarToolStripMenuItem.Size = New System.Drawing.Size(76, 20)
        Me.ConfigurarToolStripMenuItem.Text = "Configurar"
        '
        'PerfilesDeImportaciónToolStripMenuItem
        '
        Me.PerfilesDeImportaciónToolStripMenuItem.Name = "PerfilesDeImportaciónToolStripMenuItem"
        Me.PerfilesDeImportaciónToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.PerfilesDeImportaciónToolStripMenuItem.Text = "Perfiles de Importación"
        '
        'ReferenciasToolStripMenuItem
        '
        Me.ReferenciasToolStripMenuItem.Enabled = False
        Me.ReferenciasToolStripMenuItem.Name = "ReferenciasToolStripMenuItem"
        Me.ReferenciasToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ReferenciasToolStripMenuItem.Text = "Referencias"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(211, 215)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(146, 13)
        Me.Label47.TabIndex = 30
        Me.Label47.Text = "Decimales en Precio Unitario:"
        '
        'txtDecimalesPrecioUnitario
        '
        Me.txtDecimalesPrecioUnitario.Location = New System.Drawing.Point(363, 212)
        Me.txtDecimalesPrecioUnitario.Minimo = 0
        Me.txtDecimalesPrecioUnitario.Name = "txtDecimalesPrecioUnitario"
        Me.txtDecimalesPrecioUnitario.Numero = 0
        Me.txtDecimalesPrecioUnitario.Size = New System.Drawing.Size(82, 20)
        Me.txtDecimalesPrecioUnitario.TabIndex = 31
        '
        'ParametrosGenerales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(629, 606)
        Me.Controls.Add(Me.tabGeneral)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "ParametrosGenerales"
        Me.Text = "Parámetros Generales"
        Me.grOpciones.ResumeLayout(False)
        Me.grOpciones.PerformLayout()
        Me.tabGeneral.ResumeLayout(False)
        Me.tabParametros.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tabImpresion.ResumeLayout(False)
        Me.groupEcofactura.ResumeLayout(False)
        Me.groupEcofactura.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.groupDigifact.ResumeLayout(False)
        Me.groupDigifact.PerformLayout()
        Me.tabEnvioFEL.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.tabEmpresas.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.tabProyectos.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
