''' <summary>
''' Representa una línea de boletas de sueldos (payroll stubs) renglones.
''' </summary>
Public Class LineaPartidaBoletaSueldo
    Inherits BaseLineaPoliza

    ''' <summary>
    ''' Integer.MinValue is the default id; any other value is passed with the table name to the
    ''' base class.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New(id, "lineas_partidas_boletas_sueldos")
    End Sub

    ''' <summary>
    ''' Returns a new BoletaSueldo built from padre on every call, so two calls never share one
    ''' instance.
    ''' </summary>
    Public Overrides Function ref_padre() As IPoliza
        Return New BoletaSueldo(padre)
    End Function

End Class
