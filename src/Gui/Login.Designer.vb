Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
    Inherits System.Windows.Forms.Form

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
        Me.txtBase = New System.Windows.Forms.TextBox()
        Me.txtServidor = New System.Windows.Forms.TextBox()
        Me.txtPasswd = New System.Windows.Forms.TextBox()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.lblAccesando = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtBase
        '
        Me.txtBase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtBase.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtBase.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBase.Location = New System.Drawing.Point(166, 246)
        Me.txtBase.Name = "txtBase"
        Me.txtBase.Size = New System.Drawing.Size(103, 20)
        Me.txtBase.TabIndex = 3
        '
        'txtServidor
        '
        Me.txtServidor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServidor.Location = New System.Drawing.Point(166, 217)
        Me.txtServidor.Name = "txtServidor"
        Me.txtServidor.Size = New System.Drawing.Size(103, 20)
        Me.txtServidor.TabIndex = 2
        '
        'txtPasswd
        '
        Me.txtPasswd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPasswd.Location = New System.Drawing.Point(166, 188)
        Me.txtPasswd.Name = "txtPasswd"
        Me.txtPasswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswd.Size = New System.Drawing.Size(103, 20)
        Me.txtPasswd.TabIndex = 1
        '
        'txtUsuario
        '
        Me.txtUsuario.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUsuario.Location = New System.Drawing.Point(166, 160)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(103, 20)
        Me.txtUsuario.TabIndex = 0
        '
        'lblAccesando
        '
        Me.lblAccesando.AutoSize = True
        Me.lblAccesando.BackColor = System.Drawing.Color.Transparent
        Me.lblAccesando.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccesando.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAccesando.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblAccesando.Location = New System.Drawing.Point(103, 323)
        Me.lblAccesando.Name = "lblAccesando"
        Me.lblAccesando.Size = New System.Drawing.Size(121, 13)
        Me.lblAccesando.TabIndex = 6
        Me.lblAccesando.Text = "Accesando el servidor..."
        Me.lblAccesando.Visible = False
        '
        'Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.login_inicial
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(281, 374)
        Me.Controls.Add(Me.lblAccesando)
        Me.Controls.Add(Me.txtBase)
        Me.Controls.Add(Me.txtServidor)
        Me.Controls.Add(Me.txtPasswd)
        Me.Controls.Add(Me.txtUsuario)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Login"
        Me.Text = "Login"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents txtBase As System.Windows.Forms.TextBox
    Protected WithEvents txtServidor As System.Windows.Forms.TextBox
    Protected WithEvents txtPasswd As System.Windows.Forms.TextBox
    Protected WithEvents txtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents lblAccesando As System.Windows.Forms.Label

End Class
End Namespace
