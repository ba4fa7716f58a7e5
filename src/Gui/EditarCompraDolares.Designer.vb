Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarCompraDolares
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
    Me.grEmpresa = New System.Windows.Forms.GroupBox()
    Me.cbbEmpresa = New DORSANIA.General.Controles.Edicion.ComboBox()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.chkanulado = New DORSANIA.General.Controles.Edicion.CheckBox()
    Me.txtSerie = New DORSANIA.General.Controles.Edicion.TextBox()
    Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
    Me.lblNombre = New System.Windows.Forms.Label()
    Me.lblNumero = New System.Windows.Forms.Label()
    Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
    Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
    Me.lblDescripcion = New System.Windows.Forms.Label()
    Me.lblEmision = New System.Windows.Forms.Label()
    Me.txtMonto = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
    Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
    Me.lblMonto = New System.Windows.Forms.Label()
    Me.cbbVence = New DORSANIA.General.Controles.Edicion.ComboBox()
    Me.lblVence = New System.Windows.Forms.Label()
    Me.btnGuardar = New System.Windows.Forms.Button()
    Me.flpDerecha.SuspendLayout()
    Me.grPartida.SuspendLayout()
    Me.grTotalesPartida.SuspendLayout()
    Me.grEmpresa.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.SuspendLayout()
    '
    'btnCerrar
    '
    Me.btnCerrar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
    Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCerrar.Location = New System.Drawing.Point(366, 309)
    Me.btnCerrar.Name = "btnCerrar"
    Me.btnCerrar.Size = New System.Drawing.Size(173, 37)
    Me.btnCerrar.TabIndex = 4
    Me.btnCerrar.Text = "&Cerrar"
    Me.btnCerrar.UseCompatibleTextRendering = True
    Me.btnCerrar.UseVisualStyleBackColor = True
    '
    'flpDerecha
    '
    Me.flpDerecha.Controls.Add(Me.grPartida)
    Me.flpDerecha.Controls.Add(Me.grTotalesPartida)
    Me.flpDerecha.Controls.Add(Me.grEmpresa)
    Me.flpDerecha.Location = New System.Drawing.Point(444, 12)
    Me.flpDerecha.Name = "flpDerecha"
    Me.flpDerecha.Size = New System.Drawing.Size(236, 279)
    Me.flpDerecha.TabIndex = 2
    '
    'grPartida
    '
    Me.grPartida.Controls.Add(Me.lblTotalLineasPartida)
    Me.grPartida.Controls.Add(Me.Label1)
    Me.grPartida.Controls.Add(Me.btnLineasPartida)
    Me.grPartida.Location = New System.Drawing.Point(3, 3)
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
    Me.grTotalesPartida.Location = New System.Drawing.Point(3, 79)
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
    'grEmpresa
    '
    Me.grEmpresa.Controls.Add(Me.cbbEmpresa)
    Me.grEmpresa.Location = New System.Drawing.Point(3, 208)
    Me.grEmpresa.Name = "grEmpresa"
    Me.grEmpresa.Size = New System.Drawing.Size(226, 62)
    Me.grEmpresa.TabIndex = 3
    Me.grEmpresa.TabStop = False
    Me.grEmpresa.Text = "Empresa"
    '
    'cbbEmpresa
    '
    Me.cbbEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbbEmpresa.FormattingEnabled = True
    Me.cbbEmpresa.Location = New System.Drawing.Point(17, 25)
    Me.cbbEmpresa.Name = "cbbEmpresa"
    Me.cbbEmpresa.restrict_values = False
    Me.cbbEmpresa.Size = New System.Drawing.Size(190, 21)
    Me.cbbEmpresa.TabIndex = 0
    Me.cbbEmpresa.TabStop = False
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.chkanulado)
    Me.GroupBox2.Controls.Add(Me.txtSerie)
    Me.GroupBox2.Controls.Add(Me.txtDescripcion)
    Me.GroupBox2.Controls.Add(Me.lblNombre)
    Me.GroupBox2.Controls.Add(Me.lblNumero)
    Me.GroupBox2.Controls.Add(Me.txtNumero)
    Me.GroupBox2.Controls.Add(Me.txtNombre)
    Me.GroupBox2.Controls.Add(Me.lblDescripcion)
    Me.GroupBox2.Controls.Add(Me.lblEmision)
    Me.GroupBox2.Controls.Add(Me.txtMonto)
    Me.GroupBox2.Controls.Add(Me.txtEmision)
    Me.GroupBox2.Controls.Add(Me.lblMonto)
    Me.GroupBox2.Controls.Add(Me.cbbVence)
    Me.GroupBox2.Controls.Add(Me.lblVence)
    Me.GroupBox2.Location = New System.Drawing.Point(15, 21)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(426, 245)
    Me.GroupBox2.TabIndex = 1
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "&Documento"
    '
    'chkanulado
    '
    Me.chkanulado.AutoSize = True
    Me.chkanulado.Location = New System.Drawing.Point(349, 34)
    Me.chkanulado.Name = "chkanulado"
    Me.chkanulado.Size = New System.Drawing.Size(65, 17)
    Me.chkanulado.TabIndex = 7
    Me.chkanulado.TabStop = False
    Me.chkanulado.Text = "&Anulada"
    Me.chkanulado.UseVisualStyleBackColor = True
    '
    'txtSerie
    '
    Me.txtSerie.BackColor = System.Drawing.SystemColors.Window
    Me.txtSerie.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.txtSerie.Location = New System.Drawing.Point(89, 32)
    Me.txtSerie.MaxLength = 30
    Me.txtSerie.Name = "txtSerie"
    Me.txtSerie.Size = New System.Drawing.Size(117, 20)
    Me.txtSerie.TabIndex = 0
    '
    'txtDescripcion
    '
    Me.txtDescripcion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.txtDescripcion.Location = New System.Drawing.Point(89, 164)
    Me.txtDescripcion.MaxLength = 200
    Me.txtDescripcion.Multiline = True
    Me.txtDescripcion.Name = "txtDescripcion"
    Me.txtDescripcion.Size = New System.Drawing.Size(325, 56)
    Me.txtDescripcion.TabIndex = 6
    '
    'lblNombre
    '
    Me.lblNombre.AutoSize = True
    Me.lblNombre.Location = New System.Drawing.Point(18, 87)
    Me.lblNombre.Name = "lblNombre"
    Me.lblNombre.Size = New System.Drawing.Size(48, 17)
    Me.lblNombre.TabIndex = 109
    Me.lblNombre.Text = "Nombre:"
    Me.lblNombre.UseCompatibleTextRendering = True
    '
    'lblNumero
    '
    Me.lblNumero.AutoSize = True
    Me.lblNumero.Location = New System.Drawing.Point(18, 35)
    Me.lblNumero.Name = "lblNumero"
    Me.lblNumero.Size = New System.Drawing.Size(48, 17)
    Me.lblNumero.TabIndex = 50
    Me.lblNumero.Text = "Número:"
    Me.lblNumero.UseCompatibleTextRendering = True
    '
    'txtNumero
    '
    Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
    Me.txtNumero.Location = New System.Drawing.Point(212, 32)
    Me.txtNumero.MaxLength = 200
    Me.txtNumero.Name = "txtNumero"
    Me.txtNumero.Size = New System.Drawing.Size(131, 20)
    Me.txtNumero.TabIndex = 1
    '
    'txtNombre
    '
    Me.txtNombre.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
    Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.txtNombre.Location = New System.Drawing.Point(89, 84)
    Me.txtNombre.MaxLength = 200
    Me.txtNombre.Name = "txtNombre"
    Me.txtNombre.Size = New System.Drawing.Size(325, 20)
    Me.txtNombre.TabIndex = 3
    '
    'lblDescripcion
    '
    Me.lblDescripcion.AutoSize = True
    Me.lblDescripcion.Location = New System.Drawing.Point(18, 167)
    Me.lblDescripcion.Name = "lblDescripcion"
    Me.lblDescripcion.Size = New System.Drawing.Size(67, 17)
    Me.lblDescripcion.TabIndex = 117
    Me.lblDescripcion.Text = "Descripción:"
    Me.lblDescripcion.UseCompatibleTextRendering = True
    '
    'lblEmision
    '
    Me.lblEmision.AutoSize = True
    Me.lblEmision.Location = New System.Drawing.Point(18, 61)
    Me.lblEmision.Name = "lblEmision"
    Me.lblEmision.Size = New System.Drawing.Size(48, 17)
    Me.lblEmision.TabIndex = 55
    Me.lblEmision.Text = "Emisión:"
    Me.lblEmision.UseCompatibleTextRendering = True
    '
    'txtMonto
    '
    Me.txtMonto.decimales = 2
    Me.txtMonto.Formato = "g"
    Me.txtMonto.Location = New System.Drawing.Point(89, 138)
    Me.txtMonto.MaxLength = 200
    Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtMonto.Name = "txtMonto"
    Me.txtMonto.Size = New System.Drawing.Size(101, 20)
    Me.txtMonto.TabIndex = 5
    '
    'txtEmision
    '
    Me.txtEmision.Location = New System.Drawing.Point(89, 58)
    Me.txtEmision.MaxLength = 20
    Me.txtEmision.Name = "txtEmision"
    Me.txtEmision.Size = New System.Drawing.Size(87, 20)
    Me.txtEmision.TabIndex = 2
    Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lblMonto
    '
    Me.lblMonto.AutoSize = True
    Me.lblMonto.Location = New System.Drawing.Point(18, 141)
    Me.lblMonto.Name = "lblMonto"
    Me.lblMonto.Size = New System.Drawing.Size(33, 17)
    Me.lblMonto.TabIndex = 69
    Me.lblMonto.Text = "Total:"
    Me.lblMonto.UseCompatibleTextRendering = True
    '
    'cbbVence
    '
    Me.cbbVence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbbVence.FormattingEnabled = True
    Me.cbbVence.Location = New System.Drawing.Point(89, 111)
    Me.cbbVence.Name = "cbbVence"
    Me.cbbVence.restrict_values = False
    Me.cbbVence.Size = New System.Drawing.Size(149, 21)
    Me.cbbVence.TabIndex = 4
    '
    'lblVence
    '
    Me.lblVence.AutoSize = True
    Me.lblVence.Location = New System.Drawing.Point(18, 114)
    Me.lblVence.Name = "lblVence"
    Me.lblVence.Size = New System.Drawing.Size(39, 17)
    Me.lblVence.TabIndex = 59
    Me.lblVence.Text = "Vence:"
    Me.lblVence.UseCompatibleTextRendering = True
    '
    'btnGuardar
    '
    Me.btnGuardar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
    Me.btnGuardar.Enabled = False
    Me.btnGuardar.Location = New System.Drawing.Point(186, 309)
    Me.btnGuardar.Name = "btnGuardar"
    Me.btnGuardar.Size = New System.Drawing.Size(176, 37)
    Me.btnGuardar.TabIndex = 3
    Me.btnGuardar.Text = "&Guardar"
    Me.btnGuardar.UseCompatibleTextRendering = True
    Me.btnGuardar.UseVisualStyleBackColor = True
    '
    'EditarVentaDolares
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CerrarButton = Me.btnCerrar
    Me.ClientSize = New System.Drawing.Size(699, 368)
    Me.Controls.Add(Me.flpDerecha)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.btnGuardar)
    Me.Controls.Add(Me.btnCerrar)
    Me.GuardarButton = Me.btnGuardar
    Me.KeyPreview = True
    Me.Name = "EditarVentaDolares"
    Me.Text = "Egreso"
    Me.flpDerecha.ResumeLayout(False)
    Me.grPartida.ResumeLayout(False)
    Me.grPartida.PerformLayout()
    Me.grTotalesPartida.ResumeLayout(False)
    Me.grTotalesPartida.PerformLayout()
    Me.grEmpresa.ResumeLayout(False)
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents txtEmision As DORSANIA.General.Controles.Edicion.TextBoxFecha
  Friend WithEvents lblEmision As System.Windows.Forms.Label
  Friend WithEvents txtNumero As DORSANIA.General.Controles.Edicion.TextBox
  Friend WithEvents lblNumero As System.Windows.Forms.Label
  Friend WithEvents btnGuardar As System.Windows.Forms.Button
  Friend WithEvents btnCerrar As System.Windows.Forms.Button
  Friend WithEvents lblVence As System.Windows.Forms.Label
  Friend WithEvents cbbVence As DORSANIA.General.Controles.Edicion.ComboBox
  Friend WithEvents txtMonto As DORSANIA.General.Controles.Edicion.TextBoxDecimal
  Friend WithEvents lblMonto As System.Windows.Forms.Label
  Friend WithEvents txtNombre As DORSANIA.General.Controles.Edicion.TextBox
  Friend WithEvents lblNombre As System.Windows.Forms.Label
  Friend WithEvents lblDescripcion As System.Windows.Forms.Label
  Friend WithEvents txtDescripcion As DORSANIA.General.Controles.Edicion.TextBox
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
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
  Friend WithEvents grEmpresa As System.Windows.Forms.GroupBox
  Friend WithEvents cbbEmpresa As DORSANIA.General.Controles.Edicion.ComboBox
  Friend WithEvents flpDerecha As System.Windows.Forms.FlowLayoutPanel
  Friend WithEvents txtSerie As DORSANIA.General.Controles.Edicion.TextBox
  Friend WithEvents chkanulado As DORSANIA.General.Controles.Edicion.CheckBox
End Class
End Namespace
