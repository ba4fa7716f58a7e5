Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class FELAnuladoCari
    ''' <summary>
    ''' Empty string si NO fue exitoso y por lo tanto no hay UUID.
    ''' </summary>
    <JsonProperty> Property uuid As String

    <JsonProperty> Property success As Boolean

    ''' <summary>
    ''' Obtener el NIT con la llave "tax_code" y el nombre del proveedor con 
    ''' la llave "tax_name".
    ''' </summary>
    <JsonProperty> Property certifier As Dictionary(Of String, String)

    ''' <summary>
    ''' Puede ser con string o con un objeto JObject.
    ''' Obtener mensaje de error revisando si tipo es string o JObject.
    ''' </summary>
    <JsonProperty("errors")> Property Errors As Object

    Public ReadOnly Property Errores As String
        Get
            ' Newtonsoft.Json yields a String for a text value and a JObject for an object. A
            ' JObject error must carry a "message" key.
            If TypeOf Errors Is String Then
                Return Errors.ToString
            ElseIf TypeOf Errors Is JObject Then
                Dim error_obj As JObject = CType(Errors, JObject)
                Return error_obj("message").ToString
            ElseIf Errors IsNot Nothing Then
                ' Any other JSON shape, such as an array, falls back to its raw ToString text.
                Return Errors.ToString
            Else
                ' Returns Nothing when the reply has no errors value or it is null.
                Return Nothing
            End If
        End Get
    End Property
End Class
