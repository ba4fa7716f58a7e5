''' <summary>
''' Links a transaction to a Recibo, stored in public.transacciones_recibos_cuenta_ajena, building
''' on the monto and transaccion members of AsociacionTransaccion. The constructor fills the
''' inherited connection and PropAdmin, then loads the row when an id is given.
''' </summary>
Public Class TransaccionReciboCuentaAjena
    Inherits AsociacionTransaccion
    <Dal.Prop("recibo", "int4", False, False, "")>
    Public Property recibo As Int32
        Get
            Return Me._recibo
        End Get
        Set(ByVal value As Int32)
            Me.padmin("recibo") = value
            Me._recibo = value
        End Set
    End Property
    Private _recibo As Int32

    Public Sub New(Optional ByVal id As Int32 = Int32.MinValue)
        ' These base-class fields must be set before anything else, because every setter,
        ' including id below, writes into padmin.
        MyBase.c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        MyBase.padmin = New Dal.Pg.PropAdmin(Me, "transacciones_recibos_cuenta_ajena", "public")
        If id <> Int32.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.monto = Convert.ToDecimal(padmin("monto"))
                Me.transaccion = Convert.ToInt32(padmin("transaccion"))
                Me.recibo = Convert.ToInt32(padmin("recibo"))
                Me.id = Convert.ToInt32(padmin("id"))
                ' Called after the copies, because each setter above also wrote into padmin.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    <Dal.Prop("id", "int4", True, True, "transacciones_recibos_cuenta_ajena_id_seq")>
    Public Property id As Int32
        Get
            Return Me._id
        End Get
        Set(ByVal value As Int32)
            Me.padmin("id") = value
            Me._id = value
        End Set
    End Property

    Public Overrides Function doc() As IAsociableConTransaccion

        ' A new Recibo is built from the stored recibo id on every call.
        Return New Recibo(Me.recibo)

    End Function

End Class
