' Maps one tipos_entregas row (nombre, id, domicilio, inmediata) through a Pg.PropAdmin. Every
' property setter writes the value to padmin as well as to its field. Insert, update and delete
' open the object's own connection, let padmin run the SQL and then close it. Constructing with an
' id loads that row, and lista returns the id and nombre of every row, ordered by id.
Imports DORSANIA.Dal
Imports Npgsql

Public Class TipoEntrega
    Private padmin As Pg.PropAdmin
    ''' <summary>
    ''' Each instance owns this one connection and opens it only for the span of a single insert,
    ''' update, delete or load.
    ''' </summary>
    Private c As New NpgsqlConnection(Pg.ConnString.ConString)
    Private _nombre As String
    <Prop("nombre","varchar")> Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal Value As String)
            padmin("nombre") = Value
            _nombre = Value
        End Set
    End Property
    Private _id As Integer
    ''' <summary>
    ''' Names the sequence tipos_entregas_id_seq; insert reads the resulting id back out of padmin
    ''' afterwards.
    ''' </summary>
    <Prop("id","int4",True,True, "tipos_entregas_id_seq")> Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin("id") = Value
            _id = Value
        End Set
    End Property
    Private _domicilio As Boolean
    <Prop("domicilio","bool")> Public Property domicilio() As Boolean
        Get
            Return _domicilio
        End Get
        Set(ByVal Value As Boolean)
            padmin("domicilio") = Value
            _domicilio = Value
        End Set
    End Property
    Private _inmediata As Boolean
    <Prop("inmediata","bool")> Public Property inmediata() As Boolean
        Get
            Return _inmediata
        End Get
        Set(ByVal Value As Boolean)
            padmin("inmediata") = Value
            _inmediata = Value
        End Set
    End Property
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copies the id that padmin holds after the insert back into the property, which also
            ' writes it into padmin again.
            id = CInt(padmin("id"))
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        ' Skips the round trip when padmin reports no pending change; the constructor clears that
        ' state after loading.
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
    Public Shared Function lista() As DataTable
        Return Pg.Query.tabla(sql_lista(), "tabla")
    End Function
    ''' <summary>
    ''' Only id and nombre are selected; the tab characters are just whitespace inside the SQL.
    ''' </summary>
    Private Shared Function sql_lista() As String
        Dim buffer As String = ""
        buffer += "SELECT id, "
        buffer += vbTab & vbTab & "nombre "
        buffer += "FROM   tipos_entregas "
        buffer += "ORDER BY id"
        Return buffer
    End Function
    Public Enum Tipos
        Inmediata = 1
        Recoger = 2
        Domicilio = 3
    End Enum
    ''' <summary>
    ''' Integer.MinValue means no row: the object starts empty, with only padmin set up.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Pg.PropAdmin(Me, "tipos_entregas", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id goes into padmin before cargar runs, so cargar knows which row to read.
                Me.id = id
                padmin.cargar(c)
                ' Copies each loaded column back through the setters, which also write padmin;
                ' reset_modificado afterwards keeps the load itself from counting as a change for
                ' update.
                Me.nombre = Convert.ToString(padmin("nombre"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.domicilio = Convert.ToBoolean(padmin("domicilio"))
                Me.inmediata = Convert.ToBoolean(padmin("inmediata"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
