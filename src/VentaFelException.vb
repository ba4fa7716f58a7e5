''' <summary>
''' An exception that carries only a message and passes it to Exception.
''' </summary>
Public Class VentaFelException
    Inherits Exception
    Public Sub New(message As String)
        MyBase.New(message)

    End Sub
End Class
