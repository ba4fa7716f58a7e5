''' <summary>
''' Maps one row of motor.productos_tipos_campos onto an object, holding a text nombre and three
''' integer columns besides the key. Every setter mirrors its value into a shared Dal.Pg.PropAdmin,
''' which performs the load, insert, update and delete against the object's own Npgsql connection.
''' That connection is opened at the start of each operation and closed in Finally. Only nombre is
''' checked before a write. update does nothing unless padmin reports changes.
''' </summary>
Public Class CampoTipoProducto
    Private padmin As Dal.Pg.PropAdmin
    Private c As Npgsql.NpgsqlConnection
    <Dal.Prop("id", "integer", True, True, "motor.productos_tipos_campos_id_seq")>
    Public Property id As Integer
        Get
            Return Me._id
        End Get
        Set(value As Integer)
            Me.padmin.Item("id") = value
            Me._id = value
        End Set
    End Property
    <Dal.Prop("nombre", "text", False, False, "")>
    Public Property nombre As String
        Get
            Return Me._nombre
        End Get
        Set(value As String)
            Me.padmin.Item("nombre") = value
            Me._nombre = value
        End Set
    End Property
    <Dal.Prop("opciones", "integer", False, False, "")>
    Public Property opciones As Integer
        Get
            Return Me._opciones
        End Get
        Set(value As Integer)
            Me.padmin.Item("opciones") = value
            Me._opciones = value
        End Set
    End Property
    <Dal.Prop("orden", "integer", False, False, "")>
    Public Property orden As Integer
        Get
            Return Me._orden
        End Get
        Set(value As Integer)
            Me.padmin.Item("orden") = value
            Me._orden = value
        End Set
    End Property
    <Dal.Prop("tipo", "integer", False, False, "")>
    Public Property tipo As Integer
        Get
            Return Me._tipo
        End Get
        Set(value As Integer)
            Me.padmin.Item("tipo") = value
            Me._tipo = value
        End Set
    End Property
    Private _id As Integer
    Private _nombre As String
    Private _opciones As Integer
    Private _orden As Integer
    Private _tipo As Integer

    Public Sub insert()
        ' A Nothing nombre also equals String.Empty in VB, so it is rejected here, before any
        ' connection is opened.
        If nombre = String.Empty Then Throw New CampoRequeridoException("Debe incluir un nombre.", "nombre")
        Try
            c.Open()
            padmin.insert(c, True)
            ' The new key is copied from padmin back through the setter, so later update or delete
            ' calls use the stored row's id.
            Me.id = Convert.ToInt32(padmin("id"))
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' The nombre check sits inside the dirty test, so an unchanged object is never validated
        ' or written.
        If padmin.dirty Then
            If nombre = String.Empty Then Throw New CampoRequeridoException("Debe incluir un nombre.", "nombre")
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
    ''' Passing no id, or Int32.MinValue, gives a blank object whose id stays 0 and whose integer
    ''' fields also stay 0.
    ''' </summary>
    Public Sub New(Optional ByVal id As Int32 = Int32.MinValue)
        Me.c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        Me.padmin = New Dal.Pg.PropAdmin(Me, "productos_tipos_campos", "motor")
        If id <> Int32.MinValue Then
            Try
                Me.c.Open()
                ' The key must be in padmin before cargar runs.
                Me.id = id
                Me.padmin.cargar(Me.c)

                ' If padmin yields DBNull for any of these integer columns, Convert.ToInt32 throws
                ' and construction fails. Finally still closes the connection.
                Me.id = Convert.ToInt32(Me.padmin("id"))
                Me.nombre = Convert.ToString(Me.padmin("nombre"))
                Me.opciones = Convert.ToInt32(Me.padmin("opciones"))
                Me.orden = Convert.ToInt32(Me.padmin("orden"))
                Me.tipo = Convert.ToInt32(Me.padmin("tipo"))
                ' Called after the copies because each setter above also wrote into padmin.
                Me.padmin.reset_modificado()

            Finally
                Me.c.Close()
            End Try
        End If
    End Sub

End Class
