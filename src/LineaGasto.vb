Imports Npgsql
Public Class LineaGasto
    Implements ILineaRepartibleEnProyectos


    ' ====================
    '   LineaGasto
    ' ====================


    Private _compra As Integer
    ''' <summary>
    ''' The property is exposed as padre, but its attribute names the column "compra". insert,
    ''' update and delete all pass it to New Compra to read the accounting date that the open-month
    ''' check needs.
    ''' </summary>
    <Dal.Prop("compra", "int4", False, False, "")> _
    Public Property padre() As Integer Implements ILineaRepartibleEnProyectos.padre
        Get
            Return _compra
        End Get
        Set(value As Integer)
            ' Each setter writes to padmin before the backing field, so the value that padmin
            ' persists stays the same as the one the getter returns.
            padmin("padre") = value
            _compra = value

        End Set
    End Property

    Private _proyecto As Integer
    <Dal.Prop("proyecto", "int4", False, False, "")> _
    Public Property proyecto() As Integer Implements ILineaRepartibleEnProyectos.proyecto
        Get
            Return _proyecto
        End Get
        Set(value As Integer)
            padmin("proyecto") = value
            _proyecto = value

        End Set
    End Property

    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "lineas_gastos_id_seq")>
    Public Property id() As Integer Implements ILineaRepartibleEnProyectos.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value

        End Set
    End Property

    Private _monto As Decimal
    <Dal.Prop("monto", "numeric", False, False, "")>
    Public Property monto() As Decimal Implements ILineaRepartibleEnProyectos.monto
        Get
            Return _monto
        End Get
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value

        End Set
    End Property



    ' ====================
    '   Def PropAdmin
    ' ====================
    Dim c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
    ''' <summary>
    ''' padmin receives Me and the table name, and every load, insert, update and delete goes
    ''' through it on the shared connection c.
    ''' </summary>
    Public padmin As New DORSANIA.Dal.Pg.PropAdmin(Me, "lineas_gastos", "public")


    ''' <summary>
    ''' This overload uses the caller's connection without opening or closing it, and it skips the
    ''' month and project checks that the parameterless insert performs.
    ''' </summary>
    Public Sub insert(c As NpgsqlConnection)
        padmin.insert(c, False)
        ' The id is read back after the insert, so the object carries the key that the sequence
        ' named on id generated.
        id = padmin("id")
    End Sub

    Public Sub insert() Implements ILineaRepartibleEnProyectos.insert
        ' Both checks throw before the connection is opened, so a closed month or closed project
        ' leaves the database untouched.
        If Not MesAbierto.permitido(New Compra(padre).fecha_contable) Then Throw New MesCerradoException()
        If New Proyecto(proyecto).cerrado Then
            Throw New ProyectoCerradoException("No se permite guardar porque el proyecto está cerrado.")
        End If
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin("id")
        Finally
            c.Close()
        End Try


    End Sub

    Public Sub update() Implements ILineaRepartibleEnProyectos.update
        ' When nothing has changed, update returns before the checks, so it does not throw even
        ' for a closed month or project.
        If Not padmin.dirty Then Exit Sub
        If Not MesAbierto.permitido(New Compra(padre).fecha_contable) Then Throw New MesCerradoException()
        If New Proyecto(proyecto).cerrado Then
            Throw New ProyectoCerradoException("No se permite guardar porque el proyecto está cerrado.")
        End If
        Try
            ' The Finally block closes c even if padmin.update throws.
            c.Open() : padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub delete() Implements ILineaRepartibleEnProyectos.delete
        If Not MesAbierto.permitido(New Compra(padre).fecha_contable) Then Throw New MesCerradoException()
        If New Proyecto(proyecto).cerrado Then
            Throw New ProyectoCerradoException("No se permite eliminar porque el proyecto está cerrado.")
        End If
        Try
            c.Open() : padmin.delete(c)
        Finally
            c.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Integer.MinValue marks a new, unsaved line; any other id loads the existing row.
    ''' </summary>
    Sub New(Optional ByVal id As Integer = Integer.MinValue)

        If id <> Integer.MinValue Then
            Try
                c.Open() : Me.id = id : padmin.cargar(c)
                padre = Convert.ToInt32(padmin("padre"))
                proyecto = Convert.ToInt32(padmin("proyecto"))
                Me.id = Convert.ToInt32(padmin("id"))
                monto = Convert.ToDecimal(padmin("monto"))
                ' This runs after the setters above, which themselves write to padmin, so none of
                ' their writes come after the reset.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If

    End Sub


End Class 'LineaGasto
