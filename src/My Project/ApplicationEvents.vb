Namespace My
    ''' <summary>
    ''' On Windows, an exception that a window's event leaves unhandled is shown by Windows Forms in
    ''' its error dialog, where the user may ignore it and go on; under Mono it ends the program.
    ''' This gives the program the same dialog under Mono.
    ''' </summary>
    Partial Friend Class MyApplication
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            AddHandler System.Windows.Forms.Application.ThreadException, AddressOf mostrarError
        End Sub

        Private Sub mostrarError(sender As Object, e As Threading.ThreadExceptionEventArgs)
            Using d As New ThreadExceptionDialog(e.Exception)
                If d.ShowDialog() = DialogResult.Abort Then System.Windows.Forms.Application.Exit()
            End Using
        End Sub
    End Class
End Namespace
