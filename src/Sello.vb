' Maps rows of motor.sellos onto objects with padmin-backed properties and per-call connection
' handling, and adds shared queries that relate sellos to documents. Documents arrive as tuples of
' id and tipo_doc. These are rendered into a parenthesised list and substituted into SQL templates
' kept in My.Resources. listaFiltro returns its query's rows as a DataTable, while docsSinSellos
' and docsConSellos turn the id/tipo_doc pairs they read into a single OR-joined filter string. An
' empty document list makes each of these three return Nothing without touching the database.
Imports Npgsql
Public Class Sello
    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _categoria As String
    <Dal.Prop("categoria", "text", False, False, "")>
    Public Property categoria() As String
        Set(value As String)
            padmin("categoria") = value
            _categoria = value
        End Set
        Get
            categoria = _categoria
        End Get
    End Property
    Private _id As Integer
    <Dal.Prop("id", "integer", True, True, "motor.sellos_id_seq")>
    Public Property id() As Integer
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
        Get
            id = _id
        End Get
    End Property
    Private _nombre As String
    <Dal.Prop("nombre", "text", False, False, "")>
    Public Property nombre() As String
        Set(value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
        Get
            nombre = _nombre
        End Get
    End Property

    '''ESTRUCTURAS PROPIAS'''
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = Convert.ToInt32(padmin("id"))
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
    Sub New(Optional id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "sellos", "motor")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                categoria = Convert.ToString(padmin("categoria"))
                Me.id = Convert.ToInt32(padmin("id"))
                nombre = Convert.ToString(padmin("nombre"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' This is the default indexer, so s(True) and s(False) read the title directly. With nombre
    ''' "Rojo" they give "&lt; nuevo sello &gt;: Rojo" and "Sello: Rojo".
    ''' </summary>
    Default Public ReadOnly Property titulo(nuevo As Boolean) As String
        Get
            If nuevo Then
                titulo = "< nuevo sello >: " & nombre
            Else
                titulo = "Sello: " & nombre
            End If
        End Get
    End Property

    '''FUNCIONES DE CLASE'''
    Public Shared Function lista() As DataTable
        lista = Dal.Pg.Query.tabla("select id,nombre, categoria from motor.sellos order by nombre", "tabla")
    End Function
    'docs=lista de tuplas (id,tipo_doc)
    Public Shared Function listaFiltro(docs As List(Of Tuple(Of Integer, Integer))) As DataTable
        If docs.Count = 0 Then
            listaFiltro = Nothing
        Else
            Dim params As New List(Of String)
            For Each t In docs
                ' Each tuple becomes "(id, tipo_doc)": [(12, 3), (15, 1)] joins to "(12, 3), (15,
                ' 1)", which fills placeholder {0} of the resource query. Both items are integers,
                ' so only numeric text enters the SQL.
                params.Add(String.Format("({0}, {1})", t.Item1, t.Item2))

            Next
            listaFiltro = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_sellos_filtro, String.Join(", ", params)), "tabla")
        End If

    End Function
    Public Shared Function docsSinSellos(docs As List(Of Tuple(Of Integer, Integer))) As String
        If docs.Count = 0 Then
            docsSinSellos = Nothing
        Else
            Dim params As New List(Of String)
            For Each t In docs
                params.Add(String.Format("({0}, {1})", t.Item1, t.Item2))
            Next

            ' If the query returns no rows, this stays "", so a non-empty input can still return
            ' an empty string, which is distinct from the Nothing returned for empty input.
            Dim res As String = ""

            Using rd As NpgsqlDataReader = Dal.Pg.Query.reader(
                        String.Format(My.Resources.qry_sin_sellos, String.Join(", ", params)))
                While rd.Read
                    res &= String.Format("(id={0} and tipo_doc={1}) OR ", rd.GetInt32(0), rd.GetInt32(1))
                End While
            End Using
            ' Each row appended a trailing " OR " of four characters, and this strips the last
            ' one. Rows (7, 1) and (9, 2) end as "(id=7 and tipo_doc=1) OR (id=9 and tipo_doc=2)".
            If res <> "" Then res = res.Remove(res.Length - 4, 4)
            docsSinSellos = res
        End If
    End Function

    Public Shared Function docsConSellos(docs As List(Of Tuple(Of Integer, Integer)), sellos As List(Of Integer)) As String
        If docs.Count = 0 Then
            docsConSellos = Nothing
        Else
            Dim params As New List(Of String)
            For Each t In docs
                params.Add(String.Format("({0}, {1})", t.Item1, t.Item2))

            Next


            Dim res As String = ""

            Dim rd As NpgsqlDataReader
            ' A single sello goes through Utilidades.Fix into qry_con_un_sello. Otherwise the ids
            ' are comma-joined into qry_con_sellos, so an empty sellos list fills {1} with an
            ' empty string.
            If sellos.Count = 1 Then
                rd = Dal.Pg.Query.reader(
                          String.Format(My.Resources.qry_con_un_sello, String.Join(", ", params), Utilidades.Fix(sellos(0).ToString, True, False)))
            Else
                rd = Dal.Pg.Query.reader(
            String.Format(My.Resources.qry_con_sellos, String.Join(", ", params), String.Join(", ", sellos)))
            End If

            ' rd comes from whichever branch ran and is disposed here, whether the loop finishes
            ' or throws.
            Using rd
                While rd.Read
                    res &= String.Format("(id={0} and tipo_doc={1}) OR ", rd.GetInt32(0), rd.GetInt32(1))
                End While
            End Using

            ' The trailing " OR " is stripped the same way as in docsSinSellos, and "" is returned
            ' when no row matched.
            If res <> "" Then res = res.Remove(res.Length - 4, 4)
            docsConSellos = res
        End If
    End Function

End Class
