' Maps a row of public.polizas_proyectos pairing a poliza (padre) with a project and an amount,
' and exposes it through ILineaRepartibleEnProyectos so callers can handle it like other lines of
' that interface. Writes go through padmin as in the other mapped classes, but each is guarded
' first. insert, update and delete all refuse with MesCerradoException when the poliza's
' accounting month is not permitted, and update and delete also refuse when the project is closed.
Imports DORSANIA.Dal
Imports Npgsql
Public Class PolizaProyecto
    Implements ILineaRepartibleEnProyectos
    Private padmin As Pg.PropAdmin
    Private c As New NpgsqlConnection(Pg.ConnString.ConString)

    Private _poliza As Integer
    <Prop("poliza", "integer", False, False, "")>
    Public Property padre As Integer Implements ILineaRepartibleEnProyectos.padre
        Get
            Return _poliza
        End Get
        Set(value As Integer)
            padmin("padre") = value
            _poliza = value
        End Set
    End Property

    Private _proyecto As Integer
    <Prop("proyecto", "int4", False, False, "")>
    Public Property proyecto As Integer Implements ILineaRepartibleEnProyectos.proyecto
        Get
            Return _proyecto
        End Get
        Set(value As Integer)
            padmin("proyecto") = value
            _proyecto = value
        End Set
    End Property

    Private _id As Integer
    <Prop("id", "int4", True, True, "polizas_proyectos_id_seq")>
    Public Property id As Integer Implements ILineaRepartibleEnProyectos.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    Private _monto As Decimal
    <Prop("monto", "numeric", False, False, "")>
    Public Property monto As Decimal Implements ILineaRepartibleEnProyectos.monto
        Get
            Return _monto
        End Get
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
    End Property

    Public Sub New(Optional id As Integer = Integer.MinValue)
        padmin = New Pg.PropAdmin(Me, "polizas_proyectos", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToInt32(padmin("id"))
                monto = Convert.ToDecimal(padmin("monto"))
                Me.padre = Convert.ToInt32(padmin("padre"))
                proyecto = Convert.ToInt32(padmin("proyecto"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try

        End If
    End Sub
    Public Sub insert() Implements ILineaRepartibleEnProyectos.insert
        ' The check builds a fresh Poliza from padre, so padre must be set before insert; the
        ' exception is thrown before the connection opens, leaving nothing to close.
        If MesAbierto.permitido(New Poliza(padre).fecha_contable) = False Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            padmin.insert(c, True)
            id = CInt(padmin("id"))

        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update() Implements ILineaRepartibleEnProyectos.update
        ' The guards sit inside the dirty check, so an unchanged line returns without checking the
        ' month or the project.
        If padmin.dirty Then
            If MesAbierto.permitido(New Poliza(padre).fecha_contable) = False Then
                Throw New MesCerradoException
            End If
            If New Proyecto(proyecto).cerrado Then
                Throw New ProyectoCerradoException("No se permite guardar porque el proyecto está cerrado.")
            End If
            Try
                c.Open()
                padmin.update(c)

            Finally
                c.Close()
            End Try
        End If
    End Sub
    Public Sub delete() Implements ILineaRepartibleEnProyectos.delete
        If MesAbierto.permitido(New Poliza(padre).fecha_contable) = False Then
            Throw New MesCerradoException
        End If
        ' The checks run in a fixed order: a closed month raises MesCerradoException before a
        ' closed project is considered.
        If New Proyecto(proyecto).cerrado Then
            Throw New ProyectoCerradoException("No se permite eliminar porque el proyecto está cerrado.")
        End If
        Try
            c.Open()
            padmin.delete(c)

        Finally
            c.Close()
        End Try
    End Sub

End Class
