''' <summary>
''' A required field is empty or wrong. campo names the property or control, so the form can
''' put the focus there.
''' </summary>
Public Class CampoRequeridoException
    Inherits Exception

    Public campo As String

    Public Sub New(ByVal message As String, ByVal campo As String)
        MyBase.New(message)
        Me.campo = campo
    End Sub
End Class

''' <summary>
''' The accounting month of the document is closed (MesAbierto.permitido gave False).
''' </summary>
Public Class MesCerradoException
    Inherits Exception

    Public Sub New()
        MyBase.New("El mes contable está cerrado, no se pueden modificar sus documentos.")
    End Sub
End Class

''' <summary>
''' The accounting month of the document has not been created yet.
''' </summary>
Public Class MesNoCreadoException
    Inherits Exception

    Public Sub New()
        MyBase.New("El mes contable del documento no ha sido creado.")
    End Sub
End Class
