''' <summary>
''' Maps one row of the egresos table onto an object whose setters write both a backing field and
''' the PropAdmin padmin, which carries the row to the database through insert, update and delete.
''' The constructor loads a row by id. Shared helpers find an egreso by name or by the latest compra
''' of a nit, or list egresos as DataTables.
''' </summary>
Public Class Egreso
    Public Const CompraInventario As Integer = -1
    ''' <summary>
    ''' Nothing converts to 0 for an Integer, so NoAsignada is 0, the same value ultima gets back
    ''' when no compra matches.
    ''' </summary>
    Public Const NoAsignada As Integer = Nothing
#Region "Modelo"
#Region "Parseo"
    Private padmin As New Dal.Pg.PropAdmin(Me, "egresos", "public")
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _id As Integer
    Private _nombre As String
    <Dal.Prop("id", "int4", True, True, "egresos_id_seq")> Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin.Item("id") = value
            _id = value
        End Set
    End Property
    <Dal.Prop("nombre", "varchar", False, False, "")> Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            padmin.Item("nombre") = value
            _nombre = value
        End Set
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            Me.id = padmin.Item("id")
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        If Not padmin.dirty Then Exit Sub
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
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
        ' Integer.MinValue is the no-id sentinel: the object stays empty and unsaved, and no query
        ' runs.
        If id = Integer.MinValue Then Exit Sub
        Try
            c.Open()
            ' The id goes in before cargar so padmin knows which row to read.
            Me.id = id
            padmin.cargar(c)
            Me.id = Convert.ToInt32(padmin.Item("id"))
            Me.nombre = Convert.ToString(padmin.Item("nombre"))

            ' Runs after the property copies, each of which also writes into padmin, so a freshly
            ' loaded object does not count as changed for update.
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub

#End Region

    ReadOnly Property titulo(nuevo As Boolean) As String
        Get
            If nuevo Then Return "< nueva categoría >: " & nombre Else Return "Categoría: " & nombre
        End Get
    End Property
    ''' <summary>
    ''' Uses the caller's open connection and leaves opening, closing and any transaction to the
    ''' caller; it passes False where the parameterless insert passes True.
    ''' </summary>
    Public Sub insert(cn As Npgsql.NpgsqlConnection)
        padmin.insert(cn, False)
        Me.id = padmin.Item("id")
    End Sub
#End Region
    Public Shared Function porNombre(nombre As String) As Egreso
        Dim id As Integer = Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format("SELECT id FROM egresos WHERE nombre={0}", Utilidades.fix(nombre, True, False))))
        ' A name with no match yields 0 here and becomes Nothing; otherwise the row is loaded
        ' again by id through the constructor.
        If id = 0 Then Return Nothing
        Return New Egreso(id)
    End Function
    Public Shared Function lista_todas() As DataTable
        Return Dal.Pg.Query.tabla(My.Resources.qry_egresos_todos, "tabla")
    End Function
    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla(My.Resources.qry_egresos, "tabla")
    End Function
    Public Shared Function ultima(nit As String) As Integer
        ' Takes the egreso of the compra with the latest fecha_emision for that nit.
        Dim n As Integer = Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format("select egreso from compras where nit={0} order by fecha_emision desc limit 1", Utilidades.fix(nit, True, False))))
        If n = 0 Then Return NoAsignada
        Return n
    End Function
End Class
