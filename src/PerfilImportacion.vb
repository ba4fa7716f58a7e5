''' <summary>
''' An import profile (importar.perfiles): how to read a csv, xls or xlsx file (encoding,
''' delimiters, sheet, header and first data row), which source column feeds each column of its
''' destination (importar.perfiles_columnas) and the SQL steps that take the loaded rows into the
''' program's tables (importar.perfiles_acciones). importarArchivo runs it.
''' </summary>
Public Class PerfilImportacion
    ''' <summary>
    ''' The value is the id under which Operacion registers the import window; the name is the
    ''' codigo stored in importar.perfiles.destino and importar.destinos.
    ''' </summary>
    Public Enum Destinos
        Todos = 0
        TransaccionesBancarias = 1
        DocumentosSAT = 2
    End Enum

    ''' <summary>
    ''' Each mapped setter below writes its value both into padmin and into its own backing field;
    ''' insert, update and delete all go through padmin.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' One connection per instance, opened and closed inside each CRUD call and in the loading
    ''' constructor; the shared helpers and the import open their own connections.
    ''' </summary>
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As Integer
    Private _descripcion As String
    Private _destino As String
    Private _tipo_archivo As String
    Private _codificacion As String
    Private _delimitador As String
    Private _delimitador_texto As String
    Private _fila_encabezado As Integer
    Private _fila_inicio_datos As Integer
    Private _columnas_por_fila As Integer
    Private _numero_hoja As Integer

    <Dal.Prop("id", "int4", True, True, "importar.perfiles_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("descripcion", "varchar", False, False, "")>
    Public Property descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property

    <Dal.Prop("destino", "varchar", False, False, "")>
    Public Property destino() As String
        Get
            Return _destino
        End Get
        Set(ByVal value As String)
            padmin("destino") = value
            _destino = value
        End Set
    End Property

    <Dal.Prop("tipo_archivo", "varchar", False, False, "")>
    Public Property tipo_archivo() As String
        Get
            Return _tipo_archivo
        End Get
        Set(ByVal value As String)
            padmin("tipo_archivo") = value
            _tipo_archivo = value
        End Set
    End Property

    <Dal.Prop("codificacion", "varchar", False, False, "")>
    Public Property codificacion() As String
        Get
            Return _codificacion
        End Get
        Set(ByVal value As String)
            padmin("codificacion") = value
            _codificacion = value
        End Set
    End Property

    <Dal.Prop("delimitador", "varchar", False, False, "")>
    Public Property delimitador() As String
        Get
            Return _delimitador
        End Get
        Set(ByVal value As String)
            padmin("delimitador") = value
            _delimitador = value
        End Set
    End Property

    <Dal.Prop("delimitador_texto", "varchar", False, False, "")>
    Public Property delimitador_texto() As String
        Get
            Return _delimitador_texto
        End Get
        Set(ByVal value As String)
            padmin("delimitador_texto") = value
            _delimitador_texto = value
        End Set
    End Property

    <Dal.Prop("fila_encabezado", "int4", False, False, "")>
    Public Property fila_encabezado() As Integer
        Get
            Return _fila_encabezado
        End Get
        Set(ByVal value As Integer)
            padmin("fila_encabezado") = value
            _fila_encabezado = value
        End Set
    End Property

    <Dal.Prop("fila_inicio_datos", "int4", False, False, "")>
    Public Property fila_inicio_datos() As Integer
        Get
            Return _fila_inicio_datos
        End Get
        Set(ByVal value As Integer)
            padmin("fila_inicio_datos") = value
            _fila_inicio_datos = value
        End Set
    End Property

    ''' <summary>
    ''' A data row needs at least this many filled columns; shorter rows (blank lines, totals) are
    ''' skipped.
    ''' </summary>
    <Dal.Prop("columnas_por_fila", "int4", False, False, "")>
    Public Property columnas_por_fila() As Integer
        Get
            Return _columnas_por_fila
        End Get
        Set(ByVal value As Integer)
            padmin("columnas_por_fila") = value
            _columnas_por_fila = value
        End Set
    End Property

    <Dal.Prop("numero_hoja", "int4", False, False, "")>
    Public Property numero_hoja() As Integer
        Get
            Return _numero_hoja
        End Get
        Set(ByVal value As Integer)
            padmin("numero_hoja") = value
            _numero_hoja = value
        End Set
    End Property

    ''' <summary>
    ''' Caption for the edit window; nuevo selects the wording for a profile that has not been saved
    ''' yet.
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then Return "< nuevo perfil de importación >: " & descripcion
            Return "Perfil de importación " & descripcion
        End Get
    End Property

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "perfiles", "importar")
        ' Integer.MinValue marks a new, unsaved profile: nothing is read and every field keeps its
        ' default.
        If id = Integer.MinValue Then Return
        Try
            c.Open()
            ' The key goes in first, through the setter, so padmin already holds it when cargar
            ' reads the row.
            Me.id = id
            padmin.cargar(c)
            ' The loaded values are copied back through the setters to fill the backing fields;
            ' Convert.ToString yields an empty string for DBNull.
            descripcion = Convert.ToString(padmin("descripcion"))
            destino = Convert.ToString(padmin("destino"))
            tipo_archivo = Convert.ToString(padmin("tipo_archivo"))
            codificacion = Convert.ToString(padmin("codificacion"))
            delimitador = Convert.ToString(padmin("delimitador"))
            delimitador_texto = Convert.ToString(padmin("delimitador_texto"))
            fila_encabezado = Convert.ToInt32(padmin("fila_encabezado"))
            fila_inicio_datos = Convert.ToInt32(padmin("fila_inicio_datos"))
            columnas_por_fila = Convert.ToInt32(padmin("columnas_por_fila"))
            numero_hoja = Convert.ToInt32(padmin("numero_hoja"))
            ' Called after all the setters so that loading by itself does not count as an edit for
            ' update's dirty check.
            padmin.reset_modificado()
        Finally
            ' The connection is closed even when cargar throws; the exception still reaches the
            ' caller.
            c.Close()
        End Try
    End Sub

