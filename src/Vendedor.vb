' Represents one row of the vendedores table and supplies the shared queries for seller lists and
' commission reports. Each instance pairs its typed properties with a Pg.PropAdmin, which every
' property setter feeds. Each instance opens its own connection only for the length of a load,
' insert, update or delete. Shared methods return DataTables through tabla, either from inline SQL
' or from resource query templates. String.Format fills those templates with the fix-processed
' date range and an optional id filter. For the commission reports,
' ReglaComision.base_comision_emitida, read anew on each call, decides between the emitidas and
' cobradas templates.
Imports System.Windows.Forms
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg.Query
Imports ExcelLibrary.SpreadSheet

Public Class Vendedor
    ''' <summary>
    ''' Seller id 1 is handled specially: nombre_abreviado returns an empty string for it, and
    ''' lista_activos passes it to its query template.
    ''' </summary>
    Public Const Ninguno As Integer = 1

    ''' <summary>
    ''' Each property setter follows one pattern: it writes the value into padmin under the column
    ''' named in its Prop attribute, then keeps it in the backing field the getter returns. padmin
    ''' is what insert, update and delete hand to the database.
    ''' </summary>
    <Prop("desactivado", "bool")> Public Property desactivado As Boolean
        Set(value As Boolean)
            padmin("desactivado") = value
            _desactivado = value
        End Set
        Get
            Return _desactivado
        End Get
    End Property
    Private _desactivado As Boolean

    ''' <summary>
    ''' The Prop arguments for id name a sequence, and insert reads the id back from padmin
    ''' afterwards, so a new seller receives its id from the database.
    ''' </summary>
    <Prop("id", "int4", True, True, "vendedores_id_seq")> Public Property id As Integer
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
        Get
            Return _id
        End Get
    End Property
    Private _id As Integer

    <Prop("comision_supervision", "numeric")> Public Property comision_supervision As Decimal
        Set(value As Decimal)
            padmin("comision_supervision") = value
            _comision_supervision = value
        End Set
        Get
            Return _comision_supervision
        End Get
    End Property
    Private _comision_supervision As Decimal

    <Prop("nombres", "varchar")> Public Property nombres As String
        Set(value As String)
            padmin("nombres") = value
            _nombres = value
        End Set
        Get
            Return _nombres
        End Get
    End Property
    Private _nombres As String

    <Prop("supervisor", "int4")> Public Property supervisor As Integer
        Set(value As Integer)
            padmin("supervisor") = value
            _supervisor = value
        End Set
        Get
            Return _supervisor
        End Get
    End Property
    Private _supervisor As Integer

    <Prop("apellidos", "varchar")> Public Property apellidos As String
        Set(value As String)
            padmin("apellidos") = value
            _apellidos = value
        End Set
        Get
            Return _apellidos
        End Get
    End Property
    Private _apellidos As String

    <Prop("comision", "numeric")> Public Property comision As Decimal
        Set(value As Decimal)
            padmin("comision") = value
            _comision = value
        End Set
        Get
            Return _comision
        End Get
    End Property
    Private _comision As Decimal

    ' Base de datos
    Private padmin As Pg.PropAdmin
    ''' <summary>
    ''' One connection per instance, opened at the start of each database method and closed in a
    ''' Finally block, so it is closed again even when the operation throws.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Pg.ConnString.ConString)
    ''' <summary>
    ''' After the insert, the generated id is copied from padmin into the id property, and the
    ''' setter writes it back into padmin.
    ''' </summary>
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
        ' When padmin reports no changes, no connection is opened and nothing is sent.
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

    ''' <summary>
    ''' The default Integer.MinValue means a new, unsaved seller: padmin is created, because the
    ''' setters need it, but nothing is read from the database.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Pg.PropAdmin(Me, "vendedores", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id is set before cargar so that padmin holds the key of the row to load. The
                ' loaded values are then taken out of padmin and assigned through the setters.
                Me.id = id
                padmin.cargar(c)

                desactivado = Convert.ToBoolean(padmin("desactivado"))
                Me.id = Convert.ToInt32(padmin("id"))
                comision_supervision = Convert.ToDecimal(padmin("comision_supervision"))
                nombres = Convert.ToString(padmin("nombres"))
                supervisor = Convert.ToInt32(padmin("supervisor"))
                apellidos = Convert.ToString(padmin("apellidos"))
                comision = Convert.ToDecimal(padmin("comision"))
                ' The setters above wrote every loaded value back into padmin, so the modification
                ' state is reset last; this keeps those writes from counting as pending changes
                ' for update.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
    Public ReadOnly Property nombre_completo() As String
        Get
            ' With apellidos Nothing, the result is the first names followed by a trailing space.
            Return nombres & " " & apellidos
        End Get
    End Property
    Public ReadOnly Property nombre_abreviado() As String
        Get
            ' Example: nombres "Juan" and apellidos "Perez" give "J.Perez"; id 1 (Ninguno) gives
            ' an empty string.
            If id = Ninguno Then Return String.Empty
            Return nombres.Chars(0) & "." & apellidos
        End Get
    End Property

    ' Lista de vendedores
    Private Shared listaVendedores As DataTable
    ''' <summary>
    ''' Cached list and the change count it was built at; both are shared by all callers.
    ''' </summary>
    Private Shared cambiosListaVendedores As Integer
    Public Shared Function lista() As DataTable
        ' pg_stat_user_tables counts inserted, updated and deleted tuples for vendedores, and
        ' their sum is used as a change counter. Example: the list is cached at 120, one insert
        ' raises the count to 121, and the next call reloads. Equal counts reuse the cached table.
        ' The counter query itself runs on every call.
        Dim n_cambios As Integer = nz_integer(scalar("select COALESCE(n_tup_ins + n_tup_upd + n_tup_del, 0) AS cambios FROM pg_stat_user_tables WHERE schemaname='public' AND relname='vendedores'"))
        If IsNothing(listaVendedores) Then
            listaVendedores = tabla(sql_lista())
            cambiosListaVendedores = n_cambios
        Else
            If n_cambios <> cambiosListaVendedores Then
                cambiosListaVendedores = n_cambios
                listaVendedores = tabla(sql_lista())
            End If
        End If
        Return listaVendedores
    End Function
    Private Shared Function sql_lista() As String
        ' The separating space is always present, so a seller with null apellidos is listed as
        ' "Ana ", with a trailing space.
        Return "SELECT id AS id, " & _
               "       nombres || ' ' || COALESCE(apellidos, '') AS nombre, " & _
               "       comision AS comision, " & _
               "       desactivado AS desactivado " & _
               "FROM   vendedores "
    End Function
    Public Shared Function lista_importar() As DataTable
        ' Returns only sellers not marked desactivado, sorted by first and then last names, and is
        ' not cached.
        Return tabla("SELECT id AS id, " & _
                            "       nombres || ' ' || COALESCE(apellidos, '') AS nombre " & _
                            "FROM   vendedores WHERE NOT desactivado ORDER BY nombres, apellidos")
    End Function
    Public Shared Function existe(ByVal nombre As String, ByVal porDefecto As Integer) As Integer
        ' The full name adds the space only when apellidos is not null, so "Ana" matches a seller
        ' whose apellidos is null. A lookup result of 0 returns porDefecto instead.
        Dim id As Integer = nz_integer(scalar(String.Format("SELECT id " & _
                                                            "FROM   vendedores " & _
                                                            "WHERE  nombres || COALESCE(' ' || apellidos, '') = {0}", fix(nombre))))
        If id = 0 Then Return porDefecto
        Return id
    End Function

    Public Shared Function lista_principal(ByVal del As Date, ByVal al As Date) As DataTable
        ' The date range fills {0} and {1} of whichever template ReglaComision selects.
        Dim cfg As New ReglaComision
        If cfg.base_comision_emitida Then
            Return tabla(String.Format(My.Resources.qry_comisiones_emitidas, fix(del), fix(al)))
        Else
            Return tabla(String.Format(My.Resources.qry_comisiones_cobradas, fix(del), fix(al)))
        End If
    End Function
    Public Shared Function lista_activos() As DataTable
        ' Ninguno fills the template's {0} placeholder.
        Return tabla(String.Format(My.Resources.qry_vendedores_activos, fix(Ninguno)))
    End Function
    Public Shared Function comisiones_por_vendedor(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim criterio_ids As String = String.Empty
        ' With an empty selection no id filter is added. Otherwise build_criterio wraps the ids in
        ' a WHERE vendedores.id IN ( ) clause that fills the template's {2}.
        If seleccion_ids.Count > 0 Then
            criterio_ids = build_criterio("WHERE vendedores.id IN (", seleccion_ids, ") ")
        End If
        Return tabla(comisiones_por_vendedor_datos(del, al, criterio_ids))
    End Function
    Public Shared Function vendedores_por_comision(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim criterio_ids As String = String.Empty
        If seleccion_ids.Count > 0 Then
            criterio_ids = build_criterio(" WHERE vendedores.id IN (", seleccion_ids, ") ")
        End If
        Return tabla(vendedores_por_comision_datos(del, al, criterio_ids))
    End Function
    ''' <summary>
    ''' Returns the SQL text rather than a table, so callers can run or embed the query themselves.
    ''' The emitidas or cobradas variant is chosen on each call.
    ''' </summary>
    Public Shared Function comisiones_por_vendedor_datos(ByVal del As Date, ByVal al As Date, ByVal criterio As String) As String
        Dim cfg As New ReglaComision
        If cfg.base_comision_emitida Then
            Return comisiones_por_vendedor_emitidas(del, al, criterio)
        Else
            Return comisiones_por_vendedor_cobradas(del, al, criterio)
        End If
    End Function
    Private Shared Function comisiones_por_vendedor_emitidas(ByVal del As Date, ByVal al As Date, ByVal criterio As String) As String

        Return String.Format(My.Resources.qry_comisiones_por_vendedor_emitidas, fix(del), fix(al), criterio)
    End Function
    Private Shared Function comisiones_por_vendedor_cobradas(ByVal del As Date, ByVal al As Date, ByVal criterio As String) As String
        Return String.Format(My.Resources.qry_comisiones_por_vendedor_cobradas, fix(del), fix(al), criterio)
    End Function
    ''' <summary>
    ''' Same selection as comisiones_por_vendedor_datos, but it returns the queries grouped by
    ''' commission.
    ''' </summary>
    Public Shared Function vendedores_por_comision_datos(ByVal del As Date, ByVal al As Date, ByVal criterio As String) As String
        Dim cfg As New ReglaComision
        If cfg.base_comision_emitida Then
            Return vendedores_por_comision_emitidas(del, al, criterio)
        Else
            Return vendedores_por_comision_cobradas(del, al, criterio)
        End If
    End Function
    Private Shared Function vendedores_por_comision_emitidas(ByVal del As Date, ByVal al As Date, ByVal criterio As String) As String
        Return String.Format(My.Resources.qry_vendedores_por_comision_emitidas, fix(del), fix(al), criterio)
    End Function
    Private Shared Function vendedores_por_comision_cobradas(ByVal del As Date, ByVal al As Date, ByVal criterio As String) As String
        Return String.Format(My.Resources.qry_vendedores_por_comision_cobradas, fix(del), fix(al), criterio)
    End Function

#Region "Comisiones por supervisor"
    Private Shared Function comisiones_por_supervisor_emitidas(ByVal del As Date, ByVal al As Date, ByVal criterio As String) As String
        Return String.Format(My.Resources.qry_comisiones_por_supervisor_emitidas, fix(del), fix(al), criterio)
    End Function
    Private Shared Function comisiones_por_supervisor_cobradas(ByVal del As Date, ByVal al As Date, ByVal criterio As String) As String
        Return String.Format(My.Resources.qry_comisiones_por_supervisor_cobradas, fix(del), fix(al), criterio)
    End Function
    ''' <summary>
    ''' Chooses between the supervisor templates in the same way; criterio goes to {2} unchanged.
    ''' </summary>
    Public Shared Function comisiones_por_supervisor_datos(ByVal del As Date, ByVal al As Date, ByVal criterio As String) As String
        Dim cfg As New ReglaComision
        If cfg.base_comision_emitida Then
            Return comisiones_por_supervisor_emitidas(del, al, criterio)
        Else
            Return comisiones_por_supervisor_cobradas(del, al, criterio)
        End If
    End Function
    Public Shared Function comisiones_por_supervisor(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim criterio_ids As String = String.Empty
        ' The id filter here is also introduced by WHERE, so the supervisor templates must not
        ' already filter before {2}.
        If seleccion_ids.Count > 0 Then
            criterio_ids = build_criterio(" WHERE vendedores.id IN (", seleccion_ids, ") ")
        End If
        Return tabla(comisiones_por_supervisor_datos(del, al, criterio_ids))
    End Function
#End Region

#Region "Comisiones por supervisor para proyectos cerrados"
    ''' <summary>
    ''' Uses the closed-project templates, with the same date and criterio placeholders as the other
    ''' commission queries.
    ''' </summary>
    Public Shared Function comisiones_por_supervisor_proyectos_cerrados_datos(ByVal del As Date, ByVal al As Date, ByVal criterio As String) As String
        Dim cfg As New ReglaComision
        If cfg.base_comision_emitida Then
            Return String.Format(My.Resources.qry_comisiones_por_supervisor_emitidas_proyectos_cerrados, fix(del), fix(al), criterio)
        Else
            Return String.Format(My.Resources.qry_comisiones_por_supervisor_cobradas_proyectos_cerrados, fix(del), fix(al), criterio)
        End If
    End Function
    Public Shared Function comisiones_por_supervisor_proyectos_cerrados(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim criterio_ids As String = String.Empty
        If seleccion_ids.Count > 0 Then
            ' &= on the empty string has the same effect as plain assignment here.
            criterio_ids &= build_criterio(" WHERE vendedores.id IN (", seleccion_ids, ") ")
        End If
        Return tabla(comisiones_por_supervisor_proyectos_cerrados_datos(del, al, criterio_ids))
    End Function

    ''' <summary>
    ''' Mirrors the supervisor version above, using the per-seller closed-project templates.
    ''' </summary>
    Public Shared Function comisiones_por_vendedor_proyectos_cerrados_datos(ByVal del As Date, ByVal al As Date, ByVal criterio As String) As String
        Dim cfg As New ReglaComision
        If cfg.base_comision_emitida Then
            Return String.Format(My.Resources.qry_comisiones_por_vendedor_emitidas_proyectos_cerrados, fix(del), fix(al), criterio)
        Else
            Return String.Format(My.Resources.qry_comisiones_por_vendedor_cobradas_proyectos_cerrados, fix(del), fix(al), criterio)
        End If
    End Function
    Public Shared Function comisiones_por_vendedor_proyectos_cerrados(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim criterio_ids As String = String.Empty
        If seleccion_ids.Count > 0 Then
            criterio_ids = build_criterio(" WHERE vendedores.id IN (", seleccion_ids, ") ")
        End If
        Return tabla(comisiones_por_vendedor_proyectos_cerrados_datos(del, al, criterio_ids))
    End Function
#End Region

    Public Shared Function ventasPorDia(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim criterio_ids As String = String.Empty
        If seleccion_ids.Count > 0 Then
            ' This filter begins with AND rather than WHERE, so the ventas template must place {2}
            ' after a condition it already has.
            criterio_ids = build_criterio(" AND vendedores.id IN (", seleccion_ids, ") ")
        End If
        Return tabla(String.Format(My.Resources.qry_ventas_por_dia_vendedor, fix(del), fix(al), criterio_ids))
    End Function

    Public Shared Function productosCobradosPorVendedor(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim criterio_ids As String = String.Empty
        If seleccion_ids.Count > 0 Then
            ' Same AND-prefixed id filter as ventasPorDia, placed as {2} in the products-collected
            ' template.
            criterio_ids = build_criterio(" AND vendedores.id IN (", seleccion_ids, ") ")
        End If
        Return tabla(String.Format(My.Resources.qry_productos_cobrados_por_vendedor, fix(del), fix(al), criterio_ids))
    End Function

End Class
