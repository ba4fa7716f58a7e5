Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarEmpresa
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
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtNacionalidad = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.cbbMunicipio = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNacimiento = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cbbSexo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtEstadoCivil = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDPI = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRepresentante = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.pgRepLegal = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtLibroNombramiento = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtFolioNombramiento = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtNumeroNombramiento = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.pgIgss = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.checkTipoAfiliado = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.txtIgssEmailPatrono = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtCodigoIGSS = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtIgssNombreContacto = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtIgssFaxContacto = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtIgssEmailContacto = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtIgssTelefonoContacto = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtIgssCodigoActividad = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtIgssCodigoMunicipio = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtIgssCodigoDepartamento = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.txtIgssDireccionCentro = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtIgssNombreCentro = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.pgRepLegal.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.pgIgss.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(289, 537)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(151, 38)
        Me.btnCerrar.TabIndex = 3
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(132, 537)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(151, 38)
        Me.btnGuardar.TabIndex = 2
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtNacionalidad)
        Me.GroupBox1.Controls.Add(Me.cbbMunicipio)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtNacimiento)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.cbbSexo)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtEstadoCivil)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtDPI)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtRepresentante)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 20)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(492, 233)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos Personales"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(61, 116)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 13)
        Me.Label9.TabIndex = 61
        Me.Label9.Text = "Estado Civil:"
        '
        'txtNacionalidad
        '
        Me.txtNacionalidad.Location = New System.Drawing.Point(133, 139)
        Me.txtNacionalidad.MaxLength = 200
        Me.txtNacionalidad.Name = "txtNacionalidad"
        Me.txtNacionalidad.Size = New System.Drawing.Size(325, 20)
        Me.txtNacionalidad.TabIndex = 4
        '
        'cbbMunicipio
        '
        Me.cbbMunicipio.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbMunicipio.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbMunicipio.FormattingEnabled = True
        Me.cbbMunicipio.Location = New System.Drawing.Point(133, 87)
        Me.cbbMunicipio.Name = "cbbMunicipio"
        Me.cbbMunicipio.restrict_values = False
        Me.cbbMunicipio.Size = New System.Drawing.Size(324, 21)
        Me.cbbMunicipio.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(55, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 59
        Me.Label7.Text = "Extendido en:"
        '
        'txtNacimiento
        '
        Me.txtNacimiento.Location = New System.Drawing.Point(133, 192)
        Me.txtNacimiento.MaxLength = 20
        Me.txtNacimiento.Name = "txtNacimiento"
        Me.txtNacimiento.Size = New System.Drawing.Size(87, 20)
        Me.txtNacimiento.TabIndex = 6
        Me.txtNacimiento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(95, 168)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(33, 17)
        Me.Label26.TabIndex = 58
        Me.Label26.Text = "Sexo:"
        Me.Label26.UseCompatibleTextRendering = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(64, 195)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(64, 17)
        Me.Label25.TabIndex = 57
        Me.Label25.Text = "Nacimiento:"
        Me.Label25.UseCompatibleTextRendering = True
        '
        'cbbSexo
        '
        Me.cbbSexo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSexo.FormattingEnabled = True
        Me.cbbSexo.Items.AddRange(New Object() {"", "F", "M"})
        Me.cbbSexo.Location = New System.Drawing.Point(133, 165)
        Me.cbbSexo.Name = "cbbSexo"
        Me.cbbSexo.restrict_values = False
        Me.cbbSexo.Size = New System.Drawing.Size(87, 21)
        Me.cbbSexo.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(54, 142)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Nacionalidad:"
        '
        'txtEstadoCivil
        '
        Me.txtEstadoCivil.Location = New System.Drawing.Point(132, 113)
        Me.txtEstadoCivil.MaxLength = 200
        Me.txtEstadoCivil.Name = "txtEstadoCivil"
        Me.txtEstadoCivil.Size = New System.Drawing.Size(325, 20)
        Me.txtEstadoCivil.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(99, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "DPI:"
        '
        'txtDPI
        '
        Me.txtDPI.Location = New System.Drawing.Point(132, 61)
        Me.txtDPI.MaxLength = 200
        Me.txtDPI.Name = "txtDPI"
        Me.txtDPI.Size = New System.Drawing.Size(325, 20)
        Me.txtDPI.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Nombres y apellidos:"
        '
        'txtRepresentante
        '
        Me.txtRepresentante.Location = New System.Drawing.Point(132, 35)
        Me.txtRepresentante.MaxLength = 200
        Me.txtRepresentante.Name = "txtRepresentante"
        Me.txtRepresentante.Size = New System.Drawing.Size(325, 20)
        Me.txtRepresentante.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.pgRepLegal)
        Me.TabControl1.Controls.Add(Me.pgIgss)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(535, 513)
        Me.TabControl1.TabIndex = 4
        '
        'pgRepLegal
        '
        Me.pgRepLegal.Controls.Add(Me.GroupBox6)
        Me.pgRepLegal.Controls.Add(Me.GroupBox1)
        Me.pgRepLegal.Location = New System.Drawing.Point(4, 22)
        Me.pgRepLegal.Name = "pgRepLegal"
        Me.pgRepLegal.Padding = New System.Windows.Forms.Padding(3)
        Me.pgRepLegal.Size = New System.Drawing.Size(527, 487)
        Me.pgRepLegal.TabIndex = 1
        Me.pgRepLegal.Text = "Representante Legal"
        Me.pgRepLegal.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label23)
        Me.GroupBox6.Controls.Add(Me.txtLibroNombramiento)
        Me.GroupBox6.Controls.Add(Me.Label22)
        Me.GroupBox6.Controls.Add(Me.txtFolioNombramiento)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Controls.Add(Me.txtNumeroNombramiento)
        Me.GroupBox6.Location = New System.Drawing.Point(14, 258)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(494, 148)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Datos del Nombramiento"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(94, 92)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(33, 13)
        Me.Label23.TabIndex = 29
        Me.Label23.Text = "Libro:"
        '
        'txtLibroNombramiento
        '
        Me.txtLibroNombramiento.Location = New System.Drawing.Point(134, 89)
        Me.txtLibroNombramiento.MaxLength = 200
        Me.txtLibroNombramiento.Name = "txtLibroNombramiento"
        Me.txtLibroNombramiento.Size = New System.Drawing.Size(168, 20)
        Me.txtLibroNombramiento.TabIndex = 28
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(97, 66)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(32, 13)
        Me.Label22.TabIndex = 27
        Me.Label22.Text = "Folio:"
        '
        'txtFolioNombramiento
        '
        Me.txtFolioNombramiento.Location = New System.Drawing.Point(135, 63)
        Me.txtFolioNombramiento.MaxLength = 200
        Me.txtFolioNombramiento.Name = "txtFolioNombramiento"
        Me.txtFolioNombramiento.Size = New System.Drawing.Size(168, 20)
        Me.txtFolioNombramiento.TabIndex = 26
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(83, 40)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(47, 13)
        Me.Label21.TabIndex = 25
        Me.Label21.Text = "Número:"
        '
        'txtNumeroNombramiento
        '
        Me.txtNumeroNombramiento.Location = New System.Drawing.Point(135, 37)
        Me.txtNumeroNombramiento.MaxLength = 200
        Me.txtNumeroNombramiento.Name = "txtNumeroNombramiento"
        Me.txtNumeroNombramiento.Size = New System.Drawing.Size(168, 20)
        Me.txtNumeroNombramiento.TabIndex = 24
        '
        'pgIgss
        '
        Me.pgIgss.Controls.Add(Me.GroupBox5)
        Me.pgIgss.Controls.Add(Me.GroupBox4)
        Me.pgIgss.Controls.Add(Me.GroupBox3)
        Me.pgIgss.Location = New System.Drawing.Point(4, 22)
        Me.pgIgss.Name = "pgIgss"
        Me.pgIgss.Size = New System.Drawing.Size(527, 487)
        Me.pgIgss.TabIndex = 2
        Me.pgIgss.Text = "IGSS"
        Me.pgIgss.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.checkTipoAfiliado)
        Me.GroupBox5.Controls.Add(Me.txtIgssEmailPatrono)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.txtCodigoIGSS)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Location = New System.Drawing.Point(21, 35)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(478, 119)
        Me.GroupBox5.TabIndex = 28
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Patrono"
        '
        'checkTipoAfiliado
        '
        Me.checkTipoAfiliado.AutoSize = True
        Me.checkTipoAfiliado.Location = New System.Drawing.Point(99, 79)
        Me.checkTipoAfiliado.Name = "checkTipoAfiliado"
        Me.checkTipoAfiliado.Size = New System.Drawing.Size(106, 17)
        Me.checkTipoAfiliado.TabIndex = 37
        Me.checkTipoAfiliado.Text = "Afiliados con IVS"
        Me.checkTipoAfiliado.UseVisualStyleBackColor = True
        '
        'txtIgssEmailPatrono
        '
        Me.txtIgssEmailPatrono.Location = New System.Drawing.Point(99, 53)
        Me.txtIgssEmailPatrono.Name = "txtIgssEmailPatrono"
        Me.txtIgssEmailPatrono.Size = New System.Drawing.Size(345, 20)
        Me.txtIgssEmailPatrono.TabIndex = 35
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(58, 56)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(35, 13)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "Email:"
        '
        'txtCodigoIGSS
        '
        Me.txtCodigoIGSS.Location = New System.Drawing.Point(99, 27)
        Me.txtCodigoIGSS.MaxLength = 200
        Me.txtCodigoIGSS.Name = "txtCodigoIGSS"
        Me.txtCodigoIGSS.Size = New System.Drawing.Size(345, 20)
        Me.txtCodigoIGSS.TabIndex = 24
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(50, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Código:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtIgssNombreContacto)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.txtIgssFaxContacto)
        Me.GroupBox4.Controls.Add(Me.txtIgssEmailContacto)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.txtIgssTelefonoContacto)
        Me.GroupBox4.Location = New System.Drawing.Point(21, 339)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(478, 130)
        Me.GroupBox4.TabIndex = 27
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Contacto en el centro de trabajo"
        '
        'txtIgssNombreContacto
        '
        Me.txtIgssNombreContacto.Location = New System.Drawing.Point(99, 33)
        Me.txtIgssNombreContacto.Name = "txtIgssNombreContacto"
        Me.txtIgssNombreContacto.Size = New System.Drawing.Size(345, 20)
        Me.txtIgssNombreContacto.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(311, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(27, 13)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "Fax:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(46, 36)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 13)
        Me.Label17.TabIndex = 32
        Me.Label17.Text = "Nombre:"
        '
        'txtIgssFaxContacto
        '
        Me.txtIgssFaxContacto.Location = New System.Drawing.Point(344, 85)
        Me.txtIgssFaxContacto.Name = "txtIgssFaxContacto"
        Me.txtIgssFaxContacto.Size = New System.Drawing.Size(100, 20)
        Me.txtIgssFaxContacto.TabIndex = 3
        '
        'txtIgssEmailContacto
        '
        Me.txtIgssEmailContacto.Location = New System.Drawing.Point(99, 59)
        Me.txtIgssEmailContacto.Name = "txtIgssEmailContacto"
        Me.txtIgssEmailContacto.Size = New System.Drawing.Size(345, 20)
        Me.txtIgssEmailContacto.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(41, 88)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(52, 13)
        Me.Label18.TabIndex = 37
        Me.Label18.Text = "Teléfono:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(58, 62)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 13)
        Me.Label19.TabIndex = 34
        Me.Label19.Text = "Email:"
        '
        'txtIgssTelefonoContacto
        '
        Me.txtIgssTelefonoContacto.Location = New System.Drawing.Point(99, 85)
        Me.txtIgssTelefonoContacto.Name = "txtIgssTelefonoContacto"
        Me.txtIgssTelefonoContacto.Size = New System.Drawing.Size(100, 20)
        Me.txtIgssTelefonoContacto.TabIndex = 2
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.txtIgssCodigoActividad)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.txtIgssCodigoMunicipio)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txtIgssCodigoDepartamento)
        Me.GroupBox3.Controls.Add(Me.txtIgssDireccionCentro)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.txtIgssNombreCentro)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Location = New System.Drawing.Point(21, 160)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(478, 173)
        Me.GroupBox3.TabIndex = 26
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Centro de Trabajo"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(252, 116)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(107, 13)
        Me.Label15.TabIndex = 43
        Me.Label15.Text = "Actividad Económica"
        '
        'txtIgssCodigoActividad
        '
        Me.txtIgssCodigoActividad.Location = New System.Drawing.Point(255, 135)
        Me.txtIgssCodigoActividad.Name = "txtIgssCodigoActividad"
        Me.txtIgssCodigoActividad.Size = New System.Drawing.Size(102, 20)
        Me.txtIgssCodigoActividad.TabIndex = 4
        Me.txtIgssCodigoActividad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(45, 138)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 13)
        Me.Label14.TabIndex = 41
        Me.Label14.Text = "Códigos:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(187, 116)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(52, 13)
        Me.Label13.TabIndex = 40
        Me.Label13.Text = "Municipio"
        '
        'txtIgssCodigoMunicipio
        '
        Me.txtIgssCodigoMunicipio.Location = New System.Drawing.Point(177, 135)
        Me.txtIgssCodigoMunicipio.Minimo = 1
        Me.txtIgssCodigoMunicipio.Name = "txtIgssCodigoMunicipio"
        Me.txtIgssCodigoMunicipio.Numero = 1
        Me.txtIgssCodigoMunicipio.Size = New System.Drawing.Size(72, 20)
        Me.txtIgssCodigoMunicipio.TabIndex = 3
        Me.txtIgssCodigoMunicipio.Text = "1"
        Me.txtIgssCodigoMunicipio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(96, 116)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(74, 13)
        Me.Label12.TabIndex = 38
        Me.Label12.Text = "Departamento"
        '
        'txtIgssCodigoDepartamento
        '
        Me.txtIgssCodigoDepartamento.Location = New System.Drawing.Point(99, 135)
        Me.txtIgssCodigoDepartamento.Minimo = 1
        Me.txtIgssCodigoDepartamento.Name = "txtIgssCodigoDepartamento"
        Me.txtIgssCodigoDepartamento.Numero = 1
        Me.txtIgssCodigoDepartamento.Size = New System.Drawing.Size(72, 20)
        Me.txtIgssCodigoDepartamento.TabIndex = 2
        Me.txtIgssCodigoDepartamento.Text = "1"
        Me.txtIgssCodigoDepartamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtIgssDireccionCentro
        '
        Me.txtIgssDireccionCentro.Location = New System.Drawing.Point(99, 52)
        Me.txtIgssDireccionCentro.Multiline = True
        Me.txtIgssDireccionCentro.Name = "txtIgssDireccionCentro"
        Me.txtIgssDireccionCentro.Size = New System.Drawing.Size(345, 45)
        Me.txtIgssDireccionCentro.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(41, 55)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Dirección:"
        '
        'txtIgssNombreCentro
        '
        Me.txtIgssNombreCentro.Location = New System.Drawing.Point(99, 26)
        Me.txtIgssNombreCentro.Name = "txtIgssNombreCentro"
        Me.txtIgssNombreCentro.Size = New System.Drawing.Size(345, 20)
        Me.txtIgssNombreCentro.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(46, 29)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 13)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "Nombre:"
        '
        'EditarEmpresa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(559, 593)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGuardar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarEmpresa"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.pgRepLegal.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.pgIgss.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRepresentante As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtEstadoCivil As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDPI As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNacimiento As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cbbSexo As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents cbbMunicipio As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtNacionalidad As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents pgRepLegal As System.Windows.Forms.TabPage
    Friend WithEvents pgIgss As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoIGSS As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtIgssCodigoActividad As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtIgssCodigoMunicipio As DORSANIA.General.Controles.Edicion.TextBoxNumero
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtIgssCodigoDepartamento As DORSANIA.General.Controles.Edicion.TextBoxNumero
    Friend WithEvents txtIgssDireccionCentro As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtIgssNombreCentro As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtIgssEmailPatrono As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtIgssNombreContacto As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtIgssFaxContacto As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtIgssEmailContacto As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtIgssTelefonoContacto As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents checkTipoAfiliado As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtLibroNombramiento As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtFolioNombramiento As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtNumeroNombramiento As DORSANIA.General.Controles.Edicion.TextBox
End Class
End Namespace
