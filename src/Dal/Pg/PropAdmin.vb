Imports System.Text.RegularExpressions
Imports DORSANIA.Dal.Pg

Namespace Dal.Pg
''' <summary>
''' Maps the PropAttribute-marked properties of one object to Prop entries, and keeps each entry's
''' value and modified flag. It builds INSERT, SELECT, UPDATE and DELETE text from those entries and
''' runs it on an open connection. Key columns in each WHERE clause take their values from
''' valor_inicial.
''' </summary>
Public Class PropAdmin
    ''' <summary>
    ''' Keyed by the .NET property name, not the column name. cargar and the list builders each walk
    ''' this dictionary in its enumeration order, which stays the same while no entry is added or
    ''' removed, so the columns of a SELECT line up with the values read back.
    ''' </summary>
    Private _props As Dictionary(Of String, Prop)
    Private _insert_devuelve_id As Boolean
    Private _schema As String
    Private _tabla As String

    Public Sub New(Objeto As Object, Tabla As String, Optional Schema As String = "public")
        ' Both names are stored as Utilidades.quote returns them and are joined with a dot in
        ' _target.
        _schema = Utilidades.quote(Schema)
        _tabla = Utilidades.quote(Tabla)
        _props = New Dictionary(Of String, Prop)
        ' Starts False; _cargar_props turns it on when any loaded property is autonumeric, and a
        ' later explicit set overrides that.
        insert_devuelve_id = False
        _cargar_props(Objeto)
    End Sub

    Default Public Property valor(key As String) As Object
        Get
            ' An unknown key throws KeyNotFoundException from the dictionary, in both the getter
            ' and the setter.
            Return _props(key).valor
        End Get
        Set(ByVal value As Object)
            Dim p = _props(key)
            p.valor = value
            ' Any assignment marks the entry modified, even one that writes the same value back,
            ' so dirty and _lista_update both see it.
            p.modificado = True
        End Set
    End Property

    ''' <summary>
    ''' Other names of the default property valor, as the classes call it.
    ''' </summary>
    Public Property Item(key As String) As Object
        Get
            Return valor(key)
        End Get
        Set(ByVal value As Object)
            valor(key) = value
        End Set
    End Property

    Public Property propiedad(key As String) As Object
        Get
            Return valor(key)
        End Get
        Set(ByVal value As Object)
            valor(key) = value
        End Set
    End Property

    Public Property Prop(key As String) As Object
        Get
            Return valor(key)
        End Get
        Set(ByVal value As Object)
            valor(key) = value
        End Set
    End Property

    Public Property data_row(key As String) As Object
        Get
            Return valor(key)
        End Get
        Set(ByVal value As Object)
            valor(key) = value
        End Set
    End Property

    Public Property insert_devuelve_id As Boolean
        Get
            Return _insert_devuelve_id
        End Get
        Set(ByVal value As Boolean)
            _insert_devuelve_id = value
        End Set
    End Property

    Public ReadOnly Property _target As String
        Get
            ' Used by the select, insert, update and delete builders; sql_insert uses the bare
            ' table name instead.
            Return _schema & "." & _tabla
        End Get
    End Property

    Public ReadOnly Property dirty As Boolean
        Get
            ' With no entries the loop never runs and dirty is False.
            For Each p In _props.Values
                If p.modificado Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    Public Sub asignar(objeto As Object)
        ' Each Prop is written to the property of the same name on objeto's own type after
        ' Convert.ChangeType to the Prop's typecode, so objeto needs a public property for every
        ' loaded name.
        Dim tipo As Type = objeto.GetType()
        For Each value In _props.Values
            tipo.GetProperty(value.nombre) _
                 .SetValue(objeto, Convert.ChangeType(value.valor, value.typecode))
        Next

    End Sub

    Private Sub _cargar_props(ByVal Objeto As Object)
        'CARGA LAS PROPIEDADES, SE DEBE LLAMAR UNA SOLA VEZ
        Dim t As Type = Objeto.GetType
        Dim p = t.GetProperties()
        Dim attributes As Object()
        Dim attr As PropAttribute = Nothing
        For Each item As Reflection.PropertyInfo In p
            ' Asks for PropAttribute attributes on this property; when one is present, the first
            ' is used.
            attributes = item.GetCustomAttributes(New PropAttribute("", "").GetType(), False)
            If attributes.Length > 0 Then
                attr = attributes(0)
                ' An attribute with an empty column name leaves the property out of every query.
                If Not String.IsNullOrEmpty(attr.campo) Then
                    With attr
                        ' A non-empty datatype on the attribute wins; otherwise tipo_pg derives
                        ' one, e.g. <Prop("precio")> on a Decimal property gives "numeric". The
                        ' value starts as Nothing until cargar or a set fills it.
                        Dim prop As New Prop(item.Name, .campo, If(String.IsNullOrEmpty(.datatype), tipo_pg(item.PropertyType), .datatype), Nothing, .pkey, .autonum, .sequence)
                        ' Dictionary.Add throws ArgumentException if two properties give the same
                        ' name.
                        _props.Add(prop.nombre, prop)
                        If prop.autonum Then
                            insert_devuelve_id = True
                        End If
                    End With
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The column type of a Prop given only its column name, from the property's type.
    ''' </summary>
    Private Shared Function tipo_pg(tipo As Type) As String
        ' Int16 and Int32 both map to int4. Int64, Byte, String and any other code not listed fall
        ' to Case Else, where TimeSpan (TypeCode Object) is the one type given "time" and
        ' everything else gets "varchar".
        Select Case Type.GetTypeCode(tipo)
            Case TypeCode.Int16, TypeCode.Int32
                Return "int4"
            Case TypeCode.Decimal
                Return "numeric"
            Case TypeCode.Single, TypeCode.Double
                Return "float8"
            Case TypeCode.Boolean
                Return "bool"
            Case TypeCode.DateTime
                Return "date"
            Case Else
                Return If(tipo Is GetType(TimeSpan), "time", "varchar")
        End Select
    End Function

    Public Function has_key(key As String) As Boolean
        ' Takes the .NET property name, the same key the indexers use.
        Return _props.ContainsKey(key)
    End Function

    Public Function modificado(Nombre As String) As Boolean
        If _props.ContainsKey(Nombre) Then
            Return _props(Nombre).modificado
        Else
            Throw New KeyNotFoundException("No existe la propiedad.")
        End If
    End Function

    Public Function inicial(Nombre As String) As Object
        If _props.ContainsKey(Nombre) Then
            With _props(Nombre)
                ' Converts valor_inicial to the Prop's typecode. insert sets valor_inicial to the
                ' new autonumber, and _lista_pk reads valor_inicial for the key columns.
                Return Convert.ChangeType(.valor_inicial, .typecode)
            End With
        Else
            Throw New KeyNotFoundException("No existe la propiedad.")
        End If
    End Function

    Public Sub reset_modificado()
        ' Clears every modified flag; update calls this only after its statement ran without
        ' error.
        For Each item As Prop In _props.Values
            item.modificado = False
        Next
    End Sub

#Region "CARGAR"
    ''' <summary>
    ''' Requires an open connection. Selects the non-autonumeric columns of the row whose key
    ''' columns equal their valor_inicial, and stores them into the matching Prop values.
    ''' </summary>
    Public Sub cargar(ByVal c As Npgsql.NpgsqlConnection)
        If c.State = ConnectionState.Closed Then
            Throw New ConexionException
        End If
        Dim comm As New Npgsql.NpgsqlCommand(_get_select(), c)
        Dim reader As Npgsql.NpgsqlDataReader = comm.ExecuteReader()
        ' Only the first row is read, and the Read result is not checked here.
        reader.Read()
        Dim valores(reader.FieldCount - 1) As Object
        Dim cnt = 0
        Try
            cnt = reader.GetValues(valores)
        Catch ex As InvalidOperationException
            reader.Close()
            Throw New IdNoEncontradoException(comm.CommandText)
        End Try
        reader.Close()
        ' cnt is reused as the column index. With entries id (autonumeric), nombre and precio, the
        ' SELECT asks for nombre and precio, so valores(0) goes to nombre and valores(1) to precio
        ' while id is skipped.
        cnt = 0
        For Each prop As Prop In _props.Values
            If Not prop.autonum Then
                prop.valor = valores(cnt)
                cnt += 1
            End If
        Next
    End Sub

    Public Sub cargar(ByVal c As SQLite.SQLiteConnection)
        If c.State = ConnectionState.Closed Then
            Throw New ConexionException
        End If
        ' Same flow as the Npgsql overload, except every occurrence of "public." is removed from
        ' the SELECT text before it runs on SQLite.
        Dim comm As New SQLite.SQLiteCommand(_get_select().Replace("public.", ""), c)
        Dim reader As SQLite.SQLiteDataReader = comm.ExecuteReader()
        reader.Read()
        Dim valores(reader.FieldCount - 1) As Object
        Dim cnt = 0
        Try
            cnt = reader.GetValues(valores)
        Catch ex As InvalidOperationException
            reader.Close()
            Throw New IdNoEncontradoException(comm.CommandText)
        End Try
        reader.Close()
        cnt = 0
        For Each prop As Prop In _props.Values
            If Not prop.autonum Then
                prop.valor = valores(cnt)
                cnt += 1
            End If
        Next
    End Sub
#End Region
#Region "QUERY"
    ''' <summary>
    ''' With incluir_autonum False, autonumeric columns are left out. Each name is followed by ", "
    ''' and the last two characters are cut, so when no column qualifies, Remove on the empty string
    ''' throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Function _lista_campos(Optional incluir_autonum As Boolean = False) As String
        'ARMA EL STRING DE LISTA DE CAMPOS PARA EL QUERY
        Dim lista As String = ""
        Dim prop As Prop
        For Each prop In _props.Values
            If Not incluir_autonum Then
                If Not prop.autonum Then
                    lista += prop.campo & ", "
                End If
            Else
                lista += prop.campo & ", "
            End If
        Next
        Return lista.Remove(lista.Length - 2, 2)
    End Function

    ''' <summary>
    ''' Walks the same dictionary with the same filter as _lista_campos, so the Nth value here
    ''' belongs to the Nth column there. Each value goes through Utilidades.fix, and an empty list
    ''' throws in Remove the same way.
    ''' </summary>
    Private Function _lista_valores(Optional incluir_autonum As Boolean = False) As String
        'ARMA EL STRING DE LISTA DE VALORES PARA EL QUERY
        Dim lista As String = ""
        Dim prop As Prop
        For Each prop In _props.Values
            If Not incluir_autonum Then
                'Si esta propiedad es autonumerica y no estamos matando ids..
                'no la incluimos por que no hace falta
                If Not prop.autonum Then
                    lista += Utilidades.fix(prop.valor, True, False) & ", "
                End If
            Else
                lista += Utilidades.fix(prop.valor, True, False) & ", "
            End If
        Next

        Return lista.Remove(lista.Length - 2, 2)
    End Function

    Private Function _lista_update() As String
        'ARMA EL STRING DE LISTA DE VALORES PARA EL UPDATE
        'SOLO INCLUYE LAS PROPIEDADES MODIFICADAS
        Dim lista As String = ""
        Dim prop As Prop
        For Each prop In _props.Values
            ' Only modified, non-autonumeric entries become column=value pairs. With nothing
            ' modified it returns an empty string rather than throwing.
            If prop.modificado And Not prop.autonum Then
                lista += prop.campo & "=" & Utilidades.fix(prop.valor, True, False) & ", "
            End If
        Next

        If String.IsNullOrEmpty(lista) Then
            Return lista
        Else
            Return lista.Remove(lista.Length - 2, 2)
        End If
    End Function

    Private Function _lista_pk() As String
        'ARMA EL STRING DE PK PARA EL WHERE DE UPDATES Y DELETES
        Dim lista As String = ""
        Dim prop As Prop
        For Each prop In _props.Values
            If prop.pkey Then
                ' Key columns are compared with valor_inicial, not valor, so the WHERE clause
                ' keeps the initial key even after the key property is set to something else. For
                ' example, keys a and b give "a=… AND b=…", with the trailing " AND " (5
                ' characters) cut; no key entries give an empty string.
                lista += prop.campo & "=" & Utilidades.fix(prop.valor_inicial, True, False) & " AND "
            End If
        Next
        If Not String.IsNullOrEmpty(lista) Then
            Return lista.Remove(lista.Length - 5, 5)
        Else
            Return lista
        End If
    End Function

    ''' <summary>
    ''' Collects the key entries that are not autonumeric, in dictionary order.
    ''' </summary>
    Private Function _lista_auto() As List(Of Prop)
        Dim lista As New List(Of Prop)
        Dim prop As Prop
        For Each prop In _props.Values
            If prop.pkey And Not prop.autonum Then
                lista.Add(prop)
            End If
        Next
        Return lista
    End Function

    ''' <summary>
    ''' Unlike _get_insert, this uses the bare table name without the schema and by default includes
    ''' autonumeric columns with their current values. returningId appends " RETURNING id", naming a
    ''' column literally called id.
    ''' </summary>
    Public Function sql_insert(Optional incluirAutoId As Boolean = True, Optional returningId As Boolean = False) As String
        'CONSTRUIMOS EL COMANDO DE INSERT CON NOMBRE DE CAMPOS EN VEZ DE POSICIONES DE PARAMETROS
        Dim q = "INSERT INTO " & _tabla & " (" & _lista_campos(incluirAutoId) & ") " &
            "VALUES(" & _lista_valores(incluirAutoId) & ") "
        If Not returningId Then
            Return q
        Else
            'Y AGREGAMOS EL returning id POR SI ACASO (ANDA SO POSTGRES)
            Return q & " RETURNING id"
        End If
    End Function


    ''' <summary>
    ''' Leaves autonumeric columns out of the column list; cargar relies on that when it maps values
    ''' back by position.
    ''' </summary>
    Private Function _get_select() As String
        'CONSTRUIMOS EL SELECT SEGUN LA PK; SERÁ NECESARIO PARA 
        'CARGAR UN ELEMENTO ESPECÍFICO
        Return "SELECT " + _lista_campos() + " " +
            "FROM " + _target + " " +
            "WHERE " + _lista_pk()
    End Function

    ''' <summary>
    ''' Autonumeric columns are left out of the statement; insert then reads their values with
    ''' currval.
    ''' </summary>
    Public Function _get_insert() As String
        'CONSTRUIMOS EL COMANDO DE INSERT CON NOMBRE DE CAMPOS EN VEZ DE POSICIONES DE PARAMETROS
        Return "INSERT INTO " + _target + " (" + _lista_campos(False) + ") " +
            "VALUES(" + _lista_valores(False) + ");"
    End Function

    ''' <summary>
    ''' The SET part comes from _lista_update, so only modified columns are written; the WHERE part
    ''' uses the key values from valor_inicial.
    ''' </summary>
    Private Function _get_update() As String
        'CONSTRUIMOS EL UPDATE SEGUN LA PK (SIN DOCUMENTO)
        Return "UPDATE " + _target + " SET " + _lista_update() + " " +
            "WHERE " & _lista_pk()
    End Function

    ''' <summary>
    ''' Every row matching the key values from valor_inicial is deleted; with no key entries the
    ''' WHERE clause is empty.
    ''' </summary>
    Private Function _get_delete() As String
        'CONSTRUIMOS EL DELETE SEGUN LA PK; CUIDADO CON EL "LIKE ON CASCADE"
        Return "DELETE FROM " + _target + " " +
            "WHERE " + _lista_pk()
    End Function

    Private Function _get_current(Nombre As String) As String
        If has_key(Nombre) Then
            ' In PostgreSQL, currval returns the value nextval last gave that sequence in the
            ' current session, so this must run on the same connection after the INSERT. An
            ' unknown name throws ArgumentException.
            Return "SELECT currval('" & _props(Nombre).sequence & "')"
        End If
        Throw New ArgumentException("No se encontró: " & Nombre)
    End Function

    Private Function extraer_seq(Valor As String) As String
        If String.IsNullOrEmpty(Valor) Then
            Return String.Empty
        Else
            Dim seq As String = String.Empty
            ' Finds the first quoted word. In "nextval('mi_seq'::regclass)" it matches 'mi_seq',
            ' which is passed to Utilidades.unquote with a single quote; no match or empty input
            ' gives an empty string.
            Dim m As Match = Regex.Match(Valor, "'*\w*'")
            If m.Success Then
                seq = Utilidades.unquote(m.Value, "'")
            End If
            Return seq
        End If
    End Function
