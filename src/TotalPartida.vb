' Adds up debe and haber and counts the lineas rows whose padre is one document, then tells
' whether both sums are equal.
Imports DORSANIA.Dal.Pg

Public Class TotalPartida
    Public debe As Decimal = 0
    Public haber As Decimal = 0
    Public lineas As Integer = 0
    ReadOnly Property cuadra As Boolean
        Get
            Return debe = haber
        End Get
    End Property
    Sub New(documento As Integer)
        Dim tabla As DataTable = Query.tabla($"SELECT SUM(debe) AS debe, SUM(haber) AS haber, COUNT(id) AS lineas FROM lineas WHERE padre = {fix(documento, True, False)} GROUP BY padre", "tabla")
        ' With no lines, GROUP BY yields no row, so every total stays 0 and cuadra reads True.
        If tabla.Rows.Count = 0 Then
            Return
        End If
        debe = nz_decimal(tabla.Rows(0).Item(0))
        haber = nz_decimal(tabla.Rows(0).Item(1))
        lineas = nz_integer(tabla.Rows(0).Item(2))
    End Sub
    Sub New()
        debe = 0
        haber = 0
        lineas = 0
    End Sub
End Class
