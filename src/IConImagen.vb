''' <summary>
''' Implementers report their table name through the read-only tabla property.
''' </summary>
Public Interface IConImagen
    ReadOnly Property tabla() As String
End Interface
