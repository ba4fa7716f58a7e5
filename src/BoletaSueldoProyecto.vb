' Maps one row of public.boletas_sueldos_proyectos onto an object whose setters write each value
' both into padmin under the column name and into a private field. The constructor either builds
' an empty instance or loads a row by id. insert, update and delete open the instance's own
' connection c and close it in Finally, while guardar writes through a connection the caller
' supplies. boleta_sueldo serves both interfaces at once: it is the padre of
' ILineaRepartibleEnProyectos and the idRelacion of IHijoImportableXls.
Imports Npgsql
Public Class BoletaSueldoProyecto
    Implements ILineaRepartibleEnProyectos
    Implements IHijoImportableXls
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' Each instance owns its own connection, which is opened and closed around every single
    ''' operation rather than kept open.
    ''' </summary>
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "boletas_sueldos_proyectos_id_seq")> _
    Public Property id() As Integer Implements ILineaRepartibleEnProyectos.id
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
        Get
            id = _id
        End Get
    End Property
    Private _monto As Decimal
    <Dal.Prop("monto", "numeric", False, False, "")> _
    Public Property monto() As Decimal Implements ILineaRepartibleEnProyectos.monto
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
        Get
            monto = _monto
        End Get
    End Property
    Private _proyecto As Integer
    <Dal.Prop("proyecto", "int4", False, False, "")> _
    Public Property proyecto() As Integer Implements ILineaRepartibleEnProyectos.proyecto
        Set(value As Integer)
            padmin("proyecto") = value
            _proyecto = value
        End Set
        Get
            proyecto = _proyecto
        End Get
    End Property

    Private _boleta_sueldo As Integer


    Public Sub insert() Implements ILineaRepartibleEnProyectos.insert
        Try
            c.Open()
            padmin.insert(c, True)
            ' The generated id is read back from padmin and assigned through the property, so _id
            ' and padmin hold the same value afterwards.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub guardar(c As NpgsqlConnection) _
        Implements IHijoImportableXls.guardar
        ' Unlike insert, this neither opens nor closes c, so the caller decides how long the
        ' connection it passes stays open.
        padmin.insert(c, False)
        Me.id = padmin("id")
    End Sub
    Public Sub update() Implements ILineaRepartibleEnProyectos.update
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
    Sub New(Optional id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "boletas_sueldos_proyectos", "public")
        ' Integer.MinValue marks "no row": New BoletaSueldoProyecto() skips the load, while New
        ' BoletaSueldoProyecto(5) opens c and loads using id 5.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToInt32(padmin("id"))
                monto = Convert.ToDecimal(padmin("monto"))
                proyecto = Convert.ToInt32(padmin("proyecto"))
                boleta_sueldo = Convert.ToInt32(padmin("boleta_sueldo"))
                ' This runs after every setter has written the loaded values into padmin; a setter
                ' moved below it would leave its write outside the reset.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    <Dal.Prop("boleta_sueldo", "int4", False, False, "")> _
    Public Property boleta_sueldo As Integer Implements ILineaRepartibleEnProyectos.padre, IHijoImportableXls.idRelacion
        Get
            Return _boleta_sueldo
        End Get
        Set(value As Integer)
            padmin("boleta_sueldo") = value
            _boleta_sueldo = value
        End Set
    End Property
End Class
