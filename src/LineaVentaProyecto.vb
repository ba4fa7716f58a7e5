' Maps the amount of a sale assigned to one project (lineas_ventas_proyectos) onto an object whose
' setters mirror each value into a Dal.Pg.PropAdmin that loads and writes the row. Through
' ILineaRepartibleEnProyectos, insert, update and delete use the instance's own connection.
' Through IHijoImportableXls, guardar inserts on the caller's connection.
Imports Npgsql

Public Class LineaVentaProyecto : Implements ILineaRepartibleEnProyectos, IHijoImportableXls
    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _id As Integer
    Private _monto As Decimal
    Private _proyecto As Integer
    Private _venta As Integer

    ''' <summary>
    ''' Integer.MinValue leaves an unloaded object. Any other id is set first so cargar reads that
    ''' row; its columns are then copied back through the setters before the modified state is
    ''' reset.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "lineas_ventas_proyectos", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToInt32(padmin("id"))
                Me.monto = Convert.ToDecimal(padmin("monto"))
                Me.proyecto = Convert.ToInt32(padmin("proyecto"))
                Me.venta = Convert.ToInt32(padmin("venta"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    <Dal.Prop("id", "int4", True, True, "lineas_ventas_proyectos_id_seq")>
    Public Property id As Integer Implements ILineaRepartibleEnProyectos.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("monto", "numeric", False, False, "")>
    Public Property monto As Decimal Implements ILineaRepartibleEnProyectos.monto
        Get
            Return _monto
        End Get
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
    End Property

    <Dal.Prop("proyecto", "int4", False, False, "")>
    Public Property proyecto As Integer Implements ILineaRepartibleEnProyectos.proyecto
        Get
            Return _proyecto
        End Get
        Set(value As Integer)
            padmin("proyecto") = value
            _proyecto = value
        End Set
    End Property

    ''' <summary>
    ''' One property backs both ILineaRepartibleEnProyectos.padre and IHijoImportableXls.idRelacion,
    ''' so the parent sale is the same value through either interface.
    ''' </summary>
    <Dal.Prop("venta", "int4", False, False, "")>
    Public Property venta As Integer Implements ILineaRepartibleEnProyectos.padre, IHijoImportableXls.idRelacion
        Get
            Return _venta
        End Get
        Set(value As Integer)
            padmin("venta") = value
            _venta = value
        End Set
    End Property

    ''' <summary>
    ''' Opens the instance's own connection, inserts and copies the generated key into id; the
    ''' connection is closed whether or not the insert succeeds.
    ''' </summary>
    Public Sub insert() Implements ILineaRepartibleEnProyectos.insert
        Try
            c.Open()
            padmin.insert(c, True)
            Me.id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Leaves opening and closing the connection to the caller, then takes the new key from
    ''' PropAdmin.
    ''' </summary>
    Public Sub guardar(ByVal c As NpgsqlConnection) Implements IHijoImportableXls.guardar
        padmin.insert(c, False)
        id = padmin("id")
    End Sub

    Public Sub update() Implements ILineaRepartibleEnProyectos.update
        ' No connection is opened when nothing is dirty.
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub delete() Implements ILineaRepartibleEnProyectos.delete
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
End Class
