Namespace Gui
Partial Class Form

    Private Sub InitializeComponent()
        SuspendLayout()
        ' Form
        ClientSize = New Size(292, 259)
        Name = "Form"
        ResumeLayout(False)

    End Sub

End Class
End Namespace
