''' <summary>
''' Exception for an already printed document; the parameterless constructor supplies that fixed
''' Spanish message.
''' </summary>
Public Class ImpresoException
	Inherits Exception

	Public Sub New()
		MyBase.New("No puede continuar porque el documento ya fue impreso.")
	End Sub

	Public Sub New(message As String)
		MyBase.New(message)
	End Sub

	Public Sub New(message As String, inner As Exception)
		MyBase.New(message, inner)
	End Sub

End Class
