' Maps one row of retenciones_proyectos onto a PropAdmin in the same way as the other entities.
' Setters write padmin and the field, and the constructor loads a row by id. insert, update and
' delete each open and close the instance's own connection. guardar instead inserts on a
' connection the caller supplies and neither opens nor closes it.
Imports Npgsql

Public Class RetencionProyecto
    Implements ILineaRepartibleEnProyectos, IHijoImportableXls

    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    ''' <summary>
    ''' The key is generated from retenciones_proyectos_id_seq, which is why both insert paths read
    ''' id back afterwards.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "retenciones_proyectos_id_seq")>
    Public Property id As Integer Implements ILineaRepartibleEnProyectos.id
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
        Get
            Return _id
        End Get
    End Property
    Private _id As Integer

    <Dal.Prop("monto", "numeric", False, False, "")>
    Public Property monto As Decimal Implements ILineaRepartibleEnProyectos.monto
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
        Get
            Return _monto
        End Get
    End Property
    Private _monto As Decimal

    <Dal.Prop("proyecto", "int4", False, False, "")>
    Public Property proyecto As Integer Implements ILineaRepartibleEnProyectos.proyecto
        Set(value As Integer)
            padmin("proyecto") = value
            _proyecto = value
        End Set
        Get
            Return _proyecto
        End Get
    End Property
    Private _proyecto As Integer

    ''' <summary>
    ''' This one column serves both interfaces, as padre and as idRelacion, so either interface
    ''' reads and sets the same parent key.
    ''' </summary>
    <Dal.Prop("retencion", "int4", False, False, "")>
    Public Property retencion As Integer Implements ILineaRepartibleEnProyectos.padre, IHijoImportableXls.idRelacion
        Set(value As Integer)
            padmin("retencion") = value
            _retencion = value
        End Set
        Get
            Return _retencion
        End Get
    End Property
    Private _retencion As Integer

    Public Sub insert() Implements ILineaRepartibleEnProyectos.insert
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub guardar(c As NpgsqlConnection) Implements IHijoImportableXls.guardar
        ' Passes False where insert passes True, and leaves the connection's lifetime to the
        ' caller.
        padmin.insert(c, False)
        id = padmin("id")
    End Sub

    Public Sub update() Implements ILineaRepartibleEnProyectos.update
        ' Skips the database round trip when nothing changed.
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
        ' No state checks here; the row is removed whenever asked.
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub New(Optional id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "retenciones_proyectos", "public")
        ' Without an id no row is loaded and no defaults are set, so the fields keep their type
        ' defaults.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' id is set before cargar so padmin holds the key of the row to load.
                Me.id = id
                padmin.cargar(c)

                Me.id = Convert.ToInt32(padmin("id"))

                monto = Convert.ToDecimal(padmin("monto"))

                proyecto = Convert.ToInt32(padmin("proyecto"))

                retencion = Convert.ToInt32(padmin("retencion"))

                ' Clears the changes recorded by the reload writes above, so update stays idle
                ' until a real edit.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
