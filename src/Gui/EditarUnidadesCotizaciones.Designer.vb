Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarUnidadesCotizaciones
  Inherits Global.DORSANIA.Gui.FormEdicion

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.lblNombre = New System.Windows.Forms.Label()
    Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
    Me.btnGuardar = New System.Windows.Forms.Button()
    Me.btnCerrar = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'lblNombre
    '
    Me.lblNombre.AutoSize = True
    Me.lblNombre.Location = New System.Drawing.Point(29, 24)
    Me.lblNombre.Name = "lblNombre"
    Me.lblNombre.Size = New System.Drawing.Size(47, 13)
    Me.lblNombre.TabIndex = 0
    Me.lblNombre.Text = "Nombre:"
    '
    'txtNombre
    '
    Me.txtNombre.Location = New System.Drawing.Point(82, 21)
    Me.txtNombre.MaxLength = 200
    Me.txtNombre.Name = "txtNombre"
    Me.txtNombre.Size = New System.Drawing.Size(232, 20)
    Me.txtNombre.TabIndex = 1
    '
    'btnGuardar
    '
    Me.btnGuardar.Enabled = False
    Me.btnGuardar.Location = New System.Drawing.Point(42, 68)
    Me.btnGuardar.Name = "btnGuardar"
    Me.btnGuardar.Size = New System.Drawing.Size(133, 37)
    Me.btnGuardar.TabIndex = 2
    Me.btnGuardar.Text = "&Guardar"
    Me.btnGuardar.UseVisualStyleBackColor = True
    '
    'btnCerrar
    '
    Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCerrar.Location = New System.Drawing.Point(181, 68)
    Me.btnCerrar.Name = "btnCerrar"
    Me.btnCerrar.Size = New System.Drawing.Size(133, 37)
    Me.btnCerrar.TabIndex = 3
    Me.btnCerrar.Text = "&Cerrar"
    Me.btnCerrar.UseVisualStyleBackColor = True
    '
    'EditarUnidadesCotizaciones
    '
    Me.AcceptButton = Me.btnGuardar
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnCerrar
    Me.CerrarButton = Me.btnCerrar
    Me.ClientSize = New System.Drawing.Size(351, 122)
    Me.Controls.Add(Me.btnCerrar)
    Me.Controls.Add(Me.btnGuardar)
    Me.Controls.Add(Me.txtNombre)
    Me.Controls.Add(Me.lblNombre)
    Me.GuardarButton = Me.btnGuardar
    Me.KeyPreview = True
    Me.Name = "EditarUnidadesCotizaciones"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblNombre As System.Windows.Forms.Label
  Friend WithEvents txtNombre As DORSANIA.General.Controles.Edicion.TextBox
  Friend WithEvents btnGuardar As System.Windows.Forms.Button
  Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
End Namespace
