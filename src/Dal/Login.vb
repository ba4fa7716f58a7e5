' Holds one process-wide PostgreSQL login (server, database, user, password) in module fields,
' builds the Npgsql connection string from them on every read of ConString, and tests that login
' in validar. validar first checks the three required fields and then opens and closes one
' connection. It turns Npgsql failures into a LoginException, whose id names the bad datum, or
' into a ConexionException. Set the properties before calling validar or reading ConString.
Imports Npgsql
Imports System.IO


Namespace Dal
'''<summary>
''' Error que se lanza al tratar de conectar a la DB.
''' </summary>
Public Class LoginException : Inherits Exception
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' ConnString.validar uses 1, 2 and 3 for an empty user, server or database. It uses 3 for
    ''' a missing database, 4 for a rejected password, and 5 for any other server error.
    ''' </summary>
    Public Sub New(ByVal message As String, ByVal id As Integer)
        MyBase.New(message)
        Me.id = id
    End Sub

    ' id (inherited from Dal.Exception, so a Catch of Dal.Exception reads it) identifica el dato
    ' conflictivo: 1 Usuario, 2 Servidor, 3 DB, 4 Password, 5 Error que no pudo ser identificado.
End Class
End Namespace

Namespace Dal.Pg
''' <summary>
''' Guarda los datos de conexión y crea la cadena de conexión.
''' </summary>
Public Module ConnString
    ''' <summary>
    ''' These are module-level fields, so every caller in the process shares one set of credentials,
    ''' and the next read of ConString sees any change.
    ''' </summary>
    Private _servidor As String
    Private _db As String
    Private _usuario As String
    Private _password As String

    Public Property servidor As String
        Get
            Return _servidor
        End Get
        Set(value As String)
            _servidor = value
        End Set
    End Property

    Public Property db As String
        Get
            Return _db
        End Get
        Set(value As String)
            _db = value
        End Set
    End Property

    Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(value As String)
            _usuario = value
        End Set
    End Property

    Public Property password As String
        Get
            Return _password
        End Get
        Set(value As String)
            _password = value
        End Set
    End Property

    ''' <summary>
    ''' ConString is rebuilt from the four properties on every read and never cached. crear needs
    ''' servidor not to be Nothing, and validar checks that before it reads ConString.
    ''' </summary>
    Public ReadOnly Property ConString As String
        Get
            Return crear(servidor, db, usuario, password)
        End Get
    End Property

    Public Function crear(ByVal servidor As String, ByVal db As String, ByVal usuario As String, ByVal password As String) As String
        Dim puerto As String = "5432"
        ' A server typed as ":port" chooses a port on a fixed host. ":6000" splits into "" and
        ' "6000", so puerto becomes "6000" and servidor is replaced. Text after a second colon is
        ' dropped, and ":" alone leaves an empty port.
        If servidor.StartsWith(":") Then
            puerto = servidor.Split(":"c)(1)
            servidor = "rport.servidor.example"
        End If
        Dim clave As New System.Text.StringBuilder()
        ' AppendKeyValuePair quotes and escapes the password, so a password containing ; or =
        ' can't add extra keywords. The other values are concatenated raw.
        System.Data.Common.DbConnectionStringBuilder.AppendKeyValuePair(clave, "Password", password)
        ' Timeout=3 limits the connect wait to three seconds, while CommandTimeout lets each
        ' command run 500 seconds. Search Path resolves unqualified names in public first, then in
        ' conta.
        Return "Server=" & servidor & ";Database=" & db & ";Port=" & puerto & ";User Id=" & usuario & ";" & clave.ToString() & ";Pooling=true;MaxPoolSize=200;Enlist=false" & ";Timeout=3;CommandTimeout=500;Search Path=public,conta"
    End Function

    Public Sub validar()
        ' The checks run in this order, so the first empty field wins: with no user and no server,
        ' the id is 1. The password isn't checked, so an empty one reaches the server.
        If String.IsNullOrEmpty(usuario) Then
            Throw New LoginException("Por favor ingrese un usuario.", 1)
        End If
        If String.IsNullOrEmpty(servidor) Then
            Throw New LoginException("Por favor ingrese el nombre o dirección IP del servidor.", 2)
        End If
        If String.IsNullOrEmpty(db) Then
            Throw New LoginException("Por favor ingrese el nombre de la base de datos.", 3)
        End If

        Dim conexion As New NpgsqlConnection()
        Try
            ' Opening the connection is only a test. Return leaves with the connection unused, and
            ' Finally closes it both on success and on failure, which with Pooling=true hands it
            ' back to the pool.
            conexion.ConnectionString = ConString
            conexion.Open()
            Return
        Catch ex As IOException
            Throw New ConexionException(ex.Message)
        Catch ex As Net.Sockets.SocketException
            ' Npgsql 4 throws a server name that can't be resolved as a bare SocketException.
            Throw New ConexionException(ex.Message)
        Catch ex As NpgsqlException
            ' Only a server reply (PostgresException) with no inner exception is mapped by
            ' SqlState: 3D000 gives id 3, 28P01 gives id 4, and any other state gives id 5 with
            ' the state and the server text appended.
            Dim pgEx As PostgresException = TryCast(ex, PostgresException)
            Dim mensaje As String
            If pgEx IsNot Nothing AndAlso IsNothing(ex.InnerException) Then
                If pgEx.SqlState = "3D000" Then
                    Throw New LoginException(String.Format("La base de datos {0} no existe en el servidor." & vbCrLf & vbCrLf &
                                                           "Por favor compruebe que el nombre de la base esté escrito correctamente y que el servidor {1} es con el que desea iniciar sesión." & vbCrLf & vbCrLf &
                                                           "Si sigue teniendo problemas para iniciar sesión, por favor, póngase en contacto con nuestro equipo de soporte técnico.",
                                                           db, servidor), 3)
                End If
                If pgEx.SqlState = "28P01" Then
                    Throw New LoginException("No se pudo iniciar sesión con su cuenta." & vbCrLf & vbCrLf &
                                             "Por favor, compruebe que su nombre de usuario y contraseña estén escritos correctamente y vuelva a intentarlo." & vbCrLf &
                                             "Si sigue teniendo problemas para iniciar sesión, por favor, póngase en contacto con nuestro equipo de soporte técnico.", 4)
                End If
                mensaje = "Ha ocurrido un error de conexión." & vbCrLf & vbCrLf &
                          "Este problema no puede ser resuelto por el usuario y requiere la atención de nuestro equipo técnico." & vbCrLf &
                          "Por favor, póngase en contacto con nuestro equipo de soporte técnico y repórteles el siguiente código de error:"
                Throw New LoginException(mensaje & vbCrLf & pgEx.SqlState & vbCrLf & "< " & ex.Message & " >", 5)
            End If
            ' This SocketException exists only to supply its type. The comparison is exact, so an
            ' inner exception that is a subclass of SocketException falls through to the rethrow.
            Dim errorSocket As New Net.Sockets.SocketException()
            If ex.InnerException IsNot Nothing AndAlso ex.InnerException.GetType().Equals(errorSocket.GetType()) Then
                Throw New ConexionException(String.Format("Se ha producido un error al conectar con el servidor {0}." & vbCrLf & vbCrLf &
                                                          "Por favor, verifique su conexión a internet y asegúrese de que el servidor esté encendido y conectado a la red." & vbCrLf &
                                                          "Si el problema persiste, por favor, póngase en contacto con nuestro equipo técnico.",
                                                          servidor))
            End If
            ' Rethrows the original exception with its stack trace.
            Throw
        Finally
            conexion.Close()
        End Try
    End Sub
End Module

End Namespace
