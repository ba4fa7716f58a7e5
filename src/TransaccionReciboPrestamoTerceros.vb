''' <summary>
''' Maps one row of transacciones_prestamos_terceros_recibos, tying a transaction amount to a loan
''' receipt. The constructor binds a PropAdmin to that table and, only when given an id, opens a
''' connection and loads the row. The id is set before cargar, and id, monto, recibo and transaccion
''' are copied back through setters that also write into padmin. reset_modificado follows, and
''' Finally closes the connection. doc() returns a ReciboPrestamoTerceros for the stored recibo id.
''' </summary>
Public Class TransaccionReciboPrestamoTerceros : Inherits AsociacionTransaccion

#Region "Campos"

    Private _recibo As Integer

    <Dal.Prop("recibo", "int4", False, False, "")>
    Property recibo() As Integer
        Get
            Return _recibo
        End Get
        Set(ByVal value As Integer)
            padmin("recibo") = value
            _recibo = value
        End Set
    End Property

#End Region

#Region "Constructores"

    Sub New(Optional ByVal id As Integer = Integer.MinValue)
        c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        padmin = New Dal.Pg.PropAdmin(Me, "transacciones_prestamos_terceros_recibos", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToInt32(padmin("id"))
                monto = Convert.ToDecimal(padmin("monto"))
                recibo = Convert.ToInt32(padmin("recibo"))
                transaccion = Convert.ToInt32(padmin("transaccion"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

#End Region

#Region "Propiedades"

    <Dal.Prop("id", "int4", True, True, "transacciones_prestamos_terceros_recibos_id_seq")>
    Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

#End Region

#Region "Funciones"

    Public Overrides Function doc() As IAsociableConTransaccion
        Return New ReciboPrestamoTerceros(recibo)
    End Function

#End Region


End Class
