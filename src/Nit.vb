''' <summary>
''' A tax id (NIT, CUI or a foreign id) with the name, address and phone found for it. New Nit(id)
''' looks the id up among the program's own contacts and purchases; Venta.validarNit asks the
''' certifier instead. tipo says which kind of id it is; SinDefinir until it has been identified.
''' </summary>
Public Class Nit
    Public Enum tipoIdFel
        SinDefinir = 0
        NIT = 1
        CUI = 2
        EXTRANJERO = 3
    End Enum

    Public nit As String
    Public nombre As String
    Public direccion As String
    Public telefono As String
    Public existe As Boolean
    Public tipo As tipoIdFel = tipoIdFel.SinDefinir

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Looks the id up, without hyphens, spaces or case, first among the contacts' billing data and
    ''' then among the purchases. existe tells whether it was found.
    ''' </summary>
    Public Sub New(ByVal id As String)
        nit = id
        If String.IsNullOrEmpty(limpio(id)) Then Exit Sub
        Dim sql As String = "SELECT nombre, direccion, telefono FROM (" &
            "SELECT 1 AS orden, nombre_factura AS nombre, direccion_factura AS direccion, telefono_factura AS telefono FROM contactos WHERE upper(replace(replace(nit, '-', ''), ' ', '')) = @nit " &
            "UNION ALL SELECT 2, nombre, direccion, telefono FROM compras WHERE upper(replace(replace(nit, '-', ''), ' ', '')) = @nit) d " &
            "WHERE coalesce(nombre, '') <> '' ORDER BY orden LIMIT 1"
        Using cn As New NpgsqlConnection(Dal.Pg.ConnString.ConString), co As New NpgsqlCommand(sql, cn)
            co.Parameters.AddWithValue("nit", limpio(id))
            cn.Open()
            Using r = co.ExecuteReader()
                If r.Read() Then
                    existe = True
                    nombre = Nz_string(r("nombre"))
                    direccion = Nz_string(r("direccion"))
                    telefono = Nz_string(r("telefono"))
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The VAT book of the last purchase with this NIT that has one (a document without VAT keeps
    ''' book 0, no book), or libro when there is none.
    ''' </summary>
    Public Function ultimo_libro(ByVal libro As Integer) As Integer
        Using cn As New NpgsqlConnection(Dal.Pg.ConnString.ConString),
              co As New NpgsqlCommand("SELECT libro_iva FROM compras WHERE upper(replace(replace(nit, '-', ''), ' ', '')) = @nit AND libro_iva <> 0 ORDER BY fecha_contable DESC LIMIT 1", cn)
            co.Parameters.AddWithValue("nit", limpio(nit))
            cn.Open()
            Dim o = co.ExecuteScalar()
            If IsNothing(o) OrElse IsDBNull(o) Then Return libro
            Return CInt(o)
        End Using
    End Function

    ''' <summary>
    ''' Upper case, without hyphens, slashes, dots or spaces: "c/f" and "C.F." give "CF",
    ''' "1234567-k" gives "1234567K".
    ''' </summary>
    Public Shared Function limpio(ByVal id As String) As String
        If String.IsNullOrEmpty(id) Then Return String.Empty
        Return Regex.Replace(id, "[-/.\s]", "").ToUpperInvariant()
    End Function

    ''' <summary>
    ''' Consumidor final: no lookup is needed.
    ''' </summary>
    Public Shared Function CF() As Nit
        Return New Nit() With {.nit = "CF", .nombre = "CONSUMIDOR FINAL", .direccion = "CIUDAD", .tipo = tipoIdFel.NIT, .existe = True}
    End Function

    Public Shared Function Extranjero(ByVal id As String) As Nit
        Return New Nit() With {.nit = id, .tipo = tipoIdFel.EXTRANJERO}
    End Function

    ''' <summary>
    ''' Thirteen digits are a CUI (DPI); digits ending in a digit or K, up to twelve characters, a
    ''' NIT; anything else a foreign id.
    ''' </summary>
    Public Shared Function identificar(ByVal id As String) As tipoIdFel
        Dim s As String = limpio(id)
        If Regex.IsMatch(s, "^[0-9]{13}$") Then Return tipoIdFel.CUI
        If s.Length <= 12 AndAlso Regex.IsMatch(s, "^[0-9]+[0-9K]$") Then Return tipoIdFel.NIT
        Return tipoIdFel.EXTRANJERO
    End Function
End Class
