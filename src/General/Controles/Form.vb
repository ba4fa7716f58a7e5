' Declares the General.Controles.Form class that Edicion.Form derives from; its body declares no
' members.
Namespace General.Controles
Public Class Form

End Class
End Namespace
