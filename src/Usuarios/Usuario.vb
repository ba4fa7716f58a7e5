Imports DORSANIA.Dal.Pg
Imports DORSANIA.Dal
Imports DORSANIA.Lang
Namespace Usuarios
Public Class Usuario
    Protected padmin As PropAdmin
    ''' <summary>
    ''' Protected, so derived classes share this connection and padmin. Each method opens c and
    ''' closes it in Finally.
    ''' </summary>
    Protected c As New Npgsql.NpgsqlConnection(ConnString.ConString)

    Public Sub New(Optional usuario As String = "")
        padmin = New PropAdmin(Me, "usuarios", "public")
        ' The key is set before cargar so the row can be found. With the default empty name
        ' nothing is loaded, and the object keeps a blank nombre and desactivado False.
        Me.usuario = usuario
        nombre = String.Empty
        desactivado = False
        If usuario <> "" Then
            Try
                c.Open()
                padmin.cargar(c)
            Finally
                c.Close()
            End Try
            ' The loaded values are read from padmin after the connection is closed and copied
            ' into the fields through the setters.
            Me.usuario = padmin("usuario")
            nombre = padmin("nombre")
            desactivado = padmin("desactivado")
        End If
        ' Runs on both paths, so neither a new user nor a loaded one starts with tracked changes.
        padmin.reset_modificado()
    End Sub

    ''' <summary>
    ''' Creates the database role and the matching usuarios row in one transaction, so a failure in
    ''' either step keeps neither. The exception is an existing role, handled below.
    ''' </summary>
    Public Sub insert(Password As String, Confirmacion As String)
        Dim t As Npgsql.NpgsqlTransaction = Nothing
        Try
            'Compruebo que la password no sea vacia y que se ha confirmado correctamente
            comprobar_password(Password, Confirmacion)
        Catch ex As Exception
            Throw
        End Try

        Try
            c.Open()
            t = c.BeginTransaction
            'Creo el Role
            Dim cmd As New Npgsql.NpgsqlCommand With {.CommandText = ConstantesSql.crear_usuario(usuario, Password), .Connection = c}
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Npgsql.PostgresException
                t.Rollback()
                ' The transaction is already rolled back here. 42710 (duplicate_object) means the
                ' role exists, so only the table row is added, on a separate connection. 42501 is
                ' insufficient_privilege.
                Select Case ex.SqlState
                    Case "42710"
                        'Una vez creado el usario retomo la transacción, la deshago y lo añado
                        insertar_usuario_independientemente()
                        Exit Sub
                    Case "42501"
                        Throw New SinPrivilegiosException(ex.Message)
                    Case Else
                        Throw New Dal.Exception(ex.SqlState & vbCrLf & ex.Message)
                End Select
            End Try

            'Si ha llegado aquí ha creado el usuario y ahora a insertarlo en la tabla de usuarios
            Try
                ' The row goes in on the same connection and transaction, and the commit then
                ' keeps the role and the row together. 23505 (unique_violation) means a row with
                ' this usuario already exists.
                padmin.insert(c, False)
                t.Commit()
            Catch ex As Npgsql.PostgresException
                t.Rollback()
                Select Case ex.SqlState
                    Case "23505"
                        Throw New LlaveDuplicadaException(ex)
                    Case Else
                        Throw New Dal.Exception(ex.SqlState & vbCrLf & ex.Message)
                End Select
            End Try
        Catch ex As Dal.Exception
            Throw
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Used when the role already exists. It inserts just the usuarios row on its own connection,
    ''' outside any transaction.
    ''' </summary>
    Private Sub insertar_usuario_independientemente()
        Dim cn As New Npgsql.NpgsqlConnection(ConnString.ConString)
        Try
            cn.Open()
            padmin.insert(cn, True)
        Catch ex As Npgsql.PostgresException
            Select Case ex.SqlState
                Case "23505"
                    Throw New LlaveDuplicadaException(ex)
                Case Else
                    Throw New Dal.Exception(ex.SqlState & vbCrLf & ex.Message)
            End Select
        Finally
            cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Applies field changes and an optional password change in one transaction. An empty Password
    ''' skips the password step entirely.
    ''' </summary>
    Public Sub update(Optional Password As String = "", Optional Confirmacion As String = "")
        Dim t As Npgsql.NpgsqlTransaction = Nothing
        Dim revertida As Boolean = False
        Try
            c.Open()
            t = c.BeginTransaction
            Dim cmd As New Npgsql.NpgsqlCommand
            cmd.Connection = c
            If padmin.dirty = True Then
                padmin.update(c)
                ' When the user name changed, the role is renamed from the value padmin first held
                ' (inicial) to the new one, keeping role and row in step. For example, a user
                ' loaded as ana and set to ana2 renames role ana to ana2.
                If padmin.modificado("usuario") Then
                    cmd.CommandText = "ALTER ROLE " &
                        quote(padmin.inicial("usuario").ToString) & " RENAME TO " & quote(padmin("usuario").ToString)
                    cmd.ExecuteNonQuery()
                End If
            End If

            If String.IsNullOrEmpty(Password) = False Then
                'Quieren cambiar la password, la compruebo y hago el cambio
                Try
                    ' The table update already ran inside the transaction. If this check throws,
                    ' the outer Catch still rolls that update back, because revertida is False.
                    comprobar_password(Password, Confirmacion)
                    ' This uses the current name, so it runs after any rename above.
                    cmd.CommandText = "ALTER ROLE " & quote(usuario) &
                        " WITH PASSWORD " &
                        fix(Password, True, False)
                    cmd.ExecuteNonQuery()
                Catch ex As Dal.Exception
                    Throw
                Catch ex As Npgsql.PostgresException
                    t.Rollback()
                    ' Records the rollback so the outer handler does not roll the same transaction
                    ' back a second time.
                    revertida = True
                    Select Case ex.SqlState
                        Case "42501"
                            Throw New SinPrivilegiosException(ex.Message)
                        Case "23505"
                            Throw New LlaveDuplicadaException(ex)
                        Case Else
                            Throw New Dal.Exception(ex.SqlState & vbCrLf & ex.Message)
                    End Select
                End Try
            End If
            t.Commit()
        Catch ex As Exception
            If Not revertida Then t.Rollback()
            Throw
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Drops the role and deletes the table row inside one transaction.
    ''' </summary>
    Public Sub delete()
        Dim t As Npgsql.NpgsqlTransaction = Nothing
        Try
            c.Open()
            t = c.BeginTransaction
            Dim cmd As New Npgsql.NpgsqlCommand
            cmd.Connection = c
            cmd.CommandText = "DROP ROLE " & quote(usuario)
            cmd.ExecuteNonQuery()
            padmin.delete(c)
            t.Commit()
        Catch ex As Dal.Exception
            t.Rollback()
            Throw
        Catch ex As Npgsql.PostgresException
            t.Rollback()
            Select Case ex.SqlState
                ' 42704 (undefined_object) means the role is already gone. The row is deleted on a
                ' new connection with the same connection string, because the first transaction
                ' was rolled back. The method then returns normally.
                Case "42704"
                    'El role no existe, quizá esta corrupto, se borra de la tabla
                    Dim cn As New Npgsql.NpgsqlConnection(c.ConnectionString)
                    Try
                        cn.Open()
                        padmin.delete(cn)
                    Catch ex2 As Exception
                        Throw
                    Finally
                        cn.Close()
                    End Try
                Case "42501"
                    Throw New SinPrivilegiosException(ex.Message)
                Case "23505"
                    Throw New LlaveDuplicadaException(ex)
                Case Else
                    Throw New Dal.Exception(ex.SqlState & vbCrLf & ex.Message)
            End Select
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The order of the checks decides which exception is raised. For example, ('a', '') passes the
    ''' first check and raises ConfirmacionVaciaException, and ('a', 'b') raises
    ''' MatchPasswordException.
    ''' </summary>
    Private Sub comprobar_password(Password As String, Confirmacion As String)
        If String.IsNullOrEmpty(Password) Then Throw New PasswordVacioException
        If String.IsNullOrEmpty(Confirmacion) Then Throw New ConfirmacionVaciaException
        If Password <> Confirmacion Then Throw New MatchPasswordException
    End Sub

    ''' <summary>
    ''' Sets the password directly, with no confirmation check and no transaction.
    ''' </summary>
    Public Sub cambiar_password(Nuevo As String)
        Try
            c.Open()
            Dim cmd As Npgsql.NpgsqlCommand = New Npgsql.NpgsqlCommand With {.CommandText = "ALTER USER " & quote(usuario) & " WITH PASSWORD " &
                              fix(Nuevo, True, False), .Connection = c}
            cmd.ExecuteNonQuery()
        Catch ex As Dal.Exception
            Throw
        Catch ex As Npgsql.PostgresException
            Select Case ex.SqlState
                Case "42501"
                    Throw New SinPrivilegiosException(ex.Message)
                Case Else
                    Throw New Dal.Exception(ex.SqlState & vbCrLf & ex.Message)
            End Select
        Finally
            c.Close()
        End Try
    End Sub


    Private _usuario, _nombre As String
    Private _desactivado As Boolean

    <Prop("usuario", "varchar", True, False, "")>
    Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(value As String)
            _usuario = value
            padmin("usuario") = value
        End Set
    End Property

    <Prop("nombre", "varchar", False, False, "")>
    Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            _nombre = value
            padmin("nombre") = value
        End Set
    End Property

    <Prop("desactivado", "bool", False, False, "")>
    Public Property desactivado As Boolean
        Get
            Return _desactivado
        End Get
        Set(value As Boolean)
            _desactivado = value
            padmin("desactivado") = value
        End Set
    End Property

    Public Shared Function lista_tabla() As System.Data.DataTable
        Return Query.tabla(ConstantesSql.usuarios, "tabla")
    End Function

    ''' <summary>
    ''' Builds a user's menu tasks by column position: id at 0, column 1 skipped, name at 2, form at
    ''' 3, description at 4 and image at 5. Only description and image tolerate nulls through
    ''' nz_string.
    ''' </summary>
    Public Shared Function tareas(usuario As String) As List(Of Tarea)
        Dim lista As New List(Of Tarea)
        Dim cn As New Npgsql.NpgsqlConnection(ConnString.ConString())
        Dim cmd As New Npgsql.NpgsqlCommand(ConstantesSql.tareas_permitidas_menu(usuario), cn)
        Try
            cn.Open()
            Dim dr As Npgsql.NpgsqlDataReader = cmd.ExecuteReader()
            While dr.Read
                Dim t As New Tarea
                t.id = dr.GetInt32(0)
                'padre, ahora no vale para nada
                t.nombre = dr.GetString(2)
                t.form = dr.GetString(3)
                t.descripcion = nz_string(dr.GetValue(4))
                t.imagen = nz_string(dr.GetValue(5))
                lista.Add(t)
            End While
        Finally
            cn.Close()
        End Try
        Return lista
    End Function

    Public Shared Function tareas_permitidas(usuario As String) As List(Of Integer)
        Dim tareas As New List(Of Integer)
        ' A null or empty user gets an empty list without a database call.
        If String.IsNullOrEmpty(usuario) Then Return tareas

        Dim cn As New Npgsql.NpgsqlConnection(ConnString.ConString)
        Dim cmd As New Npgsql.NpgsqlCommand(ConstantesSql.tareas_permitidas(usuario), cn)
        Dim dr As Npgsql.NpgsqlDataReader = Nothing
        Try
            cn.Open()
            dr = cmd.ExecuteReader()

            ' Both branches return the same list. With no rows it is simply empty.
            If dr.HasRows Then
                While dr.Read
                    tareas.Add(dr.GetInt32(0))
                End While
                Return tareas
            Else
                Return tareas
            End If
        Finally
            cn.Close()
        End Try
    End Function

    Public Shared Function lista_todos() As DataTable
        Dim tabla As DataTable = lista_tabla()
        tabla.Rows.Add(New Object() {"%", "< todos >"})
        Return tabla
    End Function
End Class
End Namespace
