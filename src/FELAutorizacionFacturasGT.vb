Imports Newtonsoft.Json

Public Class FELAutorizacionFacturasGT
    <JsonProperty> Property valid As Boolean
    ''' <summary>
    ''' Empty string si NO fue exitoso y por lo tanto no hay UUID.
    ''' </summary>
    <JsonProperty> Property uuid As String
    <JsonProperty> Property errors As List(Of String)
    Public ReadOnly Property Errores As String
        Get
            ' Lines are joined with vbNewLine; an empty list gives "". The reply must include
            ' errors, because String.Join throws on a null list.
            Return String.Join(vbNewLine, Me.errors)
        End Get
    End Property

    ''' <summary>
    ''' Revisar exito de autorizacion con serie y numero de autorizacion con ambas llaves.
    ''' </summary>
    <JsonProperty> Property sat As Dictionary(Of String, String)

    ''' <summary>
    ''' Obtener el NIT con la llave "tax_code" y el nombre del proveedor con la llave "tax_name".
    ''' </summary>
    <JsonProperty> Property certifier As Dictionary(Of String, String)

    ''' <summary>
    ''' XML original del documento firmado.
    ''' </summary>
    <JsonProperty> Property xml As String
End Class
