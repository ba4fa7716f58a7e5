''' <summary>
''' Stores a row of insumos_producto linking a producto to an insumo with a cantidad. On insert it
''' also writes the matching level-1 relaciones_insumos row in the same transaction. Plain update
''' and delete touch only the insumos_producto row, and the setters mirror values into padmin as in
''' the other model classes.
''' </summary>
Public Class InsumoProducto
    Private ReadOnly Property es_compuesto As Boolean
        Get
            ' Loads the full Producto for the insumo id on every read of the property.
            Dim p As New Producto(Me.insumo)
            Return p.es_compuesto
        End Get
    End Property
    Private Function hijos(padre As Integer) As Npgsql.NpgsqlDataReader
        ' Returns direct children only; nivel = 1 is the same level insert gives the relation it
        ' writes.
        Return Dal.Pg.Query.reader(String.Format("SELECT hijo FROM relaciones_insumos WHERE padre = {0} AND nivel = 1", Utilidades.fix(padre, True, False)))
    End Function
    Public Sub insert()

        Dim trans As Npgsql.NpgsqlTransaction
        Try
            c.Open()
            trans = c.BeginTransaction
            ' Makes deferrable constraints wait until Commit, so both rows can be written inside
            ' the transaction before they are checked.
            Dim postergar As New Npgsql.NpgsqlCommand("SET CONSTRAINTS ALL DEFERRED", c)
            postergar.ExecuteNonQuery()
            padmin.insert(c, False)
            Me.id = padmin.Item("id")

            ' padre is the producto, hijo the insumo, nivel 1, and insumo the id just generated
            ' for this row, which is why the insert above must come first.
            Dim ri As RelacionInsumo = New RelacionInsumo(producto, insumo, 1, id)
            ri.insert(c)
            trans.Commit()
            Exit Sub
        Catch ex As Exception
            ' A failure in either insert undoes both, and the exception is then rethrown to the
            ' caller.
            If trans IsNot Nothing Then trans.Rollback()
            Throw
        Finally
            c.Close()
        End Try

    End Sub
#Region "Modelo"

    Private padmin As New Dal.Pg.PropAdmin(Me, "insumos_producto", "public")
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _producto As Integer
    Private _insumo As Integer
    Private _id As Integer
    Private _cantidad As Decimal

    <Dal.Prop("producto", "int4", False, False, "")> Public Property producto As Integer
        Get
            Return _producto
        End Get
        Set
            padmin.Item("producto") = Value
            _producto = Value
        End Set
    End Property

    <Dal.Prop("insumo", "int4", False, False, "")> Public Property insumo As Integer
        Get
            Return _insumo
        End Get
        Set
            padmin.Item("insumo") = Value
            _insumo = Value
        End Set
    End Property

    <Dal.Prop("id", "int4", True, True, "insumos_producto_id_seq")> Public Property id As Integer
        Get
            Return _id
        End Get
        Set
            padmin.Item("id") = Value
            _id = Value
        End Set
    End Property

    <Dal.Prop("cantidad", "numeric", False, False, "")> Public Property cantidad As Decimal
        Get
            Return _cantidad
        End Get
        Set
            padmin.Item("cantidad") = Value
            _cantidad = Value
        End Set
    End Property

    Public Sub update()
        ' Updates only this row; the relation written by insert is not changed here.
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
            ' Removes only the insumos_producto row; the relaciones_insumos row written by insert
            ' is not deleted here.
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Sub New(Optional id As Integer = Integer.MinValue)
        ' Integer.MinValue means a new, unsaved row with nothing loaded.
        If id = Integer.MinValue Then Exit Sub
        Try
            c.Open()
            Me.id = id
            padmin.cargar(c)

            Me.producto = Convert.ToInt32(padmin.Item("producto"))
            Me.insumo = Convert.ToInt32(padmin.Item("insumo"))
            Me.id = Convert.ToInt32(padmin.Item("id"))
            Me.cantidad = Convert.ToDecimal(padmin.Item("cantidad"))

            ' Comes after the copies so a loaded row starts without pending changes.
            padmin.reset_modificado()

        Finally
            c.Close()
        End Try

    End Sub

#End Region

End Class
