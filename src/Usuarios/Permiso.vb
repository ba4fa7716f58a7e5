Imports DORSANIA.Lang
Imports DORSANIA.Dal.Pg
Imports DORSANIA.Dal
Namespace Usuarios
Public Class Permiso
    Private padmin As PropAdmin
    ''' <summary>
    ''' Each instance owns its own connection. Insert, update and delete open it, pass it to padmin
    ''' and close it in Finally, so it is not left open after a call.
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
        ' If nothing changed since the last load or reset, no connection is opened and no
        ' statement runs.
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

    Public Shared Function permitida(tarea As Integer) As Boolean
        Dim cn As New Npgsql.NpgsqlConnection(ConnString.ConString)
        ' The query is built from the connection's current user and the task id. The task counts
        ' as allowed when the query returns at least one row.
        Dim cmd As New Npgsql.NpgsqlCommand(ConstantesSql.permitido(Dal.Pg.ConnString.usuario, tarea), cn)
        Try
            cn.Open()
            Return cmd.ExecuteReader.HasRows
        Catch ex As Npgsql.NpgsqlException
            ' Driver errors are rethrown as the application's connection exception, keeping only
            ' the message.
            Throw New Dal.ConexionException(ex.Message)
        Finally
            cn.Close()
        End Try
    End Function


    Private _tarea As Integer
    <Prop("tarea", "int4", True, False, "")>
    Public Property tarea As Integer
        Get
            Return _tarea
        End Get
        Set(value As Integer)
            ' Each setter writes to padmin under the column name and then keeps the value in the
            ' backing field.
            padmin("tarea") = value
            _tarea = value
        End Set
    End Property

    Private _usuario As String
    <Prop("usuario", "varchar", True, False, "")>
    Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property
    Public Sub New()
        ' padmin must exist before any property setter runs, because every setter writes through
        ' it.
        padmin = New PropAdmin(Me, "permisos", "public")
        If usuario <> "" AndAlso
               tarea <> Integer.MinValue Then

            Try
                c.Open()
                usuario = usuario
                tarea = tarea
                padmin.cargar(c)
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

End Class
End Namespace
