''' <summary>
''' Maps one row of transacciones_prestamos_terceros, linking a transaction amount to a third-party
''' loan. Passing no id leaves Integer.MinValue and skips loading, which gives an empty object. With
''' an id, that id is written into padmin before cargar, the loaded id, monto, prestamo_terceros and
''' transaccion are copied through their setters, and reset_modificado runs last. The connection
''' opens only for the load and closes in Finally. doc() returns a PrestamoTerceros built from
''' prestamo_terceros.
''' </summary>
Public Class TransaccionPrestamoTerceros : Inherits AsociacionTransaccion

#Region "Campos"

    Private _prestamo_terceros As Integer

    <Dal.Prop("prestamo_terceros", "int4", False, False, "")>
    Property prestamo_terceros() As Integer
        Get
            Return _prestamo_terceros
        End Get
        Set(ByVal value As Integer)
            padmin("prestamo_terceros") = value
            _prestamo_terceros = value
        End Set
    End Property

#End Region

#Region "Constructores"

    Sub New(Optional ByVal id As Integer = Integer.MinValue)
        c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        padmin = New Dal.Pg.PropAdmin(Me, "transacciones_prestamos_terceros", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToInt32(padmin("id"))
                monto = Convert.ToDecimal(padmin("monto"))
                prestamo_terceros = Convert.ToInt32(padmin("prestamo_terceros"))
                transaccion = Convert.ToInt32(padmin("transaccion"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

#End Region

#Region "Propiedades"

    <Dal.Prop("id", "int4", True, True, "transacciones_prestamos_terceros_id_seq")>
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
        Return New PrestamoTerceros(prestamo_terceros)
    End Function

#End Region


End Class
