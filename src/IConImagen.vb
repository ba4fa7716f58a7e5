''' <summary>
''' Implementers report their table name through the read-only tabla property; tabla and id name
''' the document's image file (tabla-id.jpg or .pdf in the documents folder), labelText titles it.
''' </summary>
Public Interface IConImagen
    ReadOnly Property tabla() As String
    ReadOnly Property id() As Integer
    ReadOnly Property labelText() As String
End Interface
