''' <summary>
''' Maps one row of motor.productos_tipos_listas, a named list whose options are rows of
''' motor.productos_tipos_listas_opciones that point back to it through their lista column. Setters
''' mirror each value into a Dal.Pg.PropAdmin. That padmin loads the row in the constructor and
''' writes it in insert, update and delete over the object's own Npgsql connection. The connection
''' is closed in Finally after each call.
''' </summary>
Public Class ListaTipoProducto
    Private padmin As Dal.Pg.PropAdmin
    Private c As Npgsql.NpgsqlConnection
    <Dal.Prop("descripcion", "text", False, False, "")>
    Public Property descripcion As String
        Get
            Return Me._descripcion
        End Get
        Set(ByVal value As String)
            Me.padmin.Item("descripcion") = value
            Me._descripcion = value
        End Set
    End Property
    <Dal.Prop("id", "integer", True, True, "motor.productos_tipos_listas_id_seq")>
    Public Property id As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            Me.padmin.Item("id") = value
            Me._id = value
        End Set
    End Property
    <Dal.Prop("nombre", "text", False, False, "")>
    Public Property nombre As String
        Get
            Return Me._nombre
        End Get
        Set(ByVal value As String)
            Me.padmin.Item("nombre") = value
            Me._nombre = value
        End Set
    End Property
    Private _descripcion As String
    Private _id As Integer
    Private _nombre As String
    ''' <summary>
    ''' No field is checked here, so a list can be inserted with an empty or Nothing nombre.
    ''' </summary>
    Public Sub insert()

        Try
            c.Open()
            padmin.insert(c, True)
            ' The key is copied back from padmin so that opciones() and later updates use the
            ' stored row's id.
            Me.id = Convert.ToInt32(padmin("id"))
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' Nothing is written unless padmin reports a change.
        If padmin.dirty Then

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
    Public Sub New(Optional ByVal id As Int32 = Int32.MinValue)
        Me.c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        Me.padmin = New Dal.Pg.PropAdmin(Me, "productos_tipos_listas", "motor")
        ' Without an id the constructor loads nothing, and id stays 0 until insert sets it.
        If id <> Int32.MinValue Then
            Try
                Me.c.Open()
                ' The key goes into padmin before cargar runs.
                Me.id = id
                Me.padmin.cargar(Me.c)

                Me.descripcion = Convert.ToString(Me.padmin("descripcion"))
                Me.id = Convert.ToInt32(Me.padmin("id"))
                Me.nombre = Convert.ToString(Me.padmin("nombre"))
                ' Called after the copies, since each setter above also wrote into padmin.
                Me.padmin.reset_modificado()

            Finally
                Me.c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The options of this list, for its editor.
    ''' </summary>
    Public Function opciones() As DataTable
        ' id is passed as the value for @p0. The columns returned are the same ones
        ' OpcionListaTipoProducto maps, so each row can be turned into that class by its id.
        Return tablaParametros("SELECT id, nombre, fragmento_codigo, fragmento_nombre FROM motor.productos_tipos_listas_opciones WHERE lista = @p0 ORDER BY nombre", id)
    End Function
End Class