#Region "CRUD"
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' The new key is read back from padmin after the insert, and the setter stores it in
            ' both places.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' When nothing changed, no connection is opened at all.
        If Not padmin.dirty Then Exit Sub
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The profile's columns and steps go with it (ON DELETE CASCADE).
    ''' </summary>
    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
#End Region

#Region "Listas"
    ''' <summary>
    ''' Profiles of one destination, or every profile for Destinos.Todos.
    ''' </summary>
    Public Shared Function lista(ByVal destino As Destinos) As DataTable
        ' With an empty @destino the first condition is true for every row, so this one statement
        ' serves both the filtered and the unfiltered list.
        Using cmd As New NpgsqlCommand("SELECT id, descripcion, destino FROM importar.perfiles WHERE @destino = '' OR destino = @destino ORDER BY descripcion")
            If destino = Destinos.Todos Then
                cmd.Parameters.AddWithValue("destino", "")
            Else
                ' The enum name is the codigo: DocumentosSAT is sent as 'DocumentosSAT', not as 2.
                cmd.Parameters.AddWithValue("destino", destino.ToString)
            End If
            Return tabla(cmd)
        End Using
    End Function

    Public Shared Function lista_destinos() As DataTable
        Return Dal.Pg.Query.tabla("SELECT codigo, descripcion FROM importar.destinos ORDER BY id", "tabla")
    End Function

    Public Shared Function lista_codificaciones() As DataTable
        ' These codes must match the cases in encoding(); any other code falls through to UTF-8
        ' there.
        Return lista_codigos({"utf8", "UTF-8"}, {"latin1", "ISO-8859-1 (Latin 1)"}, {"win1252", "Windows-1252"})
    End Function

    Public Shared Function lista_tipos_archivo() As DataTable
        ' These codes must match the cases in leerArchivo; a code not listed there makes the
        ' import throw.
        Return lista_codigos({"csv", "Texto delimitado (csv)"}, {"xls", "Excel 97-2003 (xls)"}, {"xlsx", "Excel (xlsx)"})
    End Function

    ''' <summary>
    ''' Builds the same codigo/descripcion shape as lista_destinos from literal pairs, one row per
    ''' pair, in the order given.
    ''' </summary>
    Private Shared Function lista_codigos(ParamArray pares()() As String) As DataTable
        Dim t As New DataTable("tabla")
        t.Columns.Add("codigo", GetType(String))
        t.Columns.Add("descripcion", GetType(String))
        For Each par In pares
            t.Rows.Add(par(0), par(1))
        Next
        Return t
    End Function

    Public Function lista_columnas() As DataTable
        ' The order by id is the order of the destination columns, since cargarColumnas and
        ' duplicar insert them in order; importarArchivo builds its temp table columns in this
        ' order.
        Using cmd As New NpgsqlCommand("SELECT id, columna_destino, columna_destino_descripcion, indice_columna, columna_origen FROM importar.perfiles_columnas WHERE perfil = @perfil ORDER BY id")
            cmd.Parameters.AddWithValue("perfil", id)
            Return tabla(cmd)
        End Using
    End Function

    Public Function lista_acciones() As DataTable
        ' Ties on orden fall back to id; importarArchivo runs the steps in this order, and
        ' intercambiarAccion compares (orden, id) pairs the same way.
        Using cmd As New NpgsqlCommand("SELECT id, orden, descripcion, comando FROM importar.perfiles_acciones WHERE perfil = @perfil ORDER BY orden, id")
            cmd.Parameters.AddWithValue("perfil", id)
            Return tabla(cmd)
        End Using
    End Function

    ''' <summary>
    ''' Opens a connection for this one query and closes it when the Using ends; the command is
    ''' attached here, so callers build it without a connection.
    ''' </summary>
    Private Shared Function tabla(ByVal cmd As NpgsqlCommand) As DataTable
        Using conn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            conn.Open()
            cmd.Connection = conn
            Dim t As New DataTable("tabla")
            Using a As New NpgsqlDataAdapter(cmd)
                a.Fill(t)
            End Using
            Return t
        End Using
    End Function

    Private Shared Function ejecutar(ByVal conn As NpgsqlConnection, ByVal sql As String, ParamArray valores() As Object) As Object
        Using cmd As New NpgsqlCommand(sql, conn)
            For i As Integer = 0 To valores.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(valores(i), DBNull.Value))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function
