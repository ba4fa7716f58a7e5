Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarCategoria
    Inherits FormEdicion

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnListas = New System.Windows.Forms.Button()
        Me.btnCamposAdicionales = New System.Windows.Forms.Button()
        Me.grpLimites = New System.Windows.Forms.GroupBox()
        Me.cbbGrupo = New General.Controles.Edicion.ComboBox()
        Me.lblGrupo = New System.Windows.Forms.Label()
        Me.txtCategoria = New General.Controles.Edicion.TextBox()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grLimiteDescuento = New System.Windows.Forms.GroupBox()
        Me.txtPorcentaje = New General.Controles.TextBoxDecimal()
        Me.txtMonto = New General.Controles.TextBoxDecimal()
        Me.rbMonto = New System.Windows.Forms.RadioButton()
        Me.rbPorcentaje = New System.Windows.Forms.RadioButton()
        Me.rbDesactivado = New System.Windows.Forms.RadioButton()
        Me.grpLimites.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grLimiteDescuento.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(158, 233)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(145, 37)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(309, 233)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(145, 37)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnListas
        '
        Me.btnListas.Location = New System.Drawing.Point(11, 59)
        Me.btnListas.Name = "btnListas"
        Me.btnListas.Size = New System.Drawing.Size(114, 30)
        Me.btnListas.TabIndex = 1
        Me.btnListas.Text = "Listas de Precios"
        Me.btnListas.UseVisualStyleBackColor = True
        '
        'btnCamposAdicionales
        '
        Me.btnCamposAdicionales.Location = New System.Drawing.Point(11, 23)
        Me.btnCamposAdicionales.Name = "btnCamposAdicionales"
        Me.btnCamposAdicionales.Size = New System.Drawing.Size(114, 30)
        Me.btnCamposAdicionales.TabIndex = 0
        Me.btnCamposAdicionales.Text = "Campos Adicionales"
        Me.btnCamposAdicionales.UseVisualStyleBackColor = True
        '
        'grpLimites
        '
        Me.grpLimites.Controls.Add(Me.cbbGrupo)
        Me.grpLimites.Controls.Add(Me.lblGrupo)
        Me.grpLimites.Controls.Add(Me.txtCategoria)
        Me.grpLimites.Controls.Add(Me.lblNombre)
        Me.grpLimites.Location = New System.Drawing.Point(12, 12)
        Me.grpLimites.Name = "grpLimites"
        Me.grpLimites.Size = New System.Drawing.Size(410, 103)
        Me.grpLimites.TabIndex = 0
        Me.grpLimites.TabStop = False
        Me.grpLimites.Text = "Datos Generales"
        '
        'cbbGrupo
        '
        Me.cbbGrupo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbGrupo.FormattingEnabled = True
        Me.cbbGrupo.Location = New System.Drawing.Point(59, 26)
        Me.cbbGrupo.Name = "cbbGrupo"
        Me.cbbGrupo.restrict_values = True
        Me.cbbGrupo.Size = New System.Drawing.Size(324, 21)
        Me.cbbGrupo.TabIndex = 6
        '
        'lblGrupo
        '
        Me.lblGrupo.AutoSize = True
        Me.lblGrupo.Location = New System.Drawing.Point(6, 29)
        Me.lblGrupo.Name = "lblGrupo"
        Me.lblGrupo.Size = New System.Drawing.Size(39, 13)
        Me.lblGrupo.TabIndex = 9
        Me.lblGrupo.Text = "Grupo:"
        '
        'txtCategoria
        '
        Me.txtCategoria.Location = New System.Drawing.Point(59, 53)
        Me.txtCategoria.MaxLength = 200
        Me.txtCategoria.Name = "txtCategoria"
        Me.txtCategoria.Size = New System.Drawing.Size(324, 20)
        Me.txtCategoria.TabIndex = 8
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(6, 56)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(47, 13)
        Me.lblNombre.TabIndex = 7
        Me.lblNombre.Text = "Nombre:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnCamposAdicionales)
        Me.GroupBox2.Controls.Add(Me.btnListas)
        Me.GroupBox2.Location = New System.Drawing.Point(428, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(137, 103)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Configurar"
        '
        'grLimiteDescuento
        '
        Me.grLimiteDescuento.Controls.Add(Me.txtPorcentaje)
        Me.grLimiteDescuento.Controls.Add(Me.txtMonto)
        Me.grLimiteDescuento.Controls.Add(Me.rbMonto)
        Me.grLimiteDescuento.Controls.Add(Me.rbPorcentaje)
        Me.grLimiteDescuento.Controls.Add(Me.rbDesactivado)
        Me.grLimiteDescuento.Location = New System.Drawing.Point(12, 121)
        Me.grLimiteDescuento.Name = "grLimiteDescuento"
        Me.grLimiteDescuento.Size = New System.Drawing.Size(410, 94)
        Me.grLimiteDescuento.TabIndex = 1
        Me.grLimiteDescuento.TabStop = False
        Me.grLimiteDescuento.Text = "Límite de Descuento"
        '
        'txtPorcentaje
        '
        Me.txtPorcentaje.decimales = 3
        Me.txtPorcentaje.Formato = "g"
        Me.txtPorcentaje.Location = New System.Drawing.Point(120, 53)
        Me.txtPorcentaje.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPorcentaje.Name = "txtPorcentaje"
        Me.txtPorcentaje.Size = New System.Drawing.Size(119, 20)
        Me.txtPorcentaje.TabIndex = 5
        '
        'txtMonto
        '
        Me.txtMonto.decimales = 2
        Me.txtMonto.Formato = "g"
        Me.txtMonto.Location = New System.Drawing.Point(245, 53)
        Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(138, 20)
        Me.txtMonto.TabIndex = 4
        '
        'rbMonto
        '
        Me.rbMonto.AutoSize = True
        Me.rbMonto.Location = New System.Drawing.Point(245, 31)
        Me.rbMonto.Name = "rbMonto"
        Me.rbMonto.Size = New System.Drawing.Size(55, 17)
        Me.rbMonto.TabIndex = 2
        Me.rbMonto.Text = "&Monto"
        Me.rbMonto.UseVisualStyleBackColor = True
        '
        'rbPorcentaje
        '
        Me.rbPorcentaje.AutoSize = True
        Me.rbPorcentaje.Location = New System.Drawing.Point(120, 30)
        Me.rbPorcentaje.Name = "rbPorcentaje"
        Me.rbPorcentaje.Size = New System.Drawing.Size(76, 17)
        Me.rbPorcentaje.TabIndex = 1
        Me.rbPorcentaje.Text = "&Porcentaje"
        Me.rbPorcentaje.UseVisualStyleBackColor = True
        '
        'rbDesactivado
        '
        Me.rbDesactivado.AutoSize = True
        Me.rbDesactivado.Checked = True
        Me.rbDesactivado.Location = New System.Drawing.Point(20, 31)
        Me.rbDesactivado.Name = "rbDesactivado"
        Me.rbDesactivado.Size = New System.Drawing.Size(85, 17)
        Me.rbDesactivado.TabIndex = 0
        Me.rbDesactivado.TabStop = True
        Me.rbDesactivado.Text = "&Desactivado"
        Me.rbDesactivado.UseVisualStyleBackColor = True
        '
        'EditarCategoria
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(579, 286)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.grLimiteDescuento)
        Me.Controls.Add(Me.grpLimites)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGuardar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarCategoria"
        Me.Text = "EditarCategoria"
        Me.grpLimites.ResumeLayout(False)
        Me.grpLimites.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.grLimiteDescuento.ResumeLayout(False)
        Me.grLimiteDescuento.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnListas As System.Windows.Forms.Button
    Friend WithEvents btnCamposAdicionales As System.Windows.Forms.Button
    Friend WithEvents grpLimites As System.Windows.Forms.GroupBox
    Friend WithEvents cbbGrupo As General.Controles.Edicion.ComboBox
    Friend WithEvents lblGrupo As System.Windows.Forms.Label
    Friend WithEvents txtCategoria As General.Controles.Edicion.TextBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grLimiteDescuento As System.Windows.Forms.GroupBox
    Friend WithEvents rbMonto As System.Windows.Forms.RadioButton
    Friend WithEvents rbPorcentaje As System.Windows.Forms.RadioButton
    Friend WithEvents rbDesactivado As System.Windows.Forms.RadioButton
    Friend WithEvents txtMonto As General.Controles.TextBoxDecimal
    Friend WithEvents txtPorcentaje As General.Controles.TextBoxDecimal
End Class
End Namespace
