Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarNotaCompra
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
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.flpDerecha = New System.Windows.Forms.FlowLayoutPanel()
        Me.grProyecto = New System.Windows.Forms.GroupBox()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.grPartida = New System.Windows.Forms.GroupBox()
        Me.lblTotalLineasPartida = New DORSANIA.General.Controles.LabelFormato()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnLineasPartida = New System.Windows.Forms.Button()
        Me.grTotalesPartida = New System.Windows.Forms.GroupBox()
        Me.lblDebe = New DORSANIA.General.Controles.LabelFormato()
        Me.lblHaber = New DORSANIA.General.Controles.LabelFormato()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.labelProyectos = New DORSANIA.General.Controles.LabelFormato()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnProyectos = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtSerie = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbbPeriodoIva = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblIVA = New DORSANIA.General.Controles.LabelFormato()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.lblEmision = New System.Windows.Forms.Label()
        Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.labelMonto = New System.Windows.Forms.Label()
        Me.lblDoc = New System.Windows.Forms.Label()
        Me.cbbDoc = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblMonto = New DORSANIA.General.Controles.LabelFormato()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnVer = New System.Windows.Forms.Button()
        Me.lblProveedor = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblNit = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNit = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnImagen = New System.Windows.Forms.Button()
        Me.flpDerecha.SuspendLayout()
        Me.grProyecto.SuspendLayout()
        Me.grPartida.SuspendLayout()
        Me.grTotalesPartida.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(402, 471)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(173, 37)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'flpDerecha
        '
        Me.flpDerecha.Controls.Add(Me.grProyecto)
        Me.flpDerecha.Controls.Add(Me.grPartida)
        Me.flpDerecha.Controls.Add(Me.grTotalesPartida)
        Me.flpDerecha.Controls.Add(Me.GroupBox3)
        Me.flpDerecha.Location = New System.Drawing.Point(476, 59)
        Me.flpDerecha.Name = "flpDerecha"
        Me.flpDerecha.Size = New System.Drawing.Size(236, 406)
        Me.flpDerecha.TabIndex = 2
        '
        'grProyecto
        '
        Me.grProyecto.Controls.Add(Me.lblTotalLineas)
        Me.grProyecto.Controls.Add(Me.lblLineas)
        Me.grProyecto.Controls.Add(Me.btnLineas)
        Me.grProyecto.Location = New System.Drawing.Point(3, 3)
        Me.grProyecto.Name = "grProyecto"
        Me.grProyecto.Size = New System.Drawing.Size(226, 70)
        Me.grProyecto.TabIndex = 0
        Me.grProyecto.TabStop = False
        Me.grProyecto.Text = "Facturas Asociadas"
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.AutoSize = True
        Me.lblTotalLineas.Location = New System.Drawing.Point(69, 37)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineas.TabIndex = 139
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(22, 37)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(41, 17)
        Me.lblLineas.TabIndex = 136
        Me.lblLineas.Text = "Líneas:"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(102, 29)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(91, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'grPartida
        '
        Me.grPartida.Controls.Add(Me.lblTotalLineasPartida)
        Me.grPartida.Controls.Add(Me.Label1)
        Me.grPartida.Controls.Add(Me.btnLineasPartida)
        Me.grPartida.Location = New System.Drawing.Point(3, 79)
        Me.grPartida.Name = "grPartida"
        Me.grPartida.Size = New System.Drawing.Size(226, 70)
        Me.grPartida.TabIndex = 1
        Me.grPartida.TabStop = False
        Me.grPartida.Text = "Detalle Partida"
        '
        'lblTotalLineasPartida
        '
        Me.lblTotalLineasPartida.AutoSize = True
        Me.lblTotalLineasPartida.Location = New System.Drawing.Point(69, 31)
        Me.lblTotalLineasPartida.Name = "lblTotalLineasPartida"
        Me.lblTotalLineasPartida.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineasPartida.TabIndex = 139
        Me.lblTotalLineasPartida.Text = "0"
        Me.lblTotalLineasPartida.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 17)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "Líneas:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'btnLineasPartida
        '
        Me.btnLineasPartida.Enabled = False
        Me.btnLineasPartida.Location = New System.Drawing.Point(102, 23)
        Me.btnLineasPartida.Name = "btnLineasPartida"
        Me.btnLineasPartida.Size = New System.Drawing.Size(91, 28)
        Me.btnLineasPartida.TabIndex = 0
        Me.btnLineasPartida.Text = "Agregar (F2)"
        Me.btnLineasPartida.UseVisualStyleBackColor = True
        '
        'grTotalesPartida
        '
        Me.grTotalesPartida.Controls.Add(Me.lblDebe)
        Me.grTotalesPartida.Controls.Add(Me.lblHaber)
        Me.grTotalesPartida.Controls.Add(Me.lblTotal)
        Me.grTotalesPartida.Controls.Add(Me.Label9)
        Me.grTotalesPartida.Controls.Add(Me.Label8)
        Me.grTotalesPartida.Controls.Add(Me.Label7)
        Me.grTotalesPartida.Location = New System.Drawing.Point(3, 155)
        Me.grTotalesPartida.Name = "grTotalesPartida"
        Me.grTotalesPartida.Size = New System.Drawing.Size(226, 123)
        Me.grTotalesPartida.TabIndex = 2
        Me.grTotalesPartida.TabStop = False
        Me.grTotalesPartida.Text = "Totales"
        '
        'lblDebe
        '
        Me.lblDebe.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDebe.Location = New System.Drawing.Point(91, 34)
        Me.lblDebe.Name = "lblDebe"
        Me.lblDebe.Size = New System.Drawing.Size(111, 17)
        Me.lblDebe.TabIndex = 139
        Me.lblDebe.Text = "Q 0.00"
        Me.lblDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDebe.UseCompatibleTextRendering = True
        '
        'lblHaber
        '
        Me.lblHaber.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHaber.Location = New System.Drawing.Point(91, 57)
        Me.lblHaber.Name = "lblHaber"
        Me.lblHaber.Size = New System.Drawing.Size(111, 17)
        Me.lblHaber.TabIndex = 138
        Me.lblHaber.Text = "Q 0.00"
        Me.lblHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblHaber.UseCompatibleTextRendering = True
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(91, 80)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(112, 24)
        Me.lblTotal.TabIndex = 137
        Me.lblTotal.Text = "Q 0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTotal.UseCompatibleTextRendering = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(23, 34)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 17)
        Me.Label9.TabIndex = 136
        Me.Label9.Text = "Debe:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 57)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 17)
        Me.Label8.TabIndex = 135
        Me.Label8.Text = "Haber:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(22, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 24)
        Me.Label7.TabIndex = 134
        Me.Label7.Text = "Saldo:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.labelProyectos)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.btnProyectos)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 284)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(226, 70)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Distribución Proyectos"
        '
        'labelProyectos
        '
        Me.labelProyectos.AutoSize = True
        Me.labelProyectos.Location = New System.Drawing.Point(69, 37)
        Me.labelProyectos.Name = "labelProyectos"
        Me.labelProyectos.Size = New System.Drawing.Size(10, 17)
        Me.labelProyectos.TabIndex = 139
        Me.labelProyectos.Text = "0"
        Me.labelProyectos.UseCompatibleTextRendering = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 17)
        Me.Label3.TabIndex = 136
        Me.Label3.Text = "Líneas:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'btnProyectos
        '
        Me.btnProyectos.Enabled = False
        Me.btnProyectos.Location = New System.Drawing.Point(102, 29)
        Me.btnProyectos.Name = "btnProyectos"
        Me.btnProyectos.Size = New System.Drawing.Size(91, 28)
        Me.btnProyectos.TabIndex = 0
        Me.btnProyectos.Text = "Agregar (F4)"
        Me.btnProyectos.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtSerie)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cbbPeriodoIva)
        Me.GroupBox2.Controls.Add(Me.txtDescripcion)
        Me.GroupBox2.Controls.Add(Me.lblNumero)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtNumero)
        Me.GroupBox2.Controls.Add(Me.lblIVA)
        Me.GroupBox2.Controls.Add(Me.lblDescripcion)
        Me.GroupBox2.Controls.Add(Me.lblEmision)
        Me.GroupBox2.Controls.Add(Me.txtEmision)
        Me.GroupBox2.Controls.Add(Me.labelMonto)
        Me.GroupBox2.Controls.Add(Me.lblDoc)
        Me.GroupBox2.Controls.Add(Me.cbbDoc)
        Me.GroupBox2.Controls.Add(Me.lblMonto)
        Me.GroupBox2.Location = New System.Drawing.Point(44, 192)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(426, 261)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "&Documento"
        '
        'txtSerie
        '
        Me.txtSerie.BackColor = System.Drawing.SystemColors.Window
        Me.txtSerie.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerie.Location = New System.Drawing.Point(91, 59)
        Me.txtSerie.MaxLength = 30
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(85, 20)
        Me.txtSerie.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 114)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 17)
        Me.Label6.TabIndex = 181
        Me.Label6.Text = "Período IVA:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'cbbPeriodoIva
        '
        Me.cbbPeriodoIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbPeriodoIva.FormattingEnabled = True
        Me.cbbPeriodoIva.Location = New System.Drawing.Point(91, 111)
        Me.cbbPeriodoIva.Name = "cbbPeriodoIva"
        Me.cbbPeriodoIva.restrict_values = False
        Me.cbbPeriodoIva.Size = New System.Drawing.Size(149, 21)
        Me.cbbPeriodoIva.TabIndex = 6
        '
        'txtDescripcion
        '
        Me.txtDescripcion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescripcion.Location = New System.Drawing.Point(91, 177)
        Me.txtDescripcion.MaxLength = 200
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(325, 56)
        Me.txtDescripcion.TabIndex = 11
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(20, 62)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 50
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(198, 154)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 17)
        Me.Label2.TabIndex = 121
        Me.Label2.Text = "IVA:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(182, 59)
        Me.txtNumero.MaxLength = 200
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(131, 20)
        Me.txtNumero.TabIndex = 2
        '
        'lblIVA
        '
        Me.lblIVA.AutoSize = True
        Me.lblIVA.Location = New System.Drawing.Point(226, 154)
        Me.lblIVA.Name = "lblIVA"
        Me.lblIVA.Size = New System.Drawing.Size(36, 13)
        Me.lblIVA.TabIndex = 118
        Me.lblIVA.Text = "Q0.00"
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(20, 180)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(67, 17)
        Me.lblDescripcion.TabIndex = 117
        Me.lblDescripcion.Text = "Descripción:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'lblEmision
        '
        Me.lblEmision.AutoSize = True
        Me.lblEmision.Location = New System.Drawing.Point(20, 88)
        Me.lblEmision.Name = "lblEmision"
        Me.lblEmision.Size = New System.Drawing.Size(48, 17)
        Me.lblEmision.TabIndex = 55
        Me.lblEmision.Text = "Emisión:"
        Me.lblEmision.UseCompatibleTextRendering = True
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(91, 85)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(87, 20)
        Me.txtEmision.TabIndex = 3
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelMonto
        '
        Me.labelMonto.AutoSize = True
        Me.labelMonto.Location = New System.Drawing.Point(20, 154)
        Me.labelMonto.Name = "labelMonto"
        Me.labelMonto.Size = New System.Drawing.Size(33, 17)
        Me.labelMonto.TabIndex = 69
        Me.labelMonto.Text = "Total:"
        Me.labelMonto.UseCompatibleTextRendering = True
        '
        'lblDoc
        '
        Me.lblDoc.AutoSize = True
        Me.lblDoc.Location = New System.Drawing.Point(20, 35)
        Me.lblDoc.Name = "lblDoc"
        Me.lblDoc.Size = New System.Drawing.Size(53, 17)
        Me.lblDoc.TabIndex = 67
        Me.lblDoc.Text = "Tipo Doc:"
        Me.lblDoc.UseCompatibleTextRendering = True
        '
        'cbbDoc
        '
        Me.cbbDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbDoc.FormattingEnabled = True
        Me.cbbDoc.Location = New System.Drawing.Point(91, 32)
        Me.cbbDoc.Name = "cbbDoc"
        Me.cbbDoc.restrict_values = False
        Me.cbbDoc.Size = New System.Drawing.Size(149, 21)
        Me.cbbDoc.TabIndex = 0
        '
        'lblMonto
        '
        Me.lblMonto.AutoSize = True
        Me.lblMonto.Location = New System.Drawing.Point(88, 154)
        Me.lblMonto.Name = "lblMonto"
        Me.lblMonto.Size = New System.Drawing.Size(36, 13)
        Me.lblMonto.TabIndex = 182
        Me.lblMonto.Text = "Q0.00"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnVer)
        Me.GroupBox1.Controls.Add(Me.lblProveedor)
        Me.GroupBox1.Controls.Add(Me.btnBuscar)
        Me.GroupBox1.Controls.Add(Me.btnEditar)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lblNit)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Controls.Add(Me.txtNit)
        Me.GroupBox1.Controls.Add(Me.txtNombre)
        Me.GroupBox1.Location = New System.Drawing.Point(44, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 160)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "&Proveedor"
        '
        'btnVer
        '
        Me.btnVer.Location = New System.Drawing.Point(379, 28)
        Me.btnVer.Name = "btnVer"
        Me.btnVer.Size = New System.Drawing.Size(37, 23)
        Me.btnVer.TabIndex = 181
        Me.btnVer.Text = "Ver"
        Me.btnVer.UseVisualStyleBackColor = True
        '
        'lblProveedor
        '
        Me.lblProveedor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProveedor.Location = New System.Drawing.Point(91, 86)
        Me.lblProveedor.Name = "lblProveedor"
        Me.lblProveedor.Size = New System.Drawing.Size(325, 20)
        Me.lblProveedor.TabIndex = 174
        Me.lblProveedor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(316, 110)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 5
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(246, 110)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 4
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 17)
        Me.Label5.TabIndex = 176
        Me.Label5.Text = "Proveedor:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'lblNit
        '
        Me.lblNit.AutoSize = True
        Me.lblNit.Location = New System.Drawing.Point(23, 33)
        Me.lblNit.Name = "lblNit"
        Me.lblNit.Size = New System.Drawing.Size(26, 17)
        Me.lblNit.TabIndex = 108
        Me.lblNit.Text = "NIT:"
        Me.lblNit.UseCompatibleTextRendering = True
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(23, 59)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(48, 17)
        Me.lblNombre.TabIndex = 109
        Me.lblNombre.Text = "Nombre:"
        Me.lblNombre.UseCompatibleTextRendering = True
        '
        'txtNit
        '
        Me.txtNit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNit.Location = New System.Drawing.Point(91, 30)
        Me.txtNit.MaxLength = 200
        Me.txtNit.Name = "txtNit"
        Me.txtNit.Size = New System.Drawing.Size(131, 20)
        Me.txtNit.TabIndex = 0
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(91, 56)
        Me.txtNombre.MaxLength = 200
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(325, 20)
        Me.txtNombre.TabIndex = 1
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(222, 471)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(176, 37)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnImagen
        '
        Me.btnImagen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImagen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnImagen.Enabled = False
        Me.btnImagen.Location = New System.Drawing.Point(141, 471)
        Me.btnImagen.Name = "btnImagen"
        Me.btnImagen.Size = New System.Drawing.Size(75, 37)
        Me.btnImagen.TabIndex = 171
        Me.btnImagen.Text = "Imagen"
        Me.btnImagen.UseVisualStyleBackColor = True
        '
        'EditarNotaCompra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(754, 529)
        Me.Controls.Add(Me.btnImagen)
        Me.Controls.Add(Me.flpDerecha)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarNotaCompra"
        Me.Text = "Egreso"
        Me.flpDerecha.ResumeLayout(False)
        Me.grProyecto.ResumeLayout(False)
        Me.grProyecto.PerformLayout()
        Me.grPartida.ResumeLayout(False)
        Me.grPartida.PerformLayout()
        Me.grTotalesPartida.ResumeLayout(False)
        Me.grTotalesPartida.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtEmision As DORSANIA.General.Controles.Edicion.TextBoxFecha
Friend WithEvents lblEmision As System.Windows.Forms.Label
Friend WithEvents txtNumero As DORSANIA.General.Controles.Edicion.TextBox
Friend WithEvents lblNumero As System.Windows.Forms.Label
Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblDoc As System.Windows.Forms.Label
    Friend WithEvents cbbDoc As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents labelMonto As System.Windows.Forms.Label
    Friend WithEvents txtNombre As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtNit As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblNit As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblIVA As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grProyecto As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalLineas As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblLineas As System.Windows.Forms.Label
    Friend WithEvents btnLineas As System.Windows.Forms.Button
    Friend WithEvents grTotalesPartida As System.Windows.Forms.GroupBox
    Friend WithEvents lblDebe As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblHaber As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblTotal As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents grPartida As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalLineasPartida As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnLineasPartida As System.Windows.Forms.Button
    Friend WithEvents lblProveedor As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents btnEditar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbbPeriodoIva As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents flpDerecha As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents txtSerie As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblMonto As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents btnImagen As System.Windows.Forms.Button
    Friend WithEvents btnVer As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents labelProyectos As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnProyectos As System.Windows.Forms.Button

End Class
End Namespace
