''' <summary>
''' Keeps a row of the usuarios table and the PostgreSQL login role named by its usuario column in
''' step. Setters write each value into the PropAdmin tracker as well as the backing field, and the
''' constructor loads a row by id and then clears the change flags. insert, update and delete run
''' the role command and the row change on the shared connection in one transaction, falling back to
''' a separate connection when PostgreSQL reports the role already exists or is missing. Shared
''' members handle permisos, password changes and two cached user lists.
''' </summary>
Public Class Usuario


#Region " Propiedades "


    ''' <summary>
    ''' Holds column values and change flags for this row; every setter writes into it and the CRUD
    ''' methods pass it the open connection.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' Each instance method opens it and closes it in Finally, so it is not left open between
    ''' calls.
    ''' </summary>
    Private c As Npgsql.NpgsqlConnection


    Private _nombre As String
    <Dal.Prop("nombre", "varchar")> Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property


    Private _desactivado As Boolean
    <Dal.Prop("desactivado", "bool")> Public Property desactivado() As Boolean
        Get
            Return _desactivado
        End Get
        Set(ByVal value As Boolean)
            padmin("desactivado") = value
            _desactivado = value
        End Set
    End Property


    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "usuarios_id_seq")> Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property


    Private _usuario As String
    <Dal.Prop("usuario", "varchar")> Public Property usuario() As String
        Get
            Return _usuario
        End Get
        Set(ByVal value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property


    ''' <summary>
    ''' Default indexed property: with nombre "Ventas" and usuario "vtas", titulo(False) gives
    ''' "Usuario: Ventas (vtas)", and titulo(True) on a blank object gives "&lt; nuevo usuario &gt;:
    ''' " because nombre_completo is empty.
    ''' </summary>
    Default ReadOnly Property titulo(nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nuevo usuario >: " & nombre_completo
            Else
                Return "Usuario: " & nombre_completo
            End If
        End Get
    End Property


    ''' <summary>
    ''' Empty whenever usuario is null or empty, even if nombre is set; otherwise the same "nombre
    ''' (usuario)" form that lista builds in SQL.
    ''' </summary>
    ReadOnly Property nombre_completo() As String
        Get
            If String.IsNullOrEmpty(usuario) Then
                Return String.Empty
            Else
                Return nombre & " (" & usuario & ")"
            End If
        End Get
    End Property


    Sub New(Optional id As Integer = Integer.MinValue)
        c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        padmin = New Dal.Pg.PropAdmin(Me, "usuarios")
        ' Integer.MinValue means no id, so New() builds an unsaved object without opening the
        ' connection.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The key goes into padmin before cargar runs, and is reassigned from the loaded
                ' values afterwards.
                Me.id = id
                padmin.cargar(c)
                Me.nombre = Convert.ToString(padmin("nombre"))
                Me.desactivado = Convert.ToBoolean(padmin("desactivado"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.usuario = Convert.ToString(padmin("usuario"))
                ' Clears the change flags set by the assignments above, so a freshly loaded user
                ' has no pending edits for update.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub


#End Region


#Region " CRUD "
    ''' <summary>
    ''' Creates the login role, then the usuarios row, on the shared connection in one transaction,
    ''' so a failed row insert also undoes the new role.
    ''' </summary>
    Public Sub insert(Password As String, Confirmacion As String)
        Dim t As Npgsql.NpgsqlTransaction = Nothing


        'Crear el usuario en POSTGRESQL
        Try
            ' Validation runs before any connection is opened; its Usuarios exceptions are
            ' rethrown unchanged.
            comprobar_password(Password, Confirmacion)
        Catch ex As Usuarios.Exception
            Throw
        End Try


        Try
            c.Open()


            t = c.BeginTransaction


            Try
                Dim cmd As New Npgsql.NpgsqlCommand
                ' Name and password are spliced into the text through Utilidades.quote and
                ' Utilidades.fix, since CREATE USER is a utility command that takes no bind
                ' parameters.
                cmd.CommandText = String.Format("CREATE USER {0} WITH PASSWORD {1}; ", Utilidades.quote(usuario), Utilidades.fix(Password))
                cmd.Connection = c
                cmd.ExecuteNonQuery()
            Catch postgresql_ex As Npgsql.PostgresException
                t.Rollback()
                Select Case postgresql_ex.SqlState
                    ' SQLSTATE 42710 (duplicate object): the role already exists, so after the
                    ' rollback only the row is inserted on a separate connection, and Return skips
                    ' the second block.
                    Case "42710" 'Ya Existe
                        Me.insertar_usuario_independientemente()
                        Return
                    Case "42501" 'No tiene permisos para insertar roles,
                        Throw New Dal.SinPrivilegiosException(postgresql_ex.Message)
                    Case Else
                        Throw New Dal.Exception(postgresql_ex.SqlState & vbCrLf & postgresql_ex.Message)
                End Select
            End Try


            Try
                padmin.insert(c)
                ' id is refreshed from padmin after the insert and before Commit.
                Me.id = padmin("id")
                t.Commit()
            Catch postgresql_ex As Npgsql.PostgresException
                t.Rollback()
                Select Case postgresql_ex.SqlState
                    ' SQLSTATE 23505 (unique violation) on the row; the rollback above also
                    ' removes the role created in this transaction.
                    Case "23505"
                        Throw New Dal.LlaveDuplicadaException(postgresql_ex)
                    Case Else
                        Throw New Dal.Exception(postgresql_ex.SqlState & vbCrLf & postgresql_ex.Message)
                End Select
            End Try
        Catch ex2 As Dal.Exception
            Throw
        Finally
            ' Runs on every exit, including the early Return in the role-exists case.
            c.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Inserts only the usuarios row, on its own connection and without a transaction, for when the
    ''' role already exists; a duplicate row surfaces as LlaveDuplicadaException.
    ''' </summary>
    Private Sub insertar_usuario_independientemente()
        Dim c2 As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

        Try
            c2.Open()
            padmin.insert(c2, True)
        Catch postgresql_ex As Npgsql.PostgresException
            Select Case postgresql_ex.SqlState
                Case "23505"
                    Throw New Dal.LlaveDuplicadaException(postgresql_ex)
                Case Else
                    Throw New Dal.Exception(postgresql_ex.SqlState & vbCrLf & postgresql_ex.Message)
            End Select
        Finally
            c2.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Creates only the role on its own connection, so it is unaffected by the rollback update has
    ''' just done on the shared connection.
    ''' </summary>
    Private Sub crear_rol_independientemente(password As String)
        Dim c2 As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

        'crear el rol en postgresql
        Try
            c2.Open()


            Dim cmd As New Npgsql.NpgsqlCommand
            cmd.CommandText = String.Format("CREATE USER {0} WITH PASSWORD {1}; ", Utilidades.quote(usuario), Utilidades.fix(password))
            cmd.Connection = c2
            cmd.ExecuteNonQuery()
        Catch postgresql_ex As Npgsql.PostgresException
            Select Case postgresql_ex.SqlState
                Case "42501"
                    Throw New Dal.SinPrivilegiosException(postgresql_ex.Message)
                Case Else
                    Throw New Dal.Exception(postgresql_ex.SqlState & vbCrLf & postgresql_ex.Message)
            End Select
        Finally
            c2.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Applies row changes, a role rename, an optional password change and a LOGIN/NOLOGIN switch
    ''' in one transaction; an empty passwd leaves the password alone and skips the confirmation
    ''' check.
    ''' </summary>
    Public Sub update(Optional passwd As String = "", Optional confirm As String = "")
        Dim tx As Npgsql.NpgsqlTransaction = Nothing


        Try
            c.Open()


            tx = c.BeginTransaction


            Dim cmd As New Npgsql.NpgsqlCommand
            cmd.Connection = c


            ' A change to desactivado triggers the LOGIN/NOLOGIN step below.
            Dim qLogin As Boolean = padmin.modificado("desactivado")
            ' Read before padmin.update, which clears the change flags.
            Dim qRenombrar As Boolean = padmin.modificado("usuario")
            If padmin.dirty Then
                padmin.update(c)
                If qRenombrar Then
                    ' padmin.inicial holds the name before this edit, so the role is renamed from
                    ' the old name to the new one, e.g. "vtas" to "ventas1".
                    cmd.CommandText = "ALTER ROLE " & Utilidades.quote(padmin.inicial("usuario").ToString) & _
                    " RENAME TO " & Utilidades.quote(padmin("usuario").ToString)
                    cmd.ExecuteNonQuery()
                End If
            End If


            If Not String.IsNullOrEmpty(passwd) Then


                'cambiar el rol en postgresql
                Try
                    ' Validation failures leave through Finally without reaching Commit.
                    comprobar_password(passwd, confirm)


                    cmd.CommandText = "ALTER ROLE " & Utilidades.quote(Me.usuario) & " WITH PASSWORD " & _
                                      Utilidades.fix(passwd)
                    cmd.ExecuteNonQuery()
                Catch ex As Dal.Exception
                    Throw
                Catch nex As Npgsql.PostgresException
                    tx.Rollback()
                    Select Case nex.SqlState
                        Case "42501"
                            Throw New Dal.SinPrivilegiosException(nex.Message)


                        Case "23505" '-not unique (Ya existe)
                            Throw New Dal.LlaveDuplicadaException(nex)


                        ' SQLSTATE 42704 (undefined object): after the rollback the role is
                        ' created with the new password on a separate connection, and the method
                        ' returns before the LOGIN step and Commit.
                        Case "42704" '- no existe
                            'si no existe quiere decir que el usuario se creo desactivado
                            crear_rol_independientemente(passwd)
                            Return


                        Case Else
                            Throw New Dal.Exception(nex.SqlState & vbCrLf & nex.Message)
                    End Select
                End Try
            End If


            If qLogin Then
                'cambiar el ALTER ROLE x NOLOGIN | LOGIN
                Try
                    cmd.CommandText = "ALTER ROLE " & Utilidades.quote(Me.usuario)


                    ' A deactivated user gets ALTER ROLE with NOLOGIN; an active one gets LOGIN.
                    If Me.desactivado Then
                        cmd.CommandText &= " NOLOGIN"
                    Else
                        cmd.CommandText &= " LOGIN"
                    End If


                    cmd.ExecuteNonQuery()
                Catch postgresql_ex As Npgsql.PostgresException
                    'ok si el usuario no existe..no hay problema. 
                    'asume que esta desactivado
                    Select Case postgresql_ex.SqlState
                        ' A missing role is ignored without rollback, so the row update and
                        ' password change still reach Commit.
                        Case "42704" 'no existe
                        Case "42501" 'sin privilegios
                            tx.Rollback()
                            Throw New Dal.SinPrivilegiosException(postgresql_ex.Message)
                        Case Else
                            tx.Rollback()
                            Throw
                    End Select
                End Try
            End If


            ' One commit covers the row update, rename, password and login change made on c.
            tx.Commit()


        Finally
            c.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Drops the role first and then deletes the row in one transaction, so a failed row delete
    ''' restores the role.
    ''' </summary>
    Public Sub delete()
        Dim tx As Npgsql.NpgsqlTransaction = Nothing


        Try
            c.Open()
            tx = c.BeginTransaction


            Dim cmd As New Npgsql.NpgsqlCommand
            cmd.Connection = c


            'borrar el rol en postgresql
            cmd.CommandText = "DROP ROLE " & Utilidades.quote(Me.usuario)
            cmd.ExecuteNonQuery()


            'borrar el usuario de la base de datos
            padmin.delete(c)


            tx.Commit()
        Catch doc_ex As Dal.Exception
            tx.Rollback()
            Throw
        Catch postgresql_ex As Npgsql.PostgresException
            If tx IsNot Nothing Then tx.Rollback()
            Select Case postgresql_ex.SqlState
                ' The rolled-back transaction did not delete the row, so it is deleted on a fresh
                ' connection.
                Case "42704" 'no existe

                    'hay que borrarlo de la base de datos independientemente
                    Dim c2 As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
                    Try
                        c2.Open()
                        padmin.delete(c2)
                    Catch ex As Exception
                        Throw
                    Finally
                        c2.Close()
                    End Try

                Case "42501" 'no tiene privilegios de borrado en el rol
                    Throw New Dal.SinPrivilegiosException(postgresql_ex.Message)
                Case "23505" '-not unique (Ya existe)
                    Throw New Dal.LlaveDuplicadaException(postgresql_ex)
                Case Else
                    Throw New Dal.Exception(postgresql_ex.SqlState & vbCrLf & postgresql_ex.Message)
            End Select
        Finally
            c.Close()
        End Try
    End Sub


#End Region


#Region " shared "

    ''' <summary>
    ''' Checks in this order: empty password, empty confirmation, mismatch; e.g. ("abc", "") throws
    ''' ConfirmacionVaciaException and ("abc", "abd") throws MatchPasswordException.
    ''' </summary>
    Private Sub comprobar_password(passwd As String, confirm As String)
        If String.IsNullOrEmpty(passwd) Then
            Throw New Usuarios.PasswordVacioException
        End If
        If String.IsNullOrEmpty(confirm) Then
            Throw New Usuarios.ConfirmacionVaciaException
        End If


        If passwd <> confirm Then
            Throw New Usuarios.MatchPasswordException
        End If
    End Sub


    ''' <summary>
    ''' Changes this user's role password directly, with no confirmation check and no transaction;
    ''' PostgreSQL errors other than 42501 become Dal.Exception with the SQLSTATE prefixed.
    ''' </summary>
    Public Sub cambiar_password(nuevo As String)
        Try
            c.Open()
            Dim cmd As New Npgsql.NpgsqlCommand
            cmd.CommandText = "ALTER USER " & Utilidades.quote(Me.usuario) & " WITH PASSWORD " & _
                Utilidades.fix(nuevo)
            cmd.Connection = c
            cmd.ExecuteNonQuery()
        Catch doc_ex As Dal.Exception
            Throw
        Catch nex As Npgsql.PostgresException
            Select Case nex.SqlState
                Case "42501"
                    Throw New Dal.SinPrivilegiosException(nex.Message)
                Case Else
                    Throw New Dal.Exception(nex.SqlState & vbCrLf & nex.Message)
            End Select
        Finally
            c.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Shared, so it uses a new connection of its own and always targets the role named admin,
    ''' whatever user is loaded.
    ''' </summary>
    Public Shared Sub cambiar_password_admin(nuevo As String)
        Dim c2 As New Npgsql.NpgsqlConnection
        c2.ConnectionString = Dal.Pg.ConnString.ConString
        Try
            c2.Open()
            Dim cmd As New Npgsql.NpgsqlCommand
            cmd.CommandText = "ALTER USER admin WITH PASSWORD " & _
                Utilidades.fix(nuevo)
            cmd.Connection = c2
            cmd.ExecuteNonQuery()
        Catch doc_ex As Dal.Exception
            Throw
        Catch nex As Npgsql.PostgresException
            Select Case nex.SqlState
                Case "42501"
                    Throw New Dal.SinPrivilegiosException(nex.Message)
                Case Else
                    Throw New Dal.Exception(nex.SqlState & vbCrLf & nex.Message)
            End Select
        Finally
            c2.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Maps a login name to its usuarios id; actual uses it with the connection's user name.
    ''' </summary>
    Shared Function id_por_usuario(usuario As String) As Integer
        Return Utilidades.nz_integer(Dal.Pg.Query.scalar( _
        "SELECT id FROM usuarios WHERE usuario=" & Utilidades.fix(usuario)))
    End Function


    ''' <summary>
    ''' Replaces the destination's permissions with a copy of the origin's, clearing first so rows
    ''' are not doubled; with origen equal to destino the clear runs first and the copy then finds
    ''' nothing, leaving that user with no permissions.
    ''' </summary>
    Shared Sub copiar_permisos(origen As Integer, destino As Integer)
        quitar_todos_los_permisos(destino)
        Dal.Pg.Query.non_query(String.Format( _
        "INSERT INTO permisos (usuario, tarea) " & _
        "SELECT {0}, tarea " & _
        "FROM permisos WHERE usuario={1}; ", destino, origen))

    End Sub


    ''' <summary>
    ''' The parameter is untyped; CInt forces it to an integer before it enters the SQL text, so a
    ''' non-numeric value throws here.
    ''' </summary>
    Shared Sub quitar_todos_los_permisos(usuario)
        Dal.Pg.Query.non_query(String.Format("DELETE FROM permisos WHERE usuario={0}; ", CInt(usuario)))
    End Sub


    ''' <summary>
    ''' Grants one permisos row per tareas row, after clearing the user's existing rows so none are
    ''' duplicated.
    ''' </summary>
    Shared Sub poner_todos_los_permisos(usuario)
        quitar_todos_los_permisos(usuario)
        Dal.Pg.Query.non_query(String.Format( _
        "INSERT INTO permisos (tarea, usuario) " & _
        "SELECT tareas.id, " & _
        "{0} FROM tareas ORDER BY id; ", CInt(usuario)))
    End Sub



    ''' <summary>
    ''' Cached results of lista and lista_todos, reloaded only when the usuarios statistics counter
    ''' moves.
    ''' </summary>
    Private Shared listaUsuarios As DataTable
    Private Shared listaUsuariosTodos As DataTable
    ''' <summary>
    ''' Counter seen at the last reload, shared by both lists: whichever list is called first after
    ''' a change reloads and records the new value, and the other then keeps its earlier table.
    ''' </summary>
    Private Shared cambiosListaUsuarios As Integer
    Shared Function lista() As DataTable


        ' Sums the insert, update and delete counters PostgreSQL keeps in pg_stat_user_tables for
        ' public.usuarios; any row change raises the sum, which serves as a change marker.
        Dim cambios As Integer = Utilidades.nz_integer( _
        Dal.Pg.Query.scalar("select COALESCE(n_tup_ins + n_tup_upd + n_tup_del, 0) AS cambios " & _
                            "FROM pg_stat_user_tables WHERE schemaname='public' AND relname='usuarios'"))


        Dim query_ As String = "SELECT id, nombre || ' (' || usuario || ')' AS nombre, desactivado, usuario " & _
                "FROM usuarios ORDER BY nombre"


        ' The first call always queries; later calls requery only when the counter differs from
        ' the stored one, e.g. 40 stored and 41 now.
        If IsNothing(listaUsuarios) Then
            listaUsuarios = Dal.Pg.Query.tabla(query_)
            cambiosListaUsuarios = cambios
        Else
            'hay algo cambiado. 
            If cambios <> cambiosListaUsuarios Then
                cambiosListaUsuarios = cambios
                listaUsuarios = Dal.Pg.Query.tabla(query_)
            End If
        End If


        Return listaUsuarios
    End Function
    Shared Function lista_todos() As DataTable
        Dim cambios As Integer = Utilidades.nz_integer( _
        Dal.Pg.Query.scalar("select COALESCE(n_tup_ins + n_tup_upd + n_tup_del, 0) AS cambios " & _
                            "FROM pg_stat_user_tables WHERE schemaname='public' AND relname='usuarios'"))


        Dim query_ As String = "SELECT usuario, nombre || ' (' || usuario || ')' AS nombre, desactivado " & _
                    "FROM usuarios ORDER BY nombre"


        If IsNothing(listaUsuariosTodos) Then
            listaUsuariosTodos = Dal.Pg.Query.tabla(query_)
            listaUsuariosTodos.Rows.Add("%", "< todos >")
            cambiosListaUsuarios = cambios
        Else
            'hay algo cambiado. 
            If cambios <> cambiosListaUsuarios Then
                cambiosListaUsuarios = cambios
                listaUsuariosTodos = Dal.Pg.Query.tabla(query_)
                listaUsuariosTodos.Rows.Add("%", "< todos >")
            End If
        End If


        Return listaUsuariosTodos
    End Function


    ''' <summary>
    ''' Builds the user whose usuario matches the login name in the connection settings.
    ''' </summary>
    Shared Function actual() As Usuario
        Return New Usuario(id_por_usuario(Dal.Pg.ConnString.usuario))
    End Function
#End Region


End Class
