''' <summary>
''' Maps a purchase line of lineas_compras and acts as the IHijoImportableXls child that is saved
''' through guardar. Setters mirror each column into padmin, and the parent compra id is held in
''' idRelacion. insert(c) and delete first load the parent Compra and refuse to run when
''' MesAbierto.permitido rejects its fecha_contable; guardar and the parameterless insert skip that
''' check. Read-only properties derive a unit price and a ConversionProducto from stored columns.
''' </summary>
Public Class LineaCompra
    Implements IHijoImportableXls
    Private _compra As Integer
    Public ReadOnly Property precio_unitario As Decimal
        Get
            ' A zero cantidad would divide by zero, so the monto itself is returned rounded. For
            ' example, monto 100 and cantidad 3 give 33.333…, which becomes 33.33; with banker's
            ' rounding 0.125 goes to 0.12 and 0.135 to 0.14.
            If Me.cantidad = 0 Then Return Decimal.Round(monto, 2, MidpointRounding.ToEven)
            Return Decimal.Round(monto / cantidad, 2, MidpointRounding.ToEven)
        End Get
    End Property
    Public ReadOnly Property conversion As ConversionProducto
        Get
            ' Integer.MinValue in unidades_conversion means no conversion and gives Nothing; any
            ' other value builds a new ConversionProducto from that value on every read.
            If unidades_conversion = Integer.MinValue Then Return Nothing
            Return New ConversionProducto(unidades_conversion)
        End Get
    End Property

    ''' <summary>
    ''' Exposes the parent compra id under the interface's idRelacion name; in the table the column
    ''' is compra.
    ''' </summary>
    <Dal.Prop("compra", "int4", False, False, "")> Public Property idRelacion As Integer Implements IHijoImportableXls.idRelacion
        Get
            Return _compra
        End Get
        Set(value As Integer)
            padmin.Item("idRelacion") = value
            _compra = value
        End Set
    End Property

    ''' <summary>
    ''' Import path that inserts on the caller's connection without the closed-month check that
    ''' insert(c) makes.
    ''' </summary>
    Public Sub guardar(c As Npgsql.NpgsqlConnection) Implements IHijoImportableXls.guardar
        padmin.insert(c, False)
        Me.id = padmin.Item("id")
    End Sub

    Public Sub insert(c As Npgsql.NpgsqlConnection)
        ' Loads the parent compra to read fecha_contable; a closed month raises
        ' MesCerradoException before anything is written.
        Dim com As New Compra(idRelacion)
        If Not MesAbierto.permitido(com.fecha_contable) Then Throw New MesCerradoException
        padmin.insert(c, False)
        Me.id = padmin.Item("id")
    End Sub

    Public Function insertCommand() As String
        ' Returns the INSERT text padmin builds without executing it.
        Return padmin.sql_insert(False, True)
    End Function

    Public Sub delete()
        Dim com As New Compra(idRelacion)
        ' Same closed-month guard as insert(c), checked before the connection is opened.
        If Not MesAbierto.permitido(com.fecha_contable) Then Throw New MesCerradoException
        Dim trans As Npgsql.NpgsqlTransaction = Nothing
        Try
            c.Open()
            trans = c.BeginTransaction
            ' Runs inside a transaction that is rolled back on any exception, after which the
            ' exception is thrown again.
            padmin.delete(c)
            trans.Commit()
        Catch ex As Exception
            If trans IsNot Nothing Then trans.Rollback()
            Throw (ex)
        Finally
            c.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Bound to lineas_compras; it receives every value the setters below write.
    ''' </summary>
    Private padmin As New Dal.Pg.PropAdmin(Me, "lineas_compras", "public")
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _bodega As Integer
    Private _cantidad As Decimal
    Private _cantidad_conversion As Decimal
    Private _id As Integer
    Private _monto As Decimal
    Private _monto_anterior As Decimal
    Private _monto_descontado As Decimal
    Private _observaciones As String
    Private _orden As Integer
    Private _porcentaje_descontado As Decimal
    Private _precio As Decimal
    Private _producto As Integer
    Private _unidades_conversion As Integer

    <Dal.Prop("bodega", "int4", False, False, "")> Public Property bodega As Integer
        Get
            Return _bodega
        End Get
        Set
            padmin.Item("bodega") = Value
            _bodega = Value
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

    <Dal.Prop("cantidad_conversion", "numeric", False, False, "")> Public Property cantidad_conversion As Decimal
        Get
            Return _cantidad_conversion
        End Get
        Set
            padmin.Item("cantidad_conversion") = Value
            _cantidad_conversion = Value
        End Set
    End Property

    <Dal.Prop("id", "int4", True, True, "lineas_compras_id_seq")> Public Property id As Integer
        Get
            Return _id
        End Get
        Set
            padmin.Item("id") = Value
            _id = Value
        End Set
    End Property

    <Dal.Prop("monto", "numeric", False, False, "")> Public Property monto As Decimal
        Get
            Return _monto
        End Get
        Set
            padmin.Item("monto") = Value
            _monto = Value
        End Set
    End Property

    <Dal.Prop("monto_anterior", "numeric", False, False, "")> Public Property monto_anterior As Decimal
        Get
            Return _monto_anterior
        End Get
        Set
            padmin.Item("monto_anterior") = Value
            _monto_anterior = Value
        End Set
    End Property

    <Dal.Prop("monto_descontado", "numeric", False, False, "")> Public Property monto_descontado As Decimal
        Get
            Return _monto_descontado
        End Get
        Set
            padmin.Item("monto_descontado") = Value
            _monto_descontado = Value
        End Set
    End Property

    <Dal.Prop("observaciones", "varchar", False, False, "")> Public Property observaciones As String
        Get
            Return _observaciones
        End Get
        Set
            padmin.Item("observaciones") = Value
            _observaciones = Value
        End Set
    End Property

    <Dal.Prop("orden", "int4", False, False, "")> Public Property orden As Integer
        Get
            Return _orden
        End Get
        Set
            padmin.Item("orden") = Value
            _orden = Value
        End Set
    End Property

    <Dal.Prop("porcentaje_descontado", "numeric", False, False, "")> Public Property porcentaje_descontado As Decimal
        Get
            Return _porcentaje_descontado
        End Get
        Set
            padmin.Item("porcentaje_descontado") = Value
            _porcentaje_descontado = Value
        End Set
    End Property

    <Dal.Prop("precio", "numeric", False, False, "")> Public Property precio As Decimal
        Get
            Return _precio
        End Get
        Set
            padmin.Item("precio") = Value
            _precio = Value
        End Set
    End Property

    <Dal.Prop("producto", "int4", False, False, "")> Public Property producto As Integer
        Get
            Return _producto
        End Get
        Set
            padmin.Item("producto") = Value
            _producto = Value
        End Set
    End Property

    <Dal.Prop("unidades_conversion", "int4", False, False, "")> Public Property unidades_conversion As Integer
        Get
            Return _unidades_conversion
        End Get
        Set
            padmin.Item("unidades_conversion") = Value
            _unidades_conversion = Value
        End Set
    End Property

    Public Sub insert()
        Try
            c.Open()
            ' Opens its own connection and passes True to padmin.insert, where the
            ' connection-taking variants pass False; unlike insert(c), it does not check
            ' MesAbierto.
            padmin.insert(c, True)
            Me.id = padmin.Item("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' Returns without touching the database when padmin reports no pending change; update
        ' makes no closed-month check.
        If Not padmin.dirty Then Exit Sub
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub

    Sub New(Optional id As Integer = Integer.MinValue)
        ' Integer.MinValue keeps the line empty and unsaved.
        If id = Integer.MinValue Then Exit Sub
        Try
            c.Open()
            ' The key has to be set before cargar can read the row.
            Me.id = id
            padmin.cargar(c)

            Me.bodega = Convert.ToInt32(padmin.Item("bodega"))
            Me.cantidad = Convert.ToDecimal(padmin.Item("cantidad"))
            Me.cantidad_conversion = Convert.ToDecimal(padmin.Item("cantidad_conversion"))
            ' Reads padmin's idRelacion entry, the same key the idRelacion setter writes.
            Me.idRelacion = Convert.ToInt32(padmin.Item("idRelacion"))
            Me.id = Convert.ToInt32(padmin.Item("id"))
            Me.monto = Convert.ToDecimal(padmin.Item("monto"))
            Me.monto_anterior = Convert.ToDecimal(padmin.Item("monto_anterior"))
            Me.monto_descontado = Convert.ToDecimal(padmin.Item("monto_descontado"))
            Me.observaciones = Convert.ToString(padmin.Item("observaciones"))
            Me.orden = Convert.ToInt32(padmin.Item("orden"))
            Me.porcentaje_descontado = Convert.ToDecimal(padmin.Item("porcentaje_descontado"))
            Me.precio = Convert.ToDecimal(padmin.Item("precio"))
            Me.producto = Convert.ToInt32(padmin.Item("producto"))
            Me.unidades_conversion = Convert.ToInt32(padmin.Item("unidades_conversion"))

            ' Clears change tracking last, after all the setters have written into padmin, so a
            ' freshly loaded line is not dirty.
            padmin.reset_modificado()

        Finally
            c.Close()
        End Try

    End Sub

End Class
