Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarEgreso
  Inherits DORSANIA.Gui.FormEdicion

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
    Me.lblNombre = New System.Windows.Forms.Label()
    Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
    Me.btnGuardar = New System.Windows.Forms.Button()
    Me.btnCerrar = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'lblNombre
    '
    Me.lblNombre.AutoSize = True
    Me.lblNombre.Location = New System.Drawing.Point(28, 33)
    Me.lblNombre.Name = "lblNombre"
    Me.lblNombre.Size = New System.Drawing.Size(47, 13)
    Me.lblNombre.TabIndex = 0
    Me.lblNombre.Text = "Nombre:"
    '
    'txtNombre
    '
    Me.txtNombre.Location = New System.Drawing.Point(81, 30)
    Me.txtNombre.MaxLength = 200
    Me.txtNombre.Name = "txtNombre"
    Me.txtNombre.Size = New System.Drawing.Size(232, 20)
    Me.txtNombre.TabIndex = 0
    '
    'btnGuardar
    '
    Me.btnGuardar.Enabled = False
    Me.btnGuardar.Location = New System.Drawing.Point(46, 76)
    Me.btnGuardar.Name = "btnGuardar"
    Me.btnGuardar.Size = New System.Drawing.Size(136, 37)
    Me.btnGuardar.TabIndex = 2
    Me.btnGuardar.Text = "&Guardar"
    Me.btnGuardar.UseVisualStyleBackColor = True
    '
    'btnCerrar
    '
    Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCerrar.Location = New System.Drawing.Point(188, 76)
    Me.btnCerrar.Name = "btnCerrar"
    Me.btnCerrar.Size = New System.Drawing.Size(136, 37)
    Me.btnCerrar.TabIndex = 3
    Me.btnCerrar.Text = "&Cerrar"
    Me.btnCerrar.UseVisualStyleBackColor = True
    '
    'EditarEgreso
    '
    Me.AcceptButton = Me.btnGuardar
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnCerrar
    Me.CerrarButton = Me.btnCerrar
    Me.ClientSize = New System.Drawing.Size(351, 129)
    Me.Controls.Add(Me.btnCerrar)
    Me.Controls.Add(Me.btnGuardar)
    Me.Controls.Add(Me.txtNombre)
    Me.Controls.Add(Me.lblNombre)
    Me.GuardarButton = Me.btnGuardar
    Me.KeyPreview = True
    Me.Name = "EditarEgreso"
    Me.Text = "EditarBanco"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblNombre As Label
  Friend WithEvents txtNombre As General.Controles.Edicion.TextBox
  Friend WithEvents btnGuardar As Button
  Friend WithEvents btnCerrar As Button
End Class
End Namespace
