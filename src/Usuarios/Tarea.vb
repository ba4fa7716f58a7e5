Imports DORSANIA.Dal.Pg
Imports DORSANIA.Dal
Namespace Usuarios
Public Class Tarea
    Private padmin As PropAdmin
    ''' <summary>
    ''' One connection per instance, opened and closed around each insert, update, delete and
    ''' constructor load.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(ConnString.ConString())

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        If padmin.dirty = False Then Exit Sub
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Shared Function lista() As List(Of Tarea)
        Dim cn As Npgsql.NpgsqlConnection = New Npgsql.NpgsqlConnection(ConnString.ConString)
        ' Builds one Tarea per row. Columns are read by position as name, id, then description, so
        ' reordering the columns in ConstantesSql.tareas breaks this mapping.
        Dim cmd As New Npgsql.NpgsqlCommand(ConstantesSql.tareas, cn)
        Dim dr As Npgsql.NpgsqlDataReader = Nothing
        Dim resultado As New List(Of Tarea)
        Try
            cn.Open()
            dr = cmd.ExecuteReader()
            While dr.Read()
                ' Each row uses the parameterless constructor, so nothing is loaded from the
                ' database for it.
                Dim t As New Tarea
                t.nombre = dr.GetString(0)
                t.id = dr.GetInt32(1)
                ' Only the description goes through nz_string. Name and id are read directly, and
                ' GetString or GetInt32 throws on a null value.
                t.descripcion = nz_string(dr.GetValue(2))
                resultado.Add(t)
            End While
        Catch ex As Npgsql.NpgsqlException
            ' Only driver errors are translated into ConexionException. The connection is closed
            ' in every case by the Finally.
            Throw New ConexionException(ex.Message)
        Finally
            cn.Close()
        End Try

        Return resultado
    End Function

    ''' <summary>
    ''' Grants or revokes this task for a user by inserting or deleting the matching permisos row.
    ''' The id must already be set, since it becomes the row's tarea.
    ''' </summary>
    Public Sub permitir(Usuario As String, Permitir As Boolean)
        Dim p As New Permiso
        p.tarea = Me.id
        p.usuario = Usuario
        If Permitir Then p.insert() Else p.delete()
    End Sub

    Private _descripcion, _nombre As String
    Private _id As Integer

    <Prop("descripcion", "varchar", False, False, "")>
    Public Property descripcion As String
        Get
            Return _descripcion
        End Get
        Set(value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property

    <Prop("nombre", "varchar", False, False, "")>
    Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    <Prop("id", "int4", True, False, "")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    Private _form As String
    <Prop("form", "varchar", False, False, "")>
    Public Property form As String
        Get
            Return _form
        End Get
        Set(value As String)
            padmin("form") = value
            _form = value
        End Set
    End Property

    Private _imagen As String
    <Prop("imagen", "varchar", False, False, "")>
    Public Property imagen As String
        Get
            Return _imagen
        End Get
        Set(value As String)
            padmin("imagen") = value
            _imagen = value
        End Set
    End Property

    Public Sub New(Optional id As Integer = Integer.MinValue)
        ' padmin has to exist before form and imagen are assigned, because every setter writes
        ' through it. Integer.MinValue means no id: the object stays empty and nothing is read.
        padmin = New PropAdmin(Me, "tareas", "public")
        form = String.Empty
        imagen = String.Empty
        If id = Integer.MinValue Then Exit Sub

        Try
            c.Open()
            ' The id is set before cargar so padmin has the key of the row to load. The loaded
            ' values are then copied back through the setters, id included.
            Me.id = id
            padmin.cargar(c)
            descripcion = Convert.ToString(padmin("descripcion"))
            nombre = Convert.ToString(padmin("nombre"))
            Me.id = Convert.ToInt32(padmin("id"))
            form = Convert.ToString(padmin("form"))
            imagen = Convert.ToString(padmin("imagen"))
            ' Clears change tracking after the copies above, so a freshly loaded task does not
            ' start out with pending changes.
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub

End Class
End Namespace
