Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarPoliza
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblDebe = New DORSANIA.General.Controles.LabelFormato()
        Me.lblHaber = New DORSANIA.General.Controles.LabelFormato()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtConcepto = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblEmision = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grItems = New System.Windows.Forms.GroupBox()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chbPresupuesto = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.txtEscenario = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chbFiscal = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.chbApertura = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.btnDuplicar = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grProyecto = New System.Windows.Forms.GroupBox()
        Me.lblLineasProyectos = New DORSANIA.General.Controles.LabelFormato()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnLineasProyectos = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.grItems.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grProyecto.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblDebe)
        Me.GroupBox1.Controls.Add(Me.lblHaber)
        Me.GroupBox1.Controls.Add(Me.lblTotal)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Location = New System.Drawing.Point(359, 70)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(226, 109)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Totales"
        '
        'lblDebe
        '
        Me.lblDebe.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDebe.Location = New System.Drawing.Point(91, 25)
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
        Me.lblHaber.Location = New System.Drawing.Point(91, 48)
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
        Me.lblTotal.Location = New System.Drawing.Point(91, 71)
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
        Me.Label9.Location = New System.Drawing.Point(23, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 17)
        Me.Label9.TabIndex = 136
        Me.Label9.Text = "Debe:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 48)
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
        Me.Label7.Location = New System.Drawing.Point(22, 71)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 24)
        Me.Label7.TabIndex = 134
        Me.Label7.Text = "Saldo:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(125, 23)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(77, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(15, 129)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(67, 17)
        Me.lblDescripcion.TabIndex = 147
        Me.lblDescripcion.Text = "Descripción:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'txtConcepto
        '
        Me.txtConcepto.Location = New System.Drawing.Point(15, 149)
        Me.txtConcepto.MaxLength = 200
        Me.txtConcepto.Multiline = True
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtConcepto.Size = New System.Drawing.Size(294, 135)
        Me.txtConcepto.TabIndex = 5
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(79, 66)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(143, 20)
        Me.txtEmision.TabIndex = 2
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEmision
        '
        Me.lblEmision.AutoSize = True
        Me.lblEmision.Location = New System.Drawing.Point(15, 69)
        Me.lblEmision.Name = "lblEmision"
        Me.lblEmision.Size = New System.Drawing.Size(39, 17)
        Me.lblEmision.TabIndex = 143
        Me.lblEmision.Text = "Fecha:"
        Me.lblEmision.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(79, 40)
        Me.txtNumero.MaxLength = 200
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(143, 20)
        Me.txtNumero.TabIndex = 0
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(15, 43)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 141
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(240, 337)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(160, 37)
        Me.btnGuardar.TabIndex = 6
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(406, 337)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(160, 37)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'grItems
        '
        Me.grItems.Controls.Add(Me.lblTotalLineas)
        Me.grItems.Controls.Add(Me.lblLineas)
        Me.grItems.Controls.Add(Me.btnLineas)
        Me.grItems.Location = New System.Drawing.Point(359, 185)
        Me.grItems.Name = "grItems"
        Me.grItems.Size = New System.Drawing.Size(226, 64)
        Me.grItems.TabIndex = 3
        Me.grItems.TabStop = False
        Me.grItems.Text = "Detalle"
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.Location = New System.Drawing.Point(69, 31)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(51, 17)
        Me.lblTotalLineas.TabIndex = 139
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(22, 31)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(41, 17)
        Me.lblLineas.TabIndex = 136
        Me.lblLineas.Text = "Líneas:"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'btnGenerar
        '
        Me.btnGenerar.Enabled = False
        Me.btnGenerar.Location = New System.Drawing.Point(107, 19)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(100, 28)
        Me.btnGenerar.TabIndex = 1
        Me.btnGenerar.Text = "Generar Apertura"
        Me.btnGenerar.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chbPresupuesto)
        Me.GroupBox3.Controls.Add(Me.txtEscenario)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.chbFiscal)
        Me.GroupBox3.Controls.Add(Me.lblNumero)
        Me.GroupBox3.Controls.Add(Me.txtNumero)
        Me.GroupBox3.Controls.Add(Me.lblEmision)
        Me.GroupBox3.Controls.Add(Me.txtEmision)
        Me.GroupBox3.Controls.Add(Me.lblDescripcion)
        Me.GroupBox3.Controls.Add(Me.txtConcepto)
        Me.GroupBox3.Location = New System.Drawing.Point(32, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(321, 300)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Datos Generales"
        '
        'chbPresupuesto
        '
        Me.chbPresupuesto.AutoSize = True
        Me.chbPresupuesto.Location = New System.Drawing.Point(228, 68)
        Me.chbPresupuesto.Name = "chbPresupuesto"
        Me.chbPresupuesto.Size = New System.Drawing.Size(85, 17)
        Me.chbPresupuesto.TabIndex = 3
        Me.chbPresupuesto.Text = "Presupuesto"
        Me.chbPresupuesto.UseVisualStyleBackColor = True
        '
        'txtEscenario
        '
        Me.txtEscenario.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtEscenario.BackColor = System.Drawing.SystemColors.Window
        Me.txtEscenario.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEscenario.Location = New System.Drawing.Point(79, 92)
        Me.txtEscenario.MaxLength = 200
        Me.txtEscenario.Name = "txtEscenario"
        Me.txtEscenario.Size = New System.Drawing.Size(230, 20)
        Me.txtEscenario.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 95)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(58, 17)
        Me.Label10.TabIndex = 169
        Me.Label10.Text = "Escenario:"
        Me.Label10.UseCompatibleTextRendering = True
        '
        'chbFiscal
        '
        Me.chbFiscal.AutoSize = True
        Me.chbFiscal.Location = New System.Drawing.Point(228, 42)
        Me.chbFiscal.Name = "chbFiscal"
        Me.chbFiscal.Size = New System.Drawing.Size(53, 17)
        Me.chbFiscal.TabIndex = 1
        Me.chbFiscal.Text = "Fiscal"
        Me.chbFiscal.UseVisualStyleBackColor = True
        '
        'chbApertura
        '
        Me.chbApertura.AutoSize = True
        Me.chbApertura.Location = New System.Drawing.Point(22, 26)
        Me.chbApertura.Name = "chbApertura"
        Me.chbApertura.Size = New System.Drawing.Size(66, 17)
        Me.chbApertura.TabIndex = 0
        Me.chbApertura.Text = "Apertura"
        Me.chbApertura.UseVisualStyleBackColor = True
        '
        'btnDuplicar
        '
        Me.btnDuplicar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDuplicar.Enabled = False
        Me.btnDuplicar.Location = New System.Drawing.Point(74, 337)
        Me.btnDuplicar.Name = "btnDuplicar"
        Me.btnDuplicar.Size = New System.Drawing.Size(160, 37)
        Me.btnDuplicar.TabIndex = 5
        Me.btnDuplicar.Text = "&Duplicar"
        Me.btnDuplicar.UseCompatibleTextRendering = True
        Me.btnDuplicar.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnGenerar)
        Me.GroupBox2.Controls.Add(Me.chbApertura)
        Me.GroupBox2.Location = New System.Drawing.Point(359, 7)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(226, 57)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'grProyecto
        '
        Me.grProyecto.Controls.Add(Me.lblLineasProyectos)
        Me.grProyecto.Controls.Add(Me.Label1)
        Me.grProyecto.Controls.Add(Me.btnLineasProyectos)
        Me.grProyecto.Location = New System.Drawing.Point(359, 255)
        Me.grProyecto.Name = "grProyecto"
        Me.grProyecto.Size = New System.Drawing.Size(226, 58)
        Me.grProyecto.TabIndex = 8
        Me.grProyecto.TabStop = False
        Me.grProyecto.Text = "Distribución Proyectos"
        '
        'lblLineasProyectos
        '
        Me.lblLineasProyectos.AutoSize = True
        Me.lblLineasProyectos.Location = New System.Drawing.Point(69, 29)
        Me.lblLineasProyectos.Name = "lblLineasProyectos"
        Me.lblLineasProyectos.Size = New System.Drawing.Size(10, 17)
        Me.lblLineasProyectos.TabIndex = 139
        Me.lblLineasProyectos.Text = "0"
        Me.lblLineasProyectos.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 17)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "Líneas:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'btnLineasProyectos
        '
        Me.btnLineasProyectos.Enabled = False
        Me.btnLineasProyectos.Location = New System.Drawing.Point(125, 21)
        Me.btnLineasProyectos.Name = "btnLineasProyectos"
        Me.btnLineasProyectos.Size = New System.Drawing.Size(78, 28)
        Me.btnLineasProyectos.TabIndex = 0
        Me.btnLineasProyectos.Text = "Agregar (F2)"
        Me.btnLineasProyectos.UseVisualStyleBackColor = True
        '
        'EditarPoliza
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(624, 386)
        Me.Controls.Add(Me.grProyecto)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnDuplicar)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.grItems)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.GroupBox1)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarPoliza"
        Me.Text = "Editar Poliza"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grItems.ResumeLayout(False)
        Me.grItems.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grProyecto.ResumeLayout(False)
        Me.grProyecto.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnLineas As System.Windows.Forms.Button
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtConcepto As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtEmision As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblEmision As System.Windows.Forms.Label
    Friend WithEvents txtNumero As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents grItems As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalLineas As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblLineas As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDebe As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblHaber As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblTotal As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents chbFiscal As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents chbApertura As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents txtEscenario As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnDuplicar As System.Windows.Forms.Button
    Friend WithEvents chbPresupuesto As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grProyecto As System.Windows.Forms.GroupBox
    Friend WithEvents lblLineasProyectos As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnLineasProyectos As System.Windows.Forms.Button
End Class
End Namespace
