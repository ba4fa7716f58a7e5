''' <summary>
''' Maps one row of public.listas_precios_categorias, which holds a category text and a redondeo
''' integer for a lista_precios. Each property setter writes its value into the PropAdmin item under
''' the column named in its Dal.Prop attribute, and also into the backing field, so the admin and
''' the getters stay in step. The constructor either leaves a blank instance or loads a row by id.
''' Insert, update and delete each open the instance's own connection, pass it to PropAdmin and
''' close it in Finally, even when the call throws.
''' </summary>
Public Class CategoriaRedondeo
    Private padmin As Dal.Pg.PropAdmin
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _categoria As String
    <Dal.Prop("categoria", "varchar", False, False, "")>
    Public Property categoria() As String
        Get
            Return _categoria
        End Get
        Set(ByVal Value As String)
            padmin.item("categoria") = Value
            _categoria = Value
        End Set
    End Property

    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "listas_precios_categorias_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin.item("id") = Value
            _id = Value
        End Set
    End Property

    Private _lista_precios As Integer
    <Dal.Prop("lista_precios", "int4", False, False, "")>
    Public Property lista_precios() As Integer
        Get
            Return _lista_precios
        End Get
        Set(ByVal Value As Integer)
            padmin.item("lista_precios") = Value
            _lista_precios = Value
        End Set
    End Property

    Private _redondeo As Integer
    <Dal.Prop("redondeo", "int4", False, False, "")>
    Public Property redondeo() As Integer
        Get
            Return _redondeo
        End Get
        Set(ByVal Value As Integer)
            padmin.item("redondeo") = Value
            _redondeo = Value
        End Set
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copies the id that PropAdmin holds after the insert back through the setter, so the
            ' field and the admin both carry the stored key.
            id = padmin.item("id")
        Finally
            c.Close()
        End Try

    End Sub

    Public Sub update()
        ' Returns without opening the connection when PropAdmin reports no pending change.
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

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "listas_precios_categorias", "public")
        ' Integer.MinValue marks a new, unsaved record: no query runs and every field keeps its
        ' default.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)

                Me.categoria = Convert.ToString(padmin.item("categoria"))
                Me.id = Convert.ToInt32(padmin.item("id"))
                Me.lista_precios = Convert.ToInt32(padmin.item("lista_precios"))
                Me.redondeo = Convert.ToInt32(padmin.item("redondeo"))

                ' Runs after the copy-back setters, which themselves write into PropAdmin, so the
                ' loaded values are not left marked as modified.
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
