''' <summary>
''' Shape of a JSON reply read with Newtonsoft.Json. REQUEST_DATA lists status entries with a
''' numeric Respuesta and text fields. RESPONSE lists records of PAIS, NIT, NOMBRE, Direccion,
''' DEPARTAMENTO and MUNICIPIO.
''' </summary>
Public Class FELRespuestaDigifact
    ''' <summary>
    ''' JsonProperty without a name binds each property to the JSON key of the same name.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty>
    Public Property REQUEST_DATA As List(Of RequestData)

    <Newtonsoft.Json.JsonProperty>
    Public Property RESPONSE As List(Of ResponseData)

    Public Class RequestData
        <Newtonsoft.Json.JsonProperty>
        Public Property Respuesta As Integer

        <Newtonsoft.Json.JsonProperty>
        Public Property Codigo As String

        <Newtonsoft.Json.JsonProperty>
        Public Property Procesador As String

        <Newtonsoft.Json.JsonProperty>
        Public Property Mensaje As String

        <Newtonsoft.Json.JsonProperty>
        Public Property Descripcion As String

        <Newtonsoft.Json.JsonProperty>
        Public Property Fecha As String
    End Class

    Public Class ResponseData
        <Newtonsoft.Json.JsonProperty>
        Public Property PAIS As String

        <Newtonsoft.Json.JsonProperty>
        Public Property NIT As String

        <Newtonsoft.Json.JsonProperty>
        Public Property NOMBRE As String

        <Newtonsoft.Json.JsonProperty>
        Public Property Direccion As String

        <Newtonsoft.Json.JsonProperty>
        Public Property DEPARTAMENTO As String

        <Newtonsoft.Json.JsonProperty>
        Public Property MUNICIPIO As String
    End Class
End Class