#End Region

#Region "EJECUTAR"
    Public Sub insert(ByVal c As Npgsql.NpgsqlConnection,
                      Optional usar_transaction As Boolean = False)
        If c.State = ConnectionState.Closed Then
            Throw New ConexionException("Conexión cerrada, 'PropAdmin.insert()', " & _tabla & "")
        End If

        ' tx stays Nothing unless usar_transaction is True. Each failure path rolls it back only
        ' when it exists, and Commit runs only after the INSERT and every currval read succeed.
        Dim tx As Npgsql.NpgsqlTransaction = Nothing
        If usar_transaction Then
            tx = c.BeginTransaction()
        End If
        Dim co As New Npgsql.NpgsqlCommand(_get_insert(), c)
        Try
            co.ExecuteNonQuery()
            'Cargamos aquellas propiedades autonuméricas
            If insert_devuelve_id Then
                For Each prop As Prop In _props.Values
                    If prop.autonum Then
                        ' The same command object is reused for one currval per autonumeric entry,
                        ' so the ids come from this connection's session. Copying the result into
                        ' valor_inicial lets later update and delete calls match the new row.
                        co.CommandText = _get_current(prop.nombre)
                        'Tenemos que convertir el valor del sequence al data type de la propiedad
                        prop.valor = Convert.ChangeType(co.ExecuteScalar(), prop.typecode)
                        'Esto no debería hacer falta
                        prop.valor_inicial = prop.valor
                    End If
                Next
            End If
        Catch ex As Npgsql.PostgresException
            ' A PostgresException is rolled back first. SqlState values starting with "Q3" become
            ' DORSANIA.Exception and 23505 (unique violation) becomes LlaveDuplicadaException; any
            ' other state reaches the bare Throw and rethrows the original.
            If Not IsNothing(tx) Then
                tx.Rollback()
            End If
            'ORBSERVAMOS LA EXCEPTION Y ESCUPIMOS UNA PROPIA 
            If ex.SqlState.StartsWith("Q3") Then
                Throw New DORSANIA.Exception(ex.Message)
            Else
                Select Case ex.SqlState
                    Case "23505"
                        Throw New LlaveDuplicadaException(ex)
                    Case Else
                End Select
            End If
            'Si no es una de las exceptions que mapea Q3.dal.pg se vuelve a lanzar
            Throw
        Catch
            ' Any other exception is also rolled back and rethrown unchanged; an exception thrown
            ' inside the previous Catch is not caught here.
            If Not IsNothing(tx) Then
                tx.Rollback()
            End If
            Throw
        End Try
        If usar_transaction Then
            tx.Commit()
        End If
    End Sub 'Fin de insert

    Public Sub update(ByVal c As Npgsql.NpgsqlConnection)
        If c.State = ConnectionState.Closed Then
            Throw New ConexionException("Conexión cerrada, 'PropAdmin.upate()', " & _tabla & "")
        End If

        ' Runs without a transaction. reset_modificado is reached only after ExecuteNonQuery
        ' returns, so on failure the flags stay set and a retry sends the same columns.
        Dim co As New Npgsql.NpgsqlCommand(_get_update(), c)
        Try
            co.ExecuteNonQuery()
            reset_modificado()
        Catch ex As Npgsql.PostgresException
            'ORBSERVAMOS LA EXCEPTION Y ESCUPIMOS UNA PROPIA
            If ex.SqlState.StartsWith("Q3") Then
                Throw New DORSANIA.Exception(ex.Message)
            Else
                ' Same mapping as insert, plus 23514 (check constraint violation) to
                ' CheckException; other states rethrow the original.
                Select Case ex.SqlState
                    Case "23505"
                        Throw New LlaveDuplicadaException(ex)
                    Case "23514"
                        Throw New CheckException(ex)
                    Case Else
                End Select
            End If
            'Si no es una de las exceptions que mapea Q3.dal.pg se vuelve a lanzar
            Throw
        End Try

    End Sub 'Fin de update

    Public Sub delete(ByVal c As Npgsql.NpgsqlConnection)
        If c.State = ConnectionState.Closed Then
            Throw New ConexionException("Conexión cerrada, 'PropAdmin.delete()', " & _tabla & "")
        End If

        Dim co As New Npgsql.NpgsqlCommand
        co.CommandText = _get_delete()
        co.Connection = c
        Try
            co.ExecuteNonQuery()
        Catch ex As Npgsql.PostgresException
            If ex.SqlState.StartsWith("Q3") Then
                Throw New DORSANIA.Exception(ex.Message)
            End If
            ' Every PostgresException is translated here. States starting with "Q3" are handled
            ' first, then 23503 (foreign key violation) becomes LlaveForaneaException, and any
            ' other state becomes an Exception whose message holds the SqlState and text.
            Select Case ex.SqlState
                Case "23503"
                    Throw New LlaveForaneaException(ex.Message)
                Case Else
                    Throw New Exception("Error en PropAdmin.delete() " & ex.SqlState & ": " & ex.Message)
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
End Namespace
