Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarBoletaSueldo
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
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtDesde = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grItems = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.labelTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.labelContable = New DORSANIA.General.Controles.LabelFormato()
        Me.labelSubtotal = New DORSANIA.General.Controles.LabelFormato()
        Me.labelAnticipos = New DORSANIA.General.Controles.LabelFormato()
        Me.labelPrestamos = New DORSANIA.General.Controles.LabelFormato()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.grDocumento = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbbNomina = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblEmpleado = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.labelAsociacion = New System.Windows.Forms.Label()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.lblDescuento = New DORSANIA.General.Controles.LabelFormato()
        Me.lblSubtotal = New DORSANIA.General.Controles.LabelFormato()
        Me.grPartida = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblTotalLineasPartida = New DORSANIA.General.Controles.LabelFormato()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnLineasPartida = New System.Windows.Forms.Button()
        Me.lblDebe = New DORSANIA.General.Controles.LabelFormato()
        Me.lblHaber = New DORSANIA.General.Controles.LabelFormato()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtHasta = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtHorasOrdinarias = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtHorasDobles = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtDiasVacaciones = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtDiasTrabajados = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.txtHorasExtra = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnQuitarAnticipo = New System.Windows.Forms.Button()
        Me.labelAnticipo = New System.Windows.Forms.Label()
        Me.btnBuscarAnticipo = New System.Windows.Forms.Button()
        Me.btnEditarAnticipo = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.flpDerecha = New System.Windows.Forms.FlowLayoutPanel()
        Me.grProyecto = New System.Windows.Forms.GroupBox()
        Me.lblProyectos = New DORSANIA.General.Controles.LabelFormato()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnProyectos = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblLineasPrestamos = New DORSANIA.General.Controles.LabelFormato()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnPrestamos = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cbbContrato = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.grItems.SuspendLayout()
        Me.grDocumento.SuspendLayout()
        Me.grPartida.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.flpDerecha.SuspendLayout()
        Me.grProyecto.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(102, 17)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(91, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(24, 175)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(67, 17)
        Me.lblDescripcion.TabIndex = 147
        Me.lblDescripcion.Text = "Descripción:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(97, 172)
        Me.txtDescripcion.MaxLength = 200
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(317, 39)
        Me.txtDescripcion.TabIndex = 6
        '
        'txtDesde
        '
        Me.txtDesde.Location = New System.Drawing.Point(110, 22)
        Me.txtDesde.MaxLength = 20
        Me.txtDesde.Name = "txtDesde"
        Me.txtDesde.Size = New System.Drawing.Size(82, 20)
        Me.txtDesde.TabIndex = 1
        Me.txtDesde.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(69, 26)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(40, 17)
        Me.lblFecha.TabIndex = 143
        Me.lblFecha.Text = "Desde:"
        Me.lblFecha.UseCompatibleTextRendering = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(216, 503)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(161, 37)
        Me.btnGuardar.TabIndex = 6
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(383, 503)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'grItems
        '
        Me.grItems.Controls.Add(Me.Label20)
        Me.grItems.Controls.Add(Me.Label11)
        Me.grItems.Controls.Add(Me.Label9)
        Me.grItems.Controls.Add(Me.Label2)
        Me.grItems.Controls.Add(Me.btnImprimir)
        Me.grItems.Controls.Add(Me.Label7)
        Me.grItems.Controls.Add(Me.lblTotalLineas)
        Me.grItems.Controls.Add(Me.lblLineas)
        Me.grItems.Controls.Add(Me.btnLineas)
        Me.grItems.Controls.Add(Me.labelTotal)
        Me.grItems.Controls.Add(Me.labelContable)
        Me.grItems.Controls.Add(Me.labelSubtotal)
        Me.grItems.Controls.Add(Me.labelAnticipos)
        Me.grItems.Controls.Add(Me.labelPrestamos)
        Me.grItems.Location = New System.Drawing.Point(3, 3)
        Me.grItems.Name = "grItems"
        Me.grItems.Size = New System.Drawing.Size(209, 204)
        Me.grItems.TabIndex = 3
        Me.grItems.TabStop = False
        Me.grItems.Text = "Detalle"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(4, 87)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(76, 17)
        Me.Label20.TabIndex = 171
        Me.Label20.Text = "Préstamos (-):"
        Me.Label20.UseCompatibleTextRendering = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(28, 139)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 17)
        Me.Label11.TabIndex = 170
        Me.Label11.Text = "Contable:"
        Me.Label11.UseCompatibleTextRendering = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(28, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 17)
        Me.Label9.TabIndex = 170
        Me.Label9.Text = "Subtotal:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 17)
        Me.Label2.TabIndex = 167
        Me.Label2.Text = "Anticipos (-):"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(22, 160)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(171, 33)
        Me.btnImprimir.TabIndex = 1
        Me.btnImprimir.Text = "Imprimir (Ctrl + P)"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(22, 102)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 27)
        Me.Label7.TabIndex = 161
        Me.Label7.Text = "Total:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.AutoSize = True
        Me.lblTotalLineas.Location = New System.Drawing.Point(69, 25)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineas.TabIndex = 139
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(22, 25)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(41, 17)
        Me.lblLineas.TabIndex = 136
        Me.lblLineas.Text = "Líneas:"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'labelTotal
        '
        Me.labelTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.labelTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelTotal.Location = New System.Drawing.Point(86, 103)
        Me.labelTotal.Name = "labelTotal"
        Me.labelTotal.Size = New System.Drawing.Size(108, 24)
        Me.labelTotal.TabIndex = 166
        Me.labelTotal.Text = "Q0.00"
        Me.labelTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelTotal.UseCompatibleTextRendering = True
        '
        'labelContable
        '
        Me.labelContable.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelContable.Location = New System.Drawing.Point(82, 139)
        Me.labelContable.Name = "labelContable"
        Me.labelContable.Size = New System.Drawing.Size(111, 17)
        Me.labelContable.TabIndex = 168
        Me.labelContable.Text = "Q 0.00"
        Me.labelContable.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelContable.UseCompatibleTextRendering = True
        '
        'labelSubtotal
        '
        Me.labelSubtotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelSubtotal.Location = New System.Drawing.Point(82, 52)
        Me.labelSubtotal.Name = "labelSubtotal"
        Me.labelSubtotal.Size = New System.Drawing.Size(111, 17)
        Me.labelSubtotal.TabIndex = 168
        Me.labelSubtotal.Text = "Q 0.00"
        Me.labelSubtotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelSubtotal.UseCompatibleTextRendering = True
        '
        'labelAnticipos
        '
        Me.labelAnticipos.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelAnticipos.Location = New System.Drawing.Point(82, 69)
        Me.labelAnticipos.Name = "labelAnticipos"
        Me.labelAnticipos.Size = New System.Drawing.Size(111, 17)
        Me.labelAnticipos.TabIndex = 169
        Me.labelAnticipos.Text = "Q 0.00"
        Me.labelAnticipos.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelAnticipos.UseCompatibleTextRendering = True
        '
        'labelPrestamos
        '
        Me.labelPrestamos.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelPrestamos.Location = New System.Drawing.Point(82, 86)
        Me.labelPrestamos.Name = "labelPrestamos"
        Me.labelPrestamos.Size = New System.Drawing.Size(111, 17)
        Me.labelPrestamos.TabIndex = 172
        Me.labelPrestamos.Text = "Q 0.00"
        Me.labelPrestamos.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelPrestamos.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(97, 26)
        Me.txtNumero.MaxLength = 50
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(121, 20)
        Me.txtNumero.TabIndex = 0
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(43, 29)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 149
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'grDocumento
        '
        Me.grDocumento.Controls.Add(Me.Label21)
        Me.grDocumento.Controls.Add(Me.cbbContrato)
        Me.grDocumento.Controls.Add(Me.Label13)
        Me.grDocumento.Controls.Add(Me.cbbNomina)
        Me.grDocumento.Controls.Add(Me.Label1)
        Me.grDocumento.Controls.Add(Me.txtEmision)
        Me.grDocumento.Controls.Add(Me.lblEmpleado)
        Me.grDocumento.Controls.Add(Me.btnBuscar)
        Me.grDocumento.Controls.Add(Me.btnEditar)
        Me.grDocumento.Controls.Add(Me.labelAsociacion)
        Me.grDocumento.Controls.Add(Me.txtDescripcion)
        Me.grDocumento.Controls.Add(Me.lblNumero)
        Me.grDocumento.Controls.Add(Me.lblDescripcion)
        Me.grDocumento.Controls.Add(Me.txtNumero)
        Me.grDocumento.Location = New System.Drawing.Point(22, 23)
        Me.grDocumento.Name = "grDocumento"
        Me.grDocumento.Size = New System.Drawing.Size(432, 223)
        Me.grDocumento.TabIndex = 0
        Me.grDocumento.TabStop = False
        Me.grDocumento.Text = "&Documento"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(43, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(46, 17)
        Me.Label13.TabIndex = 190
        Me.Label13.Text = "Nómina:"
        Me.Label13.UseCompatibleTextRendering = True
        '
        'cbbNomina
        '
        Me.cbbNomina.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbNomina.FormattingEnabled = True
        Me.cbbNomina.Location = New System.Drawing.Point(96, 52)
        Me.cbbNomina.Name = "cbbNomina"
        Me.cbbNomina.restrict_values = False
        Me.cbbNomina.Size = New System.Drawing.Size(317, 21)
        Me.cbbNomina.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(238, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 17)
        Me.Label1.TabIndex = 188
        Me.Label1.Text = "Emisión:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(292, 26)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(121, 20)
        Me.txtEmision.TabIndex = 1
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEmpleado
        '
        Me.lblEmpleado.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEmpleado.Location = New System.Drawing.Point(96, 86)
        Me.lblEmpleado.Name = "lblEmpleado"
        Me.lblEmpleado.Size = New System.Drawing.Size(317, 20)
        Me.lblEmpleado.TabIndex = 179
        Me.lblEmpleado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(271, 113)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 3
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(341, 113)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 4
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'labelAsociacion
        '
        Me.labelAsociacion.AutoSize = True
        Me.labelAsociacion.Location = New System.Drawing.Point(32, 90)
        Me.labelAsociacion.Name = "labelAsociacion"
        Me.labelAsociacion.Size = New System.Drawing.Size(58, 17)
        Me.labelAsociacion.TabIndex = 178
        Me.labelAsociacion.Text = "Empleado:"
        Me.labelAsociacion.UseCompatibleTextRendering = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'lblDescuento
        '
        Me.lblDescuento.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDescuento.Location = New System.Drawing.Point(351, 172)
        Me.lblDescuento.Name = "lblDescuento"
        Me.lblDescuento.Size = New System.Drawing.Size(103, 17)
        Me.lblDescuento.TabIndex = 166
        Me.lblDescuento.Text = "Q0.00"
        Me.lblDescuento.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDescuento.UseCompatibleTextRendering = True
        '
        'lblSubtotal
        '
        Me.lblSubtotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSubtotal.Location = New System.Drawing.Point(352, 132)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(102, 17)
        Me.lblSubtotal.TabIndex = 9
        Me.lblSubtotal.Text = "Q0.00"
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSubtotal.UseCompatibleTextRendering = True
        '
        'grPartida
        '
        Me.grPartida.Controls.Add(Me.Label5)
        Me.grPartida.Controls.Add(Me.Label8)
        Me.grPartida.Controls.Add(Me.Label6)
        Me.grPartida.Controls.Add(Me.lblTotalLineasPartida)
        Me.grPartida.Controls.Add(Me.Label4)
        Me.grPartida.Controls.Add(Me.btnLineasPartida)
        Me.grPartida.Controls.Add(Me.lblDebe)
        Me.grPartida.Controls.Add(Me.lblHaber)
        Me.grPartida.Controls.Add(Me.lblTotal)
        Me.grPartida.Location = New System.Drawing.Point(3, 213)
        Me.grPartida.Name = "grPartida"
        Me.grPartida.Size = New System.Drawing.Size(209, 110)
        Me.grPartida.TabIndex = 4
        Me.grPartida.TabStop = False
        Me.grPartida.Text = "Detalle Partida"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 17)
        Me.Label5.TabIndex = 142
        Me.Label5.Text = "Debe:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 66)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 17)
        Me.Label8.TabIndex = 141
        Me.Label8.Text = "Haber:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 24)
        Me.Label6.TabIndex = 140
        Me.Label6.Text = "Saldo:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'lblTotalLineasPartida
        '
        Me.lblTotalLineasPartida.AutoSize = True
        Me.lblTotalLineasPartida.Location = New System.Drawing.Point(61, 23)
        Me.lblTotalLineasPartida.Name = "lblTotalLineasPartida"
        Me.lblTotalLineasPartida.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineasPartida.TabIndex = 139
        Me.lblTotalLineasPartida.Text = "0"
        Me.lblTotalLineasPartida.UseCompatibleTextRendering = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 17)
        Me.Label4.TabIndex = 136
        Me.Label4.Text = "Líneas:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'btnLineasPartida
        '
        Me.btnLineasPartida.Enabled = False
        Me.btnLineasPartida.Location = New System.Drawing.Point(102, 17)
        Me.btnLineasPartida.Name = "btnLineasPartida"
        Me.btnLineasPartida.Size = New System.Drawing.Size(91, 28)
        Me.btnLineasPartida.TabIndex = 0
        Me.btnLineasPartida.Text = "Agregar (F2)"
        Me.btnLineasPartida.UseVisualStyleBackColor = True
        '
        'lblDebe
        '
        Me.lblDebe.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDebe.Location = New System.Drawing.Point(82, 49)
        Me.lblDebe.Name = "lblDebe"
        Me.lblDebe.Size = New System.Drawing.Size(111, 17)
        Me.lblDebe.TabIndex = 145
        Me.lblDebe.Text = "Q 0.00"
        Me.lblDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDebe.UseCompatibleTextRendering = True
        '
        'lblHaber
        '
        Me.lblHaber.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHaber.Location = New System.Drawing.Point(82, 66)
        Me.lblHaber.Name = "lblHaber"
        Me.lblHaber.Size = New System.Drawing.Size(111, 17)
        Me.lblHaber.TabIndex = 144
        Me.lblHaber.Text = "Q 0.00"
        Me.lblHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblHaber.UseCompatibleTextRendering = True
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(82, 83)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(112, 24)
        Me.lblTotal.TabIndex = 143
        Me.lblTotal.Text = "Q 0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTotal.UseCompatibleTextRendering = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(286, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 17)
        Me.Label10.TabIndex = 190
        Me.Label10.Text = "Hasta:"
        Me.Label10.UseCompatibleTextRendering = True
        '
        'txtHasta
        '
        Me.txtHasta.Location = New System.Drawing.Point(330, 22)
        Me.txtHasta.MaxLength = 20
        Me.txtHasta.Name = "txtHasta"
        Me.txtHasta.Size = New System.Drawing.Size(83, 20)
        Me.txtHasta.TabIndex = 2
        Me.txtHasta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtHorasOrdinarias)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.txtHorasDobles)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtDiasVacaciones)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.txtDiasTrabajados)
        Me.GroupBox1.Controls.Add(Me.txtHorasExtra)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtHasta)
        Me.GroupBox1.Controls.Add(Me.txtDesde)
        Me.GroupBox1.Controls.Add(Me.lblFecha)
        Me.GroupBox1.Location = New System.Drawing.Point(25, 252)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(432, 136)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Período trabajado"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(234, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 17)
        Me.Label16.TabIndex = 206
        Me.Label16.Text = "Horas ordinarias:"
        Me.Label16.UseCompatibleTextRendering = True
        '
        'txtHorasOrdinarias
        '
        Me.txtHorasOrdinarias.decimales = 2
        Me.txtHorasOrdinarias.Formato = "g"
        Me.txtHorasOrdinarias.Location = New System.Drawing.Point(330, 48)
        Me.txtHorasOrdinarias.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHorasOrdinarias.Name = "txtHorasOrdinarias"
        Me.txtHorasOrdinarias.Size = New System.Drawing.Size(83, 20)
        Me.txtHorasOrdinarias.TabIndex = 4
        Me.txtHorasOrdinarias.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(250, 103)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(74, 17)
        Me.Label18.TabIndex = 204
        Me.Label18.Text = "Horas dobles:"
        Me.Label18.UseCompatibleTextRendering = True
        '
        'txtHorasDobles
        '
        Me.txtHorasDobles.decimales = 2
        Me.txtHorasDobles.Formato = "g"
        Me.txtHorasDobles.Location = New System.Drawing.Point(330, 100)
        Me.txtHorasDobles.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHorasDobles.Name = "txtHorasDobles"
        Me.txtHorasDobles.Size = New System.Drawing.Size(83, 20)
        Me.txtHorasDobles.TabIndex = 7
        Me.txtHorasDobles.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(257, 77)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(66, 17)
        Me.Label17.TabIndex = 202
        Me.Label17.Text = "Horas extra:"
        Me.Label17.UseCompatibleTextRendering = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(19, 78)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 17)
        Me.Label15.TabIndex = 200
        Me.Label15.Text = "Días vacaciones:"
        Me.Label15.UseCompatibleTextRendering = True
        '
        'txtDiasVacaciones
        '
        Me.txtDiasVacaciones.Location = New System.Drawing.Point(110, 74)
        Me.txtDiasVacaciones.Minimo = 0
        Me.txtDiasVacaciones.Name = "txtDiasVacaciones"
        Me.txtDiasVacaciones.Numero = 0
        Me.txtDiasVacaciones.Size = New System.Drawing.Size(83, 20)
        Me.txtDiasVacaciones.TabIndex = 5
        Me.txtDiasVacaciones.Text = "0"
        Me.txtDiasVacaciones.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(23, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(86, 17)
        Me.Label14.TabIndex = 198
        Me.Label14.Text = "Días trabajados:"
        Me.Label14.UseCompatibleTextRendering = True
        '
        'txtDiasTrabajados
        '
        Me.txtDiasTrabajados.Location = New System.Drawing.Point(110, 48)
        Me.txtDiasTrabajados.Minimo = 0
        Me.txtDiasTrabajados.Name = "txtDiasTrabajados"
        Me.txtDiasTrabajados.Numero = 0
        Me.txtDiasTrabajados.Size = New System.Drawing.Size(83, 20)
        Me.txtDiasTrabajados.TabIndex = 3
        Me.txtDiasTrabajados.Text = "0"
        Me.txtDiasTrabajados.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtHorasExtra
        '
        Me.txtHorasExtra.decimales = 2
        Me.txtHorasExtra.Formato = "g"
        Me.txtHorasExtra.Location = New System.Drawing.Point(330, 74)
        Me.txtHorasExtra.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHorasExtra.Name = "txtHorasExtra"
        Me.txtHorasExtra.Size = New System.Drawing.Size(83, 20)
        Me.txtHorasExtra.TabIndex = 6
        Me.txtHorasExtra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnQuitarAnticipo)
        Me.GroupBox2.Controls.Add(Me.labelAnticipo)
        Me.GroupBox2.Controls.Add(Me.btnBuscarAnticipo)
        Me.GroupBox2.Controls.Add(Me.btnEditarAnticipo)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Location = New System.Drawing.Point(25, 394)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(432, 88)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Anticipo asociado"
        '
        'btnQuitarAnticipo
        '
        Me.btnQuitarAnticipo.Location = New System.Drawing.Point(323, 55)
        Me.btnQuitarAnticipo.Name = "btnQuitarAnticipo"
        Me.btnQuitarAnticipo.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarAnticipo.TabIndex = 2
        Me.btnQuitarAnticipo.Text = "Quitar"
        Me.btnQuitarAnticipo.UseVisualStyleBackColor = True
        '
        'labelAnticipo
        '
        Me.labelAnticipo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelAnticipo.Location = New System.Drawing.Point(96, 27)
        Me.labelAnticipo.Name = "labelAnticipo"
        Me.labelAnticipo.Size = New System.Drawing.Size(304, 20)
        Me.labelAnticipo.TabIndex = 183
        Me.labelAnticipo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscarAnticipo
        '
        Me.btnBuscarAnticipo.Location = New System.Drawing.Point(183, 55)
        Me.btnBuscarAnticipo.Name = "btnBuscarAnticipo"
        Me.btnBuscarAnticipo.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscarAnticipo.TabIndex = 0
        Me.btnBuscarAnticipo.Text = "&Buscar"
        Me.btnBuscarAnticipo.UseVisualStyleBackColor = True
        '
        'btnEditarAnticipo
        '
        Me.btnEditarAnticipo.Location = New System.Drawing.Point(253, 55)
        Me.btnEditarAnticipo.Name = "btnEditarAnticipo"
        Me.btnEditarAnticipo.Size = New System.Drawing.Size(64, 23)
        Me.btnEditarAnticipo.TabIndex = 1
        Me.btnEditarAnticipo.Text = "E&ditar"
        Me.btnEditarAnticipo.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(52, 31)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 17)
        Me.Label12.TabIndex = 182
        Me.Label12.Text = "Boleta:"
        Me.Label12.UseCompatibleTextRendering = True
        '
        'flpDerecha
        '
        Me.flpDerecha.Controls.Add(Me.grItems)
        Me.flpDerecha.Controls.Add(Me.grPartida)
        Me.flpDerecha.Controls.Add(Me.grProyecto)
        Me.flpDerecha.Controls.Add(Me.GroupBox3)
        Me.flpDerecha.Location = New System.Drawing.Point(460, 13)
        Me.flpDerecha.Name = "flpDerecha"
        Me.flpDerecha.Size = New System.Drawing.Size(218, 464)
        Me.flpDerecha.TabIndex = 167
        '
        'grProyecto
        '
        Me.grProyecto.Controls.Add(Me.lblProyectos)
        Me.grProyecto.Controls.Add(Me.Label3)
        Me.grProyecto.Controls.Add(Me.btnProyectos)
        Me.grProyecto.Location = New System.Drawing.Point(3, 329)
        Me.grProyecto.Name = "grProyecto"
        Me.grProyecto.Size = New System.Drawing.Size(209, 59)
        Me.grProyecto.TabIndex = 7
        Me.grProyecto.TabStop = False
        Me.grProyecto.Text = "Distribución Proyectos"
        '
        'lblProyectos
        '
        Me.lblProyectos.AutoSize = True
        Me.lblProyectos.Location = New System.Drawing.Point(69, 27)
        Me.lblProyectos.Name = "lblProyectos"
        Me.lblProyectos.Size = New System.Drawing.Size(10, 17)
        Me.lblProyectos.TabIndex = 139
        Me.lblProyectos.Text = "0"
        Me.lblProyectos.UseCompatibleTextRendering = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 17)
        Me.Label3.TabIndex = 136
        Me.Label3.Text = "Líneas:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'btnProyectos
        '
        Me.btnProyectos.Enabled = False
        Me.btnProyectos.Location = New System.Drawing.Point(102, 19)
        Me.btnProyectos.Name = "btnProyectos"
        Me.btnProyectos.Size = New System.Drawing.Size(91, 28)
        Me.btnProyectos.TabIndex = 0
        Me.btnProyectos.Text = "Agregar (F4)"
        Me.btnProyectos.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblLineasPrestamos)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.btnPrestamos)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 394)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(209, 62)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Préstamos"
        '
        'lblLineasPrestamos
        '
        Me.lblLineasPrestamos.AutoSize = True
        Me.lblLineasPrestamos.Location = New System.Drawing.Point(69, 26)
        Me.lblLineasPrestamos.Name = "lblLineasPrestamos"
        Me.lblLineasPrestamos.Size = New System.Drawing.Size(10, 17)
        Me.lblLineasPrestamos.TabIndex = 139
        Me.lblLineasPrestamos.Text = "0"
        Me.lblLineasPrestamos.UseCompatibleTextRendering = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(22, 26)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 17)
        Me.Label19.TabIndex = 136
        Me.Label19.Text = "Líneas:"
        Me.Label19.UseCompatibleTextRendering = True
        '
        'btnPrestamos
        '
        Me.btnPrestamos.Enabled = False
        Me.btnPrestamos.Location = New System.Drawing.Point(102, 20)
        Me.btnPrestamos.Name = "btnPrestamos"
        Me.btnPrestamos.Size = New System.Drawing.Size(91, 28)
        Me.btnPrestamos.TabIndex = 0
        Me.btnPrestamos.Text = "Agregar (F5)"
        Me.btnPrestamos.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(38, 149)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(51, 17)
        Me.Label21.TabIndex = 211
        Me.Label21.Text = "Contrato:"
        Me.Label21.UseCompatibleTextRendering = True
        '
        'cbbContrato
        '
        Me.cbbContrato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbContrato.FormattingEnabled = True
        Me.cbbContrato.Location = New System.Drawing.Point(97, 145)
        Me.cbbContrato.Name = "cbbContrato"
        Me.cbbContrato.restrict_values = False
        Me.cbbContrato.Size = New System.Drawing.Size(316, 21)
        Me.cbbContrato.TabIndex = 5
        '
        'EditarBoletaSueldo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(714, 567)
        Me.Controls.Add(Me.flpDerecha)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grDocumento)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.lblDescuento)
        Me.Controls.Add(Me.lblSubtotal)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarBoletaSueldo"
        Me.grItems.ResumeLayout(False)
        Me.grItems.PerformLayout()
        Me.grDocumento.ResumeLayout(False)
        Me.grDocumento.PerformLayout()
        Me.grPartida.ResumeLayout(False)
        Me.grPartida.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.flpDerecha.ResumeLayout(False)
        Me.grProyecto.ResumeLayout(False)
        Me.grProyecto.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLineas As System.Windows.Forms.Button
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtDesde As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents grItems As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalLineas As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblLineas As System.Windows.Forms.Label
    Friend WithEvents txtNumero As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents grDocumento As System.Windows.Forms.GroupBox
    Friend WithEvents lblEmpleado As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents btnEditar As System.Windows.Forms.Button
    Friend WithEvents labelAsociacion As System.Windows.Forms.Label
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblDescuento As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblSubtotal As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents labelTotal As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEmision As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtHasta As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents grPartida As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalLineasPartida As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnLineasPartida As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblDebe As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblHaber As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblTotal As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnQuitarAnticipo As System.Windows.Forms.Button
    Friend WithEvents labelAnticipo As System.Windows.Forms.Label
    Friend WithEvents btnBuscarAnticipo As System.Windows.Forms.Button
    Friend WithEvents btnEditarAnticipo As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents labelSubtotal As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents labelAnticipos As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents flpDerecha As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents labelContable As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cbbNomina As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents txtDiasTrabajados As DORSANIA.General.Controles.Edicion.TextBoxNumero
    Friend WithEvents txtHorasExtra As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtHorasDobles As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtDiasVacaciones As DORSANIA.General.Controles.Edicion.TextBoxNumero
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtHorasOrdinarias As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents labelPrestamos As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents lblLineasPrestamos As General.Controles.LabelFormato
    Friend WithEvents Label19 As Label
    Friend WithEvents btnPrestamos As Button
    Friend WithEvents grProyecto As GroupBox
    Friend WithEvents lblProyectos As General.Controles.LabelFormato
    Friend WithEvents Label3 As Label
    Friend WithEvents btnProyectos As Button
    Friend WithEvents Label21 As Label
    Friend WithEvents cbbContrato As General.Controles.Edicion.ComboBox
End Class
End Namespace
