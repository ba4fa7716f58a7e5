''' <summary>
''' Policy line bound to the lineas_polizas table; ref_padre returns a new Poliza built from the
''' inherited padre value.
''' </summary>
Public Class LineaPoliza
    Inherits BaseLineaPoliza

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New(id, "lineas_polizas")
    End Sub

    Public Overrides Function ref_padre() As IPoliza
        Return New Poliza(padre)
    End Function
End Class
