' Maps a row of the permisos table, which pairs a user id with a task id, to an object persisted
' through PropAdmin like the other entity classes. It answers whether a user may perform a task in
' two ways. cargarPermitidos loads a user's task ids once into a list that tareaPermitida checks
' in memory, while the shared permitido overloads query the table on every call. get_permiso
' returns either the stored pairing or an unsaved one ready to insert.
Imports DORSANIA.Dal

Public Class Permiso

    Private _tarea As Integer
    Private _id As Integer
    Private _usuario As Integer

    '#!#TABLA permisos
    '#!#PROPIEDADES
    <Prop("tarea", "int4")> Public Property tarea As Integer 'ID de la tarea que este permiso autoriza (int4)
        Get
            Return _tarea
        End Get
        Set(value As Integer)
            padmin("tarea") = value
            _tarea = value
        End Set
    End Property

    <Prop("id", "int4", True, True, "permisos_id_seq")> Public Property id As Integer 'ID de este permiso (serie)
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Prop("usuario", "int4")> Public Property usuario As Integer 'ID del usuario al que se autoriza (int4)
        Get
            Return _usuario
        End Get
        Set(value As Integer)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property
    '#!#FIN_PROPIEDADES

    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private padmin As New Dal.Pg.PropAdmin(Me, "permisos", "public")

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = Me.padmin("id")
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

    Public Sub New(Optional id As Integer = Integer.MinValue)
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                tarea = Convert.ToInt32(padmin("tarea"))
                Me.id = Convert.ToInt32(padmin("id"))
                usuario = Convert.ToInt32(padmin("usuario"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Private _permitidos As List(Of Integer)
    ''' <summary>
    ''' True loads the permitted tasks of the connection's user at once. False leaves the list unset
    ''' until cargarPermitidos is called.
    ''' </summary>
    Public Sub New(cargar As Boolean)
        If cargar Then Me.cargarPermitidos()
    End Sub
    Public Sub cargarPermitidos(Optional usuario As Integer = 0)
        _permitidos = New List(Of Integer)
        ' 0 selects the user named in the connection settings, resolved to its id.
        If usuario = 0 Then usuario = DORSANIA.Usuario.id_por_usuario(Dal.Pg.ConnString.usuario)
        Dim dr = Dal.Pg.Query.reader(String.Format("SELECT tarea FROM permisos WHERE usuario={0}", Utilidades.fix(usuario, True, False), True))
        ' The list is replaced on every call, so a user without rows ends with an empty list and
        ' tareaPermitida returns False.
        If dr.HasRows Then
            While dr.Read
                _permitidos.Add(dr.GetInt32(0))
            End While
        End If
        dr.Close()
    End Sub

    ''' <summary>
    ''' Checks only the list from the last cargarPermitidos. Before any load the list is Nothing and
    ''' this call throws NullReferenceException.
    ''' </summary>
    Public Function tareaPermitida(tarea) As Boolean
        Return _permitidos.Contains(tarea)
    End Function

    Public Shared Function get_permiso(usuario, tarea) As Permiso
        Dim id_permiso = Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format("SELECT id FROM permisos WHERE usuario={0} AND tarea={1}", Utilidades.fix(CInt(usuario), True, False), Utilidades.fix(CInt(tarea), True, False))))
        ' 0 is treated as no stored row. The returned Permiso is unsaved, keeps its default id and
        ' needs insert to persist.
        If id_permiso = 0 Then
            Return New Permiso With {.usuario = usuario, .tarea = tarea}
        Else
            Return New Permiso(id_permiso)
        End If
    End Function

    Public Shared Function permitido(id_usuario, tarea) As Boolean
        Dim id_permiso = Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format("SELECT id FROM permisos WHERE usuario={0} AND tarea={1}", Utilidades.fix(CInt(id_usuario), True, False), Utilidades.fix(CInt(tarea), True, False))))
        Return (id_permiso > 0)
    End Function

    ''' <summary>
    ''' Same check as the overload above, for the user named in the connection settings.
    ''' </summary>
    Public Shared Function permitido(tarea) As Boolean
        Dim id_permiso = Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format("SELECT id FROM permisos WHERE usuario={0} AND tarea={1}", Utilidades.fix(DORSANIA.Usuario.id_por_usuario(Dal.Pg.ConnString.usuario), True, False), Utilidades.fix(CInt(tarea), True, False))))
        Return (id_permiso > 0)
    End Function
End Class
