''' <summary>
''' Maps a row of public.listas_precios_categorias holding a porcentaje and redondeo for one
''' categoria within one lista_precios, and offers two shared lookups by category. Each setter
''' writes both its field and the PropAdmin entry, and insert, update and delete each open and close
''' the instance's own connection. Loading by id copies the PropAdmin values into the properties and
''' then resets the modified state.
''' </summary>
Public Class ListaPreciosCategoria
    ''' <summary>
    ''' Returns the rows of the qry_lineas_categorias_redondeo resource query for a category,
    ''' rendered as a literal by fix, in a DataTable named tabla.
    ''' </summary>
    Shared Function lineas(ByVal categoria As String) As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_categorias_redondeo, fix(categoria, True, False)), "tabla")
    End Function
    ''' <summary>
    ''' Finds the record for a category and price list pair. When the lookup yields 0 it returns
    ''' Nothing; otherwise it loads the record through the constructor.
    ''' </summary>
    Shared Function segun_categoria(ByVal categoria As String, ByVal lista As Integer) As ListaPreciosCategoria
        Dim id As Integer = nz_integer(Dal.Pg.Query.scalar(String.Format("SELECT id FROM listas_precios_categorias WHERE categoria={0} AND lista_precios={1}", fix(categoria, True, False), fix(lista, True, False))))
        If id = 0 Then Return Nothing
        Return New ListaPreciosCategoria(id)
    End Function
    <Dal.Prop("categoria", "varchar", False, False, "")>
    Public Property categoria As String
        Get
            Return _categoria
        End Get
        Set(value As String)
            padmin("categoria") = value
            _categoria = value
        End Set
    End Property
    Private _categoria As String
    <Dal.Prop("id", "int4", True, True, "listas_precios_categorias_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    Private _id As Integer
    <Dal.Prop("lista_precios", "int4", False, False, "")>
    Public Property lista_precios As Integer
        Get
            Return _lista_precios
        End Get
        Set(value As Integer)
            padmin("lista_precios") = value
            _lista_precios = value
        End Set
    End Property
    Private _lista_precios As Integer
    <Dal.Prop("porcentaje", "numeric", False, False, "")>
    Public Property porcentaje As Decimal
        Get
            Return _porcentaje
        End Get
        Set(value As Decimal)
            padmin("porcentaje") = value
            _porcentaje = value
        End Set
    End Property
    Private _porcentaje As Decimal
    <Dal.Prop("redondeo", "int4", False, False, "")>
    Public Property redondeo As Integer
        Get
            Return _redondeo
        End Get
        Set(value As Integer)
            padmin("redondeo") = value
            _redondeo = value
        End Set
    End Property
    Private _redondeo As Integer
    Private padmin As Dal.Pg.PropAdmin
    Private c As Npgsql.NpgsqlConnection
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Reads back the sequence-generated id so the property reflects the new row.
            Me.id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        ' Writes only when a mapped property has changed since loading or the last reset.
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
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        padmin = New Dal.Pg.PropAdmin(Me, "listas_precios_categorias", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id is set first because cargar loads the row matching the id held by
                ' PropAdmin.
                Me.id = id
                padmin.cargar(c)
                categoria = Convert.ToString(padmin("categoria"))
                Me.id = Convert.ToInt32(padmin("id"))
                lista_precios = Convert.ToInt32(padmin("lista_precios"))
                porcentaje = Convert.ToDecimal(padmin("porcentaje"))
                redondeo = Convert.ToInt32(padmin("redondeo"))
                ' Clears the modified marks left by the setters above, so a freshly loaded record
                ' is not dirty and update does nothing until a property changes.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
