' Maps one row of lineas_ordenes_compra onto an object. Each property setter writes the value both
' to its backing field and to a Dal.Pg.PropAdmin, which does the actual load, insert, update and
' delete. The constructor loads a row when given an id. insert, update and delete open and close
' the instance's own connection, while guardar and actualizarTasa work on a connection the caller
' supplies. guardar checks that the parent order's month is open, inserts the line and then
' recalculates the order total; actualizarTasa rewrites the amounts of every line of an order from
' its exchange rate.
Imports Npgsql

Public Class LineaOrdenCompra : Implements IHijoImportableXls
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' Per-instance connection, opened and closed around each single operation; guardar and
    ''' actualizarTasa ignore it and use the connection passed in.
    ''' </summary>
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _cantidad As Decimal
    Private _descripcion As String
    Private _id As Integer
    Private _monto As Decimal
    Private _monto_dolares As Decimal
    Private _producto As Integer
    Private _orden_compra As Integer

    ''' <summary>
    ''' Every setter writes the PropAdmin entry and then the field, so both copies stay equal; the
    ''' attribute names the column and its database type.
    ''' </summary>
    <Dal.Prop("cantidad", "numeric", False, False, "")>
    Public Property cantidad As Decimal
        Get
            Return _cantidad
        End Get
        Set(value As Decimal)
            padmin("cantidad") = value
            _cantidad = value
        End Set
    End Property

    <Dal.Prop("descripcion", "varchar", False, False, "")>
    Public Property descripcion As String
        Get
            Return _descripcion
        End Get
        Set(value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property

    ''' <summary>
    ''' id is the only property here whose attribute sets both flags to True and names a sequence;
    ''' after an insert, id is read back from padmin.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "lineas_ordenes_compra_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("monto", "numeric", False, False, "")>
    Public Property monto As Decimal
        Get
            Return _monto
        End Get
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
    End Property

    <Dal.Prop("monto_dolares", "numeric", False, False, "")>
    Public Property monto_dolares As Decimal
        Get
            Return _monto_dolares
        End Get
        Set(value As Decimal)
            padmin("monto_dolares") = value
            _monto_dolares = value
        End Set
    End Property

    <Dal.Prop("producto", "int4", False, False, "")>
    Public Property producto As Integer
        Get
            Return _producto
        End Get
        Set(value As Integer)
            padmin("producto") = value
            _producto = value
        End Set
    End Property

    ''' <summary>
    ''' Inserts on the instance's own connection, then copies the key held by PropAdmin into id; the
    ''' Finally closes the connection even when the insert throws.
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
        ' Skips the round trip when PropAdmin reports nothing dirty, so update on an unchanged
        ' object never opens the connection.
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
    ''' Integer.MinValue means no id, and the object is left empty with only its PropAdmin. Any
    ''' other id opens the connection and sets the key, and cargar then loads the row. Each column
    ''' is copied back through the setters so that fields and PropAdmin agree.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "lineas_ordenes_compra", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.cantidad = Convert.ToDecimal(padmin("cantidad"))
                Me.descripcion = Convert.ToString(padmin("descripcion"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.monto = Convert.ToDecimal(padmin("monto"))
                Me.monto_dolares = Convert.ToDecimal(padmin("monto_dolares"))
                Me.idRelacion = Convert.ToInt32(padmin("idRelacion"))
                Me.producto = Convert.ToInt32(padmin("producto"))
                ' Runs after the copy-back, whose setters also wrote into PropAdmin, so the loaded
                ' values are not left marked as changes for a later update.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    <Dal.Prop("orden_compra", "int4", False, False, "")>
    Public Property idRelacion As Integer Implements IHijoImportableXls.idRelacion
        Get
            Return _orden_compra
        End Get
        Set(value As Integer)
            padmin("idRelacion") = value
            _orden_compra = value
        End Set
    End Property

    ''' <summary>
    ''' Amount per unit, rounded to two decimals with banker's rounding; a zero quantity returns 0
    ''' instead of dividing. Example: monto 25.25 and cantidad 2 give 12.625, which rounds to 12.62,
    ''' not 12.63.
    ''' </summary>
    Public ReadOnly Property precio_unitario() As Decimal
        Get
            If cantidad = 0 Then
                Return 0
            Else
                Return Math.Round(monto / cantidad, 2, MidpointRounding.ToEven)
            End If
        End Get
    End Property

    ''' <summary>
    ''' True for any producto of zero or below, including the Integer.MinValue of an unloaded
    ''' object; ref_producto then returns Nothing instead of loading a Producto.
    ''' </summary>
    Public ReadOnly Property codigo_abierto As Boolean
        Get
            Return (producto <= 0)
        End Get
    End Property

    ''' <summary>
    ''' Formats the stored query with the cotizacion number, passed through Utilidades.fix, as the
    ''' first argument and an empty string as the second.
    ''' </summary>
    Public Shared Function reader_lineas(cotizacion As Integer) As NpgsqlDataReader
        Return Dal.Pg.Query.reader(String.Format(My.Resources.qry_lineas_cotizacion, Utilidades.fix(cotizacion, False, False), ""))
    End Function

    Public Function ref_producto() As Producto
        If Not codigo_abierto Then
            Return New Producto(producto)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Recomputes every line of the order in one UPDATE on the caller's connection, which must
    ''' already be open. A dollar order gets monto from monto_dolares times the rate; any other
    ''' order gets monto_dolares from monto divided by it; both are rounded to five decimals.
    ''' Example: rate 7.5 and monto_dolares 10 give monto 75.00000. In the division branch, a rate
    ''' of zero makes PostgreSQL raise a division-by-zero error.
    ''' </summary>
    Public Shared Sub actualizarTasa(ByVal orden As OrdenCompra, ByVal c As NpgsqlConnection)
        Using cmd As NpgsqlCommand = c.CreateCommand
            If orden.es_dolarizada Then
                cmd.CommandText = "UPDATE lineas_ordenes_compra SET monto=ROUND(monto_dolares * @tasa, 5) WHERE orden_compra=@orden"
            Else
                cmd.CommandText = "UPDATE lineas_ordenes_compra SET monto_dolares=ROUND(monto / @tasa, 5) WHERE orden_compra=@orden"
            End If
            cmd.Parameters.AddWithValue("tasa", orden.tasa)
            cmd.Parameters.AddWithValue("orden", orden.id)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Import path. It throws MesCerradoException when the parent order's fecha_emision falls in a
    ''' month MesAbierto does not permit. Otherwise it inserts on the caller's connection, and
    ''' OrdenCompra.actualizar_monto then recomputes the order total on that same connection.
    ''' </summary>
    Public Sub guardar(ByVal c As NpgsqlConnection) Implements IHijoImportableXls.guardar
        Dim oc As New OrdenCompra(Me.idRelacion)
        If Not MesAbierto.permitido(oc.fecha_emision) Then
            Throw New MesCerradoException
        End If
        padmin.insert(c, False)
        id = padmin("id")

        OrdenCompra.actualizar_monto(Me.idRelacion, c)
    End Sub
End Class
