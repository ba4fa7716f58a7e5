Imports Npgsql

Public Class RubroProyecto

    ''' <summary>
    ''' Zero is also the id that lista_mantenimiento filters out with id &gt; 0, and the value
    ''' porNombre reads as not found.
    ''' </summary>
    Public Const NINGUNO As Integer = 0

    Private padmin As Dal.Pg.PropAdmin
    Private c As NpgsqlConnection = New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "rubros_proyectos_id_seq")>
    Public Shadows Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin.item("id") = Value
            _id = Value
        End Set
    End Property

    Private _nombre As String
    <Dal.Prop("nombre", "varchar", False, False, "")>
    Public Shadows Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal Value As String)
            padmin.item("nombre") = Value
            _nombre = Value
        End Set
    End Property

    Default ReadOnly Property titulo(ByVal nuevo_registro As Boolean) As String
        Get
            If nuevo_registro = True Then
                Return "< nuevo rubro de proyectos >: " & nombre
            Else
                Return "Rubro de proyectos " & nombre
            End If
        End Get
    End Property

    Private _orden As Integer
    <Dal.Prop("orden", "int4", False, False, "")>
    Public Shadows Property orden() As Integer
        Get
            Return _orden
        End Get
        Set(ByVal Value As Integer)
            padmin.item("orden") = Value
            _orden = Value
        End Set
    End Property

    Private _tipo As String
    <Dal.Prop("tipo", "text", False, False, "")>
    Public Shadows Property tipo() As String
        Get
            Return _tipo
        End Get
        Set(ByVal Value As String)
            padmin.item("tipo") = Value
            _tipo = Value
        End Set
    End Property

    ''' <summary>
    ''' Las categorias validas pensadas hasta el momento para agrupar subclasificaciones de relubros.
    ''' </summary>
    Structure Tipos
        Public Const ManoDeObra As String = "MANO DE OBRA"
        Public Const Materiales As String = "MATERIALES"
        Public Const Impuestos As String = "IMPUESTOS"
        Public Const Gastos As String = "GASTOS"

        ''' <summary>
        ''' A new list is returned on each call, in the order Materiales, ManoDeObra, Gastos,
        ''' Impuestos.
        ''' </summary>
        Public Shared Function lista() As List(Of String)
            Return New List(Of String) From {Materiales, ManoDeObra, Gastos, Impuestos}
        End Function
    End Structure

    ''' <summary>
    ''' Inserta este objeto en la base de datos. No inserta objetos subordinados.
    ''' </summary>
    Public Shadows Sub insert(ByVal c As NpgsqlConnection)
        ' The caller's connection is used without being opened or closed here, so the caller
        ' controls its state and lifetime, for instance to insert alongside other records.
        padmin.insert(c, False)
        id = padmin.item("id")
    End Sub

    Public Shared Function lista_mantenimiento() As DataTable
        ' Same as lista but keeps only ids above zero, so a row with the NINGUNO id 0 appears in
        ' lista and not here.
        Return Dal.Pg.Query.tabla("SELECT id, nombre FROM rubros_proyectos WHERE id > 0 ORDER BY orden", "tabla")
    End Function

    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla("SELECT id, nombre FROM rubros_proyectos ORDER BY orden", "tabla")
    End Function

    ''' <summary>
    ''' Fabrica un objeto utilizando el nombre como referencia en lugar del ID.
    ''' </summary>
    Public Shared Function porNombre(ByVal nombre As String) As RubroProyecto
        Dim id As Integer
        id = Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format("SELECT id FROM rubros_proyectos WHERE nombre={0}", Utilidades.fix(nombre))))

        ' A result of 0 is treated as not found, so a rubro whose id is 0 cannot be obtained by
        ' name.
        If id = 0 Then
            Return Nothing
        Else
            Return New RubroProyecto(id)
        End If

    End Function


    ''' <summary>
    ''' Datos.
    ''' </summary>
    Public Shared Function documentosPorBodega(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable

        Dim param As New ParametroGeneral
        Dim bodegas As String = ""

        '-------------------------------------------------------------------------
        'Criterio de filtrado.
        '-------------------------------------------------------------------------
        If seleccion_ids.Count > 0 Then
            ' Given ids such as 3 and 5, this builds an AND bodegas.id IN clause over them. With
            ' no ids, bodegas stays empty and the query gets no warehouse filter. seleccion_ids
            ' must not be Nothing, since Count is read first.
            bodegas = Utilidades.build_criterio(" AND bodegas.id IN (", seleccion_ids, ") ")
        End If

        ' The resource query receives the start date, the end date and the warehouse filter as
        ' placeholders 0, 1 and 2.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_documentos_por_bodega, Utilidades.fix(del), Utilidades.fix(al), bodegas), "tabla")

    End Function

    Public Shadows Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin.item("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' The connection is never opened when padmin reports nothing changed since the load or the
        ' last reset.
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

    '''<summary>Construye una copia nueva. Si no se especifica el ID, se devuelve
    '''un objeto sin datos. De lo contrario se devuelve una referencia a un objeto
    '''existente en el Dbase.</summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)

        '** Inicializar padmin SIEMPRE. **

        padmin = New Dal.Pg.PropAdmin(Me, "rubros_proyectos", "public")

        ' Integer.MinValue alone means an empty object. An id of 0, the NINGUNO value, still goes
        ' through the load.
        If id <> Integer.MinValue Then

            '** Cargar objeto existente. **

            Try
                'Cargar los datos a memoria.
                c.Open()
                ' The requested id goes into padmin before cargar, and is then overwritten below
                ' with the id cargar loaded.
                Me.id = id
                padmin.cargar(c)

                Me.id = Convert.ToInt32(padmin.item("id"))
                nombre = Convert.ToString(padmin.item("nombre"))
                orden = Convert.ToInt32(padmin.item("orden"))
                tipo = Convert.ToString(padmin.item("tipo"))

                ' This runs after all the setters above, so the freshly loaded values are not left
                ' counted as modifications.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If

    End Sub

End Class
