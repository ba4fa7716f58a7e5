''' <summary>
''' Contract for objects that delete themselves and return a text description.
''' </summary>
Public Interface IBusinessObject
    Sub delete()
    Function descripcion() As String
End Interface
