' Carries identity fields mapped to JSON by Newtonsoft.Json: an id, a tax code with its type, a
' tax name and a name.
Imports Newtonsoft.Json

Public Class IdValidadoFacturasGT
    <JsonProperty> Property id As String
    <JsonProperty> Property tax_code_type As String
    <JsonProperty> Property tax_code As String
    <JsonProperty> Property tax_name As String
    <JsonProperty> Property name As String
End Class
