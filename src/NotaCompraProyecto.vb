' Holds one share of a purchase note assigned to a project, made up of an amount, a project and a
' parent, and persists it in notas_compras_proyectos through a PropAdmin. Every setter writes its
' value both into padmin.Item and into the backing field, so padmin can track changes. The
' constructor loads a row when it is given an id. insert, update and delete each open the
' instance's own connection and close it in Finally, even when the call fails.
Imports DORSANIA.Dal
Imports Npgsql

Public Class NotaCompraProyecto
    Implements ILineaRepartibleEnProyectos

    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    ''' <summary>
    ''' Integer.MinValue means no id and leaves a new unsaved object; any other id loads that row.
    ''' </summary>
    Public Sub New(Optional ID As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "notas_compras_proyectos", "public")

        If ID <> Integer.MinValue Then
            Try
                c.Open()

                ' Setting id first puts it into padmin.Item("id") before cargar runs.
                Me.id = ID
                padmin.cargar(c)

                Me.id = Convert.ToInt32(padmin.Item("id"))
                Me.monto = Convert.ToDecimal(padmin.Item("monto"))
                Me.padre = Convert.ToInt32(padmin.Item("padre"))
                Me.proyecto = Convert.ToInt32(padmin.Item("proyecto"))

                ' Clears the change marks raised by the setters above, so a freshly loaded object
                ' is not dirty.
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If
    End Sub

    Private _id As Integer
    <Prop("id", "int4", True, True, "notas_compras_proyectos_id_seq")> Public Property id As Integer Implements ILineaRepartibleEnProyectos.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin.Item("id") = value
            _id = value
        End Set
    End Property

    Private _monto As Decimal
    <Prop("monto", "numeric", False, False, "")> Public Property monto As Decimal Implements ILineaRepartibleEnProyectos.monto
        Get
            Return _monto
        End Get
        Set(value As Decimal)
            padmin.Item("monto") = value
            _monto = value
        End Set
    End Property

    Private _proyecto As Integer
    <Prop("proyecto", "int4", False, False, "")> Public Property proyecto As Integer Implements ILineaRepartibleEnProyectos.proyecto
        Get
            Return _proyecto
        End Get
        Set(value As Integer)
            padmin.Item("proyecto") = value
            _proyecto = value
        End Set
    End Property

    Private _nota_compra As Integer
    <Prop("nota_compra", "int4", False, False, "")> Public Property padre As Integer Implements ILineaRepartibleEnProyectos.padre
        Get
            Return _nota_compra
        End Get
        Set(value As Integer)
            padmin.Item("padre") = value
            _nota_compra = value
        End Set
    End Property


    Public Sub insert() Implements ILineaRepartibleEnProyectos.insert
        Try
            c.Open()
            ' Rereads id from padmin after the insert, so the field matches the key padmin now
            ' holds.
            padmin.insert(c, True)
            Me.id = CInt(padmin.Item("id"))
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update() Implements ILineaRepartibleEnProyectos.update
        ' Skips the database entirely when no setter has run since the load or the last reset.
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
