Namespace Dal
''' <summary>
''' Values shared by the data layer. null_int is the id that marks a record not yet stored, the
''' same Integer.MinValue that the business classes take for "new".
''' </summary>
Public Class Database
    Public Const null_int As Integer = Integer.MinValue
End Class
End Namespace
