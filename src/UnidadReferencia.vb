' Maps one row of referencias.unidades, including its padre, desactivada, stamp and usuario
' columns, onto an object whose setters write each value into both padmin and a private field. The
' constructor loads by id when one is given. Otherwise the object starts with default field
' values, and only insert turns it into a row. insert, update and delete share the instance
' connection c, opening it per call and closing it in Finally.
Imports Npgsql
Public Class UnidadReferencia

    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _codigo As String
    <Dal.Prop("codigo", "text", False, False, "")> _
    Public Property codigo() As String
        Set(value As String)
            padmin("codigo") = value
            _codigo = value
        End Set
        Get
            codigo = _codigo
        End Get
    End Property
    Private _desactivada As Boolean
    <Dal.Prop("desactivada", "bool", False, False, "")> _
    Public Property desactivada() As Boolean
        Set(value As Boolean)
            padmin("desactivada") = value
            _desactivada = value
        End Set
        Get
            desactivada = _desactivada
        End Get
    End Property
    Private _descripcion As String
    <Dal.Prop("descripcion", "text", False, False, "")> _
    Public Property descripcion() As String
        Set(value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
        Get
            descripcion = _descripcion
        End Get
    End Property
    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "referencias.unidades_id_seq")> _
    Public Property id() As Integer
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
        Get
            id = _id
        End Get
    End Property
    Private _notas As String
    <Dal.Prop("notas", "text", False, False, "")> _
    Public Property notas() As String
        Set(value As String)
            padmin("notas") = value
            _notas = value
        End Set
        Get
            notas = _notas
        End Get
    End Property
    Private _padre As Integer
    <Dal.Prop("padre", "int4", False, False, "")> _
    Public Property padre() As Integer
        Set(value As Integer)
            padmin("padre") = value
            _padre = value
        End Set
        Get
            padre = _padre
        End Get
    End Property
    Private _stamp As Date
    ''' <summary>
    ''' Nothing in this class fills stamp or usuario by itself; they hold only what the caller sets
    ''' or the loaded row supplies.
    ''' </summary>
    <Dal.Prop("stamp", "timestamp", False, False, "")> _
    Public Property stamp() As Date
        Set(value As Date)
            padmin("stamp") = value
            _stamp = value
        End Set
        Get
            stamp = _stamp
        End Get
    End Property
    Private _usuario As String
    <Dal.Prop("usuario", "text", False, False, "")> _
    Public Property usuario() As String
        Set(value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
        Get
            usuario = _usuario
        End Get
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' The id assigned by the insert is read back from padmin so that the instance can
            ' later be updated or deleted.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        ' Without padmin.dirty the call returns without opening c.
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
    Sub New(Optional id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "unidades", "referencias")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The key is placed in padmin before cargar and is then replaced by the loaded id.
                Me.id = id
                padmin.cargar(c)
                codigo = Convert.ToString(padmin("codigo"))
                ' Convert.ToBoolean, Convert.ToInt32 and Convert.ToDateTime throw on DBNull.Value
                ' while Convert.ToString yields "", so a NULL in desactivada, padre or stamp stops
                ' the load with an exception.
                desactivada = Convert.ToBoolean(padmin("desactivada"))
                descripcion = Convert.ToString(padmin("descripcion"))
                Me.id = Convert.ToInt32(padmin("id"))
                notas = Convert.ToString(padmin("notas"))
                padre = Convert.ToInt32(padmin("padre"))
                stamp = Convert.ToDateTime(padmin("stamp"))
                usuario = Convert.ToString(padmin("usuario"))
                ' This stays after every setter, so all writes made while loading come before it.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

End Class
