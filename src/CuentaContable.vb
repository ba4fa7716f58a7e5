' Reads and writes ledger accounts in the PostgreSQL table cuentas_contables, and builds the
' balance, income-statement and ledger reports that PostgreSQL functions and stored query
' templates compute. Shared functions assemble SQL text from fix-wrapped values, hand it to
' Dal.Pg.Query, and return DataTables or scalars. The only shared state is the cache behind lista,
' which is reloaded when PostgreSQL's row-change counters for the table move. An instance mirrors
' one account row: each property setter writes both its field and a Dal.Pg.PropAdmin, which loads,
' inserts and updates the row over the instance's connection. The hierarchy lives in relaciones as
' ancestor/descendant pairs with their distance in nivel; insert fills it, padre, tiene_hijos,
' delete and siguiente query it, and cargar_arbol builds a TreeView from arbol_cuentas_contables.
Imports System.IO.File
Imports System.Xml.Serialization
Imports Npgsql
Imports ExcelLibrary
Imports ExcelLibrary.CompoundDocumentFormat
Imports ExcelLibrary.BinaryFileFormat
Imports ExcelLibrary.SpreadSheet
Imports System.Text.RegularExpressions

''' <summary>
''' cDebe and cHaber are the one-letter values held in the saldo column. cDeudor/cAcreedor and
''' cBalance/cResultados are the labels offered by lista_saldos and lista_tipos, and traducir_saldo
''' and traducir_tipo map them back. cActivoGeneral and cPasivoPatrimonioGeneral are passed to the
''' balance queries as group names and are used to pick the total rows.
''' </summary>
Public Class CuentaContable
#Region "objetos estaticos"
    ''' <summary>
    ''' String para indicar movimiento al Debe
    ''' </summary>
    Public Const cDebe As String = "D"

    ''' <summary>
    ''' String para indicar movimiento al Haber
    ''' </summary>
    Public Const cHaber As String = "H"

    ''' <summary>
    ''' String para indicar el saldo Deudor de la cuenta
    ''' </summary>
    Public Const cDeudor As String = "Deudor"

    ''' <summary>
    ''' String para indicar el saldo Acreedor de la cuenta
    ''' </summary>
    Public Const cAcreedor As String = "Acreedor"

    ''' <summary>
    ''' String para indicar que la cuenta es de balance
    ''' </summary>
    Public Const cBalance As String = "Balance"

    ''' <summary>
    ''' String para indicar que la cuenta estrá dentro de los resultados
    ''' </summary>
    Public Const cResultados As String = "Resultados"

    ''' <summary>
    ''' String para indicar el grupo general al que pertenecerá el activo
    ''' </summary>
    Public Const cActivoGeneral As String = "ACTIVO"

    ''' <summary>
    ''' String para indicar el grupo general al que pertenecerá el pasivo y el patrimonio
    ''' </summary>
    Public Const cPasivoPatrimonioGeneral As String = "PASIVO Y PATRIMONIO"

    '======================================================================================
    '----------------------------- variables para caches ----------------------------------
    '======================================================================================
    ''' <summary>
    ''' DataTable para cache
    ''' </summary>
    Private Shared listaCuentas As DataTable
    ''' <summary>
    ''' Int32 para almacenar la cantidad de cambios registrados en la tabla cuentas_contables 
    ''' en el catalogo pg_stat_user_tables, para evaluar si hay que recargar los elementos cacheados
    ''' </summary>
    Private Shared cambiosListaCuentas As Integer

    '======================================================================================

    ''' <summary>
    ''' Devuelve el id de la cuenta contable que se pasa como parámetro
    ''' </summary>
    ''' <param name="codigo">codigo de la cuenta contable</param>
    Public Shared Function buscar_por_codigo(ByVal codigo As String) As Integer
        'armar string query
        Dim sql As String = "SELECT id FROM cuentas_contables WHERE codigo = " & fix(codigo)

        'hacer consulta
        Return nz_integer(Dal.Pg.Query.scalar(sql))
    End Function

    ''' <summary>
    ''' The id of the account with this code, when it takes entries. An unknown code or a summary
    ''' account throws ImportarXlsException, whose message names the code as {1}.
    ''' </summary>
    Public Shared Function buscar_con_movimiento_por_codigo(ByVal codigo As String) As Integer
        ' A result of 0 is taken to mean that no account has this code.
        Dim id As Integer = buscar_por_codigo(codigo)
        If id = 0 Then Throw New ImportarXlsException("No existe la cuenta contable {1}.")
        ' This second query goes by id. Any value that nz_boolean does not turn into True leads to
        ' the throw.
        If Not nz_boolean(Dal.Pg.Query.scalar("SELECT recibe_movimiento FROM cuentas_contables WHERE id = " & fix(id))) Then
            Throw New ImportarXlsException("La cuenta contable {1} no recibe movimiento.")
        End If
        Return id
    End Function

    ''' <summary>
    ''' Devuelve lista de cuentas contables para ser usadas como items de combobox
    ''' </summary>
    ''' <param name="campo">campo de texto que será mostrado en el combobox</param>
    ''' <returns>lista de KeyValuePair</returns>
    Public Shared Function listaCombobox(ByVal campo As String) As List(Of KeyValuePair(Of Integer, String))
        'definir lista
        Dim l As New List(Of KeyValuePair(Of Integer, String))

        'definir arreglo de tablas
        Dim t As DataTable = lista()

        'iterar para crear lista de pares
        For Each r As DataRow In t.Rows
            ' campo must name a column of lista's result (id, codigo, nombre or nombre_completo);
            ' any other name makes the DataRow indexer throw ArgumentException. The pairs follow
            ' lista's order by codigo.
            l.Add(New KeyValuePair(Of Integer, String)(Convert.ToInt32(r("id")), Convert.ToString(r(campo))))
        Next

        'devolver resultado
        Return l
    End Function

    ''' <summary>
    ''' Every call still runs one query against pg_stat_user_tables, summing the inserts, updates
    ''' and deletes counted for cuentas_contables. The account query is rerun only when that sum
    ''' differs from the one stored at the last load. Example: the first call sees 120 and loads; a
    ''' later call that still sees 120 returns the same DataTable instance; after one insert it sees
    ''' 121 and reloads. All callers share the returned table, so any change one of them makes to it
    ''' persists in the cache.
    ''' </summary>
    Public Shared Function lista() As DataTable
        'variable para auxiliar
        Dim cambios As Integer = nz_integer(Dal.Pg.Query.scalar("select COALESCE(n_tup_ins + n_tup_upd + n_tup_del, 0) AS cambios FROM pg_stat_user_tables WHERE schemaname='public' AND relname='cuentas_contables'"))

        'si objeto listaCuentas esta vacio, llenarlo por primera vez
        '  y guardar la cantidad de cambios para validar en llamadas posteriores 
        If IsNothing(listaCuentas) Then
            ' The count is assigned only after the load succeeds, so if this load throws,
            ' listaCuentas stays Nothing and the next call tries again.
            listaCuentas = Dal.Pg.Query.tabla(sql_lista, "tabla")
            cambiosListaCuentas = cambios

            'si cantidad de cambios es distinta a la que hay guardada, 
            '  recargar objeto con el query SQL
        ElseIf cambios <> cambiosListaCuentas Then
            ' The new count is stored before the reload, so if the reload throws, the old table is
            ' kept and is returned until the counters move again.
            cambiosListaCuentas = cambios
            listaCuentas = Dal.Pg.Query.tabla(sql_lista, "tabla")
        End If

        'devolver resultados
        Return listaCuentas
    End Function
    ''' <summary>
    ''' Only accounts with recibe_movimiento, ordered by codigo. Here nombre_completo joins code and
    ''' name with " - ", while the instance property of the same name uses two spaces.
    ''' </summary>
    Private Shared Function sql_lista() As String
        Return "SELECT  id, " _
            & "        codigo, " _
            & "        nombre, " _
            & "        codigo || ' - ' || nombre AS nombre_completo " _
            & "FROM    cuentas_contables " _
            & "WHERE	 recibe_movimiento " _
            & "ORDER BY codigo "
    End Function

    Public Shared Function lista_asociaciones() As DataTable
        ' qry_asociaciones is resource SQL text that runs as it is, with no parameters.
        Return Dal.Pg.Query.tabla(My.Resources.qry_asociaciones, "tabla")
    End Function

    Public Shared Function lista_con_saldos(ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        ' balance_saldos takes the cut-off date, the fiscal flag and escenario, in that order.
        ' gran_total_debe and gran_total_haber sum the debe and haber columns of this same
        ' function with the same arguments, so for equal inputs their totals match this table.
        s = "SELECT * FROM balance_saldos(" & fix(al) & ", " & fix(fiscal) & ", " & fix(escenario) & ")"
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function gran_total_debe(ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As Decimal
        Dim s As String

        ' SUM over no rows is NULL in SQL, and the result passes through nz_decimal.
        s = "SELECT SUM(debe) FROM balance_saldos(" & fix(al) & ", " & fix(fiscal) & ", " & fix(escenario) & ")"
        Return nz_decimal(Dal.Pg.Query.scalar(s))
    End Function

    Public Shared Function gran_total_haber(ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As Decimal
        Dim s As String

        ' Only the placeholders {0} to {2} appear in the format string, so String.Format ignores
        ' the two group constants passed after them.
        s = String.Format("SELECT SUM(haber) FROM balance_saldos({0}, {1}, {2})", fix(al), fix(fiscal), fix(escenario), fix(cActivoGeneral), fix(cPasivoPatrimonioGeneral))
        Return nz_decimal(Dal.Pg.Query.scalar(s))
    End Function

    Public Shared Function balance_general(ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        ' balance_general receives the two group constants as the names of its top groups.
        ' gran_total_activo and gran_total_pasivo_y_patrimonio call it with identical arguments
        ' and read its total rows.
        s = "SELECT * FROM balance_general(" & fix(al) & ", " & fix(fiscal) & ", " & fix(escenario) & ", " & fix(cActivoGeneral) & ", " & fix(cPasivoPatrimonioGeneral) & ")"
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function gran_total_activo(ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As Decimal
        Dim s As String

        ' The group total is the row whose id is null and whose grupo equals the constant. If no
        ' such row comes back, the empty scalar goes through nz_decimal.
        s = "SELECT saldo FROM balance_general(" & fix(al) & ", " & fix(fiscal) & ", " & fix(escenario) & ", " & fix(cActivoGeneral) & ", " & fix(cPasivoPatrimonioGeneral) & ") WHERE id IS NULL AND grupo = " & fix(cActivoGeneral)
        Return nz_decimal(Dal.Pg.Query.scalar(s))
    End Function

    Public Shared Function gran_total_pasivo_y_patrimonio(ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As Decimal
        Dim s As String

        ' Same call as gran_total_activo, but this one selects the total row of the
        ' liabilities-and-equity group.
        s = "SELECT saldo FROM balance_general(" & fix(al) & ", " & fix(fiscal) & ", " & fix(escenario) & ", " & fix(cActivoGeneral) & ", " & fix(cPasivoPatrimonioGeneral) & ") WHERE id IS NULL AND grupo = " & fix(cPasivoPatrimonioGeneral)
        Return nz_decimal(Dal.Pg.Query.scalar(s))
    End Function

    Public Shared Function balance_general_intermensual(ByVal año As Integer, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        ' The resource template is filled by position: {0} year, {1} fiscal flag, {2} escenario,
        ' {3} and {4} the two group names. The trimestral and interanual variants below pass the
        ' same arguments in the same order, so their templates must use the same placeholder
        ' numbering.
        s = String.Format(My.Resources.qry_balance_general_intermensual, fix(año), fix(fiscal), fix(escenario), fix(cActivoGeneral), fix(cPasivoPatrimonioGeneral))
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function balance_general_trimestral(ByVal año As Integer, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        s = String.Format(My.Resources.qry_balance_general_trimestral, fix(año), fix(fiscal), fix(escenario), fix(cActivoGeneral), fix(cPasivoPatrimonioGeneral))
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function balance_general_interanual(ByVal año As Integer, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        s = String.Format(My.Resources.qry_balance_general_interanual, fix(año), fix(fiscal), fix(escenario), fix(cActivoGeneral), fix(cPasivoPatrimonioGeneral))
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function estado_resultados(ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        ' The statement runs year to date: del is January 1 of al's year. For example, an al in
        ' mid-March gives del as January 1 of that same year, with al as the end.
        Dim del As DateTime = New DateTime(al.Year, 1, 1)

        ' reportes_personalizados is called with the EERR report. COALESCE gives group heading
        ' rows their grupo as a name, and rows with a null saldo are dropped.
        s = "SELECT id, orden, codigo, COALESCE(nombre, grupo) AS nombre, saldo, nivel FROM conta.reportes_personalizados(" & fix(ReporteContable.EERR, False) & ", " & fix(del) & ", " & fix(al) & ", " & fix(fiscal) & ", " & fix(escenario) & ") WHERE saldo IS NOT NULL"
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function estado_resultados_intermensual(ByVal año As Integer, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        ' Here {0} is the EERR report, and the rest shift by one against the balance templates:
        ' {1} year, {2} fiscal flag, {3} escenario, then {4} and {5} the group names. The
        ' trimestral and interanual variants use the same order.
        s = String.Format(My.Resources.qry_estado_resultados_intermensual, fix(ReporteContable.EERR, False), fix(año), fix(fiscal), fix(escenario), fix(cActivoGeneral), fix(cPasivoPatrimonioGeneral))
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function estado_resultados_trimestral(ByVal año As Integer, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        s = String.Format(My.Resources.qry_estado_resultados_trimestral, fix(ReporteContable.EERR, False), fix(año), fix(fiscal), fix(escenario), fix(cActivoGeneral), fix(cPasivoPatrimonioGeneral))
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function estado_resultados_interanual(ByVal año As Integer, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        s = String.Format(My.Resources.qry_estado_resultados_interanual, fix(ReporteContable.EERR, False), fix(año), fix(fiscal), fix(escenario), fix(cActivoGeneral), fix(cPasivoPatrimonioGeneral))
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function periodos_con_movimiento() As DataTable
        Dim s As String

        ' Returns one row per calendar year of fecha_contable among documents that are not anulado
        ' and have at least one line, newest year first.
        s = "SELECT DISTINCT extract('year' from documentos.fecha_contable)::INTEGER AS periodo " _
            & "FROM    lineas " _
            & "JOIN documentos " _
            & "ON      lineas.padre = documentos.id " _
            & "WHERE   NOT documentos.anulado " _
            & "ORDER BY periodo DESC "

        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function saldos_intermensuales(ByVal año As Integer, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        ' The saldo and movimiento templates take only {0} year, {1} fiscal flag and {2}
        ' escenario.
        s = String.Format(My.Resources.qry_cuentas_contables_saldo_intermensual, fix(año), fix(fiscal), fix(escenario))
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function movimiento_intermensual(ByVal año As Integer, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        s = String.Format(My.Resources.qry_cuentas_contables_movimiento_intermensual, fix(año), fix(fiscal), fix(escenario))
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function saldos_interanuales(ByVal año As Integer, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        s = String.Format(My.Resources.qry_cuentas_contables_saldo_interanual, fix(año), fix(fiscal), fix(escenario))
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function mayor_debe(ByVal cuenta As Integer, ByVal del As DateTime, ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        ' mayor_debe and mayor_haber run the same ledger function for one account between del and
        ' al. They differ only in keeping rows with a non-zero debe or a non-zero haber.
        ' total_debe and total_haber sum monto over those same filters.
        s = "SELECT * FROM mayor_cuenta_contable(" & fix(cuenta) & ", " & fix(del) & ", " & fix(al) & ", " & fix(fiscal) & ", " & fix(escenario) & ") WHERE debe <> 0"
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function mayor_haber(ByVal cuenta As Integer, ByVal del As DateTime, ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        s = "SELECT * FROM mayor_cuenta_contable(" & fix(cuenta) & ", " & fix(del) & ", " & fix(al) & ", " & fix(fiscal) & ", " & fix(escenario) & ") WHERE haber <> 0"
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function reporte_mayor(ByVal id As Integer, ByVal del As DateTime, ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As DataTable
        Dim s As String

        ' Template order: {0} account id, {1} from date, {2} to date, {3} fiscal flag, {4}
        ' escenario.
        s = String.Format(My.Resources.qry_imprimir_mayor_cuenta_contable, fix(id), fix(del), fix(al), fix(fiscal), fix(escenario))
        Return Dal.Pg.Query.tabla(s, "tabla")
    End Function

    Public Shared Function lista_saldos() As DataTable
        Dim t As DataTable = New DataTable
        ' A single string column "saldo" holding the two labels; traducir_saldo turns a chosen
        ' label back into D or H.
        t.Columns.Add("saldo", Type.GetType("System.String"))

        t.Rows.Add(cDeudor)
        t.Rows.Add(cAcreedor)

        Return t
    End Function

    Public Shared Function lista_tipos() As DataTable
        Dim t As DataTable = New DataTable
        ' Same shape with a column "tipo"; traducir_tipo turns a chosen label back into the
        ' balance boolean.
        t.Columns.Add("tipo", Type.GetType("System.String"))

        t.Rows.Add(cBalance)
        t.Rows.Add(cResultados)

        Return t
    End Function

    ''' <summary>
    ''' Rebuilds the tree between BeginUpdate and EndUpdate, so the control does not redraw for each
    ''' node. The query turns a null padre into -1 to mark roots. All rows are read into a
    ''' dictionary keyed by hijo before any node is linked, so a child may come before its parent in
    ''' the reader. codigo and nombre are read with GetString, so a null there makes the read throw,
    ''' and a repeated hijo makes Dictionary.Add throw. With no rows, the tree is left empty.
    ''' </summary>
    Public Shared Sub cargar_arbol(ByRef tree As TreeView)
        'comenzar actualización del árbol
        tree.BeginUpdate()

        'limpiando el arbol
        tree.Nodes.Clear()

        'ordenando los nodos
        tree.TreeViewNodeSorter = New NodeSorter()

        'obtener datareader con arbol de cuentas contables
        Dim rd As NpgsqlDataReader = Dal.Pg.Query.reader("select hijo, codigo, nombre, coalesce(padre, -1) as padre from arbol_cuentas_contables order by coalesce(padre, -1)")

        'si encontró registros
        If rd.HasRows = True Then
            'crear diccionario para mantener los elementos ligados
            Dim dic As Dictionary(Of Integer, Node) = New Dictionary(Of Integer, Node)

            'cargar leyendo el datareader
            Do While rd.Read()
                '# Tomar datos de las lecturas
                '   0 | hijo     (integer)
                '   1 | codigo   (string)
                '   2 | nombre   (string)
                '   3 | padre    (integer)

                dic.Add(rd.GetInt32(0), New Node(rd.GetInt32(0), rd.GetString(1), rd.GetString(2), rd.GetInt32(3)))
            Loop

            'iterar los nodos para agregar a sus padres
            Dim n As Integer
            ' Second pass: each node that has a parent is added under its parent's node. A padre
            ' missing from the dictionary raises KeyNotFoundException.
            Dim padre As Integer
            For Each n In dic.Keys
                padre = dic(n).padre

                If padre <> -1 Then
                    dic(padre).Nodes.Add(dic(n))
                End If
            Next

            'iterar los nodos padre para agregarlos al arbol
            For Each k As Integer In dic.Keys
                ' Third pass: only the roots are added to the TreeView, and every other node
                ' arrives beneath them. tree.Sort then orders each level with the NodeSorter set
                ' earlier.
                If dic(k).padre = -1 Then
                    tree.Nodes.Add(dic(k))
                End If
            Next

            'ordenando el arbol
            tree.Sort()
        End If

        'cerrar el datareader
        rd.Close()

        'finalizar actualización del arbol
        tree.EndUpdate()
    End Sub
#End Region

#Region "atributos de instancia"
    ''' <summary>
    ''' Integer.MinValue marks padre as not yet loaded; the getter replaces it on the first read.
    ''' </summary>
    Private _padre As Integer = Integer.MinValue
    ''' <summary>
    ''' Bound to this instance and public.cuentas_contables. Every setter writes through it, so it
    ''' holds the values that insert and update send.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' One connection per instance, opened and closed around the constructor load, delete and
    ''' update. Calling insert with a caller's connection replaces it, so later calls on this
    ''' instance use that connection.
    ''' </summary>
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    ''' <summary>
    ''' Without an id, the instance is blank, ready for a new account. With an id, the row is
    ''' loaded; Me.id is set first so that padmin knows which row to read.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        'crear administrador de propiedades
        padmin = New Dal.Pg.PropAdmin(Me, "cuentas_contables", "public")

        'si se indicó id, cargar los datos de la cuenta
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)

                ' Fields are copied through their property setters, which write the same values
                ' back into padmin. reset_modificado runs after them, and update only writes when
                ' padmin.dirty is set.
                saldo = Convert.ToString(padmin("saldo"))
                ' id is taken from the loaded row as well, replacing the requested value.
                Me.id = Convert.ToInt32(padmin("id"))
                balance = Convert.ToBoolean(padmin("balance"))
                activo = Convert.ToBoolean(padmin("activo"))
                codigo = Convert.ToString(padmin("codigo"))
                nombre = Convert.ToString(padmin("nombre"))
                recibe_movimiento = Convert.ToBoolean(padmin("recibe_movimiento"))

                padmin.reset_modificado()
            Finally
                ' Closes the connection even when cargar or a Convert call throws; the exception
                ' still reaches the caller.
                c.Close()
            End Try
        End If
    End Sub

    Private _saldo As String
    <Dal.Prop("saldo", "bpchar")> _
    Public Property saldo As String
        Get
            Return _saldo
        End Get
        Set(ByVal value As String)
            ' Holds cDebe or cHaber. nombre_saldo, es_debe and saldo_final treat anything other
            ' than cDebe as a credit-nature account.
            padmin("saldo") = value
            _saldo = value
        End Set
    End Property

    ''' <summary>
    ''' Id of the direct parent. It has no Dal.Prop mapping: it is read from relaciones and is never
    ''' written by padmin.
    ''' </summary>
    Public Property padre As Integer
        Get
            ' The first read queries the level-1 relation whose hijo is this id; for a root, or
            ' for an id not yet inserted, no row matches. The result goes through nz_integer, and
            ' insert and siguiente treat 0 as "no parent". The value is then kept, so later
            ' database changes are not seen by this instance.
            If _padre = Integer.MinValue Then
                Dim sql As String

                sql = "SELECT padre " _
                & "FROM   relaciones " _
                & "WHERE  hijo = {0} " _
                & "       AND nivel = 1"
                sql = String.Format(sql, fix(id))

                _padre = nz_integer(Dal.Pg.Query.scalar(sql))
            End If

            Return _padre
        End Get
        Set(ByVal value As Integer)
            ' The setter only stores the id. insert reads it to build the relations, so for an
            ' account with a parent it must be set before insert.
            _padre = value
        End Set
    End Property

    Private _id As Integer
    ''' <summary>
    ''' The attribute names the column, its type and the sequence cuentas_contables_id_seq; insert
    ''' reads the resulting key back from padmin("id").
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "cuentas_contables_id_seq")> _
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            ' Setting id also writes the key into padmin. The constructor relies on this before
            ' cargar, and insert sets it again from the generated key.
            padmin("id") = value
            _id = value
        End Set
    End Property

    Private _balance As Boolean
    <Dal.Prop("balance", "bool")> _
    Public Property balance As Boolean
        Get
            Return _balance
        End Get
        Set(ByVal value As Boolean)
            padmin("balance") = value
            _balance = value
        End Set
    End Property

    Private _activo As Boolean
    <Dal.Prop("activo", "bool")> _
    Public Property activo As Boolean
        Get
            Return _activo
        End Get
        Set(ByVal value As Boolean)
            padmin("activo") = value
            _activo = value
        End Set
    End Property

    Private _codigo As String
    <Dal.Prop("codigo", "varchar")> _
    Public Property codigo As String
        Get
            Return _codigo
        End Get
        Set(ByVal value As String)
            padmin("codigo") = value
            _codigo = value
        End Set
    End Property

    Private _nombre As String
    <Dal.Prop("nombre", "varchar")> _
    Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    Private _recibe_movimiento As Boolean
    <Dal.Prop("recibe_movimiento", "bool")> _
    Public Property recibe_movimiento As Boolean
        Get
            Return _recibe_movimiento
        End Get
        Set(ByVal value As Boolean)
            padmin("recibe_movimiento") = value
            _recibe_movimiento = value
        End Set
    End Property

    Public ReadOnly Property nombre_completo As String
        Get
            ' Code and name separated by two spaces; titulo uses it.
            Return codigo & "  " & nombre
        End Get
    End Property

    ''' <summary>
    ''' Counts the relaciones rows below this account. nivel &gt; 0 skips the level-0 row that
    ''' insert writes from every account to itself, so a leaf account yields False.
    ''' </summary>
    Public ReadOnly Property tiene_hijos As Boolean
        Get
            Dim sql As String
            Dim conta As Integer

            'obtener cantidad de hijos
            sql = "SELECT COUNT(hijo) " _
            & "FROM   relaciones " _
            & "WHERE  padre = {0} " _
            & "       AND nivel > 0"
            ' Here id is formatted directly, not through fix.
            sql = String.Format(sql, id)

            'ejecutar consulta
            conta = nz_integer(Dal.Pg.Query.scalar(sql))

            'definir si hay registros
            Return conta > 0
        End Get
    End Property

    ''' <summary>
    ''' This is the default property, so an instance can be indexed as cuenta(True) or cuenta(False)
    ''' to get the title for a new or an existing account.
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            'definir string que se devolverá
            Dim s As String

            'si es nuevo -> devolver el titulo para nuevo, si no -> devolver titulo para existente
            If nuevo Then
                s = "< nueva cuenta >: " & nombre_completo
            Else
                s = "Cuenta No." & nombre_completo
            End If

            'devolver resultado
            Return s
        End Get
    End Property

    Public ReadOnly Property nombre_saldo As String
        Get
            ' Any saldo other than "D", including Nothing, gives Acreedor.
            If saldo = cDebe Then
                Return CuentaContable.cDeudor
            Else
                Return CuentaContable.cAcreedor
            End If
        End Get
    End Property

    Public ReadOnly Property tipo As String
        Get
            ' balance True gives the Balance label; traducir_tipo maps the label back.
            If balance = True Then
                Return CuentaContable.cBalance
            Else
                Return CuentaContable.cResultados
            End If
        End Get
    End Property

    Public ReadOnly Property nivel As Integer
        Get
            ' Resource template with {0} as the account id. It runs a query on every read, with no
            ' caching.
            Return nz_integer(Dal.Pg.Query.scalar(String.Format(My.Resources.qry_nivel_cuenta_contable, Me.id)))
        End Get
    End Property

    Public ReadOnly Property tiene_movimiento As Boolean
        Get
            ' True once any line references this account, whatever the state of that line's
            ' document.
            Return nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM lineas WHERE cuenta_contable = " & Me.id)) > 0
        End Get
    End Property

    Public ReadOnly Property es_debe As Boolean
        Get
            ' Same test as nombre_saldo, returned as a boolean.
            Return saldo = cDebe
        End Get
    End Property
#End Region

#Region "metodos de instancia"
    'hace toda la mierda al insertar cuenta, crear relaciones, actualizar padre
    Public Sub insert(Optional ByVal conn As NpgsqlConnection = Nothing)
        ' Inserts the row, then its relaciones rows: (id, id, 0), (padre, id, 1), and one row per
        ' further ancestor with increasing nivel. Example: a new account under P, whose parent is
        ' the root G, gets (id,id,0), (P,id,1) and (G,id,2); G's padre is 0, which ends the walk.
        Dim t As NpgsqlTransaction = Nothing
        ' conexion_propia is True only when this method owns the connection. Only then does it open, begin,
        ' commit, roll back and close. With a caller's connection, the caller owns the transaction
        ' and the connection.
        Dim conexion_propia As Boolean = IsNothing(conn)

        ' This assignment replaces c for the rest of the instance's life.
        If Not conexion_propia Then
            'si se llamó con una conexión de parámetro, asignar la conexion de la instancia a la que mando a llamar
            c = conn
        End If

        Try
            ' With a caller's connection, c is used as it is, so the caller must have opened it
            ' already.
            If conexion_propia Then
                c.Open()
                t = c.BeginTransaction
            End If

            'crear cuenta y recuperar llave
            padmin.insert(c)
            ' The generated key is read back from padmin and goes through the id setter, so id is
            ' final before any relation row refers to it.
            id = padmin("id")

            'crear relación de nivel 0 hacia si misma
            Dim rel0 As New Relacion(id, id, 0)
            ' The level-0 self row is what puts the account itself into delete's set, and it is
            ' the row tiene_hijos excludes with nivel > 0.
            rel0.insert(c)

            'revisar si tiene padres 
            If padre = 0 Then
                ' padre = 0 means a root: commit and leave. Exit Sub inside Try still runs
                ' Finally, so an own connection is closed.
                If conexion_propia Then
                    t.Commit()
                End If
                Exit Sub
            End If

            'si tiene padres, crear relación de nivel 1 
            Dim rel1 As New Relacion(padre, id, 1)
            ' This relies on padre having been set; see the padre property.
            rel1.insert(c)

            'si tiene padres, crear relaciones para padre superior
            Dim nivel As Integer = 2
            ' New CuentaContable(padre) loads through that instance's own new connection, not c,
            ' and its padre getter then queries relaciones. The ancestors are accounts that
            ' already exist, so the walk reads relations that are already stored.
            Dim padre_superior As Integer = New CuentaContable(padre).padre
            ' The loop ends at the first ancestor whose padre is 0 or less. Each step adds one to
            ' nivel, so the root gets the largest level.
            Do While padre_superior > 0
                Dim rel_n As New Relacion(padre_superior, id, nivel)
                rel_n.insert(c)

                padre_superior = New CuentaContable(padre_superior).padre
                nivel += 1
            Loop

            If conexion_propia Then
                t.Commit()
            End If

        Catch ex As Dal.Exception
            ' Only Dal.Exception is caught here; other exception types skip this block and go
            ' straight to Finally.
            If conexion_propia Then
                t.Rollback()
            End If
            ' Rethrown so the caller sees the failure. With a caller's connection, rolling back is
            ' left to the caller.
            Throw ex
        Finally
            ' Closes an own connection on success, on early exit and on failure alike; a caller's
            ' connection stays open.
            If conexion_propia Then
                c.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes this account and every account listed under it in relaciones, in one statement. The
    ''' level-0 self row puts id itself in the set. Example: deleting G removes G, P and the account
    ''' under P.
    ''' </summary>
    Public Sub delete()
        ' If insert replaced c with a caller's connection, this opens and closes that connection;
        ' Open throws if it is already open.
        Try
            'abrir conexion
            c.Open()

            'armar el sql
            Dim cmd As String = "DELETE FROM cuentas_contables " _
            & "WHERE       id IN (SELECT hijo " _
            & "                   FROM   relaciones " _
            & "                   WHERE  padre = {0}) "
            cmd = String.Format(cmd, fix(id))

            'eliminar las cuentas contables (las relaciones se eliminan automáticamente)
            Dim com As NpgsqlCommand = New NpgsqlCommand(cmd, c)
            com.ExecuteNonQuery()

        Finally
            'cerrar conexion
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Actualiza los atributos del objeto en la base de datos
    ''' </summary>
    Public Sub update()
        ' Nothing is sent unless padmin is dirty; a freshly loaded instance whose setters have not
        ' been called again skips the database.
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)

            Finally
                c.Close()
            End Try
        End If
    End Sub
#End Region

#Region "metodos compartidos"
    ''' <summary>
    ''' Accepts the labels, the words Debe and Haber, and their lower-case forms. Any other input,
    ''' including Nothing or an empty string, reaches Case Else and returns cDebe.
    ''' </summary>
    Public Shared Function traducir_saldo(ByVal input As String) As String
        Select Case input
            Case cDeudor, "Debe", "debe", "deudor"
                Return cDebe
            Case cAcreedor, "Haber", "haber", "acreedor"
                Return cHaber
            Case Else
                Return cDebe
        End Select
    End Function

    ''' <summary>
    ''' Proposes the next code under padre. It first takes the highest codigo among the direct
    ''' children (nivel 1) and passes it to inc_correl. MAX over text codes compares them as
    ''' strings.
    ''' </summary>
    Public Shared Function siguiente(ByVal padre As Integer) As String
        Dim cta As CuentaContable
        Dim s As String

        'preguntar cta anterior del mismo nivel
        s = Utilidades.inc_correl(Utilidades.nz_string(DORSANIA.Dal.Pg.Query.scalar(String.Format("SELECT MAX(codigo) " _
            & "FROM   relaciones " _
            & "       JOIN cuentas_contables " _
            & "         ON relaciones.hijo = cuentas_contables.id " _
            & "WHERE  relaciones.padre = {0} " _
            & "       AND nivel = 1", Utilidades.fix(padre, True)))))

        'respuesta números, horrenda chambona
        'armo query mucho más horrenda y chambona
        If String.IsNullOrEmpty(s) Then
            'si hay padre, buscar codigo
            If padre > 0 Then
                ' No children yet and a real parent: the code becomes the parent's code plus "1",
                ' so parent 11 gives 111.
                cta = New CuentaContable(padre)
                s = cta.codigo & "1"
            Else
                ' Root level: accounts whose relation levels sum to 0 have only their level-0 self
                ' row, so they have no ancestors. The highest such code goes through inc_correl.
                s = Utilidades.inc_correl(Utilidades.nz_string(DORSANIA.Dal.Pg.Query.scalar("SELECT  MAX(codigo) " _
                    & "FROM    cuentas_contables " _
                    & "		JOIN " _
                    & "				(SELECT SUM(nivel) AS suma, " _
                    & "						hijo " _
                    & "				FROM    relaciones " _
                    & "				GROUP BY hijo " _
                    & "				) base " _
                    & "		ON      cuentas_contables.id = base.hijo " _
                    & "WHERE   suma = 0")))

                ' When there are no accounts at all, the first root code is "1".
                If String.IsNullOrEmpty(s) Then
                    s = "1"
                End If
            End If
        End If

        Return s
    End Function

    ''' <summary>
    ''' cBalance gives True and cResultados gives False; any other string also gives False, the same
    ''' as Resultados.
    ''' </summary>
    Public Shared Function traducir_tipo(ByVal input As String) As Boolean
        Select Case input
            Case CuentaContable.cBalance
                Return True
            Case CuentaContable.cResultados
                Return False
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Instance shortcut that passes this account's id.
    ''' </summary>
    Public Function saldo_inicial(ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As Decimal
        Return saldo_inicial(id, al, fiscal, escenario)
    End Function

    ''' <summary>
    ''' The opening balance up to al comes from saldo_inicial_cuenta_contable, and a null result
    ''' goes through nz_decimal.
    ''' </summary>
    Public Shared Function saldo_inicial(ByVal cuenta As Integer, ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As Decimal
        'armar query que se ejecutará para saldo Deudor
        Dim cmd As String = String.Format("SELECT * FROM saldo_inicial_cuenta_contable({0}, {1}, {2}, {3})", fix(cuenta), fix(al), fix(fiscal), fix(escenario))

        'devolver resultado.
        Return nz_decimal(Dal.Pg.Query.scalar(cmd))
    End Function

    ''' <summary>
    ''' Sums monto over the ledger rows with a non-zero debe, the same rows mayor_debe returns for
    ''' the same arguments; total_haber mirrors this with haber.
    ''' </summary>
    Public Shared Function total_debe(ByVal cuenta As Integer, ByVal del As DateTime, ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As Decimal
        Dim cmd As String = String.Format("SELECT SUM(monto) FROM mayor_cuenta_contable({0}, {1}, {2}, {3}, {4}) WHERE debe <> 0", fix(cuenta), fix(del), fix(al), fix(fiscal), fix(escenario))

        'devolver resultado.
        Return nz_decimal(Dal.Pg.Query.scalar(cmd))
    End Function

    Public Shared Function total_haber(ByVal cuenta As Integer, ByVal del As DateTime, ByVal al As DateTime, ByVal fiscal As Boolean, ByVal escenario As String) As Decimal
        Dim cmd As String = String.Format("SELECT SUM(monto) FROM mayor_cuenta_contable({0}, {1}, {2}, {3}, {4}) WHERE haber <> 0", fix(cuenta), fix(del), fix(al), fix(fiscal), fix(escenario))

        'devolver resultado.
        Return nz_decimal(Dal.Pg.Query.scalar(cmd))
    End Function
    
    ''' <summary>
    ''' Ending balance by account nature. For a debit account (saldo = D) it is inicial + debe -
    ''' haber, so 100 + 30 - 50 = 80. Any other value counts as credit: 100 - 30 + 50 = 120.
    ''' </summary>
    Public Shared Function saldo_final(ByVal saldo As String, ByVal inicial As Decimal, ByVal debe As Decimal, ByVal haber As Decimal) As Decimal
        If saldo = cDebe Then
            Return (inicial + debe) - haber
        Else
            Return (inicial - debe) + haber
        End If
    End Function

    ''' <summary>
    ''' January 1 of year; DateTime throws ArgumentOutOfRangeException for years outside 1 to 9999.
    ''' </summary>
    Public Shared Function fecha_inicial(ByVal year As Integer) As DateTime
        Return New DateTime(year, 1, 1)
    End Function

#End Region
End Class
