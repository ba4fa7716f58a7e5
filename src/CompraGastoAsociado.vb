''' <summary>
''' Represents one row of public.compras_gastos_asociados, which links a compra and a gasto with a
''' Decimal monto stored in a numeric column. Column values live twice: in private fields and in a
''' Dal.Pg.PropAdmin that handles the database calls. Each setter updates both, padmin first.
''' Loading happens only in New, when a real id is passed; after that, insert, update and delete
''' each open this object's connection, make one padmin call and close it in Finally.
''' </summary>
Public Class CompraGastoAsociado
    Private padmin As Dal.Pg.PropAdmin
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _compra As Integer
    Private _gasto As Integer
    Private _id As Integer
    Private _monto As Decimal

    <Dal.Prop("compra", "int4", False, False, "")>
    Public Property compra() As Integer
        Get
            Return Me._compra
        End Get
        Set(ByVal value As Integer)
            Me.padmin("compra") = value
            Me._compra = value
        End Set
    End Property

    <Dal.Prop("gasto", "int4", False, False, "")>
    Public Property gasto() As Integer
        Get
            Return Me._gasto
        End Get
        Set(ByVal value As Integer)
            Me.padmin("gasto") = value
            Me._gasto = value
        End Set
    End Property

    ''' <summary>
    ''' Only the id attribute sets both flags to True and names a sequence,
    ''' compras_gastos_asociados_id_seq; every other column passes False for both flags and no
    ''' sequence.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "compras_gastos_asociados_id_seq")>
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            Me.padmin("id") = value
            Me._id = value
        End Set
    End Property

    <Dal.Prop("monto", "numeric", False, False, "")>
    Public Property monto() As Decimal
        Get
            Return Me._monto
        End Get
        Set(ByVal value As Decimal)
            Me.padmin("monto") = value
            Me._monto = value
        End Set
    End Property

    ''' <summary>
    ''' Inserta el registro activo en la tabla COMPRAS_GASTOS_ASOCIADOS
    ''' </summary>
    Public Sub insert()
        Try
            Me.c.Open()
            Me.padmin.insert(Me.c, True)
            Me.id = Me.padmin("id")
        Finally
            Me.c.Close()
        End Try

    End Sub

    ''' <summary>
    ''' actualiza el registro activo de la tabla COMPRAS_GASTOS_ASOCIADOS
    ''' </summary>
    Public Sub update()
        ' Returns before opening the connection when padmin.dirty is False, so calling update on
        ' an unchanged instance costs no database round trip.
        If Not Me.padmin.dirty Then Exit Sub

        Try
            Me.c.Open()
            Me.padmin.update(Me.c)
        Finally
            Me.c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Borra el registro activo de la tabla COMPRAS_GASTOS_ASOCIADOS
    ''' </summary>
    Public Sub delete()
        Try
            Me.c.Open()
            Me.padmin.delete(Me.c)
        Finally
            Me.c.Close()
        End Try

    End Sub

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        Me.padmin = New Dal.Pg.PropAdmin(Me, "compras_gastos_asociados", "public")

        If id = Integer.MinValue Then Exit Sub

        Try
            Me.c.Open()

            ' The key goes into padmin through the setter before cargar is called; the sentinel
            ' check above means only a real id reaches this point.
            Me.id = id
            Me.padmin.cargar(Me.c)

            Me.compra = Convert.ToInt32(Me.padmin("compra"))
            Me.gasto = Convert.ToInt32(Me.padmin("gasto"))
            ' Reassigns id from the value cargar left in padmin, after the lookup assignment
            ' above, so the field and padmin end the load with the same value.
            Me.id = Convert.ToInt32(Me.padmin("id"))
            Me.monto = Convert.ToDecimal(Me.padmin("monto"))
            Me.padmin.reset_modificado()
        Finally
            Me.c.Close()
        End Try

    End Sub

End Class
