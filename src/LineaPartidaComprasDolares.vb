''' <summary>
''' A posting line stored in lineas_partidas_compras_dolares whose ref_padre returns the
''' CompraDolares built from padre.
''' </summary>
Public Class LineaPartidaComprasDolares
    Inherits DORSANIA.BaseLineaPoliza
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New(id, "lineas_partidas_compras_dolares")
    End Sub
    Public Overrides Function ref_padre() As DORSANIA.IPoliza
        Return New DORSANIA.CompraDolares(padre)
    End Function
End Class
