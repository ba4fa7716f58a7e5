Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenerarInformeEmpleador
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
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbbAño = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'btnGenerar
        '
        Me.btnGenerar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerar.Location = New System.Drawing.Point(25, 80)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(150, 30)
        Me.btnGenerar.TabIndex = 5
        Me.btnGenerar.Text = "Generar Archivo"
        Me.btnGenerar.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "Año del informe:"
        '
        'cbbAño
        '
        Me.cbbAño.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbAño.FormattingEnabled = True
        Me.cbbAño.Location = New System.Drawing.Point(25, 31)
        Me.cbbAño.Name = "cbbAño"
        Me.cbbAño.Size = New System.Drawing.Size(121, 21)
        Me.cbbAño.TabIndex = 60
        '
        'GenerarInformeEmpleador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(197, 132)
        Me.Controls.Add(Me.cbbAño)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnGenerar)
        Me.Name = "GenerarInformeEmpleador"
        Me.Text = "GenerarBoletasSueldos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnGenerar As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents cbbAño As ComboBox
End Class
End Namespace
