' Defines the user module's exceptions: a base class and three subclasses, each fixing the message
' for one password input problem.
Namespace Usuarios
	
	''' <summary>
	''' Inside this namespace the name Exception resolves to this class, so the subclasses and the
	''' inner parameter use it rather than System.Exception.
	''' </summary>
	Public Class Exception
		Inherits Global.System.Exception
		Public Sub New()
			MyBase.New("Error en General.Usuarios")
		End Sub
		Public Sub New(ByVal message As String)
			MyBase.New(message)
		End Sub
		Public Sub New(ByVal message As String, ByVal inner As Exception)
			MyBase.New(message, inner)
		End Sub
	End Class
	
	Public Class PasswordVacioException
		Inherits Exception
		Public Sub New()
			MyBase.New("Por favor ingrese una contraseña.")
		End Sub
	End Class
	
	Public Class MatchPasswordException
		Inherits Exception
		Public Sub New()
			MyBase.New("La contraseña y la confirmación son diferentes.")
		End Sub
	End Class
	
	Public Class ConfirmacionVaciaException
		Inherits Exception
		Public Sub New()
			MyBase.New("Por favor confirme su nueva contraseña.")
		End Sub
	End Class
	
End Namespace
