' Maps rows of referencias.tipos onto objects with padmin-backed properties and derives display
' text from their wording columns. Each wording helper picks a Spanish article from a gender flag,
' fem_codigos or fem_unidades, and puts it before the singular or plural noun. titulo and
' tituloUnidad build captions from the same fields. Shared methods find a type by its menu_codigos
' text and either load the matching row or offset its id by BASE_ID_TAREA. The lista_* methods
' pass this instance's id to the referencias.lista database function, so they need a loaded or
' inserted instance.
Imports Npgsql
Public Class TipoReferencia

    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _codigo As String
    <Dal.Prop("codigo", "text", False, False, "")> _
    Public Property codigo() As String
        Set(value As String)
            padmin("codigo") = value
            _codigo = value
        End Set
        Get
            codigo = _codigo
        End Get
    End Property
    Private _descripcion As String
    <Dal.Prop("descripcion", "text", False, False, "")> _
    Public Property descripcion() As String
        Set(value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
        Get
            descripcion = _descripcion
        End Get
    End Property
    Private _fem_codigos As Boolean
    <Dal.Prop("fem_codigos", "bool", False, False, "")> _
    Public Property fem_codigos() As Boolean
        Set(value As Boolean)
            padmin("fem_codigos") = value
            _fem_codigos = value
        End Set
        Get
            fem_codigos = _fem_codigos
        End Get
    End Property
    Private _fem_unidades As Boolean
    <Dal.Prop("fem_unidades", "bool", False, False, "")> _
    Public Property fem_unidades() As Boolean
        Set(value As Boolean)
            padmin("fem_unidades") = value
            _fem_unidades = value
        End Set
        Get
            fem_unidades = _fem_unidades
        End Get
    End Property
    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "referencias.tipos_id_seq")> _
    Public Property id() As Integer
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
        Get
            id = _id
        End Get
    End Property
    Private _menu_codigos As String
    <Dal.Prop("menu_codigos", "text", False, False, "")> _
    Public Property menu_codigos() As String
        Set(value As String)
            padmin("menu_codigos") = value
            _menu_codigos = value
        End Set
        Get
            menu_codigos = _menu_codigos
        End Get
    End Property
    Private _menu_unidades As String
    <Dal.Prop("menu_unidades", "text", False, False, "")> _
    Public Property menu_unidades() As String
        Set(value As String)
            padmin("menu_unidades") = value
            _menu_unidades = value
        End Set
        Get
            menu_unidades = _menu_unidades
        End Get
    End Property
    Private _plural_codigos As String
    <Dal.Prop("plural_codigos", "text", False, False, "")> _
    Public Property plural_codigos() As String
        Set(value As String)
            padmin("plural_codigos") = value
            _plural_codigos = value
        End Set
        Get
            plural_codigos = _plural_codigos
        End Get
    End Property
    Private _plural_unidades As String
    <Dal.Prop("plural_unidades", "text", False, False, "")> _
    Public Property plural_unidades() As String
        Set(value As String)
            padmin("plural_unidades") = value
            _plural_unidades = value
        End Set
        Get
            plural_unidades = _plural_unidades
        End Get
    End Property
    Private _singular_codigos As String
    <Dal.Prop("singular_codigos", "text", False, False, "")> _
    Public Property singular_codigos() As String
        Set(value As String)
            padmin("singular_codigos") = value
            _singular_codigos = value
        End Set
        Get
            singular_codigos = _singular_codigos
        End Get
    End Property
    Private _singular_unidades As String
    <Dal.Prop("singular_unidades", "text", False, False, "")> _
    Public Property singular_unidades() As String
        Set(value As String)
            padmin("singular_unidades") = value
            _singular_unidades = value
        End Set
        Get
            singular_unidades = _singular_unidades
        End Get
    End Property
    Private _tiene_unidades As Boolean
    <Dal.Prop("tiene_unidades", "bool", False, False, "")> _
    Public Property tiene_unidades() As Boolean
        Set(value As Boolean)
            padmin("tiene_unidades") = value
            _tiene_unidades = value
        End Set
        Get
            tiene_unidades = _tiene_unidades
        End Get
    End Property


    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin("id")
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
        padmin = New Dal.Pg.PropAdmin(Me, "tipos", "referencias")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The key is set first so that padmin holds it when cargar runs; the loaded id
                ' then overwrites it.
                Me.id = id
                padmin.cargar(c)
                codigo = Convert.ToString(padmin("codigo"))
                descripcion = Convert.ToString(padmin("descripcion"))
                ' Convert.ToBoolean throws on DBNull.Value, so each flag column must come back
                ' with a real value, while the text columns become "" on DBNull.Value.
                fem_codigos = Convert.ToBoolean(padmin("fem_codigos"))
                fem_unidades = Convert.ToBoolean(padmin("fem_unidades"))
                Me.id = Convert.ToInt32(padmin("id"))
                menu_codigos = Convert.ToString(padmin("menu_codigos"))
                menu_unidades = Convert.ToString(padmin("menu_unidades"))
                plural_codigos = Convert.ToString(padmin("plural_codigos"))
                plural_unidades = Convert.ToString(padmin("plural_unidades"))
                singular_codigos = Convert.ToString(padmin("singular_codigos"))
                singular_unidades = Convert.ToString(padmin("singular_unidades"))
                tiene_unidades = Convert.ToBoolean(padmin("tiene_unidades"))
                ' This stays after every setter, so all writes made while loading come before it.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    '''ESTRUCTURAS PROPIAS'''
    '''     CONSTANTES   '''
    Public Const BASE_ID_TAREA As Integer = 900

    '''ATRIBUTOS CALCULADOS'''
    Public ReadOnly Property codigoEnSingular As String
        Get
            Dim res As String
            ' The article follows fem_codigos. With singular_codigos "partida", True gives "la
            ' partida" and False gives "el partida", and the noun keeps its stored case.
            If fem_codigos Then
                res = "la " & singular_codigos
            Else
                res = "el " & singular_codigos
            End If
            codigoEnSingular = res
        End Get
    End Property
    Public ReadOnly Property codigoEnPlural As String
        Get
            Dim res As String
            ' The plural makes the same choice, putting "las " or "los " before plural_codigos.
            If fem_codigos Then
                res = "las " & plural_codigos
            Else
                res = "los " & plural_codigos
            End If
            codigoEnPlural = res
        End Get
    End Property
    Public ReadOnly Property unidadEnSingular As String
        Get
            Dim res As String
            ' The unit forms read fem_unidades, which is independent of fem_codigos, so codes and
            ' units may take different genders.
            If fem_unidades Then
                res = "la " & singular_unidades
            Else
                res = "el " & singular_unidades
            End If
            unidadEnSingular = res
        End Get
    End Property
    Public ReadOnly Property unidadEnPlural As String
        Get
            Dim res As String
            If fem_unidades Then
                res = "las " & plural_unidades
            Else
                res = "los " & plural_unidades
            End If
            unidadEnPlural = res
        End Get
    End Property

    ''' <summary>
    ''' The parameter codigo hides the codigo property, so the caption shows the value passed in,
    ''' not the loaded column.
    ''' </summary>
    Public ReadOnly Property titulo(nuevoRegistro As Boolean, codigo As String) As String
        Get
            Dim res As String
            If nuevoRegistro Then
                Dim sNuevo As String = "nuevo"

                ' Only the adjective changes gender. With singular_codigos "Partida", fem_codigos
                ' True and codigo "P-1", a new record gives "< nueva partida >: P-1" and an
                ' existing one gives "Partida: P-1".
                If fem_codigos Then sNuevo = "nueva"
                ' ToLower is called on singular_codigos, so it must not be Nothing on this branch;
                ' the other branch uses it in its stored case.
                res = String.Format("< {0} {1} >: {2}", sNuevo, singular_codigos.ToLower, codigo)
            Else
                res = String.Format("{0}: {1}", singular_codigos, codigo)
            End If
            titulo = res
        End Get
    End Property
    Public ReadOnly Property tituloUnidad(nuevoRegistro As Boolean, codigo As String) As String
        Get
            ' Same as titulo, for a unit: "< nueva unidad >: U-1" or "Unidad: U-1".
            If nuevoRegistro Then
                ' The If operator reads fem_unidades, and ToLower requires singular_unidades to be
                ' non-Nothing here.
                Return String.Format("< {0} {1} >: {2}", If(fem_unidades, "nueva", "nuevo"), singular_unidades.ToLower, codigo)
            End If
            Return String.Format("{0}: {1}", singular_unidades, codigo)
        End Get
    End Property
    '''MÉTODOS DE CLASE'''
    Public Shared Function hayAlguno() As Boolean
        ' count(*) always yields a row, so any row in the table makes this True.
        Return Utilidades.nz_integer(Dal.Pg.Query.scalar("select count(*) from referencias.tipos")) > 0
    End Function
    Public Shared Function desdeMenu(textoMenu As String) As TipoReferencia
        ' The menu text passes through Utilidades.Fix before being placed in the SQL. The id
        ' obtained, whatever nz_integer returns when nothing matches, goes to the loading
        ' constructor, so the object is loaded unless that id equals Integer.MinValue.
        Dim id As Integer = Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format("select id from referencias.tipos where menu_codigos={0}", Utilidades.Fix(textoMenu, True, False))))
        desdeMenu = New TipoReferencia(id)
    End Function
    Public Shared Function listaMenuCodigos() As List(Of String)
        ' The reader is closed in Finally even if GetString throws, which it does on a NULL
        ' menu_codigos. The list keeps the query's order by menu_codigos.
        Dim rd As NpgsqlDataReader = Dal.Pg.Query.reader(
            "select menu_codigos from referencias.tipos order by menu_codigos")
        Dim res As New List(Of String)
        Try
            While rd.Read()
                res.Add(rd.GetString(0))
            End While
        Finally
            rd.Close()
        End Try
        listaMenuCodigos = res

    End Function
    Public Shared Function idTarea(textoMenu As String) As Integer
        ' This is the same lookup as desdeMenu but without loading: a type with id 3 yields 903.
        ' The offset is added to whatever nz_integer returns, so unmatched text still gets
        ' BASE_ID_TAREA added.
        idTarea = Utilidades.nz_integer(Dal.Pg.Query.scalar(
            String.Format("select id from referencias.tipos where menu_codigos={0}",
            Utilidades.Fix(textoMenu, True, False)))) + BASE_ID_TAREA
    End Function
    Public Function lista_activos() As DataTable
        ' This passes TRUE with this instance's id; lista_inactivos passes FALSE, and lista_todos
        ' passes the id alone.
        lista_activos = Dal.Pg.Query.tabla(String.Format("SELECT * FROM referencias.lista({0}, TRUE)", Utilidades.Fix(id, True, False)), "tabla")
    End Function
    Public Function lista_inactivos() As DataTable
        lista_inactivos = Dal.Pg.Query.tabla(String.Format("SELECT * FROM referencias.lista({0}, FALSE)", Utilidades.Fix(id, True, False)), "tabla")
    End Function
    Public Function lista_todos() As DataTable
        lista_todos = Dal.Pg.Query.tabla(String.Format("SELECT * FROM referencias.lista({0})", Utilidades.Fix(id, True, False)), "tabla")
    End Function
End Class
