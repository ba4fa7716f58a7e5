<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReenviarVenta
    Inherits System.Windows.Forms.Form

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
        Me.labelTexto = New System.Windows.Forms.Label()
        Me.btnSi = New System.Windows.Forms.Button()
        Me.btnNo = New System.Windows.Forms.Button()
        Me.btnTodoSi = New System.Windows.Forms.Button()
        Me.btnTodoNo = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'labelTexto
        '
        Me.labelTexto.Location = New System.Drawing.Point(74, 25)
        Me.labelTexto.Name = "labelTexto"
        Me.labelTexto.Size = New System.Drawing.Size(378, 45)
        Me.labelTexto.TabIndex = 0
        Me.labelTexto.Text = "labelTexto"
        '
        'btnSi
        '
        Me.btnSi.Location = New System.Drawing.Point(135, 73)
        Me.btnSi.Name = "btnSi"
        Me.btnSi.Size = New System.Drawing.Size(75, 27)
        Me.btnSi.TabIndex = 1
        Me.btnSi.Text = "&Sí"
        Me.btnSi.UseVisualStyleBackColor = True
        '
        'btnNo
        '
        Me.btnNo.Location = New System.Drawing.Point(216, 73)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(75, 27)
        Me.btnNo.TabIndex = 2
        Me.btnNo.Text = "&No"
        Me.btnNo.UseVisualStyleBackColor = True
        '
        'btnTodoSi
        '
        Me.btnTodoSi.Location = New System.Drawing.Point(297, 73)
        Me.btnTodoSi.Name = "btnTodoSi"
        Me.btnTodoSi.Size = New System.Drawing.Size(75, 27)
        Me.btnTodoSi.TabIndex = 3
        Me.btnTodoSi.Text = "Sí a &todas"
        Me.btnTodoSi.UseVisualStyleBackColor = True
        '
        'btnTodoNo
        '
        Me.btnTodoNo.Location = New System.Drawing.Point(378, 73)
        Me.btnTodoNo.Name = "btnTodoNo"
        Me.btnTodoNo.Size = New System.Drawing.Size(75, 27)
        Me.btnTodoNo.TabIndex = 4
        Me.btnTodoNo.Text = "N&o a todas"
        Me.btnTodoNo.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 47)
        Me.Label1.TabIndex = 5
        '
        'ReenviarVenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 121)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnTodoNo)
        Me.Controls.Add(Me.btnTodoSi)
        Me.Controls.Add(Me.btnNo)
        Me.Controls.Add(Me.btnSi)
        Me.Controls.Add(Me.labelTexto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ReenviarVenta"
        Me.Text = "ReenviarVenta"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents labelTexto As System.Windows.Forms.Label
    Friend WithEvents btnSi As System.Windows.Forms.Button
    Friend WithEvents btnNo As System.Windows.Forms.Button
    Friend WithEvents btnTodoSi As System.Windows.Forms.Button
    Friend WithEvents btnTodoNo As System.Windows.Forms.Button
    Friend WithEvents Label1 As Label
End Class
