''' <summary>
''' Stores one row of relaciones_insumos tying a padre to a hijo at a given nivel, plus an insumo
''' reference. The four-argument constructor fills a new relation in memory for insert(c), which
''' writes on the caller's connection, as InsumoProducto.insert does inside its transaction. The id
''' constructor creates the class's own connection and can load an existing row.
''' </summary>
Public Class RelacionInsumo
    Sub New(padre As Integer, hijo As Integer, nivel As Integer, insumo As Integer)
        ' The padmin field initializer has already run at this point, so each setter can record
        ' its value in padmin.
        Me.padre = padre
        Me.hijo = hijo
        Me.nivel = nivel
        Me.insumo = insumo
    End Sub
    Public Sub insert(c As Npgsql.NpgsqlConnection)
        padmin.insert(c, False)
        ' Takes back the generated id; no connection is opened or closed here, so the caller's
        ' transaction covers the write.
        Me.id = padmin.Item("id")
    End Sub
#Region "Modelo"

    Private padmin As New Dal.Pg.PropAdmin(Me, "relaciones_insumos", "public")
    ''' <summary>
    ''' Unlike the other model classes, c is created in the id constructor rather than at its
    ''' declaration; the four-argument constructor leaves it unset.
    ''' </summary>
    Private c As Npgsql.NpgsqlConnection
    Private _hijo As Integer
    Private _nivel As Integer
    Private _insumo As Integer
    Private _id As Integer
    Private _padre As Integer

    <Dal.Prop("hijo", "int4", False, False, "")> Public Property hijo As Integer
        Get
            Return _hijo
        End Get
        Set
            padmin.Item("hijo") = Value
            _hijo = Value
        End Set
    End Property

    <Dal.Prop("nivel", "int4", False, False, "")> Public Property nivel As Integer
        Get
            Return _nivel
        End Get
        Set
            padmin.Item("nivel") = Value
            _nivel = Value
        End Set
    End Property

    <Dal.Prop("insumo", "int4", False, False, "")> Public Property insumo As Integer
        Get
            Return _insumo
        End Get
        Set
            padmin.Item("insumo") = Value
            _insumo = Value
        End Set
    End Property

    <Dal.Prop("id", "int4", True, True, "relaciones_insumos_id_seq")> Public Property id As Integer
        Get
            Return _id
        End Get
        Set
            padmin.Item("id") = Value
            _id = Value
        End Set
    End Property

    <Dal.Prop("padre", "int4", False, False, "")> Public Property padre As Integer
        Get
            Return _padre
        End Get
        Set
            padmin.Item("padre") = Value
            _padre = Value
        End Set
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            Me.id = padmin.Item("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        If Not padmin.dirty Then Exit Sub
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Sub New(Optional id As Integer = Integer.MinValue)
        ' Created before the sentinel check, so even an empty instance has a connection for
        ' insert, update and delete.
        c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        If id = Integer.MinValue Then Exit Sub
        Try
            c.Open()
            ' padmin needs the key before cargar runs.
            Me.id = id
            padmin.cargar(c)

            Me.hijo = Convert.ToInt32(padmin.Item("hijo"))
            Me.nivel = Convert.ToInt32(padmin.Item("nivel"))
            Me.insumo = Convert.ToInt32(padmin.Item("insumo"))
            Me.id = Convert.ToInt32(padmin.Item("id"))
            Me.padre = Convert.ToInt32(padmin.Item("padre"))

            ' Follows the copies so loading does not mark the relation as changed.
            padmin.reset_modificado()

        Finally
            c.Close()
        End Try

    End Sub

#End Region


End Class
