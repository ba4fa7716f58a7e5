' Represents a row of libros_iva (a name, an id and a type), with load, insert, update and delete
' done through a PropAdmin on the instance's own connection. Most of the file is shared report
' functions. Each builds SQL text, either from an embedded resource or as a call to a database
' function, and returns the result as a DataTable. Dates passed in go through fix before they are
' placed in the SQL, and the company comes from Sesion.empresa.id. lista_ventas keeps its table in
' shared fields and reloads it only when PostgreSQL's row-change statistics for libros_iva move,
' while periodos_validos builds its table in memory without touching the database.
Imports Npgsql
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

Public Class LibroIva

#Region "accesadores"

    Private c As New NpgsqlConnection(ConString)
    Private padmin As New PropAdmin(Me, "libros_iva", "public")

    ' Enumeraciones
    Enum Tipos As Integer
        ''' <summary>
        ''' Each member has an explicit value, so the stored numbers do not follow declaration
        ''' order: Compras is 3 while VentasExento is 8, and reordering the members leaves their
        ''' values unchanged.
        ''' </summary>
        Ninguno = 0
        Ventas = 1
        VentasServicios = 2
        VentasExento = 8
        VentasFyduca = 9
        Ventas2989 = 10
        Compras = 3
        ComprasServicios = 4
        Importaciones = 5
        Combustible = 6
        PequenoContribuyente = 7
    End Enum

    'nombre --------------------------
    Private _nombre As String
    <Prop("nombre", "varchar", False, False, "")> _
    Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal Value As String)
            padmin("nombre") = Value
            _nombre = Value
        End Set
    End Property

    'id --------------------------
    Private _id As Integer
    ''' <summary>
    ''' The Prop attribute names no sequence here, unlike the serial ids elsewhere, and insert reads
    ''' no id back, so the caller sets id before insert.
    ''' </summary>
    <Prop("id", "int4", True, False, "")> _
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin("id") = Value
            _id = Value
        End Set
    End Property

    'tipo  --------------------------
    Private _tipo As String
    <Prop("tipo", "varchar", False, False, "")> _
    Public Property tipo() As String
        Get
            Return _tipo
        End Get
        Set(ByVal Value As String)
            padmin("tipo") = Value
            _tipo = Value
        End Set
    End Property

#End Region

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' Writes only when padmin reports pending changes; otherwise no connection is opened.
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

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)


        If id <> Integer.MinValue Then

            Try
                Me.c.Open()

                'mandamos a cargar el libro
                Me.id = id
                ' id is written to padmin just before cargar, and the assignments below then read
                ' the loaded row from padmin.
                padmin.cargar(c)

                'asignamos sus valores a las variables
                Me.nombre = Convert.ToString(padmin("nombre"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.tipo = Convert.ToString(padmin("tipo"))

                ' Called after the setters, each of which also wrote into padmin, so the loaded
                ' values become the starting state.
                padmin.reset_modificado()

            Finally
                Me.c.Close()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Offers the emission month plus the two months after it as valid periods. The first row keeps
    ''' the emision value unchanged, while the other two are moved to the first day of their month.
    ''' For example, an emision of 15 November gives 15 November, 1 December and 1 January of the
    ''' next year, since AddMonths carries the year over. Names use the "MMMM yyyy" pattern in the
    ''' current culture.
    ''' </summary>
    Public Overloads Shared Function periodos_validos(ByVal emision As Date) As DataTable

        Dim tabla As New DataTable

        tabla.Columns.Add("fecha", Type.GetType("System.DateTime"))
        tabla.Columns.Add("nombre", Type.GetType("System.String"))

        'agregamos las fechas validas
        Dim fecha2, fecha3 As Date
        ' AddMonths clamps the day when the target month is shorter (31 January plus one month
        ' lands at the end of February); the day is then replaced by 1 in any case.
        fecha2 = emision.AddMonths(1)
        fecha2 = New Date(fecha2.Year, fecha2.Month, 1)
        fecha3 = emision.AddMonths(2)
        fecha3 = New Date(fecha3.Year, fecha3.Month, 1)

        tabla.Rows.Add(emision, emision.ToString("MMMM yyyy"))
        tabla.Rows.Add(fecha2, fecha2.ToString("MMMM yyyy"))
        tabla.Rows.Add(fecha3, fecha3.ToString("MMMM yyyy"))

        Return tabla

    End Function

    Public Overloads Shared Function listaFacturaEspecial() As DataTable
        Return Query.tabla(My.Resources.qry_libros_iva_facespecial, "tabla")
    End Function

    ''' <summary>
    ''' Returns the cached ventas list while the counter is unchanged. The counter is the sum of
    ''' inserts, updates and deletes that PostgreSQL's statistics record for libros_iva. A first
    ''' call that sees 40 loads the table and stores 40, and a later call that still sees 40 returns
    ''' the same table. After one insert the counter reads 41, so the table is reloaded. The
    ''' comparison is &lt;&gt; rather than &gt;, so a statistics reset also forces a reload.
    ''' </summary>
    Public Overloads Shared Function lista_ventas() As DataTable

        'limitamos los resultados guardandolos en memoria,
        'evitando leerlos cada vez

        Dim cambios As Integer = nz_integer(Query.scalar("select COALESCE(n_tup_ins + n_tup_upd + n_tup_del, 0) AS cambios FROM pg_stat_user_tables WHERE schemaname='public' AND relname='libros_iva'"))

        If IsNothing(listaLibrosVentas) Then
            listaLibrosVentas = Query.tabla(My.Resources.qry_libros_iva_ventas, "tabla")
            cambiosListaLibros = cambios
        ElseIf cambios <> cambiosListaLibros Then
            cambiosListaLibros = cambios
            listaLibrosVentas = Query.tabla(My.Resources.qry_libros_iva_ventas, "tabla")
        End If

        Return listaLibrosVentas

    End Function
    ''' <summary>
    ''' Shared across the process, so every caller sees the same cached table and counter.
    ''' </summary>
    Private Shared listaLibrosVentas As DataTable
    Private Shared cambiosListaLibros As Integer

    Public Shared Function lista_compras() As DataTable
        Return Query.tabla(My.Resources.qry_libros_iva_compras, "tabla")
    End Function

    Public Shared Function lista_compras_inventario() As DataTable
        Return Query.tabla(My.Resources.qry_libros_iva_compras_inventario, "tabla")
    End Function

    Public Shared Function importaciones() As DataTable
        Return Query.tabla(My.Resources.qry_libro_importaciones, "tabla")
    End Function

    Public Shared Function IvaVentas(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' Both dates go through fix before they are placed in the function call, and the third
        ' argument is the session company's id.
        Return Query.tabla(String.Format("SELECT * FROM libro_iva_ventas({0}, {1}, {2})", fix(del, True, False), fix(al, True, False), Sesion.empresa.id), "tabla")
    End Function

    Public Shared Function IvaVentasFel(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Return Query.tabla(String.Format("SELECT * FROM libro_iva_ventas({0}, {1}, {2}) ", fix(del, True, False), fix(al, True, False), Sesion.empresa.id), "tabla")
    End Function

    Public Shared Function IvaVentasPorDia(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Return Query.tabla(String.Format("SELECT * FROM libro_iva_ventas_por_dia({0}, {1}, {2})", fix(del, True, False), fix(al, True, False), Sesion.empresa.id), "tabla")
    End Function

    Public Shared Function IvaVentasPorDiaFel(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Return Query.tabla(String.Format("SELECT * FROM libro_iva_ventas_por_dia({0}, {1}, {2})", fix(del, True, False), fix(al, True, False), Sesion.empresa.id), "tabla")
    End Function

    Public Shared Function IvaCompras(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Return Query.tabla(String.Format("SELECT * FROM libro_iva_compras({0}, {1}, {2})", fix(del, True, False), fix(al, True, False), Sesion.empresa.id), "tabla")
    End Function

    Public Shared Function DetalleProveedores(ByVal del As Date, ByVal al As Date) As DataTable
        Return Query.tabla(String.Format("SELECT * FROM libro_iva_compras_proveedores({0}, {1}, {2})", fix(del, True, False), fix(al, True, False), Sesion.empresa.id), "tabla")
    End Function

    Public Shared Function EstadoISR(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' Here the resource text is itself the format string; it receives the two fixed dates as
        ' {0} and {1} and no company id.
        Return Query.tabla(String.Format(My.Resources.qry_estado_isr, fix(del, True, False), fix(al, True, False)), "tabla")
    End Function

End Class
