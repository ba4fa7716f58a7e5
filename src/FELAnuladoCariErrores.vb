''' <summary>
''' Holds an error response as a list of certifier strings and a message.
''' </summary>
Public Class FELAnuladoCariErrores
    <Newtonsoft.Json.JsonPropertyAttribute()>
    Public Property certifier As List(Of String)
    <Newtonsoft.Json.JsonPropertyAttribute()>
    Public Property message As String

End Class
