' Represents a price list row from listas_precios (name, percentage, rounding choice and a display
' flag) using the same PropAdmin pattern. Setters write into padmin, and insert, update, delete
' and the loading constructor each open and close the instance's own connection. Shared members
' expose the "applies to" choices, the rounding options, lists for screens and a combo box, and a
' call that reapplies list prices to a sale's lines. redondear holds an id into
' listas_precios_redondeo, which unidadesRedondeo resolves to a number of units. lista_combobox
' caches its table and reloads it only when the change statistics for listas_precios move.
Imports Npgsql
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

Public Class ListaPrecios

    'campos especiales lista precios items
    Public Const A_TODOS As String = "< todos >"
    Public Const A_GENERAL As String = "General"
    Public Const A_PRODUCTO As String = "Producto"
    Public Const A_CATEGORIA As String = "Categoría"
    Public Const NoAsignada As Integer = 0

    'redondeo
    Public Const SIN_REDONDEAR As Integer = 0

    Public Shared Function listaAplicaA() As String()
        ' Returns the four choices in display order, with A_TODOS first.
        Return New String() {A_TODOS, A_GENERAL, A_CATEGORIA, A_PRODUCTO}
    End Function

    Public Shared Function lista_redondeo() As DataTable
        ' id >= 0 keeps SIN_REDONDEAR (0) in the list and leaves out any negative ids.
        Return Query.tabla("SELECT id, nombre FROM listas_precios_redondeo WHERE id >= 0 ORDER BY id", "tabla")
    End Function

    ''' <summary>
    ''' As the Default property, it is read as lista(True) or lista(False). True gives the "&lt;
    ''' nueva lista de precios &gt;" prefix and False the plain "Lista de Precios" title, both
    ''' followed by nombre.
    ''' </summary>
    Default Public ReadOnly Property titulo(nuevo_registro As Boolean) As String
        Get
            If nuevo_registro Then
                Return "< nueva lista de precios >: " & Me.nombre
            Else
                Return "Lista de Precios: " & Me.nombre
            End If
        End Get
    End Property

    Public Function unidadesRedondeo() As Decimal
        ' Looks up the units for the rounding id held in redondear; a missing row yields a null
        ' scalar, which passes through nz_decimal.
        Return nz_decimal(Query.scalar(String.Format("SELECT unidades FROM listas_precios_redondeo WHERE id={0}", fix(Me.redondear, True, False))))
    End Function

    Public Shared Function hay_varias() As Boolean
        ' True only when there are two or more lists; zero or one gives False.
        Return nz_integer(Query.scalar("SELECT COUNT(id) FROM listas_precios")) > 1
    End Function

    Public Shared Function lista() As DataTable
        Return Query.tabla(My.Resources.qry_listas_precios, "tabla")
    End Function

    Public Shared Function lista_combobox() As DataTable
        ' Uses the same cache rule as the sales book list: the counter of inserts, updates and
        ' deletes recorded in pg_stat_user_tables for listas_precios. The first call loads the
        ' table, and later calls reload only when the counter differs from the stored one, whether
        ' up or down.
        Dim n As Integer = nz_integer(Query.scalar("select COALESCE(n_tup_ins + n_tup_upd + n_tup_del, 0) AS cambios FROM pg_stat_user_tables WHERE schemaname='public' AND relname='listas_precios'"))
        If IsNothing(listaCombobox) Then
            listaCombobox = Query.tabla(My.Resources.qry_listas_precios_combobox, "tabla")
            cambiosListaCombobox = n
        ElseIf n <> cambiosListaCombobox Then
            cambiosListaCombobox = n
            listaCombobox = Query.tabla(My.Resources.qry_listas_precios_combobox, "tabla")
        End If
        Return listaCombobox
    End Function

    Private Shared listaCombobox As DataTable
    Private Shared cambiosListaCombobox As Integer

    Public Shared Function listaAdmin(ByVal lista As Integer) As DataTable
        ' lista is an Integer, so it goes into the SQL text directly; rows come back ordered by
        ' tipo, codigo and then id_item.
        Return Query.tabla(String.Format("select * from precios_productos where id_lista={0} order by tipo, codigo, id_item", lista), "tabla")
    End Function

    Public Shared Sub aplicar_descuento(ByVal venta As Venta)
        ' Runs a statement from the resources against the sale's id; it returns no rows and acts
        ' on whatever lines that sale has in the database at the time.
        Query.non_query(String.Format(My.Resources.qry_actualizar_lineas_venta_lista_precios, fix(venta.id, True, False)))
    End Sub

#Region "accesadores"

    Private c As New NpgsqlConnection(ConString)
    Private padmin As New PropAdmin(Me, "listas_precios", "public")

    'llave primaria --------------------------
    Private _id As Integer
    <Prop("id", "int4", True, True, "listas_precios_id_seq")> _
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin("id") = Value
            _id = Value
        End Set
    End Property

    'mostrar_como_descuento --------------------------
    Private _mostrar_como_descuento As Boolean
    <Prop("mostrar_como_descuento", "bool", False, False, "")> _
    Public Property mostrar_como_descuento() As Boolean
        Get
            Return _mostrar_como_descuento
        End Get
        Set(ByVal Value As Boolean)
            padmin("mostrar_como_descuento") = Value
            _mostrar_como_descuento = Value
        End Set
    End Property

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

    'porcentaje --------------------------
    Private _porcentaje As Decimal
    <Prop("porcentaje", "numeric", False, False, "")> _
    Public Property porcentaje() As Decimal
        Get
            Return _porcentaje
        End Get
        Set(ByVal Value As Decimal)
            padmin("porcentaje") = Value
            _porcentaje = Value
        End Set
    End Property

    'redondear --------------------------
    Private _redondear As Integer
    <Prop("redondear", "int4", False, False, "")> _
    Public Property redondear() As Integer
        Get
            Return _redondear
        End Get
        Set(ByVal Value As Integer)
            padmin("redondear") = Value
            _redondear = Value
        End Set
    End Property
#End Region

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' After the insert, id is read back from padmin; its Prop attribute ties it to
            ' listas_precios_id_seq.
            Me.id = CInt(padmin("id"))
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

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)

        If id <> Integer.MinValue Then
            Try
                Me.c.Open()
                'mandamos a cargar la lista de precios
                Me.id = id
                padmin.cargar(c)
                'asignamos sus valores a las variables
                Me.id = Convert.ToInt32(padmin("id"))
                Me.mostrar_como_descuento = Convert.ToBoolean(padmin("mostrar_como_descuento"))
                Me.nombre = Convert.ToString(padmin("nombre"))
                Me.porcentaje = Convert.ToDecimal(padmin("porcentaje"))
                Me.redondear = Convert.ToInt32(padmin("redondear"))
                ' Runs after all five setters, so the loaded values become the starting state.
                padmin.reset_modificado()
            Finally
                Me.c.Close()
            End Try
        End If

    End Sub

End Class
