''' <summary>
''' Maps one option of a product-type list, stored in motor.productos_tipos_listas_opciones. Its
''' lista property holds the id of the owning ListaTipoProducto, and that list reads these rows back
''' through its opciones() query. Every setter mirrors its value into a Dal.Pg.PropAdmin, which
''' loads the row and performs insert, update and delete on the object's own Npgsql connection. The
''' connection is opened at the start of each operation and closed in Finally.
''' </summary>
Public Class OpcionListaTipoProducto
    Private padmin As Dal.Pg.PropAdmin
    Private c As Npgsql.NpgsqlConnection
    <Dal.Prop("fragmento_codigo", "text", False, False, "")>
    Public Property fragmento_codigo As String
        Get
            Return Me._fragmento_codigo
        End Get
        Set(ByVal value As String)
            Me.padmin.Item("fragmento_codigo") = value
            Me._fragmento_codigo = value
        End Set
    End Property
    <Dal.Prop("fragmento_nombre", "text", False, False, "")>
    Public Property fragmento_nombre As String
        Get
            Return Me._fragmento_nombre
        End Get
        Set(ByVal value As String)
            Me.padmin.Item("fragmento_nombre") = value
            Me._fragmento_nombre = value
        End Set
    End Property
    <Dal.Prop("id", "integer", True, True, "motor.productos_tipos_listas_opciones_id_seq")>
    Public Property id As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            Me.padmin.Item("id") = value
            Me._id = value
        End Set
    End Property
    <Dal.Prop("lista", "integer", False, False, "")>
    Public Property lista As Integer
        Get
            Return Me._lista
        End Get
        Set(ByVal value As Integer)
            Me.padmin.Item("lista") = value
            Me._lista = value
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
    Private _fragmento_codigo As String
    Private _fragmento_nombre As String
    Private _id As Integer
    Private _lista As Integer
    Private _nombre As String

    Public Sub insert()
        ' Only nombre is required, and a Nothing nombre fails too because VB compares it equal to
        ' String.Empty. lista is not checked, so an option with lista 0 can still be inserted.
        If nombre = String.Empty Then Throw New CampoRequeridoException("nombre", "nombre")
        Try
            c.Open()
            padmin.insert(c, True)
            ' The new key is read back from padmin and set through the property, so a later update
            ' or delete hits the inserted row.
            Me.id = Convert.ToInt32(padmin("id"))
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' An unchanged option is neither validated nor written.
        If padmin.dirty Then
            If nombre = String.Empty Then Throw New CampoRequeridoException("nombre", "nombre")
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
    ''' Int32.MinValue, the default, skips loading. id and lista then stay 0 until they are set.
    ''' </summary>
    Public Sub New(Optional ByVal id As Int32 = Int32.MinValue)
        Me.c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        Me.padmin = New Dal.Pg.PropAdmin(Me, "productos_tipos_listas_opciones", "motor")
        If id <> Int32.MinValue Then
            Try
                Me.c.Open()
                ' id is written before cargar so that padmin knows which row to load.
                Me.id = id
                Me.padmin.cargar(Me.c)

                ' Convert.ToString turns Nothing or DBNull into an empty string, so a missing
                ' fragment loads as empty.
                Me.fragmento_codigo = Convert.ToString(Me.padmin("fragmento_codigo"))
                Me.fragmento_nombre = Convert.ToString(Me.padmin("fragmento_nombre"))
                Me.id = Convert.ToInt32(Me.padmin("id"))
                ' Convert.ToInt32 throws on DBNull, so an option row without a lista cannot be
                ' loaded. Finally still closes the connection.
                Me.lista = Convert.ToInt32(Me.padmin("lista"))
                Me.nombre = Convert.ToString(Me.padmin("nombre"))
                ' Called after all the copies, because each setter above also wrote into padmin.
                Me.padmin.reset_modificado()

            Finally
                Me.c.Close()
            End Try
        End If
    End Sub

End Class
