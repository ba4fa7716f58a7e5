Namespace Gui
Partial Class EditarUsuario
	Inherits DORSANIA.Gui.FormEdicion
	
	''' <summary>
	''' Variable del diseñador requerida.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	
	''' <summary>
	''' Limpiar los recursos que se estén utilizando.
	''' </summary>
	''' <param name="disposing">true si los recursos administrados se deben desechar; false en caso contrario.</param>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso (components IsNot Nothing) Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub
	
	Private Sub InitializeComponent()
		Me.btnCerrar = New System.Windows.Forms.Button()
		Me.btnGuardar = New System.Windows.Forms.Button()
		Me.txtPasswd = New DORSANIA.General.Controles.Edicion.TextBox()
		Me.label2 = New System.Windows.Forms.Label()
		Me.txtUsuario = New DORSANIA.General.Controles.Edicion.TextBox()
		Me.label1 = New System.Windows.Forms.Label()
		Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
		Me.lblNombre = New System.Windows.Forms.Label()
		Me.chkDesactivado = New DORSANIA.General.Controles.Edicion.CheckBox()
		Me.txtConfirmar = New DORSANIA.General.Controles.Edicion.TextBox()
		Me.label3 = New System.Windows.Forms.Label()
		Me.SuspendLayout
		'
		'btnCerrar
		'
		Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCerrar.Location = New System.Drawing.Point(192, 221)
		Me.btnCerrar.Name = "btnCerrar"
		Me.btnCerrar.Size = New System.Drawing.Size(131, 35)
		Me.btnCerrar.TabIndex = 5
		Me.btnCerrar.Text = "&Cerrar"
		Me.btnCerrar.UseVisualStyleBackColor = true
		'
		'btnGuardar
		'
		Me.btnGuardar.Enabled = false
		Me.btnGuardar.Location = New System.Drawing.Point(55, 221)
		Me.btnGuardar.Name = "btnGuardar"
		Me.btnGuardar.Size = New System.Drawing.Size(131, 35)
		Me.btnGuardar.TabIndex = 4
		Me.btnGuardar.Text = "&Guardar"
		Me.btnGuardar.UseVisualStyleBackColor = true
		'
		'txtPasswd
		'
		Me.txtPasswd.Location = New System.Drawing.Point(118, 132)
		Me.txtPasswd.Name = "txtPasswd"
		Me.txtPasswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtPasswd.Size = New System.Drawing.Size(131, 20)
		Me.txtPasswd.TabIndex = 2
		'
		'label2
		'
		Me.label2.AutoSize = true
		Me.label2.Location = New System.Drawing.Point(43, 135)
		Me.label2.Name = "label2"
		Me.label2.Size = New System.Drawing.Size(64, 13)
		Me.label2.TabIndex = 12
		Me.label2.Text = "Contraseña:"
		'
		'txtUsuario
		'
		Me.txtUsuario.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
		Me.txtUsuario.Location = New System.Drawing.Point(118, 66)
		Me.txtUsuario.Name = "txtUsuario"
		Me.txtUsuario.Size = New System.Drawing.Size(131, 20)
		Me.txtUsuario.TabIndex = 0
		'
		'label1
		'
		Me.label1.AutoSize = true
		Me.label1.Location = New System.Drawing.Point(43, 69)
		Me.label1.Name = "label1"
		Me.label1.Size = New System.Drawing.Size(46, 13)
		Me.label1.TabIndex = 10
		Me.label1.Text = "Usuario:"
		'
		'txtNombre
		'
		Me.txtNombre.Location = New System.Drawing.Point(118, 92)
		Me.txtNombre.Name = "txtNombre"
		Me.txtNombre.Size = New System.Drawing.Size(221, 20)
		Me.txtNombre.TabIndex = 1
		'
		'lblNombre
		'
		Me.lblNombre.AutoSize = true
		Me.lblNombre.Location = New System.Drawing.Point(43, 95)
		Me.lblNombre.Name = "lblNombre"
		Me.lblNombre.Size = New System.Drawing.Size(47, 13)
		Me.lblNombre.TabIndex = 16
		Me.lblNombre.Text = "Nombre:"
		'
		'chkDesactivado
		'
		Me.chkDesactivado.Location = New System.Drawing.Point(118, 36)
		Me.chkDesactivado.Name = "chkDesactivado"
		Me.chkDesactivado.Size = New System.Drawing.Size(104, 24)
		Me.chkDesactivado.TabIndex = 18
		Me.chkDesactivado.TabStop = false
		Me.chkDesactivado.Text = "&Desactivado"
		Me.chkDesactivado.UseVisualStyleBackColor = true
		'
		'txtConfirmar
		'
		Me.txtConfirmar.Location = New System.Drawing.Point(118, 159)
		Me.txtConfirmar.Name = "txtConfirmar"
		Me.txtConfirmar.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtConfirmar.Size = New System.Drawing.Size(131, 20)
		Me.txtConfirmar.TabIndex = 3
		'
		'label3
		'
		Me.label3.Location = New System.Drawing.Point(43, 159)
		Me.label3.Name = "label3"
		Me.label3.Size = New System.Drawing.Size(69, 27)
		Me.label3.TabIndex = 20
		Me.label3.Text = "Confirmar Contraseña:"
		'
		'EditarUsuario
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CerrarButton = Me.btnCerrar
		Me.ClientSize = New System.Drawing.Size(380, 292)
		Me.Controls.Add(Me.txtConfirmar)
		Me.Controls.Add(Me.label3)
		Me.Controls.Add(Me.chkDesactivado)
		Me.Controls.Add(Me.txtNombre)
		Me.Controls.Add(Me.lblNombre)
		Me.Controls.Add(Me.btnCerrar)
		Me.Controls.Add(Me.btnGuardar)
		Me.Controls.Add(Me.txtPasswd)
		Me.Controls.Add(Me.label2)
		Me.Controls.Add(Me.txtUsuario)
		Me.Controls.Add(Me.label1)
		Me.GuardarButton = Me.btnGuardar
		Me.Name = "EditarUsuario"
		Me.ResumeLayout(false)
		Me.PerformLayout
	End Sub
	Private WithEvents txtConfirmar As General.Controles.Edicion.TextBox
	Private WithEvents label3 As System.Windows.Forms.Label
	Private WithEvents chkDesactivado As General.Controles.Edicion.CheckBox
	Private WithEvents btnGuardar As System.Windows.Forms.Button
	Private WithEvents btnCerrar As System.Windows.Forms.Button
	Private WithEvents lblNombre As System.Windows.Forms.Label
	Private WithEvents txtNombre As General.Controles.Edicion.TextBox
	Private WithEvents label1 As System.Windows.Forms.Label
	Private WithEvents txtUsuario As General.Controles.Edicion.TextBox
	Private WithEvents label2 As System.Windows.Forms.Label
	Private WithEvents txtPasswd As General.Controles.Edicion.TextBox

End Class
End Namespace
