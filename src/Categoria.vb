''' <summary>
''' Product category of the categorias table. Its key is its own name: a varchar id supplied by the
''' caller, with no sequence. Renaming a saved category updates the key, and the products follow
''' it through the foreign key.
''' </summary>
Public Class Categoria
    Implements ICategoriaImportableXls

    Public Const NO_ASIGNADA As String = "< no asignada >"

    Private padmin As Dal.Pg.PropAdmin
    Private c As NpgsqlConnection = New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As String
    Private _grupo As String
    Private _limite_descuento As Decimal
    Private _limite_descuento_tipo As String

    <Dal.Prop("id", "varchar", True, False, "")>
    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("grupo", "varchar", False, False, "")>
    Public Property grupo() As String
        Get
            Return _grupo
        End Get
        Set(ByVal value As String)
            padmin("grupo") = value
            _grupo = value
        End Set
    End Property

    <Dal.Prop("limite_descuento", "numeric", False, False, "")>
    Public Property limite_descuento() As Decimal
        Get
            Return _limite_descuento
        End Get
        Set(ByVal value As Decimal)
            padmin("limite_descuento") = value
            _limite_descuento = value
        End Set
    End Property

    <Dal.Prop("limite_descuento_tipo", "text", False, False, "")>
    Public Property limite_descuento_tipo() As String
        Get
            Return _limite_descuento_tipo
        End Get
        Set(ByVal value As String)
            padmin("limite_descuento_tipo") = value
            _limite_descuento_tipo = value
        End Set
    End Property

    Default ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nueva categoría >: " & id
            Else
                Return "Categoría " & id
            End If
        End Get
    End Property

    Public ReadOnly Property desea_eliminar() As String
        Get
            Return String.Format(My.Resources.DeseaEliminar, "la categoría", id)
        End Get
    End Property

    Public Shared ReadOnly Property desea_eliminar_varias() As String
        Get
            Return String.Format(My.Resources.DeseaEliminarVarios, "las categorías seleccionadas")
        End Get
    End Property

    ''' <summary>
    ''' An empty id builds a new category in the general group with no discount limit (-1). Any
    ''' other id loads that row.
    ''' </summary>
    Public Sub New(Optional ByVal id As String = "")
        padmin = New Dal.Pg.PropAdmin(Me, "categorias", "public")
        padmin.insert_devuelve_id = False

        If id <> "" Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToString(padmin("id"))
                grupo = Convert.ToString(padmin("grupo"))
                limite_descuento = Convert.ToDecimal(padmin("limite_descuento"))
                limite_descuento_tipo = Convert.ToString(padmin("limite_descuento_tipo"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        Else
            grupo = CategoriaGrupo.GENERAL
            limite_descuento = LimitesDescuentoProductos.DESACTIVADO
            limite_descuento_tipo = "porcentaje"
        End If
    End Sub

    Public Sub insert()
        If String.IsNullOrEmpty(id) Then
            Throw New CampoRequeridoException(String.Format(My.Resources.CampoVacio, "Categoría"), "id")
        End If
        Try
            c.Open()
            padmin.insert(c, True)
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        If String.IsNullOrEmpty(id) Then
            Throw New CampoRequeridoException(String.Format(My.Resources.CampoVacio, "Categoría"), "id")
        End If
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

    ''' <summary>
    ''' Saves a category named by an import on the caller's open connection and transaction.
    ''' </summary>
    Public Sub guardar(ByVal cn As NpgsqlConnection) Implements ICategoriaImportableXls.guardar
        padmin.insert(cn, False)
    End Sub

    ''' <summary>
    ''' The categories that can be edited, without the "< no asignada >" one.
    ''' </summary>
    Public Shared Function lista() As DataTable
        Return tablaParametros("SELECT id, id AS nombre, grupo FROM categorias WHERE id <> @p0 ORDER BY id", NO_ASIGNADA)
    End Function

    Public Shared Function listaTodas() As DataTable
        Return Dal.Pg.Query.tabla("SELECT id, grupo, limite_descuento, limite_descuento_tipo FROM categorias ORDER BY id", "tabla")
    End Function

    Public Shared Function listaSeleccion() As DataTable
        Return Dal.Pg.Query.tabla("SELECT id FROM categorias ORDER BY id", "tabla")
    End Function

    ''' <summary>
    ''' Nothing when no category has that name.
    ''' </summary>
    Public Shared Function por_nombre(ByVal nombre As String) As Categoria
        Dim t = tablaParametros("SELECT id FROM categorias WHERE id = @p0", If(nombre, ""))
        If t.Rows.Count = 0 Then Return Nothing
        Return New Categoria(t.Rows(0)("id").ToString)
    End Function

    Public Shared Function existenCamposAdicionales() As Boolean
        Return nz_boolean(Dal.Pg.Query.scalar("SELECT EXISTS (SELECT 1 FROM categorias_campos_adicionales)"))
    End Function

    Public Function listaCamposAdicionales() As DataTable
        Return tablaParametros("SELECT id, nombre, orden FROM categorias_campos_adicionales WHERE categoria = @p0 ORDER BY orden, id", id)
    End Function

    ''' <summary>
    ''' Swaps the order of the extra field with the one before it in this category; the first
    ''' field stays where it is.
    ''' </summary>
    Public Sub subirOrdenCampoAdicional(ByVal idCampo As Integer)
        moverCampoAdicional(idCampo, -1)
    End Sub

    ''' <summary>
    ''' Swaps the order of the extra field with the one after it; the last field stays.
    ''' </summary>
    Public Sub bajarOrdenCampoAdicional(ByVal idCampo As Integer)
        moverCampoAdicional(idCampo, 1)
    End Sub

    Private Sub moverCampoAdicional(ByVal idCampo As Integer, ByVal paso As Integer)
        Dim campos = listaCamposAdicionales()
        Dim pos = -1
        For i = 0 To campos.Rows.Count - 1
            If CInt(campos.Rows(i)("id")) = idCampo Then pos = i
        Next
        If pos = -1 OrElse pos + paso < 0 OrElse pos + paso >= campos.Rows.Count Then Return

        Using cn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            cn.Open()
            Using tr = cn.BeginTransaction()
                ' Orders are renumbered 1..n first, so two fields never share one.
                Using cm As New NpgsqlCommand("UPDATE categorias_campos_adicionales SET orden = @orden WHERE id = @id", cn, tr)
                    cm.Parameters.Add("@orden", NpgsqlTypes.NpgsqlDbType.Integer)
                    cm.Parameters.Add("@id", NpgsqlTypes.NpgsqlDbType.Integer)
                    For i = 0 To campos.Rows.Count - 1
                        Dim nuevo = i + 1
                        If i = pos Then nuevo = pos + paso + 1
                        If i = pos + paso Then nuevo = pos + 1
                        cm.Parameters("@orden").Value = nuevo
                        cm.Parameters("@id").Value = CInt(campos.Rows(i)("id"))
                        cm.ExecuteNonQuery()
                    Next
                End Using
                tr.Commit()
            End Using
        End Using
    End Sub

End Class
