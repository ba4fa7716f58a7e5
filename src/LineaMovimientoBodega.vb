''' <summary>
''' One line of a warehouse transfer, stored in lineas_movimientos_bodega; idRelacion is the
''' movimiento_bodega column. Writes through its own connection are refused while the transfer's
''' month is closed or once the transfer is printed.
''' </summary>
Public Class LineaMovimientoBodega
    Implements IHijoImportableXls

    Private padmin As Dal.Pg.PropAdmin
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _cantidad As Decimal
    Private _id As Integer
    Private _movimiento_bodega As Integer
    Private _producto As Integer

    <Dal.Prop("cantidad", "numeric", False, False, "")>
    Public Property cantidad() As Decimal
        Get
            Return _cantidad
        End Get
        Set(ByVal value As Decimal)
            padmin("cantidad") = value
            _cantidad = value
        End Set
    End Property

    <Dal.Prop("id", "int4", True, True, "lineas_movimientos_bodega_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("movimiento_bodega", "int4", False, False, "")>
    Public Property idRelacion() As Integer Implements IHijoImportableXls.idRelacion
        Get
            Return _movimiento_bodega
        End Get
        Set(ByVal value As Integer)
            padmin("idRelacion") = value
            _movimiento_bodega = value
        End Set
    End Property

    <Dal.Prop("producto", "int4", False, False, "")>
    Public Property producto() As Integer
        Get
            Return _producto
        End Get
        Set(ByVal value As Integer)
            padmin("producto") = value
            _producto = value
        End Set
    End Property

    Private Sub comprobar()
        Dim m As New MovimientoBodega(idRelacion)
        If Not MesAbierto.permitido(m.fecha_emision) Then Throw New MesCerradoException
        If m.impreso Then Throw New ImpresoException
    End Sub

    Public Sub insert()
        comprobar()
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection for the transfer idMov, without the checks; the transfer
    ''' is being saved in the same transaction.
    ''' </summary>
    Public Sub insert(ByVal cn As Npgsql.NpgsqlConnection, ByVal idMov As Integer)
        idRelacion = idMov
        padmin.insert(cn, False)
        id = padmin("id")
    End Sub

    Public Sub guardar(ByVal cn As Npgsql.NpgsqlConnection) Implements IHijoImportableXls.guardar
        insert(cn, idRelacion)
    End Sub

    Public Sub update()
        If Not padmin.dirty Then Exit Sub
        comprobar()
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub delete()
        comprobar()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Integer.MinValue builds an empty line for insert; any other id loads that row.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "lineas_movimientos_bodega", "public")
        If id = Integer.MinValue Then Exit Sub
        Try
            c.Open()
            Me.id = id
            padmin.cargar(c)
            cantidad = Convert.ToDecimal(padmin("cantidad"))
            idRelacion = Convert.ToInt32(padmin("idRelacion"))
            producto = Convert.ToInt32(padmin("producto"))
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub
End Class
