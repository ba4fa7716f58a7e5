''' <summary>
''' Maps one row of insumos_lineas_ventas, pairing a linea with an insumo and a decimal cantidad.
''' The setters keep padmin in step with the fields, and padmin issues insert, update and delete.
''' Each operation opens the object's own connection c and closes it in Finally.
''' </summary>
Public Class InsumoLineaVenta
#Region "Modelo"

    Private padmin As New Dal.Pg.PropAdmin(Me, "insumos_lineas_ventas", "public")
    ''' <summary>
    ''' Opened per operation and closed in Finally, including when the SQL fails.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _linea As Integer
    Private _insumo As Integer
    Private _id As Integer
    Private _cantidad As Decimal

    <Dal.Prop("linea", "int4", False, False, "")> Public Property linea As Integer
        Get
            Return _linea
        End Get
        Set
            padmin.Item("linea") = Value
            _linea = Value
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

    <Dal.Prop("id", "int4", True, True, "insumos_lineas_ventas_id_seq")> Public Property id As Integer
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

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' After insert the new id is taken from padmin, making the object usable for update
            ' and delete.
            Me.id = padmin.Item("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' Returns at once when padmin holds no changes.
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
        ' With the default Integer.MinValue no row is loaded and the line starts empty.
        If id = Integer.MinValue Then Exit Sub
        Try
            c.Open()
            ' padmin needs this key in place before cargar can fetch the row.
            Me.id = id
            padmin.cargar(c)

            Me.linea = Convert.ToInt32(padmin.Item("linea"))
            Me.insumo = Convert.ToInt32(padmin.Item("insumo"))
            Me.id = Convert.ToInt32(padmin.Item("id"))
            Me.cantidad = Convert.ToDecimal(padmin.Item("cantidad"))

            ' Last step, so values copied in while loading do not leave padmin dirty.
            padmin.reset_modificado()

        Finally
            c.Close()
        End Try

    End Sub

#End Region


End Class