#End Region

#Region "Columnas y acciones"
    ''' <summary>
    ''' Replaces the profile's columns with one empty row for each column of the destination.
    ''' </summary>
    Public Sub cargarColumnas(ByVal destino As String)
        Using conn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            conn.Open()
            Using t = conn.BeginTransaction
                ' The new destino, the deletion and the new columns share one transaction, so a
                ' failure leaves the old destino with its old columns. Every existing mapping
                ' (indice_columna, columna_origen) is discarded.
                ejecutar(conn, "UPDATE importar.perfiles SET destino = @p1 WHERE id = @p0", id, destino)
                ejecutar(conn, "DELETE FROM importar.perfiles_columnas WHERE perfil = @p0", id)
                ' The new rows get only the destination's column names and descriptions; the
                ' source index and name stay NULL. Ordering by orden gives them ids in the
                ' destination's order, which lista_columnas relies on.
                ejecutar(conn, "INSERT INTO importar.perfiles_columnas (perfil, columna_destino, columna_destino_descripcion) " &
                               "SELECT @p0, columna, descripcion FROM importar.destinos_columnas WHERE destino = @p1 ORDER BY orden", id, destino)
                t.Commit()
            End Using
        End Using
        ' The backing field is set directly rather than through the property, so padmin's copy of
        ' destino is not touched.
        Me._destino = destino
    End Sub

    Public Shared Function orden_ultima_accion(ByVal perfil As Integer) As Integer
        Using conn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            conn.Open()
            ' COALESCE makes a profile with no steps give 0 instead of NULL.
            Return nz_integer(ejecutar(conn, "SELECT COALESCE(MAX(orden), 0) FROM importar.perfiles_acciones WHERE perfil = @p0", perfil))
        End Using
    End Function

    Public Sub subirAccion(ByVal a As AccionPerfilImportacion)
        ' The row comparison (orden, id) < (@p1, @p2) finds the step just before this one in
        ' lista_acciones order, so steps with an equal orden are still told apart by id.
        intercambiarAccion(a, "SELECT id FROM importar.perfiles_acciones WHERE perfil = @p0 AND (orden, id) < (@p1, @p2) ORDER BY orden DESC, id DESC LIMIT 1")
    End Sub

    Public Sub bajarAccion(ByVal a As AccionPerfilImportacion)
        ' Finds the step just after this one in the same (orden, id) order.
        intercambiarAccion(a, "SELECT id FROM importar.perfiles_acciones WHERE perfil = @p0 AND (orden, id) > (@p1, @p2) ORDER BY orden, id LIMIT 1")
    End Sub

    ''' <summary>
    ''' Swaps the step's orden with its neighbour's; the first step can't go up nor the last down.
    ''' Steps sharing an orden get their own numbers first.
    ''' </summary>
    Private Sub intercambiarAccion(ByVal a As AccionPerfilImportacion, ByVal sqlVecino As String)
        Using conn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            conn.Open()
            Using t = conn.BeginTransaction
                ' A 0 here means there is no neighbour, as for the first step moved up or the last
                ' step moved down; no row is changed.
                Dim vecino As Integer = nz_integer(ejecutar(conn, sqlVecino, id, a.orden, a.id))
                If vecino <> 0 Then
                    Dim orden_vecino As Integer = nz_integer(ejecutar(conn, "SELECT orden FROM importar.perfiles_acciones WHERE id = @p0", vecino))
                    ' Example: steps 5 and 7 both have orden 2. Moving 7 up finds 5, and a plain
                    ' swap would leave both at 2. Instead, 5 keeps 2 and 7 gets 1, so 7 now comes
                    ' first. Moving down uses a.orden + 1.
                    If orden_vecino = a.orden Then orden_vecino = If(sqlVecino.Contains("DESC"), a.orden - 1, a.orden + 1)
                    ' Both updates use values read before either write, so the order of these two
                    ' statements does not matter.
                    ejecutar(conn, "UPDATE importar.perfiles_acciones SET orden = @p1 WHERE id = @p0", vecino, a.orden)
                    ejecutar(conn, "UPDATE importar.perfiles_acciones SET orden = @p1 WHERE id = @p0", a.id, orden_vecino)
                End If
                ' The transaction is committed even when nothing moved; a.orden itself is not
                ' updated here.
                t.Commit()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Copies the profile with its columns and steps; returns the copy's id.
    ''' </summary>
    Public Shared Function duplicar(ByVal id As Integer) As Integer
        Using conn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            conn.Open()
            Using t = conn.BeginTransaction
                ' RETURNING id gives the copy's key, and the copy's description gets ' (copia)'
                ' appended, so 'Banco' becomes 'Banco (copia)'.
                Dim nuevo As Integer = nz_integer(ejecutar(conn,
                    "INSERT INTO importar.perfiles (descripcion, destino, tipo_archivo, codificacion, delimitador, delimitador_texto, fila_encabezado, fila_inicio_datos, columnas_por_fila, numero_hoja) " &
                    "SELECT descripcion || ' (copia)', destino, tipo_archivo, codificacion, delimitador, delimitador_texto, fila_encabezado, fila_inicio_datos, columnas_por_fila, numero_hoja " &
                    "FROM importar.perfiles WHERE id = @p0 RETURNING id", id))
                ' Here @p0 is the source profile and @p1 the copy. Ordering by id inserts the
                ' copied columns in the source's order, which lista_columnas relies on.
                ejecutar(conn, "INSERT INTO importar.perfiles_columnas (perfil, columna_destino, columna_destino_descripcion, columna_origen, indice_columna) " &
                               "SELECT @p1, columna_destino, columna_destino_descripcion, columna_origen, indice_columna FROM importar.perfiles_columnas WHERE perfil = @p0 ORDER BY id", id, nuevo)
                ' The orden values are copied unchanged, so the copy runs its steps in the same
                ' sequence.
                ejecutar(conn, "INSERT INTO importar.perfiles_acciones (perfil, orden, descripcion, comando) " &
                               "SELECT @p1, orden, descripcion, comando FROM importar.perfiles_acciones WHERE perfil = @p0 ORDER BY orden, id", id, nuevo)
                t.Commit()
                Return nuevo
            End Using
        End Using
    End Function
