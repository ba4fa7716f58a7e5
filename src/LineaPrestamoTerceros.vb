''' <summary>
''' Maps one row of public.lineas_prestamos_terceros: a date fecha, a numeric monto, three int4
''' columns boleta_sueldo, prestamo_terceros and recibo, and the id key, whose Prop attribute names
''' lineas_prestamos_terceros_id_seq. Setters write into padmin before their field. New loads by id
''' unless given the Integer.MinValue default. insert, update and delete each open and close the
''' instance's own connection around the matching padmin call.
''' </summary>
Public Class LineaPrestamoTerceros
    Dim padmin As Dal.Pg.PropAdmin
    Dim c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    <DORSANIA.Dal.Prop("boleta_sueldo", "int4", False, False, "")>
    Public Property boleta_sueldo() As Integer
        Get
            Return _boleta_sueldo
        End Get
        Set(ByVal value As Integer)
            padmin("boleta_sueldo") = value
            _boleta_sueldo = value
        End Set
    End Property
    ''' <summary>
    ''' A date column held as a .NET Date. The setter passes the whole value, time part included, to
    ''' padmin.
    ''' </summary>
    <DORSANIA.Dal.Prop("fecha", "date", False, False, "")>
    Public Property fecha() As Date
        Get
            Return _fecha
        End Get
        Set(ByVal value As Date)
            padmin("fecha") = value
            _fecha = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("id", "int4", True, True, "lineas_prestamos_terceros_id_seq")>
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
    <DORSANIA.Dal.Prop("prestamo_terceros", "int4", False, False, "")>
    Public Property prestamo_terceros() As Integer
        Get
            Return _prestamo_terceros
        End Get
        Set(ByVal value As Integer)
            padmin("prestamo_terceros") = value
            _prestamo_terceros = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("recibo", "int4", False, False, "")>
    Public Property recibo() As Integer
        Get
            Return _recibo
        End Get
        Set(ByVal value As Integer)
            padmin("recibo") = value
            _recibo = value
        End Set
    End Property
    Dim _boleta_sueldo As Integer
    Dim _fecha As Date
    Dim _id As Integer
    Dim _monto As Decimal
    Dim _prestamo_terceros As Integer
    Dim _recibo As Integer
    ''' <summary>
    ''' The connection is closed in Finally whether or not padmin.insert succeeds. The id read back
    ''' afterwards goes through the setter.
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
    ''' <summary>
    ''' Runs whether or not padmin.dirty is set. The field values stay on the object afterwards.
    ''' </summary>
    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The requested id is set before cargar and replaced by the loaded one. fecha is converted
    ''' with Convert.ToDateTime, while the other columns use Convert.ToInt32 or Convert.ToDecimal.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "lineas_prestamos_terceros", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.boleta_sueldo = Convert.ToInt32(padmin("boleta_sueldo"))
                Me.fecha = Convert.ToDateTime(padmin("fecha"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.monto = Convert.ToDecimal(padmin("monto"))
                Me.prestamo_terceros = Convert.ToInt32(padmin("prestamo_terceros"))
                Me.recibo = Convert.ToInt32(padmin("recibo"))
                ' Comes after all six setters have written their loaded values into padmin.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
