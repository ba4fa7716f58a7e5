Namespace Gui
Partial Class EditarContacto
    Inherits FormEdicion

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.pgEnvios = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.txtObservaciones = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtZonaEnvio = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.cbbMunicipioEnvio = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtDir2Envio = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDirEnvio = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pgCobro = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtEmailContactoCobros = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtTelContactoCobros = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtNombreContactoCobros = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtObservacionesCobros = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtZonaCobros = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtDireccion2Cobros = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtDireccionCobros = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cbbMunicipioCobros = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtTelefonoFactura = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtDireccionFac = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNombreFac = New System.Windows.Forms.Label()
        Me.txtNit = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNIT = New System.Windows.Forms.Label()
        Me.txtNombreFac = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblDirFac = New System.Windows.Forms.Label()
        Me.pgContacto = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.txtDireccion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.label6 = New System.Windows.Forms.Label()
        Me.lblDirecciones = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.lblTelefonos = New System.Windows.Forms.Label()
        Me.cbbMunicipio = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblEmails = New System.Windows.Forms.Label()
        Me.label5 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.txtZona = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.txtDireccion2 = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.txtTelefono = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtEmailAlterno = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtCelular = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtEmail = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtFax = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.pgGenerales = New System.Windows.Forms.TabPage()
        Me.grVer = New System.Windows.Forms.GroupBox()
        Me.btnReferencias = New System.Windows.Forms.Button()
        Me.btnVerHistorial = New System.Windows.Forms.Button()
        Me.grOtros = New System.Windows.Forms.GroupBox()
        Me.cbbVendedor = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cbbLista = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.grPersonales = New System.Windows.Forms.GroupBox()
        Me.txtCodigoEmpleado = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtUltima = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cbbTitulo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtNacimiento = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblNombres = New System.Windows.Forms.Label()
        Me.txtEmpresa = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblApellidos = New System.Windows.Forms.Label()
        Me.txtApellidos = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.txtNombres = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.lblNacimiento = New System.Windows.Forms.Label()
        Me.cbbSexo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblSexo = New System.Windows.Forms.Label()
        Me.tabCliente = New System.Windows.Forms.TabControl()
        Me.pgLaborales = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cbbCodigoOcupacion = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cbbIdioma = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cbbPueblo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtTituloObtenido = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cbbNivelAcademico = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.btnPrestaciones = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkAhorro = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.labelAntiguedad = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cbbBanco = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCuenta = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.btnAsignarFoto = New System.Windows.Forms.Button()
        Me.lblBanco = New System.Windows.Forms.Label()
        Me.picFoto = New System.Windows.Forms.PictureBox()
        Me.cbbMunicipioDpi = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtNacionalidad = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtDpi = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtEstadoCivil = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btnContratos = New System.Windows.Forms.Button()
        Me.pgIGSS = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtIgss = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtIgssApellidoCasada = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtIgssSegundoNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtIgssSegundoApellido = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtIgssPrimerApellido = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtIgssPrimerNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkParcial = New System.Windows.Forms.CheckBox()
        Me.chkTemporal = New System.Windows.Forms.CheckBox()
        Me.txtIgssCodigoOcupacion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.pgNotas = New System.Windows.Forms.TabPage()
        Me.txtNotas = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.pgEnvios.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.pgCobro.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pgContacto.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.pgGenerales.SuspendLayout()
        Me.grVer.SuspendLayout()
        Me.grOtros.SuspendLayout()
        Me.grPersonales.SuspendLayout()
        Me.tabCliente.SuspendLayout()
        Me.pgLaborales.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.picFoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pgIGSS.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.pgNotas.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(331, 538)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(144, 37)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(181, 538)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(144, 37)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'pgEnvios
        '
        Me.pgEnvios.Controls.Add(Me.GroupBox8)
        Me.pgEnvios.Location = New System.Drawing.Point(4, 29)
        Me.pgEnvios.Name = "pgEnvios"
        Me.pgEnvios.Padding = New System.Windows.Forms.Padding(3)
        Me.pgEnvios.Size = New System.Drawing.Size(607, 487)
        Me.pgEnvios.TabIndex = 4
        Me.pgEnvios.Text = "Envíos"
        Me.pgEnvios.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.txtObservaciones)
        Me.GroupBox8.Controls.Add(Me.Label9)
        Me.GroupBox8.Controls.Add(Me.Label11)
        Me.GroupBox8.Controls.Add(Me.Label10)
        Me.GroupBox8.Controls.Add(Me.txtZonaEnvio)
        Me.GroupBox8.Controls.Add(Me.cbbMunicipioEnvio)
        Me.GroupBox8.Controls.Add(Me.txtDir2Envio)
        Me.GroupBox8.Controls.Add(Me.Label8)
        Me.GroupBox8.Controls.Add(Me.txtDirEnvio)
        Me.GroupBox8.Controls.Add(Me.Label12)
        Me.GroupBox8.Location = New System.Drawing.Point(82, 35)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(438, 270)
        Me.GroupBox8.TabIndex = 35
        Me.GroupBox8.TabStop = False
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(110, 166)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(279, 66)
        Me.txtObservaciones.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(23, 108)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 31)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "Colonia / Edificio:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(23, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Dirección:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(23, 88)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "Zona:"
        '
        'txtZonaEnvio
        '
        Me.txtZonaEnvio.Location = New System.Drawing.Point(110, 85)
        Me.txtZonaEnvio.Name = "txtZonaEnvio"
        Me.txtZonaEnvio.Size = New System.Drawing.Size(63, 20)
        Me.txtZonaEnvio.TabIndex = 1
        '
        'cbbMunicipioEnvio
        '
        Me.cbbMunicipioEnvio.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbMunicipioEnvio.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbMunicipioEnvio.FormattingEnabled = True
        Me.cbbMunicipioEnvio.Location = New System.Drawing.Point(110, 139)
        Me.cbbMunicipioEnvio.Name = "cbbMunicipioEnvio"
        Me.cbbMunicipioEnvio.restrict_values = False
        Me.cbbMunicipioEnvio.Size = New System.Drawing.Size(279, 21)
        Me.cbbMunicipioEnvio.TabIndex = 3
        '
        'txtDir2Envio
        '
        Me.txtDir2Envio.Location = New System.Drawing.Point(110, 112)
        Me.txtDir2Envio.Name = "txtDir2Envio"
        Me.txtDir2Envio.Size = New System.Drawing.Size(279, 20)
        Me.txtDir2Envio.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 142)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Municipio:"
        '
        'txtDirEnvio
        '
        Me.txtDirEnvio.Location = New System.Drawing.Point(110, 41)
        Me.txtDirEnvio.Multiline = True
        Me.txtDirEnvio.Name = "txtDirEnvio"
        Me.txtDirEnvio.Size = New System.Drawing.Size(279, 38)
        Me.txtDirEnvio.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(23, 169)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 13)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "Observaciones:"
        '
        'pgCobro
        '
        Me.pgCobro.Controls.Add(Me.GroupBox2)
        Me.pgCobro.Controls.Add(Me.GroupBox1)
        Me.pgCobro.Location = New System.Drawing.Point(4, 29)
        Me.pgCobro.Name = "pgCobro"
        Me.pgCobro.Size = New System.Drawing.Size(607, 487)
        Me.pgCobro.TabIndex = 2
        Me.pgCobro.Text = "Cobros"
        Me.pgCobro.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtEmailContactoCobros)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.txtTelContactoCobros)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txtNombreContactoCobros)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txtObservacionesCobros)
        Me.GroupBox2.Controls.Add(Me.txtZonaCobros)
        Me.GroupBox2.Controls.Add(Me.txtDireccion2Cobros)
        Me.GroupBox2.Controls.Add(Me.txtDireccionCobros)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.cbbMunicipioCobros)
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.Label40)
        Me.GroupBox2.Location = New System.Drawing.Point(72, 177)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(457, 272)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Contacto Cobros"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 17)
        Me.Label7.TabIndex = 50
        Me.Label7.Text = "Email:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'txtEmailContactoCobros
        '
        Me.txtEmailContactoCobros.Location = New System.Drawing.Point(99, 70)
        Me.txtEmailContactoCobros.Name = "txtEmailContactoCobros"
        Me.txtEmailContactoCobros.Size = New System.Drawing.Size(340, 20)
        Me.txtEmailContactoCobros.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 17)
        Me.Label13.TabIndex = 48
        Me.Label13.Text = "Teléfono:"
        Me.Label13.UseCompatibleTextRendering = True
        '
        'txtTelContactoCobros
        '
        Me.txtTelContactoCobros.Location = New System.Drawing.Point(99, 45)
        Me.txtTelContactoCobros.Name = "txtTelContactoCobros"
        Me.txtTelContactoCobros.Size = New System.Drawing.Size(340, 20)
        Me.txtTelContactoCobros.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 17)
        Me.Label14.TabIndex = 46
        Me.Label14.Text = "Nombre:"
        Me.Label14.UseCompatibleTextRendering = True
        '
        'txtNombreContactoCobros
        '
        Me.txtNombreContactoCobros.Location = New System.Drawing.Point(99, 19)
        Me.txtNombreContactoCobros.Name = "txtNombreContactoCobros"
        Me.txtNombreContactoCobros.Size = New System.Drawing.Size(340, 20)
        Me.txtNombreContactoCobros.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(12, 163)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 31)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "Colonia / Edificio:"
        '
        'txtObservacionesCobros
        '
        Me.txtObservacionesCobros.Location = New System.Drawing.Point(99, 221)
        Me.txtObservacionesCobros.Multiline = True
        Me.txtObservacionesCobros.Name = "txtObservacionesCobros"
        Me.txtObservacionesCobros.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservacionesCobros.Size = New System.Drawing.Size(340, 38)
        Me.txtObservacionesCobros.TabIndex = 7
        '
        'txtZonaCobros
        '
        Me.txtZonaCobros.Location = New System.Drawing.Point(99, 140)
        Me.txtZonaCobros.Name = "txtZonaCobros"
        Me.txtZonaCobros.Size = New System.Drawing.Size(340, 20)
        Me.txtZonaCobros.TabIndex = 4
        '
        'txtDireccion2Cobros
        '
        Me.txtDireccion2Cobros.Location = New System.Drawing.Point(99, 167)
        Me.txtDireccion2Cobros.Name = "txtDireccion2Cobros"
        Me.txtDireccion2Cobros.Size = New System.Drawing.Size(340, 20)
        Me.txtDireccion2Cobros.TabIndex = 5
        '
        'txtDireccionCobros
        '
        Me.txtDireccionCobros.Location = New System.Drawing.Point(99, 96)
        Me.txtDireccionCobros.Multiline = True
        Me.txtDireccionCobros.Name = "txtDireccionCobros"
        Me.txtDireccionCobros.Size = New System.Drawing.Size(340, 34)
        Me.txtDireccionCobros.TabIndex = 3
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 224)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(81, 13)
        Me.Label16.TabIndex = 43
        Me.Label16.Text = "Observaciones:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 197)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(55, 13)
        Me.Label18.TabIndex = 42
        Me.Label18.Text = "Municipio:"
        '
        'cbbMunicipioCobros
        '
        Me.cbbMunicipioCobros.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbMunicipioCobros.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbMunicipioCobros.FormattingEnabled = True
        Me.cbbMunicipioCobros.Location = New System.Drawing.Point(99, 194)
        Me.cbbMunicipioCobros.Name = "cbbMunicipioCobros"
        Me.cbbMunicipioCobros.restrict_values = False
        Me.cbbMunicipioCobros.Size = New System.Drawing.Size(340, 21)
        Me.cbbMunicipioCobros.TabIndex = 6
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(12, 143)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(35, 13)
        Me.Label31.TabIndex = 41
        Me.Label31.Text = "Zona:"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(12, 99)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(55, 13)
        Me.Label40.TabIndex = 40
        Me.Label40.Text = "Dirección:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.txtTelefonoFactura)
        Me.GroupBox1.Controls.Add(Me.txtDireccionFac)
        Me.GroupBox1.Controls.Add(Me.lblNombreFac)
        Me.GroupBox1.Controls.Add(Me.txtNit)
        Me.GroupBox1.Controls.Add(Me.lblNIT)
        Me.GroupBox1.Controls.Add(Me.txtNombreFac)
        Me.GroupBox1.Controls.Add(Me.lblDirFac)
        Me.GroupBox1.Location = New System.Drawing.Point(72, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(457, 145)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos Facturación"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(12, 117)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(51, 17)
        Me.Label41.TabIndex = 27
        Me.Label41.Text = "Teléfono:"
        Me.Label41.UseCompatibleTextRendering = True
        '
        'txtTelefonoFactura
        '
        Me.txtTelefonoFactura.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTelefonoFactura.Location = New System.Drawing.Point(99, 114)
        Me.txtTelefonoFactura.Name = "txtTelefonoFactura"
        Me.txtTelefonoFactura.Size = New System.Drawing.Size(340, 20)
        Me.txtTelefonoFactura.TabIndex = 3
        '
        'txtDireccionFac
        '
        Me.txtDireccionFac.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDireccionFac.Location = New System.Drawing.Point(99, 74)
        Me.txtDireccionFac.Multiline = True
        Me.txtDireccionFac.Name = "txtDireccionFac"
        Me.txtDireccionFac.Size = New System.Drawing.Size(340, 34)
        Me.txtDireccionFac.TabIndex = 2
        '
        'lblNombreFac
        '
        Me.lblNombreFac.AutoSize = True
        Me.lblNombreFac.Location = New System.Drawing.Point(12, 50)
        Me.lblNombreFac.Name = "lblNombreFac"
        Me.lblNombreFac.Size = New System.Drawing.Size(48, 17)
        Me.lblNombreFac.TabIndex = 23
        Me.lblNombreFac.Text = "Nombre:"
        Me.lblNombreFac.UseCompatibleTextRendering = True
        '
        'txtNit
        '
        Me.txtNit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNit.Location = New System.Drawing.Point(99, 20)
        Me.txtNit.MaxLength = 30
        Me.txtNit.Name = "txtNit"
        Me.txtNit.Size = New System.Drawing.Size(340, 20)
        Me.txtNit.TabIndex = 0
        '
        'lblNIT
        '
        Me.lblNIT.AutoSize = True
        Me.lblNIT.Location = New System.Drawing.Point(12, 23)
        Me.lblNIT.Name = "lblNIT"
        Me.lblNIT.Size = New System.Drawing.Size(26, 17)
        Me.lblNIT.TabIndex = 24
        Me.lblNIT.Text = "NIT:"
        Me.lblNIT.UseCompatibleTextRendering = True
        '
        'txtNombreFac
        '
        Me.txtNombreFac.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombreFac.Location = New System.Drawing.Point(99, 47)
        Me.txtNombreFac.Name = "txtNombreFac"
        Me.txtNombreFac.Size = New System.Drawing.Size(340, 20)
        Me.txtNombreFac.TabIndex = 1
        '
        'lblDirFac
        '
        Me.lblDirFac.AutoSize = True
        Me.lblDirFac.Location = New System.Drawing.Point(12, 77)
        Me.lblDirFac.Name = "lblDirFac"
        Me.lblDirFac.Size = New System.Drawing.Size(55, 17)
        Me.lblDirFac.TabIndex = 25
        Me.lblDirFac.Text = "Dirección:"
        Me.lblDirFac.UseCompatibleTextRendering = True
        '
        'pgContacto
        '
        Me.pgContacto.Controls.Add(Me.GroupBox7)
        Me.pgContacto.Location = New System.Drawing.Point(4, 29)
        Me.pgContacto.Name = "pgContacto"
        Me.pgContacto.Size = New System.Drawing.Size(607, 487)
        Me.pgContacto.TabIndex = 3
        Me.pgContacto.Text = "Contacto"
        Me.pgContacto.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtDireccion)
        Me.GroupBox7.Controls.Add(Me.label6)
        Me.GroupBox7.Controls.Add(Me.lblDirecciones)
        Me.GroupBox7.Controls.Add(Me.label4)
        Me.GroupBox7.Controls.Add(Me.lblTelefonos)
        Me.GroupBox7.Controls.Add(Me.cbbMunicipio)
        Me.GroupBox7.Controls.Add(Me.lblEmails)
        Me.GroupBox7.Controls.Add(Me.label5)
        Me.GroupBox7.Controls.Add(Me.label1)
        Me.GroupBox7.Controls.Add(Me.txtZona)
        Me.GroupBox7.Controls.Add(Me.label2)
        Me.GroupBox7.Controls.Add(Me.txtDireccion2)
        Me.GroupBox7.Controls.Add(Me.label3)
        Me.GroupBox7.Controls.Add(Me.txtTelefono)
        Me.GroupBox7.Controls.Add(Me.txtEmailAlterno)
        Me.GroupBox7.Controls.Add(Me.txtCelular)
        Me.GroupBox7.Controls.Add(Me.txtEmail)
        Me.GroupBox7.Controls.Add(Me.txtFax)
        Me.GroupBox7.Location = New System.Drawing.Point(88, 31)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(411, 362)
        Me.GroupBox7.TabIndex = 24
        Me.GroupBox7.TabStop = False
        '
        'txtDireccion
        '
        Me.txtDireccion.Location = New System.Drawing.Point(89, 37)
        Me.txtDireccion.Multiline = True
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(277, 38)
        Me.txtDireccion.TabIndex = 0
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.Location = New System.Drawing.Point(19, 138)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(55, 13)
        Me.label6.TabIndex = 23
        Me.label6.Text = "Municipio:"
        '
        'lblDirecciones
        '
        Me.lblDirecciones.AutoSize = True
        Me.lblDirecciones.Location = New System.Drawing.Point(19, 40)
        Me.lblDirecciones.Name = "lblDirecciones"
        Me.lblDirecciones.Size = New System.Drawing.Size(55, 13)
        Me.lblDirecciones.TabIndex = 1
        Me.lblDirecciones.Text = "Dirección:"
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(19, 108)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(60, 31)
        Me.label4.TabIndex = 22
        Me.label4.Text = "Colonia / Edificio:"
        '
        'lblTelefonos
        '
        Me.lblTelefonos.AutoSize = True
        Me.lblTelefonos.Location = New System.Drawing.Point(19, 182)
        Me.lblTelefonos.Name = "lblTelefonos"
        Me.lblTelefonos.Size = New System.Drawing.Size(52, 13)
        Me.lblTelefonos.TabIndex = 4
        Me.lblTelefonos.Text = "Teléfono:"
        '
        'cbbMunicipio
        '
        Me.cbbMunicipio.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbMunicipio.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbMunicipio.FormattingEnabled = True
        Me.cbbMunicipio.Location = New System.Drawing.Point(89, 135)
        Me.cbbMunicipio.Name = "cbbMunicipio"
        Me.cbbMunicipio.restrict_values = False
        Me.cbbMunicipio.Size = New System.Drawing.Size(277, 21)
        Me.cbbMunicipio.TabIndex = 3
        '
        'lblEmails
        '
        Me.lblEmails.AutoSize = True
        Me.lblEmails.Location = New System.Drawing.Point(19, 281)
        Me.lblEmails.Name = "lblEmails"
        Me.lblEmails.Size = New System.Drawing.Size(35, 13)
        Me.lblEmails.TabIndex = 7
        Me.lblEmails.Text = "Email:"
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(19, 84)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(35, 13)
        Me.label5.TabIndex = 20
        Me.label5.Text = "Zona:"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(19, 299)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(49, 34)
        Me.label1.TabIndex = 8
        Me.label1.Text = "Email Alterno:"
        '
        'txtZona
        '
        Me.txtZona.Location = New System.Drawing.Point(89, 81)
        Me.txtZona.Name = "txtZona"
        Me.txtZona.Size = New System.Drawing.Size(63, 20)
        Me.txtZona.TabIndex = 1
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(19, 209)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(42, 13)
        Me.label2.TabIndex = 9
        Me.label2.Text = "Celular:"
        '
        'txtDireccion2
        '
        Me.txtDireccion2.Location = New System.Drawing.Point(89, 108)
        Me.txtDireccion2.Name = "txtDireccion2"
        Me.txtDireccion2.Size = New System.Drawing.Size(277, 20)
        Me.txtDireccion2.TabIndex = 2
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(19, 236)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(27, 13)
        Me.label3.TabIndex = 10
        Me.label3.Text = "Fax:"
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(89, 179)
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(277, 20)
        Me.txtTelefono.TabIndex = 4
        '
        'txtEmailAlterno
        '
        Me.txtEmailAlterno.Location = New System.Drawing.Point(89, 305)
        Me.txtEmailAlterno.Name = "txtEmailAlterno"
        Me.txtEmailAlterno.Size = New System.Drawing.Size(277, 20)
        Me.txtEmailAlterno.TabIndex = 8
        '
        'txtCelular
        '
        Me.txtCelular.Location = New System.Drawing.Point(89, 206)
        Me.txtCelular.Name = "txtCelular"
        Me.txtCelular.Size = New System.Drawing.Size(277, 20)
        Me.txtCelular.TabIndex = 5
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(89, 278)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(277, 20)
        Me.txtEmail.TabIndex = 7
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(89, 233)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(277, 20)
        Me.txtFax.TabIndex = 6
        '
        'pgGenerales
        '
        Me.pgGenerales.Controls.Add(Me.grVer)
        Me.pgGenerales.Controls.Add(Me.grOtros)
        Me.pgGenerales.Controls.Add(Me.grPersonales)
        Me.pgGenerales.Location = New System.Drawing.Point(4, 29)
        Me.pgGenerales.Name = "pgGenerales"
        Me.pgGenerales.Padding = New System.Windows.Forms.Padding(3)
        Me.pgGenerales.Size = New System.Drawing.Size(607, 487)
        Me.pgGenerales.TabIndex = 0
        Me.pgGenerales.Text = "Generales"
        Me.pgGenerales.UseVisualStyleBackColor = True
        '
        'grVer
        '
        Me.grVer.Controls.Add(Me.btnReferencias)
        Me.grVer.Controls.Add(Me.btnVerHistorial)
        Me.grVer.Location = New System.Drawing.Point(452, 62)
        Me.grVer.Name = "grVer"
        Me.grVer.Size = New System.Drawing.Size(145, 124)
        Me.grVer.TabIndex = 48
        Me.grVer.TabStop = False
        Me.grVer.Text = "Ver"
        '
        'btnReferencias
        '
        Me.btnReferencias.Enabled = False
        Me.btnReferencias.Location = New System.Drawing.Point(13, 65)
        Me.btnReferencias.Name = "btnReferencias"
        Me.btnReferencias.Size = New System.Drawing.Size(119, 35)
        Me.btnReferencias.TabIndex = 47
        Me.btnReferencias.Text = "Referencias"
        Me.btnReferencias.UseVisualStyleBackColor = True
        '
        'btnVerHistorial
        '
        Me.btnVerHistorial.Location = New System.Drawing.Point(13, 19)
        Me.btnVerHistorial.Name = "btnVerHistorial"
        Me.btnVerHistorial.Size = New System.Drawing.Size(119, 35)
        Me.btnVerHistorial.TabIndex = 2
        Me.btnVerHistorial.Text = "Historial"
        Me.btnVerHistorial.UseVisualStyleBackColor = True
        '
        'grOtros
        '
        Me.grOtros.Controls.Add(Me.cbbVendedor)
        Me.grOtros.Controls.Add(Me.Label42)
        Me.grOtros.Controls.Add(Me.cbbLista)
        Me.grOtros.Controls.Add(Me.Label17)
        Me.grOtros.Location = New System.Drawing.Point(35, 289)
        Me.grOtros.Name = "grOtros"
        Me.grOtros.Size = New System.Drawing.Size(411, 135)
        Me.grOtros.TabIndex = 1
        Me.grOtros.TabStop = False
        Me.grOtros.Text = "Ventas"
        '
        'cbbVendedor
        '
        Me.cbbVendedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVendedor.FormattingEnabled = True
        Me.cbbVendedor.Location = New System.Drawing.Point(35, 91)
        Me.cbbVendedor.Name = "cbbVendedor"
        Me.cbbVendedor.restrict_values = False
        Me.cbbVendedor.Size = New System.Drawing.Size(325, 21)
        Me.cbbVendedor.TabIndex = 1
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(35, 71)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(56, 17)
        Me.Label42.TabIndex = 45
        Me.Label42.Text = "Vendedor:"
        Me.Label42.UseCompatibleTextRendering = True
        '
        'cbbLista
        '
        Me.cbbLista.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbLista.FormattingEnabled = True
        Me.cbbLista.Location = New System.Drawing.Point(35, 44)
        Me.cbbLista.Name = "cbbLista"
        Me.cbbLista.restrict_values = False
        Me.cbbLista.Size = New System.Drawing.Size(325, 21)
        Me.cbbLista.TabIndex = 0
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(35, 24)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(88, 17)
        Me.Label17.TabIndex = 43
        Me.Label17.Text = "Lista de Precios:"
        Me.Label17.UseCompatibleTextRendering = True
        '
        'grPersonales
        '
        Me.grPersonales.Controls.Add(Me.txtCodigoEmpleado)
        Me.grPersonales.Controls.Add(Me.Label27)
        Me.grPersonales.Controls.Add(Me.txtUltima)
        Me.grPersonales.Controls.Add(Me.Label19)
        Me.grPersonales.Controls.Add(Me.cbbTitulo)
        Me.grPersonales.Controls.Add(Me.txtNacimiento)
        Me.grPersonales.Controls.Add(Me.lblNombres)
        Me.grPersonales.Controls.Add(Me.txtEmpresa)
        Me.grPersonales.Controls.Add(Me.lblApellidos)
        Me.grPersonales.Controls.Add(Me.txtApellidos)
        Me.grPersonales.Controls.Add(Me.lblEmpresa)
        Me.grPersonales.Controls.Add(Me.txtNombres)
        Me.grPersonales.Controls.Add(Me.lblTitulo)
        Me.grPersonales.Controls.Add(Me.lblNacimiento)
        Me.grPersonales.Controls.Add(Me.cbbSexo)
        Me.grPersonales.Controls.Add(Me.lblSexo)
        Me.grPersonales.Location = New System.Drawing.Point(35, 30)
        Me.grPersonales.Name = "grPersonales"
        Me.grPersonales.Size = New System.Drawing.Size(411, 253)
        Me.grPersonales.TabIndex = 0
        Me.grPersonales.TabStop = False
        Me.grPersonales.Text = "Personales"
        '
        'txtCodigoEmpleado
        '
        Me.txtCodigoEmpleado.BackColor = System.Drawing.SystemColors.Window
        Me.txtCodigoEmpleado.Location = New System.Drawing.Point(94, 71)
        Me.txtCodigoEmpleado.MaxLength = 200
        Me.txtCodigoEmpleado.Name = "txtCodigoEmpleado"
        Me.txtCodigoEmpleado.Size = New System.Drawing.Size(266, 20)
        Me.txtCodigoEmpleado.TabIndex = 0
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(45, 74)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(43, 17)
        Me.Label27.TabIndex = 72
        Me.Label27.Text = "Código:"
        Me.Label27.UseCompatibleTextRendering = True
        '
        'txtUltima
        '
        Me.txtUltima.Location = New System.Drawing.Point(273, 32)
        Me.txtUltima.MaxLength = 20
        Me.txtUltima.Name = "txtUltima"
        Me.txtUltima.Size = New System.Drawing.Size(87, 20)
        Me.txtUltima.TabIndex = 7
        Me.txtUltima.TabStop = False
        Me.txtUltima.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(157, 35)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(110, 17)
        Me.Label19.TabIndex = 45
        Me.Label19.Text = "Última Actualización:"
        Me.Label19.UseCompatibleTextRendering = True
        '
        'cbbTitulo
        '
        Me.cbbTitulo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTitulo.FormattingEnabled = True
        Me.cbbTitulo.Location = New System.Drawing.Point(94, 96)
        Me.cbbTitulo.Name = "cbbTitulo"
        Me.cbbTitulo.restrict_values = False
        Me.cbbTitulo.Size = New System.Drawing.Size(266, 21)
        Me.cbbTitulo.TabIndex = 1
        '
        'txtNacimiento
        '
        Me.txtNacimiento.Location = New System.Drawing.Point(273, 215)
        Me.txtNacimiento.MaxLength = 20
        Me.txtNacimiento.Name = "txtNacimiento"
        Me.txtNacimiento.Size = New System.Drawing.Size(87, 20)
        Me.txtNacimiento.TabIndex = 6
        Me.txtNacimiento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblNombres
        '
        Me.lblNombres.AutoSize = True
        Me.lblNombres.Location = New System.Drawing.Point(35, 126)
        Me.lblNombres.Name = "lblNombres"
        Me.lblNombres.Size = New System.Drawing.Size(53, 17)
        Me.lblNombres.TabIndex = 32
        Me.lblNombres.Text = "Nombres:"
        Me.lblNombres.UseCompatibleTextRendering = True
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Location = New System.Drawing.Point(94, 177)
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(266, 20)
        Me.txtEmpresa.TabIndex = 4
        '
        'lblApellidos
        '
        Me.lblApellidos.AutoSize = True
        Me.lblApellidos.Location = New System.Drawing.Point(35, 153)
        Me.lblApellidos.Name = "lblApellidos"
        Me.lblApellidos.Size = New System.Drawing.Size(53, 17)
        Me.lblApellidos.TabIndex = 35
        Me.lblApellidos.Text = "Apellidos:"
        Me.lblApellidos.UseCompatibleTextRendering = True
        '
        'txtApellidos
        '
        Me.txtApellidos.Location = New System.Drawing.Point(94, 150)
        Me.txtApellidos.Name = "txtApellidos"
        Me.txtApellidos.Size = New System.Drawing.Size(266, 20)
        Me.txtApellidos.TabIndex = 3
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.Location = New System.Drawing.Point(35, 180)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(53, 17)
        Me.lblEmpresa.TabIndex = 38
        Me.lblEmpresa.Text = "Empresa:"
        Me.lblEmpresa.UseCompatibleTextRendering = True
        '
        'txtNombres
        '
        Me.txtNombres.BackColor = System.Drawing.SystemColors.Window
        Me.txtNombres.Location = New System.Drawing.Point(94, 123)
        Me.txtNombres.Name = "txtNombres"
        Me.txtNombres.Size = New System.Drawing.Size(266, 20)
        Me.txtNombres.TabIndex = 2
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.Location = New System.Drawing.Point(53, 99)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(35, 17)
        Me.lblTitulo.TabIndex = 41
        Me.lblTitulo.Text = "Título:"
        Me.lblTitulo.UseCompatibleTextRendering = True
        '
        'lblNacimiento
        '
        Me.lblNacimiento.AutoSize = True
        Me.lblNacimiento.Location = New System.Drawing.Point(203, 218)
        Me.lblNacimiento.Name = "lblNacimiento"
        Me.lblNacimiento.Size = New System.Drawing.Size(64, 17)
        Me.lblNacimiento.TabIndex = 7
        Me.lblNacimiento.Text = "Nacimiento:"
        Me.lblNacimiento.UseCompatibleTextRendering = True
        '
        'cbbSexo
        '
        Me.cbbSexo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSexo.Enabled = False
        Me.cbbSexo.FormattingEnabled = True
        Me.cbbSexo.Items.AddRange(New Object() {"", "F", "M"})
        Me.cbbSexo.Location = New System.Drawing.Point(94, 215)
        Me.cbbSexo.Name = "cbbSexo"
        Me.cbbSexo.restrict_values = False
        Me.cbbSexo.Size = New System.Drawing.Size(52, 21)
        Me.cbbSexo.TabIndex = 5
        '
        'lblSexo
        '
        Me.lblSexo.AutoSize = True
        Me.lblSexo.Location = New System.Drawing.Point(55, 218)
        Me.lblSexo.Name = "lblSexo"
        Me.lblSexo.Size = New System.Drawing.Size(33, 17)
        Me.lblSexo.TabIndex = 42
        Me.lblSexo.Text = "Sexo:"
        Me.lblSexo.UseCompatibleTextRendering = True
        '
        'tabCliente
        '
        Me.tabCliente.Controls.Add(Me.pgGenerales)
        Me.tabCliente.Controls.Add(Me.pgLaborales)
        Me.tabCliente.Controls.Add(Me.pgIGSS)
        Me.tabCliente.Controls.Add(Me.pgContacto)
        Me.tabCliente.Controls.Add(Me.pgCobro)
        Me.tabCliente.Controls.Add(Me.pgEnvios)
        Me.tabCliente.Controls.Add(Me.pgNotas)
        Me.tabCliente.ItemSize = New System.Drawing.Size(85, 25)
        Me.tabCliente.Location = New System.Drawing.Point(25, 12)
        Me.tabCliente.Name = "tabCliente"
        Me.tabCliente.SelectedIndex = 0
        Me.tabCliente.Size = New System.Drawing.Size(615, 520)
        Me.tabCliente.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabCliente.TabIndex = 0
        '
        'pgLaborales
        '
        Me.pgLaborales.Controls.Add(Me.GroupBox4)
        Me.pgLaborales.Controls.Add(Me.btnPrestaciones)
        Me.pgLaborales.Controls.Add(Me.GroupBox3)
        Me.pgLaborales.Controls.Add(Me.btnContratos)
        Me.pgLaborales.Location = New System.Drawing.Point(4, 29)
        Me.pgLaborales.Name = "pgLaborales"
        Me.pgLaborales.Padding = New System.Windows.Forms.Padding(3)
        Me.pgLaborales.Size = New System.Drawing.Size(607, 487)
        Me.pgLaborales.TabIndex = 6
        Me.pgLaborales.Text = "Laborales"
        Me.pgLaborales.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cbbCodigoOcupacion)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.cbbIdioma)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me.cbbPueblo)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.txtTituloObtenido)
        Me.GroupBox4.Controls.Add(Me.Label39)
        Me.GroupBox4.Controls.Add(Me.cbbNivelAcademico)
        Me.GroupBox4.Controls.Add(Me.Label38)
        Me.GroupBox4.Location = New System.Drawing.Point(69, 247)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(471, 185)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Para informe del empleador"
        '
        'cbbCodigoOcupacion
        '
        Me.cbbCodigoOcupacion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCodigoOcupacion.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCodigoOcupacion.FormattingEnabled = True
        Me.cbbCodigoOcupacion.Location = New System.Drawing.Point(143, 142)
        Me.cbbCodigoOcupacion.Name = "cbbCodigoOcupacion"
        Me.cbbCodigoOcupacion.restrict_values = False
        Me.cbbCodigoOcupacion.Size = New System.Drawing.Size(317, 21)
        Me.cbbCodigoOcupacion.TabIndex = 4
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(39, 145)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(98, 13)
        Me.Label26.TabIndex = 88
        Me.Label26.Text = "Código Ocupación:"
        '
        'cbbIdioma
        '
        Me.cbbIdioma.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbIdioma.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbIdioma.FormattingEnabled = True
        Me.cbbIdioma.Location = New System.Drawing.Point(143, 115)
        Me.cbbIdioma.Name = "cbbIdioma"
        Me.cbbIdioma.restrict_values = False
        Me.cbbIdioma.Size = New System.Drawing.Size(317, 21)
        Me.cbbIdioma.TabIndex = 3
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(25, 118)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(112, 13)
        Me.Label24.TabIndex = 86
        Me.Label24.Text = "Comunidad lingüistica:"
        '
        'cbbPueblo
        '
        Me.cbbPueblo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbPueblo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbPueblo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbPueblo.FormattingEnabled = True
        Me.cbbPueblo.Location = New System.Drawing.Point(143, 88)
        Me.cbbPueblo.Name = "cbbPueblo"
        Me.cbbPueblo.restrict_values = False
        Me.cbbPueblo.Size = New System.Drawing.Size(317, 21)
        Me.cbbPueblo.TabIndex = 2
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(20, 91)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(117, 13)
        Me.Label32.TabIndex = 84
        Me.Label32.Text = "Pueblo de pertenencia:"
        '
        'txtTituloObtenido
        '
        Me.txtTituloObtenido.Location = New System.Drawing.Point(143, 62)
        Me.txtTituloObtenido.Name = "txtTituloObtenido"
        Me.txtTituloObtenido.Size = New System.Drawing.Size(317, 20)
        Me.txtTituloObtenido.TabIndex = 1
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(53, 65)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(82, 17)
        Me.Label39.TabIndex = 82
        Me.Label39.Text = "Título obtenido:"
        Me.Label39.UseCompatibleTextRendering = True
        '
        'cbbNivelAcademico
        '
        Me.cbbNivelAcademico.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbNivelAcademico.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbNivelAcademico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbNivelAcademico.FormattingEnabled = True
        Me.cbbNivelAcademico.Location = New System.Drawing.Point(143, 35)
        Me.cbbNivelAcademico.Name = "cbbNivelAcademico"
        Me.cbbNivelAcademico.restrict_values = False
        Me.cbbNivelAcademico.Size = New System.Drawing.Size(317, 21)
        Me.cbbNivelAcademico.TabIndex = 0
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(47, 38)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(90, 13)
        Me.Label38.TabIndex = 80
        Me.Label38.Text = "Nivel Académico:"
        '
        'btnPrestaciones
        '
        Me.btnPrestaciones.Location = New System.Drawing.Point(302, 442)
        Me.btnPrestaciones.Name = "btnPrestaciones"
        Me.btnPrestaciones.Size = New System.Drawing.Size(144, 31)
        Me.btnPrestaciones.TabIndex = 4
        Me.btnPrestaciones.Text = "Cálculo Prestaciones"
        Me.btnPrestaciones.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkAhorro)
        Me.GroupBox3.Controls.Add(Me.labelAntiguedad)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.cbbBanco)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.txtCuenta)
        Me.GroupBox3.Controls.Add(Me.btnAsignarFoto)
        Me.GroupBox3.Controls.Add(Me.lblBanco)
        Me.GroupBox3.Controls.Add(Me.picFoto)
        Me.GroupBox3.Controls.Add(Me.cbbMunicipioDpi)
        Me.GroupBox3.Controls.Add(Me.txtNacionalidad)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.txtDpi)
        Me.GroupBox3.Controls.Add(Me.txtEstadoCivil)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Location = New System.Drawing.Point(69, 46)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(471, 195)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Datos del trabajador"
        '
        'chkAhorro
        '
        Me.chkAhorro.AutoSize = True
        Me.chkAhorro.Location = New System.Drawing.Point(276, 159)
        Me.chkAhorro.Name = "chkAhorro"
        Me.chkAhorro.Size = New System.Drawing.Size(57, 17)
        Me.chkAhorro.TabIndex = 6
        Me.chkAhorro.Text = "Ahorro"
        Me.chkAhorro.UseVisualStyleBackColor = True
        '
        'labelAntiguedad
        '
        Me.labelAntiguedad.Location = New System.Drawing.Point(359, 175)
        Me.labelAntiguedad.Name = "labelAntiguedad"
        Me.labelAntiguedad.Size = New System.Drawing.Size(101, 17)
        Me.labelAntiguedad.TabIndex = 67
        Me.labelAntiguedad.Text = "0 años"
        Me.labelAntiguedad.UseCompatibleTextRendering = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(359, 157)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(65, 17)
        Me.Label30.TabIndex = 66
        Me.Label30.Text = "Antigüedad:"
        Me.Label30.UseCompatibleTextRendering = True
        '
        'cbbBanco
        '
        Me.cbbBanco.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbBanco.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbBanco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbBanco.FormattingEnabled = True
        Me.cbbBanco.Location = New System.Drawing.Point(103, 130)
        Me.cbbBanco.Name = "cbbBanco"
        Me.cbbBanco.restrict_values = False
        Me.cbbBanco.Size = New System.Drawing.Size(246, 21)
        Me.cbbBanco.TabIndex = 4
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(53, 160)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(44, 17)
        Me.Label22.TabIndex = 44
        Me.Label22.Text = "Cuenta:"
        Me.Label22.UseCompatibleTextRendering = True
        '
        'txtCuenta
        '
        Me.txtCuenta.Location = New System.Drawing.Point(103, 158)
        Me.txtCuenta.Name = "txtCuenta"
        Me.txtCuenta.Size = New System.Drawing.Size(167, 20)
        Me.txtCuenta.TabIndex = 5
        '
        'btnAsignarFoto
        '
        Me.btnAsignarFoto.Enabled = False
        Me.btnAsignarFoto.Location = New System.Drawing.Point(359, 130)
        Me.btnAsignarFoto.Name = "btnAsignarFoto"
        Me.btnAsignarFoto.Size = New System.Drawing.Size(101, 23)
        Me.btnAsignarFoto.TabIndex = 7
        Me.btnAsignarFoto.Text = "Elegir Foto"
        Me.btnAsignarFoto.UseVisualStyleBackColor = True
        '
        'lblBanco
        '
        Me.lblBanco.AutoSize = True
        Me.lblBanco.Location = New System.Drawing.Point(54, 133)
        Me.lblBanco.Name = "lblBanco"
        Me.lblBanco.Size = New System.Drawing.Size(41, 13)
        Me.lblBanco.TabIndex = 46
        Me.lblBanco.Text = "Banco:"
        '
        'picFoto
        '
        Me.picFoto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFoto.Location = New System.Drawing.Point(359, 25)
        Me.picFoto.Name = "picFoto"
        Me.picFoto.Size = New System.Drawing.Size(101, 99)
        Me.picFoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picFoto.TabIndex = 61
        Me.picFoto.TabStop = False
        '
        'cbbMunicipioDpi
        '
        Me.cbbMunicipioDpi.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbMunicipioDpi.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbMunicipioDpi.FormattingEnabled = True
        Me.cbbMunicipioDpi.Location = New System.Drawing.Point(103, 50)
        Me.cbbMunicipioDpi.Name = "cbbMunicipioDpi"
        Me.cbbMunicipioDpi.restrict_values = False
        Me.cbbMunicipioDpi.Size = New System.Drawing.Size(246, 21)
        Me.cbbMunicipioDpi.TabIndex = 1
        '
        'txtNacionalidad
        '
        Me.txtNacionalidad.Location = New System.Drawing.Point(103, 78)
        Me.txtNacionalidad.Name = "txtNacionalidad"
        Me.txtNacionalidad.Size = New System.Drawing.Size(246, 20)
        Me.txtNacionalidad.TabIndex = 2
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(22, 81)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(73, 17)
        Me.Label29.TabIndex = 60
        Me.Label29.Text = "Nacionalidad:"
        Me.Label29.UseCompatibleTextRendering = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(22, 55)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(73, 17)
        Me.Label28.TabIndex = 58
        Me.Label28.Text = "Extendido en:"
        Me.Label28.UseCompatibleTextRendering = True
        '
        'txtDpi
        '
        Me.txtDpi.BackColor = System.Drawing.SystemColors.Window
        Me.txtDpi.Location = New System.Drawing.Point(103, 25)
        Me.txtDpi.Name = "txtDpi"
        Me.txtDpi.Size = New System.Drawing.Size(246, 20)
        Me.txtDpi.TabIndex = 0
        '
        'txtEstadoCivil
        '
        Me.txtEstadoCivil.Location = New System.Drawing.Point(103, 104)
        Me.txtEstadoCivil.Name = "txtEstadoCivil"
        Me.txtEstadoCivil.Size = New System.Drawing.Size(246, 20)
        Me.txtEstadoCivil.TabIndex = 3
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(28, 107)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(67, 17)
        Me.Label21.TabIndex = 43
        Me.Label21.Text = "Estado Civil:"
        Me.Label21.UseCompatibleTextRendering = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(69, 29)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(26, 17)
        Me.Label20.TabIndex = 42
        Me.Label20.Text = "DPI:"
        Me.Label20.UseCompatibleTextRendering = True
        '
        'btnContratos
        '
        Me.btnContratos.Enabled = False
        Me.btnContratos.Location = New System.Drawing.Point(152, 442)
        Me.btnContratos.Name = "btnContratos"
        Me.btnContratos.Size = New System.Drawing.Size(144, 31)
        Me.btnContratos.TabIndex = 3
        Me.btnContratos.Text = "Ver Contratos"
        Me.btnContratos.UseVisualStyleBackColor = True
        '
        'pgIGSS
        '
        Me.pgIGSS.Controls.Add(Me.GroupBox6)
        Me.pgIGSS.Controls.Add(Me.GroupBox5)
        Me.pgIGSS.Location = New System.Drawing.Point(4, 29)
        Me.pgIGSS.Name = "pgIGSS"
        Me.pgIGSS.Padding = New System.Windows.Forms.Padding(3)
        Me.pgIGSS.Size = New System.Drawing.Size(607, 487)
        Me.pgIGSS.TabIndex = 7
        Me.pgIGSS.Text = "IGSS"
        Me.pgIGSS.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtIgss)
        Me.GroupBox6.Controls.Add(Me.Label23)
        Me.GroupBox6.Controls.Add(Me.Label36)
        Me.GroupBox6.Controls.Add(Me.txtIgssApellidoCasada)
        Me.GroupBox6.Controls.Add(Me.Label35)
        Me.GroupBox6.Controls.Add(Me.txtIgssSegundoNombre)
        Me.GroupBox6.Controls.Add(Me.Label34)
        Me.GroupBox6.Controls.Add(Me.txtIgssSegundoApellido)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Controls.Add(Me.Label33)
        Me.GroupBox6.Controls.Add(Me.txtIgssPrimerApellido)
        Me.GroupBox6.Controls.Add(Me.txtIgssPrimerNombre)
        Me.GroupBox6.Location = New System.Drawing.Point(68, 26)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(462, 232)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        '
        'txtIgss
        '
        Me.txtIgss.Location = New System.Drawing.Point(130, 28)
        Me.txtIgss.Name = "txtIgss"
        Me.txtIgss.Size = New System.Drawing.Size(306, 20)
        Me.txtIgss.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(28, 31)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(96, 17)
        Me.Label23.TabIndex = 81
        Me.Label23.Text = "Número Afiliación:"
        Me.Label23.UseCompatibleTextRendering = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(19, 185)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(105, 17)
        Me.Label36.TabIndex = 79
        Me.Label36.Text = "Apellido de Casada:"
        Me.Label36.UseCompatibleTextRendering = True
        '
        'txtIgssApellidoCasada
        '
        Me.txtIgssApellidoCasada.Location = New System.Drawing.Point(130, 182)
        Me.txtIgssApellidoCasada.Name = "txtIgssApellidoCasada"
        Me.txtIgssApellidoCasada.Size = New System.Drawing.Size(306, 20)
        Me.txtIgssApellidoCasada.TabIndex = 5
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(28, 107)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(96, 17)
        Me.Label35.TabIndex = 77
        Me.Label35.Text = "Segundo Nombre:"
        Me.Label35.UseCompatibleTextRendering = True
        '
        'txtIgssSegundoNombre
        '
        Me.txtIgssSegundoNombre.BackColor = System.Drawing.SystemColors.Window
        Me.txtIgssSegundoNombre.Location = New System.Drawing.Point(130, 104)
        Me.txtIgssSegundoNombre.Name = "txtIgssSegundoNombre"
        Me.txtIgssSegundoNombre.Size = New System.Drawing.Size(306, 20)
        Me.txtIgssSegundoNombre.TabIndex = 2
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(28, 159)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(96, 17)
        Me.Label34.TabIndex = 75
        Me.Label34.Text = "Segundo Apellido:"
        Me.Label34.UseCompatibleTextRendering = True
        '
        'txtIgssSegundoApellido
        '
        Me.txtIgssSegundoApellido.Location = New System.Drawing.Point(130, 156)
        Me.txtIgssSegundoApellido.Name = "txtIgssSegundoApellido"
        Me.txtIgssSegundoApellido.Size = New System.Drawing.Size(306, 20)
        Me.txtIgssSegundoApellido.TabIndex = 4
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(40, 81)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(84, 17)
        Me.Label25.TabIndex = 72
        Me.Label25.Text = "Primer Nombre:"
        Me.Label25.UseCompatibleTextRendering = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(40, 133)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(84, 17)
        Me.Label33.TabIndex = 73
        Me.Label33.Text = "Primer Apellido:"
        Me.Label33.UseCompatibleTextRendering = True
        '
        'txtIgssPrimerApellido
        '
        Me.txtIgssPrimerApellido.Location = New System.Drawing.Point(130, 130)
        Me.txtIgssPrimerApellido.Name = "txtIgssPrimerApellido"
        Me.txtIgssPrimerApellido.Size = New System.Drawing.Size(306, 20)
        Me.txtIgssPrimerApellido.TabIndex = 3
        '
        'txtIgssPrimerNombre
        '
        Me.txtIgssPrimerNombre.BackColor = System.Drawing.SystemColors.Window
        Me.txtIgssPrimerNombre.Location = New System.Drawing.Point(130, 78)
        Me.txtIgssPrimerNombre.Name = "txtIgssPrimerNombre"
        Me.txtIgssPrimerNombre.Size = New System.Drawing.Size(306, 20)
        Me.txtIgssPrimerNombre.TabIndex = 1
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkParcial)
        Me.GroupBox5.Controls.Add(Me.chkTemporal)
        Me.GroupBox5.Controls.Add(Me.txtIgssCodigoOcupacion)
        Me.GroupBox5.Controls.Add(Me.Label37)
        Me.GroupBox5.Location = New System.Drawing.Point(68, 264)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(463, 108)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        '
        'chkParcial
        '
        Me.chkParcial.AutoSize = True
        Me.chkParcial.Location = New System.Drawing.Point(206, 59)
        Me.chkParcial.Name = "chkParcial"
        Me.chkParcial.Size = New System.Drawing.Size(96, 17)
        Me.chkParcial.TabIndex = 73
        Me.chkParcial.Text = "Tiempo Parcial"
        Me.chkParcial.UseVisualStyleBackColor = True
        '
        'chkTemporal
        '
        Me.chkTemporal.AutoSize = True
        Me.chkTemporal.Location = New System.Drawing.Point(130, 59)
        Me.chkTemporal.Name = "chkTemporal"
        Me.chkTemporal.Size = New System.Drawing.Size(70, 17)
        Me.chkTemporal.TabIndex = 72
        Me.chkTemporal.Text = "Temporal"
        Me.chkTemporal.UseVisualStyleBackColor = True
        '
        'txtIgssCodigoOcupacion
        '
        Me.txtIgssCodigoOcupacion.Location = New System.Drawing.Point(130, 33)
        Me.txtIgssCodigoOcupacion.Name = "txtIgssCodigoOcupacion"
        Me.txtIgssCodigoOcupacion.Size = New System.Drawing.Size(306, 20)
        Me.txtIgssCodigoOcupacion.TabIndex = 0
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(23, 36)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(101, 17)
        Me.Label37.TabIndex = 71
        Me.Label37.Text = "Código Ocupación:"
        Me.Label37.UseCompatibleTextRendering = True
        '
        'pgNotas
        '
        Me.pgNotas.Controls.Add(Me.txtNotas)
        Me.pgNotas.Location = New System.Drawing.Point(4, 29)
        Me.pgNotas.Name = "pgNotas"
        Me.pgNotas.Padding = New System.Windows.Forms.Padding(3)
        Me.pgNotas.Size = New System.Drawing.Size(607, 487)
        Me.pgNotas.TabIndex = 5
        Me.pgNotas.Text = "Notas"
        Me.pgNotas.UseVisualStyleBackColor = True
        '
        'txtNotas
        '
        Me.txtNotas.Location = New System.Drawing.Point(30, 35)
        Me.txtNotas.Multiline = True
        Me.txtNotas.Name = "txtNotas"
        Me.txtNotas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotas.Size = New System.Drawing.Size(547, 395)
        Me.txtNotas.TabIndex = 6
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'EditarContacto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(659, 586)
        Me.Controls.Add(Me.tabCliente)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarContacto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pgEnvios.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.pgCobro.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pgContacto.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.pgGenerales.ResumeLayout(False)
        Me.grVer.ResumeLayout(False)
        Me.grOtros.ResumeLayout(False)
        Me.grOtros.PerformLayout()
        Me.grPersonales.ResumeLayout(False)
        Me.grPersonales.PerformLayout()
        Me.tabCliente.ResumeLayout(False)
        Me.pgLaborales.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.picFoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pgIGSS.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.pgNotas.ResumeLayout(False)
        Me.pgNotas.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
