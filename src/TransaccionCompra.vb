''' <summary>
''' Links one compra to a transaction with an amount, stored as a row of transacciones_compras. The
''' constructor loads that row when given an id and otherwise leaves a blank object for a new
''' record; doc returns the linked Compra built from the compra key.
''' </summary>
Public Class TransaccionCompra
    Inherits AsociacionTransaccion


    Private _compra As Integer
    <Dal.Prop("compra", "int4")> Public Property compra() As Integer
        Get
            Return _compra
        End Get
        Set(value As Integer)
            padmin("compra") = value
            _compra = value
        End Set
    End Property


    Sub New(Optional id As Integer = Integer.MinValue)
        c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        padmin = New Dal.Pg.PropAdmin(Me, "transacciones_compras")
        ' Integer.MinValue means no id, so New() builds an unsaved object without touching the
        ' database.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.compra = Convert.ToInt32(padmin("compra"))
                Me.monto = Convert.ToDecimal(padmin("monto"))
                Me.transaccion = Convert.ToInt32(padmin("transaccion"))
                Me.id = Convert.ToInt32(padmin("id"))
                ' Clears the change flags set by the assignments above, so a freshly loaded object
                ' has no pending edits.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub


    <Dal.Prop("id", "int4", True, True, "transacciones_compras_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property


    Public Overrides Function doc() As IAsociableConTransaccion
        Return New Compra(Me.compra)
    End Function


End Class
