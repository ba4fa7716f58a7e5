''' <summary>
''' One allocation of a bank transaction's amount to a project, stored in
''' public.transacciones_proyectos. padre holds the transaction id, saved in the "transaccion"
''' column.
''' </summary>
Public Class TransaccionProyecto
    Implements ILineaRepartibleEnProyectos
    ''' <summary>
    ''' Holds the column values for transacciones_proyectos. Every setter below writes its value
    ''' here as well as to its backing field, and insert, update and delete all go through it.
    ''' </summary>
    Private padmin As Pg.PropAdmin
    ''' <summary>
    ''' There is one connection per object. Each database step opens it and closes it in a Finally,
    ''' so a step that throws still leaves it closed for the next call.
    ''' </summary>
    Private c As New NpgsqlConnection(Pg.ConnString.ConString)

    Private _transaccion As Integer
    <Prop("transaccion", "int4", False, False, "")>
    Public Property padre As Integer Implements ILineaRepartibleEnProyectos.padre
        Get
            Return _transaccion
        End Get
        Set(value As Integer)
            padmin("padre") = value
            _transaccion = value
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
    <Prop("id", "int4", True, True, "transacciones_proyectos_id_seq")>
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
        padmin = New Pg.PropAdmin(Me, "transacciones_proyectos", "public")
        ' Integer.MinValue, the default, leaves an unsaved allocation. Any other value is taken as
        ' an existing id and that row is loaded.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id goes in through its setter, so padmin holds the key when cargar runs. The
                ' loaded values are then copied back from padmin into the properties.
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToInt32(padmin("id"))
                monto = Convert.ToDecimal(padmin("monto"))
                Me.padre = Convert.ToInt32(padmin("padre"))
                proyecto = Convert.ToInt32(padmin("proyecto"))
                ' This runs after all four setters, which also wrote into padmin. update acts only
                ' while padmin.dirty is set.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same rules as PolizaProyecto: the transaction's month must be open, and a closed project
    ''' takes no changes.
    ''' </summary>
    Public Sub insert() Implements ILineaRepartibleEnProyectos.insert
        ' insert checks only the transaction's accounting month, so padre must already name an
        ' existing transaction. Unlike update and delete, it does not check whether the project is
        ' closed.
        If MesAbierto.permitido(New Transaccion(padre).fecha_contable) = False Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            padmin.insert(c, True)
            ' The key is read back from padmin after the insert, so id matches the stored row.
            id = CInt(padmin("id"))
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update() Implements ILineaRepartibleEnProyectos.update
        ' With nothing changed, update returns at once, with no month or project check and no
        ' connection.
        If padmin.dirty Then
            If MesAbierto.permitido(New Transaccion(padre).fecha_contable) = False Then
                Throw New MesCerradoException
            End If
            ' The check uses the current proyecto, so an allocation moved to another project is
            ' checked against the project it moves to.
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
        ' delete runs both checks every time, with no dirty test first.
        If MesAbierto.permitido(New Transaccion(padre).fecha_contable) = False Then
            Throw New MesCerradoException
        End If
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
