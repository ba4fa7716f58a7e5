''' <summary>
''' One line of a stock adjustment, stored in lineas_ajustes. Quantities are unsigned: the
''' adjustment reason's saldo gives the direction. Writes through its own connection are refused
''' while the adjustment's month is closed.
''' </summary>
Public Class LineaAjuste
    Private padmin As Dal.Pg.PropAdmin
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _ajuste As Integer
    Private _cantidad As Decimal
    Private _id As Integer
    Private _producto As Integer

    <Dal.Prop("ajuste", "int4", False, False, "")>
    Public Property ajuste() As Integer
        Get
            Return _ajuste
        End Get
        Set(ByVal value As Integer)
            padmin("ajuste") = value
            _ajuste = value
        End Set
    End Property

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

    <Dal.Prop("id", "int4", True, True, "lineas_ajustes_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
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

    Private Sub comprobarMes()
        If Not MesAbierto.permitido(New Ajuste(ajuste).fecha) Then
            Throw New MesCerradoException
        End If
    End Sub

    Public Sub insert()
        comprobarMes()
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection and transaction, without the closed-month check.
    ''' </summary>
    Public Sub insert(ByVal cn As Npgsql.NpgsqlConnection)
        padmin.insert(cn, False)
        id = padmin("id")
    End Sub

    Public Sub update()
        If Not padmin.dirty Then Exit Sub
        comprobarMes()
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub delete()
        comprobarMes()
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
        padmin = New Dal.Pg.PropAdmin(Me, "lineas_ajustes", "public")
        If id = Integer.MinValue Then Exit Sub
        Try
            c.Open()
            Me.id = id
            padmin.cargar(c)
            ajuste = Convert.ToInt32(padmin("ajuste"))
            cantidad = Convert.ToDecimal(padmin("cantidad"))
            producto = Convert.ToInt32(padmin("producto"))
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub
End Class
