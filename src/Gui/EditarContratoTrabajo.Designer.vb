Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarContratoTrabajo
    Inherits DORSANIA.Gui.FormEdicion

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.btnVer = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtHasta = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.txtDesde = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtCreacion = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtDireccionTrabajador = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtNacionalidadTrabajador = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cbbSexoTrabajador = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblSexo = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtEdadTrabajador = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbbMunicipioDpiTrabajador = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDpiTrabajador = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtEstadoTrabajador = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNombreTrabajador = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtBonificacion = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtSueldo = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtDireccionTrabajo = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtDescripcionTrabajo = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtFormaPago = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cbbDiaPagoSemanal = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.labelPagoSemanal = New System.Windows.Forms.Label()
        Me.labelDiaPagoQuincenal = New System.Windows.Forms.Label()
        Me.labelDiaPagoMensual = New System.Windows.Forms.Label()
        Me.labelDiaPagoQuincenal2 = New System.Windows.Forms.Label()
        Me.txtDiaPagoQuincenal2 = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.labelDiaPagoMensual2 = New System.Windows.Forms.Label()
        Me.txtDiaPagoMensual = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.cbbFrecuenciaPago = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtPuesto = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.groupHorarioDias = New System.Windows.Forms.GroupBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtDomingoDescanso = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtDomingoFin = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.txtDomingoInicio = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtSábadoDescanso = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtSábadoFin = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.txtSábadoInicio = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtViernesDescanso = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtViernesFin = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.txtViernesInicio = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtJuevesDescanso = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtJuevesFin = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.txtJuevesInicio = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtMiércolesDescanso = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtMiércolesFin = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.txtMiércolesInicio = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtMartesDescanso = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtMartesFin = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.txtMartesInicio = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtLunesDescanso = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtLunesFin = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.txtLunesInicio = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtDiasVacaciones = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cbbSeptimo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.labelMinimoDescanso = New System.Windows.Forms.Label()
        Me.labelMaximoTrabajo = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.labelTotalDescanso = New System.Windows.Forms.Label()
        Me.labelTotalTrabajo = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cbbJornada = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDireccionEmpresa = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtRazonEmpresa = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtLibroNombramiento = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtFolioNombramiento = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtNumeroNombramiento = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtNacionalidadRepresentante = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.cbbSexoRepresentante = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtEdadRepresentante = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbbMunicipioDpiRepresentante = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtDpiRepresentante = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtEstadoCivilRepresentante = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtNombreRepresentante = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnImagen = New System.Windows.Forms.Button()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.groupHorarioDias.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.btnVer)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.txtHasta)
        Me.GroupBox1.Controls.Add(Me.txtDesde)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.txtCreacion)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtNumero)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(476, 101)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos del Documento"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(329, 73)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(132, 13)
        Me.Label27.TabIndex = 9
        Me.Label27.Text = "Deje vacío para indefinido"
        '
        'btnVer
        '
        Me.btnVer.Enabled = False
        Me.btnVer.Location = New System.Drawing.Point(359, 22)
        Me.btnVer.Name = "btnVer"
        Me.btnVer.Size = New System.Drawing.Size(100, 22)
        Me.btnVer.TabIndex = 4
        Me.btnVer.Text = "Ver"
        Me.btnVer.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(280, 53)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(75, 13)
        Me.Label25.TabIndex = 8
        Me.Label25.Text = "Vigente hasta:"
        '
        'txtHasta
        '
        Me.txtHasta.Location = New System.Drawing.Point(361, 50)
        Me.txtHasta.Name = "txtHasta"
        Me.txtHasta.Size = New System.Drawing.Size(100, 20)
        Me.txtHasta.TabIndex = 3
        '
        'txtDesde
        '
        Me.txtDesde.Location = New System.Drawing.Point(130, 76)
        Me.txtDesde.Name = "txtDesde"
        Me.txtDesde.Size = New System.Drawing.Size(100, 20)
        Me.txtDesde.TabIndex = 2
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(46, 79)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(78, 13)
        Me.Label24.TabIndex = 5
        Me.Label24.Text = "Vigente desde:"
        '
        'txtCreacion
        '
        Me.txtCreacion.Location = New System.Drawing.Point(130, 50)
        Me.txtCreacion.Name = "txtCreacion"
        Me.txtCreacion.Size = New System.Drawing.Size(100, 20)
        Me.txtCreacion.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Fecha de creación:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(77, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Número:"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(130, 24)
        Me.txtNumero.MaxLength = 20
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(100, 20)
        Me.txtNumero.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtDireccionTrabajador)
        Me.GroupBox2.Controls.Add(Me.txtNacionalidadTrabajador)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.cbbSexoTrabajador)
        Me.GroupBox2.Controls.Add(Me.lblSexo)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtEdadTrabajador)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cbbMunicipioDpiTrabajador)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtDpiTrabajador)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtEstadoTrabajador)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtNombreTrabajador)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 207)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(476, 230)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datos del Trabajador"
        '
        'txtDireccionTrabajador
        '
        Me.txtDireccionTrabajador.Location = New System.Drawing.Point(130, 180)
        Me.txtDireccionTrabajador.Multiline = True
        Me.txtDireccionTrabajador.Name = "txtDireccionTrabajador"
        Me.txtDireccionTrabajador.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDireccionTrabajador.Size = New System.Drawing.Size(330, 34)
        Me.txtDireccionTrabajador.TabIndex = 7
        '
        'txtNacionalidadTrabajador
        '
        Me.txtNacionalidadTrabajador.Location = New System.Drawing.Point(130, 101)
        Me.txtNacionalidadTrabajador.Name = "txtNacionalidadTrabajador"
        Me.txtNacionalidadTrabajador.Size = New System.Drawing.Size(330, 20)
        Me.txtNacionalidadTrabajador.TabIndex = 4
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(18, 183)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(106, 13)
        Me.Label18.TabIndex = 46
        Me.Label18.Text = "Dirección residencia:"
        '
        'cbbSexoTrabajador
        '
        Me.cbbSexoTrabajador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSexoTrabajador.FormattingEnabled = True
        Me.cbbSexoTrabajador.Items.AddRange(New Object() {FEMENINO, MASCULINO})
        Me.cbbSexoTrabajador.Location = New System.Drawing.Point(130, 49)
        Me.cbbSexoTrabajador.Name = "cbbSexoTrabajador"
        Me.cbbSexoTrabajador.restrict_values = False
        Me.cbbSexoTrabajador.Size = New System.Drawing.Size(79, 21)
        Me.cbbSexoTrabajador.TabIndex = 1
        '
        'lblSexo
        '
        Me.lblSexo.AutoSize = True
        Me.lblSexo.Location = New System.Drawing.Point(71, 52)
        Me.lblSexo.Name = "lblSexo"
        Me.lblSexo.Size = New System.Drawing.Size(33, 17)
        Me.lblSexo.TabIndex = 44
        Me.lblSexo.Text = "Sexo:"
        Me.lblSexo.UseCompatibleTextRendering = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(319, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Edad:"
        '
        'txtEdadTrabajador
        '
        Me.txtEdadTrabajador.Location = New System.Drawing.Point(360, 48)
        Me.txtEdadTrabajador.Minimo = 0
        Me.txtEdadTrabajador.Name = "txtEdadTrabajador"
        Me.txtEdadTrabajador.Numero = 0
        Me.txtEdadTrabajador.Size = New System.Drawing.Size(100, 20)
        Me.txtEdadTrabajador.TabIndex = 2
        Me.txtEdadTrabajador.Text = "0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(52, 156)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Extendido en:"
        '
        'cbbMunicipioDpiTrabajador
        '
        Me.cbbMunicipioDpiTrabajador.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbMunicipioDpiTrabajador.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbMunicipioDpiTrabajador.FormattingEnabled = True
        Me.cbbMunicipioDpiTrabajador.Location = New System.Drawing.Point(130, 153)
        Me.cbbMunicipioDpiTrabajador.Name = "cbbMunicipioDpiTrabajador"
        Me.cbbMunicipioDpiTrabajador.restrict_values = False
        Me.cbbMunicipioDpiTrabajador.Size = New System.Drawing.Size(330, 21)
        Me.cbbMunicipioDpiTrabajador.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(52, 104)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Nacionalidad:"
        '
        'txtDpiTrabajador
        '
        Me.txtDpiTrabajador.Location = New System.Drawing.Point(130, 127)
        Me.txtDpiTrabajador.Name = "txtDpiTrabajador"
        Me.txtDpiTrabajador.Size = New System.Drawing.Size(330, 20)
        Me.txtDpiTrabajador.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(96, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "DPI:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(59, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Estado Civil:"
        '
        'txtEstadoTrabajador
        '
        Me.txtEstadoTrabajador.Location = New System.Drawing.Point(130, 75)
        Me.txtEstadoTrabajador.Name = "txtEstadoTrabajador"
        Me.txtEstadoTrabajador.Size = New System.Drawing.Size(330, 20)
        Me.txtEstadoTrabajador.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Nombre Completo:"
        '
        'txtNombreTrabajador
        '
        Me.txtNombreTrabajador.Location = New System.Drawing.Point(130, 24)
        Me.txtNombreTrabajador.Name = "txtNombreTrabajador"
        Me.txtNombreTrabajador.Size = New System.Drawing.Size(330, 20)
        Me.txtNombreTrabajador.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtBonificacion)
        Me.GroupBox4.Controls.Add(Me.txtSueldo)
        Me.GroupBox4.Controls.Add(Me.txtDireccionTrabajo)
        Me.GroupBox4.Controls.Add(Me.txtDescripcionTrabajo)
        Me.GroupBox4.Controls.Add(Me.txtFormaPago)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Controls.Add(Me.cbbDiaPagoSemanal)
        Me.GroupBox4.Controls.Add(Me.labelPagoSemanal)
        Me.GroupBox4.Controls.Add(Me.labelDiaPagoQuincenal)
        Me.GroupBox4.Controls.Add(Me.labelDiaPagoMensual)
        Me.GroupBox4.Controls.Add(Me.labelDiaPagoQuincenal2)
        Me.GroupBox4.Controls.Add(Me.txtDiaPagoQuincenal2)
        Me.GroupBox4.Controls.Add(Me.labelDiaPagoMensual2)
        Me.GroupBox4.Controls.Add(Me.txtDiaPagoMensual)
        Me.GroupBox4.Controls.Add(Me.cbbFrecuenciaPago)
        Me.GroupBox4.Controls.Add(Me.Label28)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.txtPuesto)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 443)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(476, 240)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Descripción del Trabajo"
        '
        'txtBonificacion
        '
        Me.txtBonificacion.decimales = 2
        Me.txtBonificacion.Formato = "g"
        Me.txtBonificacion.Location = New System.Drawing.Point(358, 131)
        Me.txtBonificacion.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBonificacion.Name = "txtBonificacion"
        Me.txtBonificacion.Size = New System.Drawing.Size(100, 20)
        Me.txtBonificacion.TabIndex = 4
        '
        'txtSueldo
        '
        Me.txtSueldo.decimales = 2
        Me.txtSueldo.Formato = "g"
        Me.txtSueldo.Location = New System.Drawing.Point(129, 131)
        Me.txtSueldo.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSueldo.Name = "txtSueldo"
        Me.txtSueldo.Size = New System.Drawing.Size(110, 20)
        Me.txtSueldo.TabIndex = 3
        '
        'txtDireccionTrabajo
        '
        Me.txtDireccionTrabajo.Location = New System.Drawing.Point(129, 94)
        Me.txtDireccionTrabajo.Multiline = True
        Me.txtDireccionTrabajo.Name = "txtDireccionTrabajo"
        Me.txtDireccionTrabajo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDireccionTrabajo.Size = New System.Drawing.Size(330, 31)
        Me.txtDireccionTrabajo.TabIndex = 2
        '
        'txtDescripcionTrabajo
        '
        Me.txtDescripcionTrabajo.Location = New System.Drawing.Point(130, 48)
        Me.txtDescripcionTrabajo.Multiline = True
        Me.txtDescripcionTrabajo.Name = "txtDescripcionTrabajo"
        Me.txtDescripcionTrabajo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescripcionTrabajo.Size = New System.Drawing.Size(330, 41)
        Me.txtDescripcionTrabajo.TabIndex = 1
        '
        'txtFormaPago
        '
        Me.txtFormaPago.Location = New System.Drawing.Point(130, 157)
        Me.txtFormaPago.Name = "txtFormaPago"
        Me.txtFormaPago.Size = New System.Drawing.Size(330, 20)
        Me.txtFormaPago.TabIndex = 5
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(43, 160)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(81, 13)
        Me.Label34.TabIndex = 68
        Me.Label34.Text = "Forma de pago:"
        '
        'cbbDiaPagoSemanal
        '
        Me.cbbDiaPagoSemanal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbDiaPagoSemanal.FormattingEnabled = True
        Me.cbbDiaPagoSemanal.Items.AddRange(New Object() {"Lunes", "Martes", "Miércoles", "Jueves", "Viernes", "Sábado", "Domingo"})
        Me.cbbDiaPagoSemanal.Location = New System.Drawing.Point(287, 183)
        Me.cbbDiaPagoSemanal.Name = "cbbDiaPagoSemanal"
        Me.cbbDiaPagoSemanal.restrict_values = False
        Me.cbbDiaPagoSemanal.Size = New System.Drawing.Size(134, 21)
        Me.cbbDiaPagoSemanal.TabIndex = 9
        '
        'labelPagoSemanal
        '
        Me.labelPagoSemanal.AutoSize = True
        Me.labelPagoSemanal.Location = New System.Drawing.Point(252, 186)
        Me.labelPagoSemanal.Name = "labelPagoSemanal"
        Me.labelPagoSemanal.Size = New System.Drawing.Size(31, 13)
        Me.labelPagoSemanal.TabIndex = 66
        Me.labelPagoSemanal.Text = "cada"
        '
        'labelDiaPagoQuincenal
        '
        Me.labelDiaPagoQuincenal.AutoSize = True
        Me.labelDiaPagoQuincenal.Location = New System.Drawing.Point(271, 212)
        Me.labelDiaPagoQuincenal.Name = "labelDiaPagoQuincenal"
        Me.labelDiaPagoQuincenal.Size = New System.Drawing.Size(12, 13)
        Me.labelDiaPagoQuincenal.TabIndex = 64
        Me.labelDiaPagoQuincenal.Text = "y"
        '
        'labelDiaPagoMensual
        '
        Me.labelDiaPagoMensual.AutoSize = True
        Me.labelDiaPagoMensual.Location = New System.Drawing.Point(268, 186)
        Me.labelDiaPagoMensual.Name = "labelDiaPagoMensual"
        Me.labelDiaPagoMensual.Size = New System.Drawing.Size(15, 13)
        Me.labelDiaPagoMensual.TabIndex = 63
        Me.labelDiaPagoMensual.Text = "el"
        '
        'labelDiaPagoQuincenal2
        '
        Me.labelDiaPagoQuincenal2.AutoSize = True
        Me.labelDiaPagoQuincenal2.Location = New System.Drawing.Point(355, 212)
        Me.labelDiaPagoQuincenal2.Name = "labelDiaPagoQuincenal2"
        Me.labelDiaPagoQuincenal2.Size = New System.Drawing.Size(68, 13)
        Me.labelDiaPagoQuincenal2.TabIndex = 62
        Me.labelDiaPagoQuincenal2.Text = "de cada mes"
        '
        'txtDiaPagoQuincenal2
        '
        Me.txtDiaPagoQuincenal2.Location = New System.Drawing.Point(289, 209)
        Me.txtDiaPagoQuincenal2.Minimo = 1
        Me.txtDiaPagoQuincenal2.Name = "txtDiaPagoQuincenal2"
        Me.txtDiaPagoQuincenal2.Numero = 15
        Me.txtDiaPagoQuincenal2.Size = New System.Drawing.Size(61, 20)
        Me.txtDiaPagoQuincenal2.TabIndex = 8
        Me.txtDiaPagoQuincenal2.Text = "15"
        '
        'labelDiaPagoMensual2
        '
        Me.labelDiaPagoMensual2.AutoSize = True
        Me.labelDiaPagoMensual2.Location = New System.Drawing.Point(355, 186)
        Me.labelDiaPagoMensual2.Name = "labelDiaPagoMensual2"
        Me.labelDiaPagoMensual2.Size = New System.Drawing.Size(68, 13)
        Me.labelDiaPagoMensual2.TabIndex = 8
        Me.labelDiaPagoMensual2.Text = "de cada mes"
        '
        'txtDiaPagoMensual
        '
        Me.txtDiaPagoMensual.Location = New System.Drawing.Point(288, 183)
        Me.txtDiaPagoMensual.Minimo = 1
        Me.txtDiaPagoMensual.Name = "txtDiaPagoMensual"
        Me.txtDiaPagoMensual.Numero = 1
        Me.txtDiaPagoMensual.Size = New System.Drawing.Size(61, 20)
        Me.txtDiaPagoMensual.TabIndex = 7
        Me.txtDiaPagoMensual.Text = "1"
        '
        'cbbFrecuenciaPago
        '
        Me.cbbFrecuenciaPago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbFrecuenciaPago.FormattingEnabled = True
        Me.cbbFrecuenciaPago.Items.AddRange(New Object() {"", "F", "M"})
        Me.cbbFrecuenciaPago.Location = New System.Drawing.Point(130, 183)
        Me.cbbFrecuenciaPago.Name = "cbbFrecuenciaPago"
        Me.cbbFrecuenciaPago.restrict_values = False
        Me.cbbFrecuenciaPago.Size = New System.Drawing.Size(109, 21)
        Me.cbbFrecuenciaPago.TabIndex = 6
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(17, 186)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(107, 17)
        Me.Label28.TabIndex = 58
        Me.Label28.Text = "Frecuencia de pago:"
        Me.Label28.UseCompatibleTextRendering = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(16, 97)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(107, 13)
        Me.Label26.TabIndex = 56
        Me.Label26.Text = "Dirección de labores:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(284, 134)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(68, 13)
        Me.Label23.TabIndex = 54
        Me.Label23.Text = "Bonificación:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(54, 134)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(69, 13)
        Me.Label22.TabIndex = 52
        Me.Label22.Text = "Sueldo base:"
        '
        'txtPuesto
        '
        Me.txtPuesto.Location = New System.Drawing.Point(130, 22)
        Me.txtPuesto.Name = "txtPuesto"
        Me.txtPuesto.Size = New System.Drawing.Size(330, 20)
        Me.txtPuesto.TabIndex = 0
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(81, 25)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 13)
        Me.Label21.TabIndex = 49
        Me.Label21.Text = "Puesto:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 51)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(118, 13)
        Me.Label20.TabIndex = 48
        Me.Label20.Text = "Descripción del trabajo:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.groupHorarioDias)
        Me.GroupBox5.Controls.Add(Me.Label39)
        Me.GroupBox5.Controls.Add(Me.txtDiasVacaciones)
        Me.GroupBox5.Controls.Add(Me.Label31)
        Me.GroupBox5.Controls.Add(Me.cbbSeptimo)
        Me.GroupBox5.Controls.Add(Me.Label33)
        Me.GroupBox5.Controls.Add(Me.labelMinimoDescanso)
        Me.GroupBox5.Controls.Add(Me.labelMaximoTrabajo)
        Me.GroupBox5.Controls.Add(Me.Label32)
        Me.GroupBox5.Controls.Add(Me.Label30)
        Me.GroupBox5.Controls.Add(Me.labelTotalDescanso)
        Me.GroupBox5.Controls.Add(Me.labelTotalTrabajo)
        Me.GroupBox5.Controls.Add(Me.Label29)
        Me.GroupBox5.Controls.Add(Me.cbbJornada)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Location = New System.Drawing.Point(494, 262)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(476, 351)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Horario de Trabajo"
        '
        'groupHorarioDias
        '
        Me.groupHorarioDias.Controls.Add(Me.Label46)
        Me.groupHorarioDias.Controls.Add(Me.txtDomingoDescanso)
        Me.groupHorarioDias.Controls.Add(Me.txtDomingoFin)
        Me.groupHorarioDias.Controls.Add(Me.txtDomingoInicio)
        Me.groupHorarioDias.Controls.Add(Me.Label45)
        Me.groupHorarioDias.Controls.Add(Me.txtSábadoDescanso)
        Me.groupHorarioDias.Controls.Add(Me.txtSábadoFin)
        Me.groupHorarioDias.Controls.Add(Me.txtSábadoInicio)
        Me.groupHorarioDias.Controls.Add(Me.Label44)
        Me.groupHorarioDias.Controls.Add(Me.txtViernesDescanso)
        Me.groupHorarioDias.Controls.Add(Me.txtViernesFin)
        Me.groupHorarioDias.Controls.Add(Me.txtViernesInicio)
        Me.groupHorarioDias.Controls.Add(Me.Label43)
        Me.groupHorarioDias.Controls.Add(Me.txtJuevesDescanso)
        Me.groupHorarioDias.Controls.Add(Me.txtJuevesFin)
        Me.groupHorarioDias.Controls.Add(Me.txtJuevesInicio)
        Me.groupHorarioDias.Controls.Add(Me.Label42)
        Me.groupHorarioDias.Controls.Add(Me.txtMiércolesDescanso)
        Me.groupHorarioDias.Controls.Add(Me.txtMiércolesFin)
        Me.groupHorarioDias.Controls.Add(Me.txtMiércolesInicio)
        Me.groupHorarioDias.Controls.Add(Me.Label41)
        Me.groupHorarioDias.Controls.Add(Me.txtMartesDescanso)
        Me.groupHorarioDias.Controls.Add(Me.txtMartesFin)
        Me.groupHorarioDias.Controls.Add(Me.txtMartesInicio)
        Me.groupHorarioDias.Controls.Add(Me.Label40)
        Me.groupHorarioDias.Controls.Add(Me.Label38)
        Me.groupHorarioDias.Controls.Add(Me.txtLunesDescanso)
        Me.groupHorarioDias.Controls.Add(Me.Label37)
        Me.groupHorarioDias.Controls.Add(Me.Label36)
        Me.groupHorarioDias.Controls.Add(Me.txtLunesFin)
        Me.groupHorarioDias.Controls.Add(Me.txtLunesInicio)
        Me.groupHorarioDias.Location = New System.Drawing.Point(20, 73)
        Me.groupHorarioDias.Name = "groupHorarioDias"
        Me.groupHorarioDias.Size = New System.Drawing.Size(440, 222)
        Me.groupHorarioDias.TabIndex = 3
        Me.groupHorarioDias.TabStop = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(31, 192)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(54, 13)
        Me.Label46.TabIndex = 120
        Me.Label46.Text = "Domingos"
        '
        'txtDomingoDescanso
        '
        Me.txtDomingoDescanso.decimales = 2
        Me.txtDomingoDescanso.Formato = "g"
        Me.txtDomingoDescanso.Location = New System.Drawing.Point(315, 190)
        Me.txtDomingoDescanso.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDomingoDescanso.Name = "txtDomingoDescanso"
        Me.txtDomingoDescanso.Size = New System.Drawing.Size(84, 20)
        Me.txtDomingoDescanso.TabIndex = 20
        Me.txtDomingoDescanso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDomingoFin
        '
        Me.txtDomingoFin.Formato = "hh\:mm"
        Me.txtDomingoFin.Hora = New System.TimeSpan(0L)
        Me.txtDomingoFin.Location = New System.Drawing.Point(236, 190)
        Me.txtDomingoFin.Name = "txtDomingoFin"
        Me.txtDomingoFin.Size = New System.Drawing.Size(73, 20)
        Me.txtDomingoFin.TabIndex = 19
        Me.txtDomingoFin.Text = "00:00"
        Me.txtDomingoFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDomingoInicio
        '
        Me.txtDomingoInicio.Formato = "hh\:mm"
        Me.txtDomingoInicio.Hora = New System.TimeSpan(0L)
        Me.txtDomingoInicio.Location = New System.Drawing.Point(157, 190)
        Me.txtDomingoInicio.Name = "txtDomingoInicio"
        Me.txtDomingoInicio.Size = New System.Drawing.Size(73, 20)
        Me.txtDomingoInicio.TabIndex = 18
        Me.txtDomingoInicio.Text = "00:00"
        Me.txtDomingoInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(31, 166)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(49, 13)
        Me.Label45.TabIndex = 116
        Me.Label45.Text = "Sábados"
        '
        'txtSábadoDescanso
        '
        Me.txtSábadoDescanso.decimales = 2
        Me.txtSábadoDescanso.Formato = "g"
        Me.txtSábadoDescanso.Location = New System.Drawing.Point(315, 164)
        Me.txtSábadoDescanso.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSábadoDescanso.Name = "txtSábadoDescanso"
        Me.txtSábadoDescanso.Size = New System.Drawing.Size(84, 20)
        Me.txtSábadoDescanso.TabIndex = 17
        Me.txtSábadoDescanso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSábadoFin
        '
        Me.txtSábadoFin.Formato = "hh\:mm"
        Me.txtSábadoFin.Hora = New System.TimeSpan(0L)
        Me.txtSábadoFin.Location = New System.Drawing.Point(236, 164)
        Me.txtSábadoFin.Name = "txtSábadoFin"
        Me.txtSábadoFin.Size = New System.Drawing.Size(73, 20)
        Me.txtSábadoFin.TabIndex = 16
        Me.txtSábadoFin.Text = "00:00"
        Me.txtSábadoFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSábadoInicio
        '
        Me.txtSábadoInicio.Formato = "hh\:mm"
        Me.txtSábadoInicio.Hora = New System.TimeSpan(0L)
        Me.txtSábadoInicio.Location = New System.Drawing.Point(157, 164)
        Me.txtSábadoInicio.Name = "txtSábadoInicio"
        Me.txtSábadoInicio.Size = New System.Drawing.Size(73, 20)
        Me.txtSábadoInicio.TabIndex = 15
        Me.txtSábadoInicio.Text = "00:00"
        Me.txtSábadoInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(31, 140)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(42, 13)
        Me.Label44.TabIndex = 112
        Me.Label44.Text = "Viernes"
        '
        'txtViernesDescanso
        '
        Me.txtViernesDescanso.decimales = 2
        Me.txtViernesDescanso.Formato = "g"
        Me.txtViernesDescanso.Location = New System.Drawing.Point(315, 138)
        Me.txtViernesDescanso.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtViernesDescanso.Name = "txtViernesDescanso"
        Me.txtViernesDescanso.Size = New System.Drawing.Size(84, 20)
        Me.txtViernesDescanso.TabIndex = 14
        Me.txtViernesDescanso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtViernesFin
        '
        Me.txtViernesFin.Formato = "hh\:mm"
        Me.txtViernesFin.Hora = New System.TimeSpan(0L)
        Me.txtViernesFin.Location = New System.Drawing.Point(236, 138)
        Me.txtViernesFin.Name = "txtViernesFin"
        Me.txtViernesFin.Size = New System.Drawing.Size(73, 20)
        Me.txtViernesFin.TabIndex = 13
        Me.txtViernesFin.Text = "00:00"
        Me.txtViernesFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtViernesInicio
        '
        Me.txtViernesInicio.Formato = "hh\:mm"
        Me.txtViernesInicio.Hora = New System.TimeSpan(0L)
        Me.txtViernesInicio.Location = New System.Drawing.Point(157, 138)
        Me.txtViernesInicio.Name = "txtViernesInicio"
        Me.txtViernesInicio.Size = New System.Drawing.Size(73, 20)
        Me.txtViernesInicio.TabIndex = 12
        Me.txtViernesInicio.Text = "00:00"
        Me.txtViernesInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(31, 114)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(41, 13)
        Me.Label43.TabIndex = 108
        Me.Label43.Text = "Jueves"
        '
        'txtJuevesDescanso
        '
        Me.txtJuevesDescanso.decimales = 2
        Me.txtJuevesDescanso.Formato = "g"
        Me.txtJuevesDescanso.Location = New System.Drawing.Point(315, 112)
        Me.txtJuevesDescanso.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtJuevesDescanso.Name = "txtJuevesDescanso"
        Me.txtJuevesDescanso.Size = New System.Drawing.Size(84, 20)
        Me.txtJuevesDescanso.TabIndex = 11
        Me.txtJuevesDescanso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtJuevesFin
        '
        Me.txtJuevesFin.Formato = "hh\:mm"
        Me.txtJuevesFin.Hora = New System.TimeSpan(0L)
        Me.txtJuevesFin.Location = New System.Drawing.Point(236, 112)
        Me.txtJuevesFin.Name = "txtJuevesFin"
        Me.txtJuevesFin.Size = New System.Drawing.Size(73, 20)
        Me.txtJuevesFin.TabIndex = 10
        Me.txtJuevesFin.Text = "00:00"
        Me.txtJuevesFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtJuevesInicio
        '
        Me.txtJuevesInicio.Formato = "hh\:mm"
        Me.txtJuevesInicio.Hora = New System.TimeSpan(0L)
        Me.txtJuevesInicio.Location = New System.Drawing.Point(157, 112)
        Me.txtJuevesInicio.Name = "txtJuevesInicio"
        Me.txtJuevesInicio.Size = New System.Drawing.Size(73, 20)
        Me.txtJuevesInicio.TabIndex = 9
        Me.txtJuevesInicio.Text = "00:00"
        Me.txtJuevesInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(31, 88)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(52, 13)
        Me.Label42.TabIndex = 104
        Me.Label42.Text = "Miércoles"
        '
        'txtMiércolesDescanso
        '
        Me.txtMiércolesDescanso.decimales = 2
        Me.txtMiércolesDescanso.Formato = "g"
        Me.txtMiércolesDescanso.Location = New System.Drawing.Point(315, 86)
        Me.txtMiércolesDescanso.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMiércolesDescanso.Name = "txtMiércolesDescanso"
        Me.txtMiércolesDescanso.Size = New System.Drawing.Size(84, 20)
        Me.txtMiércolesDescanso.TabIndex = 8
        Me.txtMiércolesDescanso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMiércolesFin
        '
        Me.txtMiércolesFin.Formato = "hh\:mm"
        Me.txtMiércolesFin.Hora = New System.TimeSpan(0L)
        Me.txtMiércolesFin.Location = New System.Drawing.Point(236, 86)
        Me.txtMiércolesFin.Name = "txtMiércolesFin"
        Me.txtMiércolesFin.Size = New System.Drawing.Size(73, 20)
        Me.txtMiércolesFin.TabIndex = 7
        Me.txtMiércolesFin.Text = "00:00"
        Me.txtMiércolesFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMiércolesInicio
        '
        Me.txtMiércolesInicio.Formato = "hh\:mm"
        Me.txtMiércolesInicio.Hora = New System.TimeSpan(0L)
        Me.txtMiércolesInicio.Location = New System.Drawing.Point(157, 86)
        Me.txtMiércolesInicio.Name = "txtMiércolesInicio"
        Me.txtMiércolesInicio.Size = New System.Drawing.Size(73, 20)
        Me.txtMiércolesInicio.TabIndex = 6
        Me.txtMiércolesInicio.Text = "00:00"
        Me.txtMiércolesInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(31, 62)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(39, 13)
        Me.Label41.TabIndex = 100
        Me.Label41.Text = "Martes"
        '
        'txtMartesDescanso
        '
        Me.txtMartesDescanso.decimales = 2
        Me.txtMartesDescanso.Formato = "g"
        Me.txtMartesDescanso.Location = New System.Drawing.Point(315, 60)
        Me.txtMartesDescanso.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMartesDescanso.Name = "txtMartesDescanso"
        Me.txtMartesDescanso.Size = New System.Drawing.Size(84, 20)
        Me.txtMartesDescanso.TabIndex = 5
        Me.txtMartesDescanso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMartesFin
        '
        Me.txtMartesFin.Formato = "hh\:mm"
        Me.txtMartesFin.Hora = New System.TimeSpan(0L)
        Me.txtMartesFin.Location = New System.Drawing.Point(236, 60)
        Me.txtMartesFin.Name = "txtMartesFin"
        Me.txtMartesFin.Size = New System.Drawing.Size(73, 20)
        Me.txtMartesFin.TabIndex = 4
        Me.txtMartesFin.Text = "00:00"
        Me.txtMartesFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMartesInicio
        '
        Me.txtMartesInicio.Formato = "hh\:mm"
        Me.txtMartesInicio.Hora = New System.TimeSpan(0L)
        Me.txtMartesInicio.Location = New System.Drawing.Point(157, 60)
        Me.txtMartesInicio.Name = "txtMartesInicio"
        Me.txtMartesInicio.Size = New System.Drawing.Size(73, 20)
        Me.txtMartesInicio.TabIndex = 3
        Me.txtMartesInicio.Text = "00:00"
        Me.txtMartesInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(31, 36)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(36, 13)
        Me.Label40.TabIndex = 96
        Me.Label40.Text = "Lunes"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(315, 17)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(84, 13)
        Me.Label38.TabIndex = 95
        Me.Label38.Text = "Horas descanso"
        '
        'txtLunesDescanso
        '
        Me.txtLunesDescanso.decimales = 2
        Me.txtLunesDescanso.Formato = "g"
        Me.txtLunesDescanso.Location = New System.Drawing.Point(315, 34)
        Me.txtLunesDescanso.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtLunesDescanso.Name = "txtLunesDescanso"
        Me.txtLunesDescanso.Size = New System.Drawing.Size(84, 20)
        Me.txtLunesDescanso.TabIndex = 2
        Me.txtLunesDescanso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(259, 17)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(21, 13)
        Me.Label37.TabIndex = 94
        Me.Label37.Text = "Fin"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(177, 16)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(32, 13)
        Me.Label36.TabIndex = 93
        Me.Label36.Text = "Inicio"
        '
        'txtLunesFin
        '
        Me.txtLunesFin.Formato = "hh\:mm"
        Me.txtLunesFin.Hora = New System.TimeSpan(0L)
        Me.txtLunesFin.Location = New System.Drawing.Point(236, 34)
        Me.txtLunesFin.Name = "txtLunesFin"
        Me.txtLunesFin.Size = New System.Drawing.Size(73, 20)
        Me.txtLunesFin.TabIndex = 1
        Me.txtLunesFin.Text = "00:00"
        Me.txtLunesFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLunesInicio
        '
        Me.txtLunesInicio.Formato = "hh\:mm"
        Me.txtLunesInicio.Hora = New System.TimeSpan(0L)
        Me.txtLunesInicio.Location = New System.Drawing.Point(157, 34)
        Me.txtLunesInicio.Name = "txtLunesInicio"
        Me.txtLunesInicio.Size = New System.Drawing.Size(73, 20)
        Me.txtLunesInicio.TabIndex = 0
        Me.txtLunesInicio.Text = "00:00"
        Me.txtLunesInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(230, 26)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(145, 13)
        Me.Label39.TabIndex = 87
        Me.Label39.Text = "Días de vacaciones por año:"
        '
        'txtDiasVacaciones
        '
        Me.txtDiasVacaciones.Location = New System.Drawing.Point(381, 23)
        Me.txtDiasVacaciones.Minimo = 15
        Me.txtDiasVacaciones.Name = "txtDiasVacaciones"
        Me.txtDiasVacaciones.Numero = 15
        Me.txtDiasVacaciones.Size = New System.Drawing.Size(79, 20)
        Me.txtDiasVacaciones.TabIndex = 1
        Me.txtDiasVacaciones.Text = "15"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(17, 53)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(48, 13)
        Me.Label31.TabIndex = 85
        Me.Label31.Text = "Séptimo:"
        '
        'cbbSeptimo
        '
        Me.cbbSeptimo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSeptimo.FormattingEnabled = True
        Me.cbbSeptimo.Items.AddRange(New Object() {"Lunes", "Martes", "Miércoles", "Jueves", "Viernes", "Sábado", "Domingo"})
        Me.cbbSeptimo.Location = New System.Drawing.Point(71, 50)
        Me.cbbSeptimo.Name = "cbbSeptimo"
        Me.cbbSeptimo.restrict_values = False
        Me.cbbSeptimo.Size = New System.Drawing.Size(142, 21)
        Me.cbbSeptimo.TabIndex = 2
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(246, 327)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(115, 13)
        Me.Label33.TabIndex = 83
        Me.Label33.Text = "Mínimo según jornada:"
        '
        'labelMinimoDescanso
        '
        Me.labelMinimoDescanso.AutoSize = True
        Me.labelMinimoDescanso.Location = New System.Drawing.Point(392, 327)
        Me.labelMinimoDescanso.Name = "labelMinimoDescanso"
        Me.labelMinimoDescanso.Size = New System.Drawing.Size(42, 13)
        Me.labelMinimoDescanso.TabIndex = 82
        Me.labelMinimoDescanso.Text = "0 horas"
        '
        'labelMaximoTrabajo
        '
        Me.labelMaximoTrabajo.AutoSize = True
        Me.labelMaximoTrabajo.Location = New System.Drawing.Point(174, 327)
        Me.labelMaximoTrabajo.Name = "labelMaximoTrabajo"
        Me.labelMaximoTrabajo.Size = New System.Drawing.Size(42, 13)
        Me.labelMaximoTrabajo.TabIndex = 81
        Me.labelMaximoTrabajo.Text = "0 horas"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(42, 327)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(116, 13)
        Me.Label32.TabIndex = 80
        Me.Label32.Text = "Máximo según jornada:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(246, 305)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(140, 13)
        Me.Label30.TabIndex = 79
        Me.Label30.Text = "Total semanal de descanso:"
        '
        'labelTotalDescanso
        '
        Me.labelTotalDescanso.AutoSize = True
        Me.labelTotalDescanso.Location = New System.Drawing.Point(392, 305)
        Me.labelTotalDescanso.Name = "labelTotalDescanso"
        Me.labelTotalDescanso.Size = New System.Drawing.Size(42, 13)
        Me.labelTotalDescanso.TabIndex = 78
        Me.labelTotalDescanso.Text = "0 horas"
        '
        'labelTotalTrabajo
        '
        Me.labelTotalTrabajo.AutoSize = True
        Me.labelTotalTrabajo.Location = New System.Drawing.Point(174, 305)
        Me.labelTotalTrabajo.Name = "labelTotalTrabajo"
        Me.labelTotalTrabajo.Size = New System.Drawing.Size(42, 13)
        Me.labelTotalTrabajo.TabIndex = 77
        Me.labelTotalTrabajo.Text = "0 horas"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(42, 305)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(126, 13)
        Me.Label29.TabIndex = 76
        Me.Label29.Text = "Total semanal de trabajo:"
        '
        'cbbJornada
        '
        Me.cbbJornada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbJornada.FormattingEnabled = True
        Me.cbbJornada.Items.AddRange(New Object() {"", "F", "M"})
        Me.cbbJornada.Location = New System.Drawing.Point(71, 23)
        Me.cbbJornada.Name = "cbbJornada"
        Me.cbbJornada.restrict_values = False
        Me.cbbJornada.Size = New System.Drawing.Size(142, 21)
        Me.cbbJornada.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(17, 26)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(48, 17)
        Me.Label19.TabIndex = 48
        Me.Label19.Text = "Jornada:"
        Me.Label19.UseCompatibleTextRendering = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.txtDireccionEmpresa)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.txtRazonEmpresa)
        Me.GroupBox6.Location = New System.Drawing.Point(12, 119)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(476, 90)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Datos de la Empresa"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(42, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(82, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Dirección fiscal:"
        '
        'txtDireccionEmpresa
        '
        Me.txtDireccionEmpresa.Location = New System.Drawing.Point(130, 48)
        Me.txtDireccionEmpresa.Multiline = True
        Me.txtDireccionEmpresa.Name = "txtDireccionEmpresa"
        Me.txtDireccionEmpresa.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDireccionEmpresa.Size = New System.Drawing.Size(330, 30)
        Me.txtDireccionEmpresa.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(73, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Empresa:"
        '
        'txtRazonEmpresa
        '
        Me.txtRazonEmpresa.Location = New System.Drawing.Point(130, 22)
        Me.txtRazonEmpresa.Name = "txtRazonEmpresa"
        Me.txtRazonEmpresa.Size = New System.Drawing.Size(330, 20)
        Me.txtRazonEmpresa.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label49)
        Me.GroupBox3.Controls.Add(Me.Label48)
        Me.GroupBox3.Controls.Add(Me.Label47)
        Me.GroupBox3.Controls.Add(Me.txtLibroNombramiento)
        Me.GroupBox3.Controls.Add(Me.txtFolioNombramiento)
        Me.GroupBox3.Controls.Add(Me.txtNumeroNombramiento)
        Me.GroupBox3.Controls.Add(Me.Label35)
        Me.GroupBox3.Controls.Add(Me.txtNacionalidadRepresentante)
        Me.GroupBox3.Controls.Add(Me.cbbSexoRepresentante)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txtEdadRepresentante)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.cbbMunicipioDpiRepresentante)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.txtDpiRepresentante)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.txtEstadoCivilRepresentante)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.txtNombreRepresentante)
        Me.GroupBox3.Location = New System.Drawing.Point(494, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(476, 246)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Datos del Dueño o Representante Legal"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(351, 192)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(30, 13)
        Me.Label49.TabIndex = 51
        Me.Label49.Text = "Libro"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(239, 192)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(29, 13)
        Me.Label48.TabIndex = 50
        Me.Label48.Text = "Folio"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(128, 192)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(44, 13)
        Me.Label47.TabIndex = 49
        Me.Label47.Text = "Número"
        '
        'txtLibroNombramiento
        '
        Me.txtLibroNombramiento.Location = New System.Drawing.Point(354, 208)
        Me.txtLibroNombramiento.Name = "txtLibroNombramiento"
        Me.txtLibroNombramiento.Size = New System.Drawing.Size(106, 20)
        Me.txtLibroNombramiento.TabIndex = 9
        '
        'txtFolioNombramiento
        '
        Me.txtFolioNombramiento.Location = New System.Drawing.Point(242, 208)
        Me.txtFolioNombramiento.Name = "txtFolioNombramiento"
        Me.txtFolioNombramiento.Size = New System.Drawing.Size(106, 20)
        Me.txtFolioNombramiento.TabIndex = 8
        '
        'txtNumeroNombramiento
        '
        Me.txtNumeroNombramiento.Location = New System.Drawing.Point(130, 208)
        Me.txtNumeroNombramiento.Name = "txtNumeroNombramiento"
        Me.txtNumeroNombramiento.Size = New System.Drawing.Size(106, 20)
        Me.txtNumeroNombramiento.TabIndex = 7
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(46, 211)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(78, 13)
        Me.Label35.TabIndex = 46
        Me.Label35.Text = "Nombramiento:"
        '
        'txtNacionalidadRepresentante
        '
        Me.txtNacionalidadRepresentante.Location = New System.Drawing.Point(130, 109)
        Me.txtNacionalidadRepresentante.Name = "txtNacionalidadRepresentante"
        Me.txtNacionalidadRepresentante.Size = New System.Drawing.Size(330, 20)
        Me.txtNacionalidadRepresentante.TabIndex = 4
        '
        'cbbSexoRepresentante
        '
        Me.cbbSexoRepresentante.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSexoRepresentante.FormattingEnabled = True
        Me.cbbSexoRepresentante.Items.AddRange(New Object() {FEMENINO, MASCULINO})
        Me.cbbSexoRepresentante.Location = New System.Drawing.Point(130, 57)
        Me.cbbSexoRepresentante.Name = "cbbSexoRepresentante"
        Me.cbbSexoRepresentante.restrict_values = False
        Me.cbbSexoRepresentante.Size = New System.Drawing.Size(79, 21)
        Me.cbbSexoRepresentante.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(71, 60)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 17)
        Me.Label11.TabIndex = 44
        Me.Label11.Text = "Sexo:"
        Me.Label11.UseCompatibleTextRendering = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(319, 60)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 13)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Edad:"
        '
        'txtEdadRepresentante
        '
        Me.txtEdadRepresentante.Location = New System.Drawing.Point(360, 57)
        Me.txtEdadRepresentante.Minimo = 0
        Me.txtEdadRepresentante.Name = "txtEdadRepresentante"
        Me.txtEdadRepresentante.Numero = 0
        Me.txtEdadRepresentante.Size = New System.Drawing.Size(100, 20)
        Me.txtEdadRepresentante.TabIndex = 2
        Me.txtEdadRepresentante.Text = "0"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(52, 164)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 13)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Extendido en:"
        '
        'cbbMunicipioDpiRepresentante
        '
        Me.cbbMunicipioDpiRepresentante.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbMunicipioDpiRepresentante.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbMunicipioDpiRepresentante.FormattingEnabled = True
        Me.cbbMunicipioDpiRepresentante.Location = New System.Drawing.Point(130, 161)
        Me.cbbMunicipioDpiRepresentante.Name = "cbbMunicipioDpiRepresentante"
        Me.cbbMunicipioDpiRepresentante.restrict_values = False
        Me.cbbMunicipioDpiRepresentante.Size = New System.Drawing.Size(330, 21)
        Me.cbbMunicipioDpiRepresentante.TabIndex = 6
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(52, 112)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 13)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "Nacionalidad:"
        '
        'txtDpiRepresentante
        '
        Me.txtDpiRepresentante.Location = New System.Drawing.Point(130, 135)
        Me.txtDpiRepresentante.Name = "txtDpiRepresentante"
        Me.txtDpiRepresentante.Size = New System.Drawing.Size(330, 20)
        Me.txtDpiRepresentante.TabIndex = 5
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(96, 138)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(28, 13)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "DPI:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(59, 86)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 13)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "Estado Civil:"
        '
        'txtEstadoCivilRepresentante
        '
        Me.txtEstadoCivilRepresentante.Location = New System.Drawing.Point(130, 83)
        Me.txtEstadoCivilRepresentante.Name = "txtEstadoCivilRepresentante"
        Me.txtEstadoCivilRepresentante.Size = New System.Drawing.Size(330, 20)
        Me.txtEstadoCivilRepresentante.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(30, 35)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(94, 13)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "Nombre Completo:"
        '
        'txtNombreRepresentante
        '
        Me.txtNombreRepresentante.Location = New System.Drawing.Point(130, 32)
        Me.txtNombreRepresentante.Name = "txtNombreRepresentante"
        Me.txtNombreRepresentante.Size = New System.Drawing.Size(330, 20)
        Me.txtNombreRepresentante.TabIndex = 0
        '
        'btnGuardar
        '
        Me.btnGuardar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(625, 635)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(111, 37)
        Me.btnGuardar.TabIndex = 6
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(742, 635)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(111, 37)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnImprimir.Location = New System.Drawing.Point(859, 635)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(111, 37)
        Me.btnImprimir.TabIndex = 8
        Me.btnImprimir.Text = "Imprimir (Ctrl+P)"
        Me.btnImprimir.UseCompatibleTextRendering = True
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnImagen
        '
        Me.btnImagen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnImagen.Enabled = False
        Me.btnImagen.Location = New System.Drawing.Point(521, 635)
        Me.btnImagen.Name = "btnImagen"
        Me.btnImagen.Size = New System.Drawing.Size(98, 37)
        Me.btnImagen.TabIndex = 178
        Me.btnImagen.Text = "Cambiar Imagen"
        Me.btnImagen.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String() {}, New Object() {})
        Me.ReportManager1.OwnerForm = Me
        '
        'EditarContratoTrabajo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 692)
        Me.Controls.Add(Me.btnImagen)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "EditarContratoTrabajo"
        Me.Text = "EditarContratoTrabajo"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.groupHorarioDias.ResumeLayout(False)
        Me.groupHorarioDias.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNumero As General.Controles.Edicion.TextBox
    Friend WithEvents txtCreacion As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDpiTrabajador As General.Controles.Edicion.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEstadoTrabajador As General.Controles.Edicion.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNombreTrabajador As General.Controles.Edicion.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtEdadTrabajador As General.Controles.Edicion.TextBoxNumero
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbbMunicipioDpiTrabajador As General.Controles.Edicion.ComboBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDireccionEmpresa As General.Controles.Edicion.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtRazonEmpresa As General.Controles.Edicion.TextBox
    Friend WithEvents cbbSexoTrabajador As General.Controles.Edicion.ComboBox
    Friend WithEvents lblSexo As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbbSexoRepresentante As General.Controles.Edicion.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtEdadRepresentante As General.Controles.Edicion.TextBoxNumero
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cbbMunicipioDpiRepresentante As General.Controles.Edicion.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtDpiRepresentante As General.Controles.Edicion.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtEstadoCivilRepresentante As General.Controles.Edicion.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtNombreRepresentante As General.Controles.Edicion.TextBox
    Friend WithEvents txtPuesto As General.Controles.Edicion.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cbbJornada As General.Controles.Edicion.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtHasta As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents txtDesde As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cbbFrecuenciaPago As General.Controles.Edicion.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtFormaPago As General.Controles.Edicion.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents cbbDiaPagoSemanal As General.Controles.Edicion.ComboBox
    Friend WithEvents labelPagoSemanal As System.Windows.Forms.Label
    Friend WithEvents labelDiaPagoQuincenal As System.Windows.Forms.Label
    Friend WithEvents labelDiaPagoMensual As System.Windows.Forms.Label
    Friend WithEvents labelDiaPagoQuincenal2 As System.Windows.Forms.Label
    Friend WithEvents txtDiaPagoQuincenal2 As General.Controles.Edicion.TextBoxNumero
    Friend WithEvents labelDiaPagoMensual2 As System.Windows.Forms.Label
    Friend WithEvents txtDiaPagoMensual As General.Controles.Edicion.TextBoxNumero
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents txtNacionalidadTrabajador As General.Controles.Edicion.TextBox
    Friend WithEvents txtDireccionTrabajador As General.Controles.Edicion.TextBox
    Friend WithEvents txtDireccionTrabajo As General.Controles.Edicion.TextBox
    Friend WithEvents txtDescripcionTrabajo As General.Controles.Edicion.TextBox
    Friend WithEvents labelTotalDescanso As System.Windows.Forms.Label
    Friend WithEvents labelTotalTrabajo As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents labelMinimoDescanso As System.Windows.Forms.Label
    Friend WithEvents labelMaximoTrabajo As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents cbbSeptimo As General.Controles.Edicion.ComboBox
    Friend WithEvents txtNacionalidadRepresentante As General.Controles.Edicion.TextBox
    Friend WithEvents txtBonificacion As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtSueldo As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents btnVer As System.Windows.Forms.Button
    Friend WithEvents btnImagen As System.Windows.Forms.Button
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents Label39 As Label
    Friend WithEvents txtDiasVacaciones As General.Controles.Edicion.TextBoxNumero
    Friend WithEvents groupHorarioDias As GroupBox
    Friend WithEvents Label46 As Label
    Friend WithEvents txtDomingoDescanso As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtDomingoFin As General.Controles.Edicion.TextBoxHora
    Friend WithEvents txtDomingoInicio As General.Controles.Edicion.TextBoxHora
    Friend WithEvents Label45 As Label
    Friend WithEvents txtSábadoDescanso As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtSábadoFin As General.Controles.Edicion.TextBoxHora
    Friend WithEvents txtSábadoInicio As General.Controles.Edicion.TextBoxHora
    Friend WithEvents Label44 As Label
    Friend WithEvents txtViernesDescanso As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtViernesFin As General.Controles.Edicion.TextBoxHora
    Friend WithEvents txtViernesInicio As General.Controles.Edicion.TextBoxHora
    Friend WithEvents Label43 As Label
    Friend WithEvents txtJuevesDescanso As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtJuevesFin As General.Controles.Edicion.TextBoxHora
    Friend WithEvents txtJuevesInicio As General.Controles.Edicion.TextBoxHora
    Friend WithEvents Label42 As Label
    Friend WithEvents txtMiércolesDescanso As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtMiércolesFin As General.Controles.Edicion.TextBoxHora
    Friend WithEvents txtMiércolesInicio As General.Controles.Edicion.TextBoxHora
    Friend WithEvents Label41 As Label
    Friend WithEvents txtMartesDescanso As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtMartesFin As General.Controles.Edicion.TextBoxHora
    Friend WithEvents txtMartesInicio As General.Controles.Edicion.TextBoxHora
    Friend WithEvents Label40 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents txtLunesDescanso As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label37 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents txtLunesFin As General.Controles.Edicion.TextBoxHora
    Friend WithEvents txtLunesInicio As General.Controles.Edicion.TextBoxHora
    Friend WithEvents Label49 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents txtLibroNombramiento As General.Controles.Edicion.TextBox
    Friend WithEvents txtFolioNombramiento As General.Controles.Edicion.TextBox
    Friend WithEvents txtNumeroNombramiento As General.Controles.Edicion.TextBox
    Friend WithEvents Label35 As Label
End Class
End Namespace
