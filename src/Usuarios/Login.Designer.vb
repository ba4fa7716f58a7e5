Namespace Usuarios
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
    Inherits General.Controles.Form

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
        Me.label1 = New System.Windows.Forms.Label()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.txtPasswd = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.txtServidor = New System.Windows.Forms.TextBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.txtBase = New System.Windows.Forms.TextBox()
        Me.label4 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(40, 27)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(87, 22)
        Me.label1.TabIndex = 0
        Me.label1.Text = "Usuario:"
        '
        'txtUsuario
        '
        Me.txtUsuario.Location = New System.Drawing.Point(133, 24)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(131, 20)
        Me.txtUsuario.TabIndex = 1
        '
        'txtPasswd
        '
        Me.txtPasswd.Location = New System.Drawing.Point(133, 51)
        Me.txtPasswd.Name = "txtPasswd"
        Me.txtPasswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswd.Size = New System.Drawing.Size(131, 20)
        Me.txtPasswd.TabIndex = 3
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(40, 54)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(87, 22)
        Me.label2.TabIndex = 2
        Me.label2.Text = "Contraseña:"
        '
        'txtServidor
        '
        Me.txtServidor.Location = New System.Drawing.Point(133, 88)
        Me.txtServidor.Name = "txtServidor"
        Me.txtServidor.Size = New System.Drawing.Size(131, 20)
        Me.txtServidor.TabIndex = 5
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(40, 91)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(87, 22)
        Me.label3.TabIndex = 4
        Me.label3.Text = "Servidor:"
        '
        'txtBase
        '
        Me.txtBase.Location = New System.Drawing.Point(133, 115)
        Me.txtBase.Name = "txtBase"
        Me.txtBase.Size = New System.Drawing.Size(131, 20)
        Me.txtBase.TabIndex = 7
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(40, 118)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(87, 22)
        Me.label4.TabIndex = 6
        Me.label4.Text = "Base de Datos:"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(65, 162)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(99, 31)
        Me.btnAceptar.TabIndex = 8
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(170, 162)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(99, 31)
        Me.btnCancelar.TabIndex = 9
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(337, 223)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.txtBase)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.txtServidor)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.txtPasswd)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Login"
        Me.Text = "DORSANIA"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected WithEvents btnAceptar As System.Windows.Forms.Button
    Protected WithEvents btnCancelar As System.Windows.Forms.Button
    Protected WithEvents txtServidor As System.Windows.Forms.TextBox
    Protected WithEvents txtBase As System.Windows.Forms.TextBox
    Protected WithEvents txtUsuario As System.Windows.Forms.TextBox
    Protected WithEvents txtPasswd As System.Windows.Forms.TextBox
    Protected WithEvents label4 As System.Windows.Forms.Label
    Protected WithEvents label3 As System.Windows.Forms.Label
    Protected WithEvents label2 As System.Windows.Forms.Label
    Protected WithEvents label1 As System.Windows.Forms.Label
End Class
End Namespace
