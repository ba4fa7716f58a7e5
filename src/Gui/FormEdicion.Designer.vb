Namespace Gui
Partial Class FormEdicion
    Inherits General.Controles.Edicion.Form

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.ClientSize = New System.Drawing.Size(292, 259)
        Me.KeyPreview = True
        Me.Name = "Form"
        Me.ResumeLayout(False)
    End Sub

End Class
End Namespace