#End Region

#Region "Importar"
    ''' <summary>
    ''' Reads the file, loads its data rows into the temporary table importar_datos (column fila
    ''' plus one text column for each destination column) and runs the profile's steps in orden, all
    ''' in one transaction. Returns the log shown to the user; an error rolls everything back and
    ''' is reported in the log. With debug each row and step is logged and nothing is kept.
    ''' </summary>
    Public Function importarArchivo(ByVal archivo As String, ByVal debug As Boolean) As String
        Dim log As New System.Text.StringBuilder
        Try
            Dim filas As List(Of String()) = leerArchivo(archivo)
            Dim columnas As DataTable = lista_columnas()
            Dim encabezado As String() = Nothing
            ' fila_encabezado is 1-based. A value of 0, or a row past the end of the file, means
            ' there is no header; columns mapped only by name then quietly stay NULL.
            If fila_encabezado > 0 AndAlso fila_encabezado <= filas.Count Then encabezado = filas(fila_encabezado - 1)

            ' Source index (0-based) of every destination column; -1 leaves it NULL.
            Dim nombres As New List(Of String)
            Dim indices As New List(Of Integer)
            For Each col As DataRow In columnas.Rows
                Dim indice As Integer = -1
                If Not IsDBNull(col("indice_columna")) Then
                    ' indice_columna is 1-based and takes precedence over columna_origen: a value
                    ' of 3 reads the third cell, index 2.
                    indice = CInt(col("indice_columna")) - 1
                ElseIf Not String.IsNullOrEmpty(nz_string(col("columna_origen"))) AndAlso encabezado IsNot Nothing Then
                    ' Header names match after trimming and ignoring case, so ' Fecha ' matches
                    ' 'FECHA'; the first matching cell is used.
                    indice = Array.FindIndex(encabezado, Function(x) String.Equals(nz_string(x).Trim, nz_string(col("columna_origen")).Trim, StringComparison.OrdinalIgnoreCase))
                    ' A missing name only adds a log line; the column is loaded as NULL and the
                    ' import goes on.
                    If indice = -1 Then log.AppendLine(String.Format("No se encontró la columna de origen '{0}'.", col("columna_origen")))
                End If
                nombres.Add(nz_string(col("columna_destino")))
                indices.Add(indice)
            Next
            ' The exception goes to the Catch below, so the log reports it before any connection
            ' is opened.
            If nombres.Count = 0 Then Throw New PerfilImportacionException("El perfil no tiene columnas de destino.")

            Using conn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
                conn.Open()
                Using t = conn.BeginTransaction
                    ' Every destination column becomes a text column, so the steps must cast the
                    ' values themselves.
                    Dim definicion As String = String.Join(", ", nombres.Select(Function(n) Utilidades.quote(n) & " text"))
                    ' ON COMMIT DROP removes the table at commit, and a rollback undoes its
                    ' creation, so each import starts without it.
                    ejecutar(conn, "CREATE TEMP TABLE importar_datos (fila integer, " & definicion & ") ON COMMIT DROP")

                    ' Example with destination columns a and b: INSERT INTO importar_datos (fila,
                    ' a, b) VALUES (@p0, @p1, @p2), with the names quoted. This matches ejecutar's
                    ' positional pN naming.
                    Dim insertar As String = String.Format("INSERT INTO importar_datos (fila, {0}) VALUES (@p0, {1})",
                        String.Join(", ", nombres.Select(Function(n) Utilidades.quote(n))),
                        String.Join(", ", Enumerable.Range(1, nombres.Count).Select(Function(i) "@p" & i)))
                    Dim cargadas As Integer = 0
                    ' fila_inicio_datos is 1-based, and values below 1 count as 1; with 2 the loop
                    ' starts at index 1, skipping a header on the first row.
                    For i As Integer = Math.Max(fila_inicio_datos, 1) - 1 To filas.Count - 1
                        Dim fila As String() = filas(i)
                        ' Rows with fewer non-blank cells than columnas_por_fila are skipped, and
                        ' at least one non-blank cell is always required, so an all-blank row
                        ' never loads. Example: with 4, a totals row holding only a label and an
                        ' amount is skipped.
                        If fila.Count(Function(x) Not String.IsNullOrWhiteSpace(x)) < Math.Max(columnas_por_fila, 1) Then Continue For
                        ' VB array bounds are inclusive, so this holds nombres.Count + 1 values:
                        ' fila in slot 0 and destination column j in slot j + 1.
                        Dim valores(nombres.Count) As Object
                        ' fila holds the 1-based row number within the file, not the count of rows
                        ' loaded so far.
                        valores(0) = i + 1
                        For j As Integer = 0 To nombres.Count - 1
                            Dim k As Integer = indices(j)
                            ' An unmapped column, a row too short for the index, or an empty cell
                            ' leaves Nothing, which ejecutar sends as NULL; all other cells are
                            ' trimmed.
                            If k >= 0 AndAlso k < fila.Length AndAlso Not String.IsNullOrEmpty(fila(k)) Then valores(j + 1) = fila(k).Trim
                        Next
                        ejecutar(conn, insertar, valores)
                        cargadas += 1
                        If debug Then log.AppendLine(String.Format("Fila {0}: {1}", i + 1, String.Join(" | ", fila)))
                    Next
                    ' Counts only the rows that passed the filter, not every row in the file.
                    log.AppendLine(String.Format("Filas leídas: {0}", cargadas))

                    ' The steps run on the same connection and transaction, so they see
                    ' importar_datos; each comando runs as written, with no parameters.
                    For Each accion As DataRow In lista_acciones().Rows
                        Using cmd As New NpgsqlCommand(nz_string(accion("comando")), conn)
                            ' A failing step throws to the Catch; leaving the Using blocks
                            ' disposes the transaction without a commit, which rolls back the
                            ' loaded rows and every earlier step.
                            Dim afectadas As Integer = cmd.ExecuteNonQuery()
                            log.AppendLine(String.Format("{0}. {1}: {2} filas", accion("orden"), accion("descripcion"), afectadas))
                        End Using
                    Next

                    If debug Then
                        ' The rollback also discards importar_datos, so a test run leaves nothing
                        ' behind but the log.
                        t.Rollback()
                        log.AppendLine("Modo de prueba: no se guardó ningún cambio.")
                    Else
                        t.Commit()
                        log.AppendLine("Importación terminada.")
                    End If
                End Using
            End Using
        Catch ex As System.Exception
            ' Errors from reading the file, building the table or running any step all end up
            ' here; by this point the transaction has already been disposed without a commit.
            log.AppendLine("Error: " & ex.Message)
            log.AppendLine("No se importó nada.")
        End Try
        ' Turning every CRLF into LF first and then every LF into CRLF makes all line breaks CRLF,
        ' without doubling the CR of breaks that already had one.
        Return log.ToString.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
    End Function

    ''' <summary>
    ''' Every row of the file (csv) or of sheet numero_hoja (xls/xlsx) as text cells.
    ''' </summary>
    Private Function leerArchivo(ByVal archivo As String) As List(Of String())
        Dim filas As New List(Of String())
        ' These cases must match the codes in lista_tipos_archivo.
        Select Case tipo_archivo
            Case "csv"
                Using p As New Microsoft.VisualBasic.FileIO.TextFieldParser(archivo, encoding())
                    p.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                    ' A delimiter stored as the two characters \t becomes a real tab; an empty one
                    ' defaults to a comma.
                    p.SetDelimiters(If(String.IsNullOrEmpty(delimitador), ",", delimitador.Replace("\t", vbTab)))
                    ' Only a double quote turns on the parser's own quote handling; any other text
                    ' qualifier is handled below.
                    p.HasFieldsEnclosedInQuotes = delimitador_texto = """"
                    ' Cells are kept untrimmed here; importarArchivo trims each value when it
                    ' loads it.
                    p.TrimWhiteSpace = False
                    ' The parser skips blank lines, so fila_encabezado and fila_inicio_datos count
                    ' the rows it returns rather than raw lines.
                    While Not p.EndOfData
                        Dim campos As String() = p.ReadFields()
                        If Not String.IsNullOrEmpty(delimitador_texto) AndAlso delimitador_texto <> """" Then
                            ' Any other qualifier is stripped from both ends of every field after
                            ' splitting; with ' as qualifier, the field 'abc' becomes abc.
                            campos = campos.Select(Function(x) x.Trim(delimitador_texto.ToCharArray)).ToArray
                        End If
                        filas.Add(campos)
                    End While
                End Using
            Case "xls", "xlsx"
                Using s As IO.Stream = IO.File.Open(archivo, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                    ' CreateReader detects xls or xlsx from the stream's content and starts on the
                    ' first sheet.
                    Using r = ExcelDataReader.ExcelReaderFactory.CreateReader(s)
                        ' numero_hoja is 1-based and each NextResult moves to the next sheet: 3
                        ' calls it twice, and 1 or less stays on the first sheet.
                        For hoja As Integer = 2 To Math.Max(numero_hoja, 1)
                            If Not r.NextResult() Then Throw New PerfilImportacionException(String.Format("El archivo no tiene la hoja {0}.", numero_hoja))
                        Next
                        While r.Read()
                            Dim campos(r.FieldCount - 1) As String
                            For i As Integer = 0 To r.FieldCount - 1
                                Dim v As Object = r.GetValue(i)
                                If TypeOf v Is Date Then
                                    ' Dates become yyyy-MM-dd text, which PostgreSQL casts to date
                                    ' regardless of the machine's regional settings.
                                    campos(i) = CDate(v).ToString("yyyy-MM-dd")
                                ElseIf TypeOf v Is Double Then
                                    ' Excel numbers arrive as Double; InvariantCulture writes a
                                    ' dot as the decimal separator, giving 1234.5 rather than
                                    ' 1234,5 under a Spanish locale.
                                    campos(i) = CDbl(v).ToString(System.Globalization.CultureInfo.InvariantCulture)
                                Else
                                    campos(i) = nz_string(v)
                                End If
                            Next
                            filas.Add(campos)
                        End While
                    End Using
                End Using
            Case Else
                ' An unknown type ends up in importarArchivo's Catch and is reported in the log.
                Throw New PerfilImportacionException(String.Format("No encontré el tipo de archivo {0}", tipo_archivo))
        End Select
        Return filas
    End Function

    Private Function encoding() As System.Text.Encoding
        Select Case codificacion
            Case "latin1"
                Return System.Text.Encoding.GetEncoding("iso-8859-1")
            Case "win1252"
                Return System.Text.Encoding.GetEncoding(1252)
            Case Else
                ' Any other code, including an empty one, reads as UTF-8; the False only stops a
                ' byte order mark from being emitted when writing.
                Return New System.Text.UTF8Encoding(False)
        End Select
    End Function
#End Region
End Class
