Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarRetencion
    Inherits DORSANIA.Gui.FormEdicion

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
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.flpDerecha = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.grTotalesPartida = New System.Windows.Forms.GroupBox()
        Me.lblTotalLineasPartida = New DORSANIA.General.Controles.LabelFormato()
        Me.lblDebe = New DORSANIA.General.Controles.LabelFormato()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblHaber = New DORSANIA.General.Controles.LabelFormato()
        Me.btnLineasPartida = New System.Windows.Forms.Button()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.grProyecto = New System.Windows.Forms.GroupBox()
        Me.lblProyectos = New DORSANIA.General.Controles.LabelFormato()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnLineasProyectos = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbbPeriodoIva = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtMonto = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.lblEmision = New System.Windows.Forms.Label()
        Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.labelMonto = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnVer = New System.Windows.Forms.Button()
        Me.btnQuitar = New System.Windows.Forms.Button()
        Me.lblContacto = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.labelContacto = New System.Windows.Forms.Label()
        Me.lblNit = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNit = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnImagen = New System.Windows.Forms.Button()
        Me.flpDerecha.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grTotalesPartida.SuspendLayout()
        Me.grProyecto.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(402, 419)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(173, 37)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'flpDerecha
        '
        Me.flpDerecha.Controls.Add(Me.GroupBox3)
        Me.flpDerecha.Controls.Add(Me.grTotalesPartida)
        Me.flpDerecha.Controls.Add(Me.grProyecto)
        Me.flpDerecha.Location = New System.Drawing.Point(444, 26)
        Me.flpDerecha.Name = "flpDerecha"
        Me.flpDerecha.Size = New System.Drawing.Size(236, 356)
        Me.flpDerecha.TabIndex = 2
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblTotalLineas)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.btnLineas)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(226, 70)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Detalle Documento"
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.AutoSize = True
        Me.lblTotalLineas.Location = New System.Drawing.Point(69, 31)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineas.TabIndex = 139
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 17)
        Me.Label2.TabIndex = 136
        Me.Label2.Text = "Líneas:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(113, 23)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(91, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'grTotalesPartida
        '
        Me.grTotalesPartida.Controls.Add(Me.lblTotalLineasPartida)
        Me.grTotalesPartida.Controls.Add(Me.lblDebe)
        Me.grTotalesPartida.Controls.Add(Me.Label1)
        Me.grTotalesPartida.Controls.Add(Me.lblHaber)
        Me.grTotalesPartida.Controls.Add(Me.btnLineasPartida)
        Me.grTotalesPartida.Controls.Add(Me.lblTotal)
        Me.grTotalesPartida.Controls.Add(Me.Label9)
        Me.grTotalesPartida.Controls.Add(Me.Label8)
        Me.grTotalesPartida.Controls.Add(Me.Label7)
        Me.grTotalesPartida.Location = New System.Drawing.Point(3, 79)
        Me.grTotalesPartida.Name = "grTotalesPartida"
        Me.grTotalesPartida.Size = New System.Drawing.Size(226, 125)
        Me.grTotalesPartida.TabIndex = 2
        Me.grTotalesPartida.TabStop = False
        Me.grTotalesPartida.Text = "Totales"
        '
        'lblTotalLineasPartida
        '
        Me.lblTotalLineasPartida.AutoSize = True
        Me.lblTotalLineasPartida.Location = New System.Drawing.Point(69, 27)
        Me.lblTotalLineasPartida.Name = "lblTotalLineasPartida"
        Me.lblTotalLineasPartida.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineasPartida.TabIndex = 139
        Me.lblTotalLineasPartida.Text = "0"
        Me.lblTotalLineasPartida.UseCompatibleTextRendering = True
        '
        'lblDebe
        '
        Me.lblDebe.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDebe.Location = New System.Drawing.Point(90, 56)
        Me.lblDebe.Name = "lblDebe"
        Me.lblDebe.Size = New System.Drawing.Size(111, 17)
        Me.lblDebe.TabIndex = 139
        Me.lblDebe.Text = "Q 0.00"
        Me.lblDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDebe.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 17)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "Líneas:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'lblHaber
        '
        Me.lblHaber.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHaber.Location = New System.Drawing.Point(90, 71)
        Me.lblHaber.Name = "lblHaber"
        Me.lblHaber.Size = New System.Drawing.Size(111, 17)
        Me.lblHaber.TabIndex = 138
        Me.lblHaber.Text = "Q 0.00"
        Me.lblHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblHaber.UseCompatibleTextRendering = True
        '
        'btnLineasPartida
        '
        Me.btnLineasPartida.Enabled = False
        Me.btnLineasPartida.Location = New System.Drawing.Point(113, 19)
        Me.btnLineasPartida.Name = "btnLineasPartida"
        Me.btnLineasPartida.Size = New System.Drawing.Size(91, 28)
        Me.btnLineasPartida.TabIndex = 0
        Me.btnLineasPartida.Text = "Agregar (F2)"
        Me.btnLineasPartida.UseVisualStyleBackColor = True
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(90, 85)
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
        Me.Label9.Location = New System.Drawing.Point(22, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 17)
        Me.Label9.TabIndex = 136
        Me.Label9.Text = "Debe:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(22, 71)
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
        Me.Label7.Location = New System.Drawing.Point(21, 85)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 24)
        Me.Label7.TabIndex = 134
        Me.Label7.Text = "Saldo:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'grProyecto
        '
        Me.grProyecto.Controls.Add(Me.lblProyectos)
        Me.grProyecto.Controls.Add(Me.Label4)
        Me.grProyecto.Controls.Add(Me.btnLineasProyectos)
        Me.grProyecto.Location = New System.Drawing.Point(3, 210)
        Me.grProyecto.Name = "grProyecto"
        Me.grProyecto.Size = New System.Drawing.Size(226, 70)
        Me.grProyecto.TabIndex = 7
        Me.grProyecto.TabStop = False
        Me.grProyecto.Text = "Distribución Proyectos"
        '
        'lblProyectos
        '
        Me.lblProyectos.AutoSize = True
        Me.lblProyectos.Location = New System.Drawing.Point(69, 37)
        Me.lblProyectos.Name = "lblProyectos"
        Me.lblProyectos.Size = New System.Drawing.Size(10, 17)
        Me.lblProyectos.TabIndex = 139
        Me.lblProyectos.Text = "0"
        Me.lblProyectos.UseCompatibleTextRendering = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 17)
        Me.Label4.TabIndex = 136
        Me.Label4.Text = "Líneas:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'btnLineasProyectos
        '
        Me.btnLineasProyectos.Enabled = False
        Me.btnLineasProyectos.Location = New System.Drawing.Point(113, 29)
        Me.btnLineasProyectos.Name = "btnLineasProyectos"
        Me.btnLineasProyectos.Size = New System.Drawing.Size(91, 28)
        Me.btnLineasProyectos.TabIndex = 0
        Me.btnLineasProyectos.Text = "Agregar (F4)"
        Me.btnLineasProyectos.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cbbPeriodoIva)
        Me.GroupBox2.Controls.Add(Me.txtMonto)
        Me.GroupBox2.Controls.Add(Me.txtDescripcion)
        Me.GroupBox2.Controls.Add(Me.lblNumero)
        Me.GroupBox2.Controls.Add(Me.txtNumero)
        Me.GroupBox2.Controls.Add(Me.lblDescripcion)
        Me.GroupBox2.Controls.Add(Me.lblEmision)
        Me.GroupBox2.Controls.Add(Me.txtEmision)
        Me.GroupBox2.Controls.Add(Me.labelMonto)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 200)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(426, 202)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "&Documento"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 17)
        Me.Label3.TabIndex = 174
        Me.Label3.Text = "Período IVA:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'cbbPeriodoIva
        '
        Me.cbbPeriodoIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbPeriodoIva.FormattingEnabled = True
        Me.cbbPeriodoIva.Location = New System.Drawing.Point(91, 77)
        Me.cbbPeriodoIva.Name = "cbbPeriodoIva"
        Me.cbbPeriodoIva.restrict_values = False
        Me.cbbPeriodoIva.Size = New System.Drawing.Size(122, 21)
        Me.cbbPeriodoIva.TabIndex = 2
        '
        'txtMonto
        '
        Me.txtMonto.decimales = 2
        Me.txtMonto.Formato = "g"
        Me.txtMonto.Location = New System.Drawing.Point(91, 114)
        Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.ReadOnly = True
        Me.txtMonto.Size = New System.Drawing.Size(100, 20)
        Me.txtMonto.TabIndex = 3
        '
        'txtDescripcion
        '
        Me.txtDescripcion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescripcion.Location = New System.Drawing.Point(91, 140)
        Me.txtDescripcion.MaxLength = 200
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(325, 42)
        Me.txtDescripcion.TabIndex = 4
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(20, 28)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 50
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(91, 25)
        Me.txtNumero.MaxLength = 200
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(131, 20)
        Me.txtNumero.TabIndex = 0
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(20, 143)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(67, 17)
        Me.lblDescripcion.TabIndex = 117
        Me.lblDescripcion.Text = "Descripción:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'lblEmision
        '
        Me.lblEmision.AutoSize = True
        Me.lblEmision.Location = New System.Drawing.Point(20, 54)
        Me.lblEmision.Name = "lblEmision"
        Me.lblEmision.Size = New System.Drawing.Size(48, 17)
        Me.lblEmision.TabIndex = 55
        Me.lblEmision.Text = "Emisión:"
        Me.lblEmision.UseCompatibleTextRendering = True
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(91, 51)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(87, 20)
        Me.txtEmision.TabIndex = 1
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelMonto
        '
        Me.labelMonto.AutoSize = True
        Me.labelMonto.Location = New System.Drawing.Point(20, 117)
        Me.labelMonto.Name = "labelMonto"
        Me.labelMonto.Size = New System.Drawing.Size(39, 17)
        Me.labelMonto.TabIndex = 69
        Me.labelMonto.Text = "Monto:"
        Me.labelMonto.UseCompatibleTextRendering = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnVer)
        Me.GroupBox1.Controls.Add(Me.btnQuitar)
        Me.GroupBox1.Controls.Add(Me.lblContacto)
        Me.GroupBox1.Controls.Add(Me.btnBuscar)
        Me.GroupBox1.Controls.Add(Me.btnEditar)
        Me.GroupBox1.Controls.Add(Me.labelContacto)
        Me.GroupBox1.Controls.Add(Me.lblNit)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Controls.Add(Me.txtNit)
        Me.GroupBox1.Controls.Add(Me.txtNombre)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 182)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "C&liente"
        '
        'btnVer
        '
        Me.btnVer.Location = New System.Drawing.Point(379, 28)
        Me.btnVer.Name = "btnVer"
        Me.btnVer.Size = New System.Drawing.Size(37, 23)
        Me.btnVer.TabIndex = 179
        Me.btnVer.Text = "Ver"
        Me.btnVer.UseVisualStyleBackColor = True
        '
        'btnQuitar
        '
        Me.btnQuitar.Location = New System.Drawing.Point(341, 137)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitar.TabIndex = 6
        Me.btnQuitar.Text = "&Quitar"
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'lblContacto
        '
        Me.lblContacto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblContacto.Location = New System.Drawing.Point(91, 112)
        Me.lblContacto.Name = "lblContacto"
        Me.lblContacto.Size = New System.Drawing.Size(325, 20)
        Me.lblContacto.TabIndex = 174
        Me.lblContacto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(271, 137)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 5
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(201, 137)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 4
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'labelContacto
        '
        Me.labelContacto.AutoSize = True
        Me.labelContacto.Location = New System.Drawing.Point(23, 116)
        Me.labelContacto.Name = "labelContacto"
        Me.labelContacto.Size = New System.Drawing.Size(43, 17)
        Me.labelContacto.TabIndex = 176
        Me.labelContacto.Text = "Cliente:"
        Me.labelContacto.UseCompatibleTextRendering = True
        '
        'lblNit
        '
        Me.lblNit.AutoSize = True
        Me.lblNit.Location = New System.Drawing.Point(20, 33)
        Me.lblNit.Name = "lblNit"
        Me.lblNit.Size = New System.Drawing.Size(26, 17)
        Me.lblNit.TabIndex = 108
        Me.lblNit.Text = "NIT:"
        Me.lblNit.UseCompatibleTextRendering = True
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(20, 59)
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
        Me.btnGuardar.Location = New System.Drawing.Point(220, 419)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(176, 37)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnImagen
        '
        Me.btnImagen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnImagen.Enabled = False
        Me.btnImagen.Location = New System.Drawing.Point(139, 419)
        Me.btnImagen.Name = "btnImagen"
        Me.btnImagen.Size = New System.Drawing.Size(75, 37)
        Me.btnImagen.TabIndex = 171
        Me.btnImagen.Text = "Imagen"
        Me.btnImagen.UseVisualStyleBackColor = True
        '
        'EditarRetencion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(694, 471)
        Me.Controls.Add(Me.btnImagen)
        Me.Controls.Add(Me.flpDerecha)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarRetencion"
        Me.Text = "Retencion"
        Me.flpDerecha.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grTotalesPartida.ResumeLayout(False)
        Me.grTotalesPartida.PerformLayout()
        Me.grProyecto.ResumeLayout(False)
        Me.grProyecto.PerformLayout()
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
    Friend WithEvents labelMonto As System.Windows.Forms.Label
    Friend WithEvents txtNombre As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtNit As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblNit As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grTotalesPartida As System.Windows.Forms.GroupBox
    Friend WithEvents lblDebe As General.Controles.LabelFormato
    Friend WithEvents lblHaber As General.Controles.LabelFormato
    Friend WithEvents lblTotal As General.Controles.LabelFormato
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblTotalLineasPartida As General.Controles.LabelFormato
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnLineasPartida As System.Windows.Forms.Button
    Friend WithEvents lblContacto As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents btnEditar As System.Windows.Forms.Button
    Friend WithEvents labelContacto As System.Windows.Forms.Label
    Friend WithEvents flpDerecha As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnQuitar As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalLineas As General.Controles.LabelFormato
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnLineas As System.Windows.Forms.Button
    Friend WithEvents txtMonto As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbbPeriodoIva As General.Controles.Edicion.ComboBox
    Friend WithEvents btnVer As System.Windows.Forms.Button
    Friend WithEvents btnImagen As System.Windows.Forms.Button
    Friend WithEvents grProyecto As System.Windows.Forms.GroupBox
    Friend WithEvents lblProyectos As General.Controles.LabelFormato
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnLineasProyectos As System.Windows.Forms.Button
End Class
End Namespace
