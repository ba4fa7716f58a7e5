''' <summary>
''' Represents one row of the listas_precios_productos table and keeps each property's value both in
''' its own field and in a Dal.Pg.PropAdmin, which reads and writes the database. Building the
''' object with an id loads the row. Building it without one gives an empty object for insert.
''' insert, update and delete each open the instance's single connection, hand it to padmin and
''' close it in a Finally block. The shared lineas function runs a separate resource query for one
''' product and does not touch any instance.
''' </summary>
Public Class ListaPreciosProducto
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' A single connection belongs to each instance. It is opened only for the length of one call,
    ''' so the object holds no open connection between operations.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    <Dal.Prop("id", "int4", True, True, "listas_precios_productos_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            ' Every setter writes to padmin as well as to its field, because padmin's copy is what
            ' insert and update send.
            padmin("id") = value
            _id = value
        End Set
    End Property
    Dim _id As Integer
    <Dal.Prop("lista_precios", "int4", False, False)>
    Public Property lista_precios As Integer
        Get
            Return _lista_precios
        End Get
        Set(value As Integer)
            padmin("lista_precios") = value
            _lista_precios = value
        End Set
    End Property
    Dim _lista_precios As Integer
    <Dal.Prop("porcentaje", "numeric", False, False)>
    Public Property porcentaje As Decimal
        Get
            Return _porcentaje
        End Get
        Set(value As Decimal)
            padmin("porcentaje") = value
            _porcentaje = value
        End Set
    End Property
    Dim _porcentaje As Decimal
    <Dal.Prop("precio", "numeric", False, False)>
    Public Property precio As Decimal
        Get
            Return _precio
        End Get
        Set(value As Decimal)
            padmin("precio") = value
            _precio = value
        End Set
    End Property
    Dim _precio As Decimal
    <Dal.Prop("precio_dolares", "numeric", False, False)>
    Public Property precio_dolares As Decimal
        Get
            Return _precio_dolares
        End Get
        Set(value As Decimal)
            padmin("precio_dolares") = value
            _precio_dolares = value
        End Set
    End Property
    Dim _precio_dolares As Decimal
    <Dal.Prop("producto", "int4", False, False)>
    Public Property producto As Integer
        Get
            Return _producto
        End Get
        Set(value As Integer)
            padmin("producto") = value
            _producto = value
        End Set
    End Property
    Dim _producto As Integer
    <Dal.Prop("redondeo", "int4", False, False)>
    Public Property redondeo As Integer
        Get
            Return _redondeo
        End Get
        Set(value As Integer)
            padmin("redondeo") = value
            _redondeo = value
        End Set
    End Property
    Dim _redondeo As Integer

    Sub insert()
        Try
            c.Open()
            padmin.insert(c)
            ' The id is read back after the insert and assigned through the property, so both the
            ' field and padmin hold it afterwards.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Sub update()
        ' When padmin reports no changes, the method returns without opening the connection.
        If padmin.dirty = False Then Exit Sub
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub

    Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Integer.MinValue marks "no row", so a row whose id is that exact value cannot be loaded by
    ''' this constructor.
    ''' </summary>
    Sub New(Optional id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "listas_precios_productos")
        If id = Integer.MinValue Then Exit Sub
        Try
            c.Open()
            ' The key is placed in padmin before cargar runs.
            Me.id = id
            padmin.cargar(c)

            ' If padmin returns DBNull for a column, these Convert calls throw, and Finally still
            ' closes the connection.
            Me.id = Convert.ToInt32(padmin("id"))
            lista_precios = Convert.ToInt32(padmin("lista_precios"))
            porcentaje = Convert.ToDecimal(padmin("porcentaje"))
            precio = Convert.ToDecimal(padmin("precio"))
            precio_dolares = Convert.ToDecimal(padmin("precio_dolares"))
            producto = Convert.ToInt32(padmin("producto"))
            redondeo = Convert.ToInt32(padmin("redondeo"))

            ' The setters above rewrite padmin, so this reset follows them and lets an unedited
            ' object skip update.
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub

    Public Shared Function lineas(producto As Integer) As DataTable
        ' The product id goes through Utilidades.fix before being formatted into the query
        ' template.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_precios_productos, Utilidades.fix(producto)))
    End Function
End Class
