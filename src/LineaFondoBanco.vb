''' <summary>
''' Maps one row of public.fondos_bancos_lineas: int4 columns fondo_bancos and transaccion, two
''' amounts monto and monto_dolares, and free-text observaciones. Setters write into padmin and then
''' a field. New loads by id unless given the Integer.MinValue default. insert, update and delete
''' open and close the instance's own connection around a single padmin call. Nothing in the class
''' converts between the two amounts; each is stored exactly as set.
''' </summary>
Public Class LineaFondoBanco
    Dim padmin As Dal.Pg.PropAdmin
    Dim c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    ''' <summary>
    ''' The property and column are named fondo_bancos, while the field is _fondo_banco. Both the
    ''' Prop attribute and the padmin key must keep the column name.
    ''' </summary>
    <DORSANIA.Dal.Prop("fondo_bancos", "int4", False, False, "")>
    Public Property fondo_bancos() As Integer
        Get
            Return _fondo_banco
        End Get
        Set(ByVal value As Integer)
            padmin("fondo_bancos") = value
            _fondo_banco = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("id", "int4", True, True, "fondos_bancos_lineas_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("monto", "numeric", False, False, "")>
    Public Property monto() As Decimal
        Get
            Return _monto
        End Get
        Set(ByVal value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("monto_dolares", "numeric", False, False, "")>
    Public Property monto_dolares() As Decimal
        Get
            Return _monto_dolares
        End Get
        Set(ByVal value As Decimal)
            padmin("monto_dolares") = value
            _monto_dolares = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("observaciones", "text", False, False, "")>
    Public Property observaciones() As String
        Get
            Return _observaciones
        End Get
        Set(ByVal value As String)
            padmin("observaciones") = value
            _observaciones = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("transaccion", "int4", False, False, "")>
    Public Property transaccion() As Integer
        Get
            Return _transaccion
        End Get
        Set(ByVal value As Integer)
            padmin("transaccion") = value
            _transaccion = value
        End Set
    End Property
    Dim _fondo_banco As Integer
    Dim _id As Integer
    Dim _monto As Decimal
    Dim _monto_dolares As Decimal
    Dim _observaciones As String
    Dim _transaccion As Integer
    ''' <summary>
    ''' After padmin.insert, id is read back from padmin, so once this returns the id property holds
    ''' the value padmin has.
    ''' </summary>
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            Me.id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub
    ''' <summary>
    ''' A clean object returns here without touching the connection.
    ''' </summary>
    Public Sub update()
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub
    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "fondos_bancos_lineas", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                ' cargar runs with the requested id already in padmin. The loaded columns are then
                ' copied back through the setters, which also write them into padmin again.
                padmin.cargar(c)
                Me.fondo_bancos = Convert.ToInt32(padmin("fondo_bancos"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.monto = Convert.ToDecimal(padmin("monto"))
                Me.monto_dolares = Convert.ToDecimal(padmin("monto_dolares"))
                Me.observaciones = Convert.ToString(padmin("observaciones"))
                Me.transaccion = Convert.ToInt32(padmin("transaccion"))
                ' Runs last, after every setter has written into padmin during loading.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
