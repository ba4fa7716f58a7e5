''' <summary>
''' One sale paid by a cash receipt (lineas_recibos_caja): the receipt, the sale and the amount
''' applied to it. Setters write through to padmin as well as to the field. Inserts, updates and
''' deletes are refused with MesCerradoException when the receipt's month is closed.
''' </summary>
Public Class LineaReciboCaja
    Private padmin As Pg.PropAdmin
    Private c As New NpgsqlConnection(Pg.ConnString.ConString)

    Private _id As Integer
    <Prop("id", "int4", True, True, "lineas_recibos_caja_id_seq")> Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin("id") = Value
            _id = Value
        End Set
    End Property
    Private _recibo_caja As Integer
    <Prop("recibo_caja", "int4")> Public Property recibo_caja() As Integer
        Get
            Return _recibo_caja
        End Get
        Set(ByVal Value As Integer)
            padmin("recibo_caja") = Value
            _recibo_caja = Value
        End Set
    End Property
    Private _venta As Integer
    <Prop("venta", "int4")> Public Property venta() As Integer
        Get
            Return _venta
        End Get
        Set(ByVal Value As Integer)
            padmin("venta") = Value
            _venta = Value
        End Set
    End Property
    Private _monto As Decimal
    <Prop("monto", "numeric")> Public Property monto() As Decimal
        Get
            Return _monto
        End Get
        Set(ByVal Value As Decimal)
            padmin("monto") = Value
            _monto = Value
        End Set
    End Property

    Private Sub revisar_mes()
        If Not MesAbierto.permitido(New ReciboCaja(recibo_caja).fecha) Then
            Throw New MesCerradoException
        End If
    End Sub

    Public Sub insert()
        revisar_mes()
        Try
            c.Open()
            padmin.insert(c, True)
            id = CInt(padmin("id"))
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        revisar_mes()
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
        revisar_mes()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The receipt's lines: id, id_venta, venta (the sale's series and number), nombre, recibo and
    ''' monto. Column 1 is the sale id.
    ''' </summary>
    Public Shared Function lineas_recibos(ByVal recibo As Integer) As DataTable
        Return lista("SELECT l.id, l.venta AS id_venta, v.serie || '-' || v.numero AS venta, v.nombre, l.recibo_caja AS recibo, l.monto " &
                     "FROM lineas_recibos_caja l JOIN ventas v ON v.id = l.venta WHERE l.recibo_caja = @recibo ORDER BY l.id", recibo)
    End Function
    ''' <summary>
    ''' For the printed receipt: venta (series and number) and monto.
    ''' </summary>
    Public Shared Function lineas_recibos_impresion(ByVal recibo As Integer) As DataTable
        Return lista("SELECT v.serie || '-' || v.numero AS venta, l.monto " &
                     "FROM lineas_recibos_caja l JOIN ventas v ON v.id = l.venta WHERE l.recibo_caja = @recibo ORDER BY l.id", recibo)
    End Function
    Private Shared Function lista(ByVal sql As String, ByVal recibo As Integer) As DataTable
        Using cn As New NpgsqlConnection(Pg.ConnString.ConString), co As New NpgsqlCommand(sql, cn)
            co.Parameters.AddWithValue("recibo", recibo)
            cn.Open()
            Dim t As New DataTable("tabla")
            Using r = co.ExecuteReader()
                t.Load(r)
            End Using
            Return t
        End Using
    End Function

    ''' <summary>
    ''' Integer.MinValue means no id: the line stays new and nothing is loaded.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Pg.PropAdmin(Me, "lineas_recibos_caja", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.recibo_caja = Convert.ToInt32(padmin("recibo_caja"))
                Me.venta = Convert.ToInt32(padmin("venta"))
                Me.monto = Convert.ToDecimal(padmin("monto"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
