' Maps a row of consignacion_lineas_recibos (quantity, amount, product and parent recibo) onto an
' object whose setters mirror each value into a Dal.Pg.PropAdmin that loads and writes the row.
' The constructor loads when given an id. insert, update and delete use the instance's own
' connection. guardar inserts through a connection the caller supplies, with no month check.
Imports Npgsql

Public Class LineaReciboConsignacion : Implements IHijoImportableXls
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' Opened and closed inside each operation; guardar uses its cn argument instead.
    ''' </summary>
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _cantidad As Decimal
    Private _id As Integer
    Private _monto As Decimal
    Private _producto As Integer
    Private _recibo As Integer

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

    <Dal.Prop("id", "int4", True, True, "consignacion_lineas_recibos_id_seq")>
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
    ''' Inserts, then takes the key assigned during the insert back from PropAdmin into id; the
    ''' connection is closed even if the insert fails.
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
        ' No connection is opened when PropAdmin reports no pending changes.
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
    ''' Integer.MinValue means no row, so the object stays empty. Otherwise id is set first so
    ''' cargar knows which row to read. The loaded values are copied back through the setters, and
    ''' the modified state is reset so they are not written again on update.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "consignacion_lineas_recibos", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.cantidad = Convert.ToDecimal(padmin("cantidad"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.monto = Convert.ToDecimal(padmin("monto"))
                Me.producto = Convert.ToInt32(padmin("producto"))
                Me.idRelacion = Convert.ToInt32(padmin("idRelacion"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    <Dal.Prop("recibo", "int4", False, False, "")>
    Public Property idRelacion As Integer Implements IHijoImportableXls.idRelacion
        Get
            Return _recibo
        End Get
        Set(value As Integer)
            padmin("idRelacion") = value
            _recibo = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves opening and closing the connection to the caller, then picks up the new id from
    ''' PropAdmin.
    ''' </summary>
    Public Sub guardar(ByVal cn As NpgsqlConnection) Implements IHijoImportableXls.guardar
        padmin.insert(cn, False)
        id = padmin("id")
    End Sub
End Class
