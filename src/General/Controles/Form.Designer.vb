Namespace General.Controles
Partial Class Form
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Form
        '
        Me.ClientSize = New System.Drawing.Size(292, 265)
        Me.Name = "Form"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
