''' <summary>
''' Maps one row of public.jornadas_trabajo: nombre, inicio, fin, max_dia, max_semana and the id
''' key. It follows the pattern of the other mapped classes here: setters write into padmin and then
''' a field, New optionally loads by id, and insert, update and delete run on the instance's own
''' connection. inicio and fin are Date properties over time columns, so loading turns each stored
''' time of day into a full date.
''' </summary>
Public Class JornadaTrabajo
    Dim padmin As Dal.Pg.PropAdmin
    Dim c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    ''' <summary>
    ''' Declared as Date although the column type is time. The setter passes the whole Date, date
    ''' part included, to padmin.
    ''' </summary>
    <DORSANIA.Dal.Prop("fin", "time", False, False, "")>
    Public Property fin() As Date
        Get
            Return _fin
        End Get
        Set(ByVal value As Date)
            padmin("fin") = value
            _fin = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("id", "int4", True, True, "jornadas_trabajo_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("inicio", "time", False, False, "")>
    Public Property inicio() As Date
        Get
            Return _inicio
        End Get
        Set(ByVal value As Date)
            padmin("inicio") = value
            _inicio = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("max_dia", "int4", False, False, "")>
    Public Property max_dia() As Integer
        Get
            Return _max_dia
        End Get
        Set(ByVal value As Integer)
            padmin("max_dia") = value
            _max_dia = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("max_semana", "int4", False, False, "")>
    Public Property max_semana() As Integer
        Get
            Return _max_semana
        End Get
        Set(ByVal value As Integer)
            padmin("max_semana") = value
            _max_semana = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("nombre", "varchar", False, False, "")>
    Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property
    Dim _fin As Date
    Dim _id As Integer
    Dim _inicio As Date
    Dim _max_dia As Integer
    Dim _max_semana As Integer
    Dim _nombre As String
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
    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The Integer.MinValue default skips loading. Any other id is set before cargar and then
    ''' replaced by the loaded id.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "jornadas_trabajo", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                ' Adds the stored TimeSpan to Date.Today, so a stored 17:30 becomes 17:30 on the
                ' day of loading. Loading the same row on two different days gives two different
                ' fin values, and saving passes that full Date back to padmin.
                Me.fin = Date.Today + CType(padmin("fin"), TimeSpan)
                Me.id = Convert.ToInt32(padmin("id"))
                Me.inicio = Date.Today + CType(padmin("inicio"), TimeSpan)
                Me.max_dia = Convert.ToInt32(padmin("max_dia"))
                Me.max_semana = Convert.ToInt32(padmin("max_semana"))
                Me.nombre = Convert.ToString(padmin("nombre"))
                ' Comes after the setters have written every loaded value into padmin.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
