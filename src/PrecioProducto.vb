' Maps one row of the public.precios_productos table to an object whose property setters mirror
' every value into a PropAdmin, which carries out the SQL. The constructor either builds an
' unloaded instance or, given an id, loads that row through the admin and copies each column back
' into the typed fields. insert, update and delete each open the instance's own connection for
' that single call and close it in Finally. The shared functions run queries stored as resources
' to get current prices and price lines without an instance.
Imports Ut = DORSANIA.Utilidades
Imports Db = DORSANIA.Dal.Pg
Public Class PrecioProducto

    Private padmin As Dal.Pg.PropAdmin
    Private c As Npgsql.NpgsqlConnection

    <Dal.Prop("id", "int4", True, True, "precios_productos_id_seq")> _
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            ' Each setter writes to padmin before the backing field, so the admin always holds the
            ' values it will persist.
            padmin("id") = value
            _id = value
        End Set
    End Property
    Private _id As Integer
    <Dal.Prop("lista_precios", "int4", False, False, "")> _
    Public Property lista_precios As Integer
        Get
            Return _lista_precios
        End Get
        Set(value As Integer)
            padmin("lista_precios") = value
            _lista_precios = value
        End Set
    End Property
    Private _lista_precios As Integer
    <Dal.Prop("precio", "numeric", False, False, "")> _
    Public Property precio As Decimal
        Get
            Return _precio
        End Get
        Set(value As Decimal)
            padmin("precio") = value
            _precio = value
        End Set
    End Property
    Private _precio As Decimal
    <Dal.Prop("precio_dolares", "numeric", False, False, "")> _
    Public Property precio_dolares As Decimal
        Get
            Return _precio_dolares
        End Get
        Set(value As Decimal)
            padmin("precio_dolares") = value
            _precio_dolares = value
        End Set
    End Property
    Private _precio_dolares As Decimal
    <Dal.Prop("producto", "int4", False, False, "")> _
    Public Property producto As Integer
        Get
            Return _producto
        End Get
        Set(value As Integer)
            padmin("producto") = value
            _producto = value
        End Set
    End Property
    Private _producto As Integer

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copies the id held by the admin after the insert back into the typed field; the
            ' column is declared as a key backed by the precios_productos_id_seq sequence.
            id = CInt(padmin("id"))
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' When the admin reports no changes, this returns before any connection is opened.
        If Not padmin.dirty Then Return
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub [delete]()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Integer.MinValue marks "no row": calling New() yields an empty instance, while any other id
    ''' loads that row.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        c = New Npgsql.NpgsqlConnection(Db.ConnString.ConString)
        padmin = New Dal.Pg.PropAdmin(Me, "precios_productos", "public")
        If Not id = Integer.MinValue Then
            Try
                c.Open()
                ' The id goes into padmin through its setter before cargar runs, so the admin has
                ' the key of the row to load.
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToInt32(padmin("id"))
                Me.lista_precios = Convert.ToInt32(padmin("lista_precios"))
                Me.precio = Convert.ToDecimal(padmin("precio"))
                Me.precio_dolares = Convert.ToDecimal(padmin("precio_dolares"))
                Me.producto = Convert.ToInt32(padmin("producto"))
                ' The setters above record every loaded column in the admin, and reset_modificado
                ' is called after them.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
    Public Shared Function precio_actual(producto As Integer, lista As Integer) As Decimal
        ' Ut.fix is applied to the product id for the {0} slot and to the list id for the {1}
        ' slot; Ut.nz_decimal turns the scalar result into the returned Decimal.
        Return Ut.nz_decimal(Db.Query.scalar(String.Format(My.Resources.qry_precio_actual_lista, Ut.fix(producto, True, False), Ut.fix(lista, True, False))))
    End Function
    Public Shared Function precio_actual_dolares(producto As Integer, lista As Integer) As Decimal
        Return Ut.nz_decimal(Db.Query.scalar(String.Format(My.Resources.qry_precio_actual_lista_dolares, Ut.fix(producto, True, False), Ut.fix(lista, True, False))))
    End Function
    Public Shared Function lineas(producto As Integer) As DataTable
        ' Returns the query's rows as a DataTable named "tabla".
        Return Db.Query.tabla(String.Format(My.Resources.qry_lineas_precios_productos, Ut.fix(producto, True, False)), "tabla")
    End Function

End Class
