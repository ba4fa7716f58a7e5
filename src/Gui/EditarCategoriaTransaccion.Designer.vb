Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarCategoriaTransaccion
    Inherits FormEdicion

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtCategoria = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.labelNombre = New System.Windows.Forms.Label()
        Me.labelTipo = New System.Windows.Forms.Label()
        Me.cbbTipo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Enabled = false
        Me.btnGuardar.Location = New System.Drawing.Point(93, 84)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(116, 37)
        Me.btnGuardar.TabIndex = 2
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = true
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(215, 84)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(116, 37)
        Me.btnCerrar.TabIndex = 3
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = true
        '
        'txtCategoria
        '
        Me.txtCategoria.Location = New System.Drawing.Point(69, 45)
        Me.txtCategoria.MaxLength = 200
        Me.txtCategoria.Name = "txtCategoria"
        Me.txtCategoria.Size = New System.Drawing.Size(324, 20)
        Me.txtCategoria.TabIndex = 1
        '
        'labelNombre
        '
        Me.labelNombre.AutoSize = true
        Me.labelNombre.Location = New System.Drawing.Point(16, 48)
        Me.labelNombre.Name = "labelNombre"
        Me.labelNombre.Size = New System.Drawing.Size(47, 13)
        Me.labelNombre.TabIndex = 9
        Me.labelNombre.Text = "Nombre:"
        '
        'labelTipo
        '
        Me.labelTipo.AutoSize = true
        Me.labelTipo.Location = New System.Drawing.Point(32, 22)
        Me.labelTipo.Name = "labelTipo"
        Me.labelTipo.Size = New System.Drawing.Size(31, 13)
        Me.labelTipo.TabIndex = 11
        Me.labelTipo.Text = "Tipo:"
        '
        'cbbTipo
        '
        Me.cbbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipo.FormattingEnabled = true
        Me.cbbTipo.Location = New System.Drawing.Point(69, 19)
        Me.cbbTipo.Name = "cbbTipo"
        Me.cbbTipo.restrict_values = false
        Me.cbbTipo.Size = New System.Drawing.Size(324, 21)
        Me.cbbTipo.TabIndex = 0
        '
        'EditarCategoriaTransaccion
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(409, 133)
        Me.Controls.Add(Me.cbbTipo)
        Me.Controls.Add(Me.labelTipo)
        Me.Controls.Add(Me.txtCategoria)
        Me.Controls.Add(Me.labelNombre)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGuardar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = true
        Me.Name = "EditarCategoriaTransaccion"
        Me.Text = "EditarCategoria"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtCategoria As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents labelNombre As System.Windows.Forms.Label
    Friend WithEvents labelTipo As System.Windows.Forms.Label
    Friend WithEvents cbbTipo As DORSANIA.General.Controles.Edicion.ComboBox
End Class
End Namespace
