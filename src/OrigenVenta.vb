' Maps one row of the origenes_ventas table to an object whose property setters copy every value
' into a PropAdmin, which loads, inserts, updates and deletes through the instance's own
' connection. A shared DataTable caches the whole list for all instances. Insert, update and
' delete drop it, and lista also reloads it when PostgreSQL's per-table change counter differs
' from the one saved at the last load, so writes by other sessions are noticed too.
Imports DORSANIA.Dal

''' <summary>
''' Clase para manipular la tabla de origenes de ventas
''' </summary>
Public Class OrigenVenta

    Private _nombre As String
    Private _id As Integer
    Private Shared listaOrigenes As DataTable
    ''' <summary>
    ''' Sum of the insert, update and delete counts from pg_stat_user_tables, saved when
    ''' listaOrigenes was last filled.
    ''' </summary>
    Private Shared cambiosListaOrigenes As Integer

    '#!#TABLA origenes_ventas
    '#!#PROPIEDADES
    <Prop("nombre", "varchar")> Public Property nombre As String 'Nombre del Origen
        Get
            Return _nombre
        End Get
        Set(value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    <Prop("id", "int4", True, True, "origenes_ventas_id_seq")> Public Property id As Integer 'Identificador de la tabla
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    '#!#FIN_PROPIEDADES

    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private padmin As New Dal.Pg.PropAdmin(Me, "origenes_ventas", "public")

    Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = Me.padmin("id")
            listaOrigenes = Nothing
        Finally
            c.Close()
        End Try
    End Sub

    Sub update()
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
                listaOrigenes = Nothing
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Sub delete()
        Try
            c.Open()
            padmin.delete(c)
            listaOrigenes = Nothing
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The default Integer.MinValue leaves an empty unsaved object. Any other id is loaded, and the
    ''' modified marks are cleared afterwards so update writes only later changes.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                nombre = Convert.ToString(padmin("nombre"))
                Me.id = Convert.ToInt32(padmin("id"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Carga todos los registros de la tabla origenes_ventas
    ''' </summary>
    ''' <returns>Lista completa de los orígenes de venta</returns>
    Public Shared Function lista() As DataTable

        ' Queried on every call. Example: the counter read 40 at the last load and another session
        ' then inserted a row, so it now reads 41 and the second branch reloads.
        Dim cambios = Utilidades.nz_integer(Dal.Pg.Query.scalar("select COALESCE(n_tup_ins + n_tup_upd + n_tup_del, 0) AS cambios FROM pg_stat_user_tables WHERE schemaname='public' AND relname='origenes_ventas'"))
        Dim cSqlLista As String = "SELECT id, nombre FROM origenes_ventas ORDER BY id"

        If IsNothing(listaOrigenes) Then
            listaOrigenes = Dal.Pg.Query.tabla(cSqlLista, "tabla")
            cambiosListaOrigenes = cambios
        ElseIf cambios <> cambiosListaOrigenes Then
            cambiosListaOrigenes = cambios
            listaOrigenes = Dal.Pg.Query.tabla(cSqlLista, "tabla")
        End If

        Return listaOrigenes
    End Function

End Class
