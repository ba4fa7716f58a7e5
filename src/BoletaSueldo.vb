' Holds the state shared with the other part of BoletaSueldo: the PropAdmin that tracks column
' values, a connection that each data method opens and closes, SQL templates for totals, and the
' helper that writes one ledger line.
Imports Npgsql
Imports DORSANIA.Dal.Pg

Partial Public Class BoletaSueldo
    Implements DORSANIA.IRepartibleEnProyectos, DORSANIA.IOperable, IPagoPrestamoTerceros, IPoliza, IAsociableConTransaccion
    Public anticipo_anterior As Integer
    Private comandoTotales As String = "SELECT {0} FROM totales_boletas_sueldos() WHERE id = {1}"
    Private comandoGrupo As String = "SELECT SUM(COALESCE({0}, 0)) FROM lineas_boletas_sueldos WHERE grupo={1} AND boleta_sueldo={2}"
#Region "Propiedades"
    Dim padmin As PropAdmin
    Dim c As New NpgsqlConnection(DORSANIA.Dal.Pg.ConnString.ConString)
#End Region


    ''' <summary>
    ''' Skips accounts left at Integer.MinValue. Amounts are rounded to 2 places with banker's
    ''' rounding, so 10.125 becomes 10.12 and 10.135 becomes 10.14.
    ''' </summary>
    Private Sub insertar_linea(linea As ILineaPoliza, cuenta_contable As Integer, Optional debe As Decimal = 0, Optional haber As Decimal = 0)
        If cuenta_contable = Integer.MinValue Then
            Exit Sub
        End If
        linea.debe = Decimal.Round(debe, 2, MidpointRounding.ToEven)
        linea.haber = Decimal.Round(haber, 2, MidpointRounding.ToEven)
        linea.cuenta_contable = cuenta_contable
        linea.insert()
    End Sub

    ReadOnly Property total As Decimal Implements IAsociableConTransaccion.total
        Get
            Return monto_pago
        End Get
    End Property

End Class
