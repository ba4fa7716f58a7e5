''' <summary>
''' Maps one row of public.conversiones_producto, which is a named conversion for a producto whose
''' decimal cantidad scales unit counts. Setters write each value into the PropAdmin item under its
''' column name and into the backing field. The constructor loads a row by id unless it is given
''' Integer.MinValue, and then resets PropAdmin's modified state. Rows are saved through insert,
''' update and delete on the instance's own connection, or through an insert overload that uses a
''' connection the caller supplies. A shared lookup finds the conversion named UNIDADES for a
''' product.
''' </summary>
Public Class ConversionProducto
    Private padmin As Dal.Pg.PropAdmin
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)


    Public Const Unidades As String = "UNIDADES"



    Private _producto As Integer
    <Dal.Prop("producto", "int4", False, False, "")>
    Public Property producto() As Integer
        Get
            Return _producto
        End Get
        Set(ByVal Value As Integer)
            padmin.item("producto") = Value
            _producto = Value
        End Set
    End Property

    Private _nombre As String
    <Dal.Prop("nombre", "varchar", False, False, "")>
    Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal Value As String)
            padmin.item("nombre") = Value
            _nombre = Value
        End Set
    End Property

    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "conversiones_producto_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin.item("id") = Value
            _id = Value
        End Set
    End Property

    Private _cantidad As Decimal
    <Dal.Prop("cantidad", "numeric", False, False, "")>
    Public Property cantidad() As Decimal
        Get
            Return _cantidad
        End Get
        Set(ByVal Value As Decimal)
            padmin.item("cantidad") = Value
            _cantidad = Value
        End Set
    End Property

    ''' <summary>
    ''' Makes the object show as its nombre wherever ToString is used.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return nombre
    End Function

    ''' <summary>
    ''' Multiplies by cantidad and rounds to 2 decimals with banker's rounding. For example,
    ''' cantidad 0.5 times 0.25 units gives 0.125, which rounds to 0.12, while 0.135 would round to
    ''' 0.14.
    ''' </summary>
    Public Function unidades_convertidas(ByVal unidades As Decimal) As Decimal
        Return Decimal.Round(Me.cantidad * unidades, 2, System.MidpointRounding.ToEven)
    End Function

    ''' <summary>
    ''' Builds a query for the id of this product's row whose nombre equals the Unidades constant.
    ''' Both values pass through Utilidades.fix before they are formatted in, and the scalar result
    ''' is returned through Utilidades.nz_integer.
    ''' </summary>
    Public Shared Function unidadesDelProducto(ByVal idProducto As Integer) As Integer
        Return Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format("SELECT id FROM conversiones_producto WHERE producto={0} AND nombre={1}", Utilidades.fix(idProducto, True, False), Utilidades.fix(ConversionProducto.Unidades, True, False))))
    End Function

    ''' <summary>
    ''' Uses the caller's connection and neither opens nor closes it, so the insert can run
    ''' alongside other work the caller does on that same connection.
    ''' </summary>
    Public Sub insert(ByVal c As Npgsql.NpgsqlConnection)
        padmin.insert(c, False)
        Me.id = padmin.item("id")
    End Sub

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin.item("id")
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

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "conversiones_producto", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)

                producto = Convert.ToInt32(padmin.item("producto"))
                nombre = Convert.ToString(padmin.item("nombre"))
                Me.id = Convert.ToInt32(padmin.item("id"))
                cantidad = Convert.ToDecimal(padmin.item("cantidad"))


                ' Placed after the setters copy the loaded values back, because each setter also
                ' writes into PropAdmin.
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If
    End Sub

End Class
