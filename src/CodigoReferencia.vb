''' <summary>
''' Row of referencias.codigos: one code of a reference type (TipoReferencia), with its units
''' (referencias.unidades) and the projects it is linked to.
''' </summary>
Public Class CodigoReferencia

    ''' <summary>
    ''' Built over Me for table codigos in schema referencias; every property setter records its
    ''' value here as well as in the backing field, and reset_modificado clears the changes after a
    ''' load.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' Opened and closed around each call made through padmin; the queries in consulta use a
    ''' connection of their own.
    ''' </summary>
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "referencias.codigos_id_seq")>
    Public Property id() As Integer
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
        Get
            id = _id
        End Get
    End Property
    Private _tipo As Integer
    <Dal.Prop("tipo", "int4", False, False, "")>
    Public Property tipo() As Integer
        Set(value As Integer)
            padmin("tipo") = value
            _tipo = value
        End Set
        Get
            tipo = _tipo
        End Get
    End Property
    Private _codigo As String
    <Dal.Prop("codigo", "text", False, False, "")>
    Public Property codigo() As String
        Set(value As String)
            padmin("codigo") = value
            _codigo = value
        End Set
        Get
            codigo = _codigo
        End Get
    End Property
    Private _descripcion As String
    <Dal.Prop("descripcion", "text", False, False, "")>
    Public Property descripcion() As String
        Set(value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
        Get
            descripcion = _descripcion
        End Get
    End Property
    Private _notas As String
    <Dal.Prop("notas", "text", False, False, "")>
    Public Property notas() As String
        Set(value As String)
            padmin("notas") = value
            _notas = value
        End Set
        Get
            notas = _notas
        End Get
    End Property
    Private _encargado As Integer
    <Dal.Prop("encargado", "int4", False, False, "")>
    Public Property encargado() As Integer
        Set(value As Integer)
            padmin("encargado") = value
            _encargado = value
        End Set
        Get
            encargado = _encargado
        End Get
    End Property
    Private _desactivado As Boolean
    <Dal.Prop("desactivado", "bool", False, False, "")>
    Public Property desactivado() As Boolean
        Set(value As Boolean)
            padmin("desactivado") = value
            _desactivado = value
        End Set
        Get
            desactivado = _desactivado
        End Get
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Reads the id back from padmin after the insert, so a new object carries its stored
            ' key instead of 0.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        ' When nothing has changed since the load or the last reset, no connection is opened at
        ' all.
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
    ''' Integer.MinValue, the same value as Dal.Database.null_int, leaves a new, empty object; any
    ''' other id loads that row.
    ''' </summary>
    Sub New(Optional id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "codigos", "referencias")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The key goes into padmin before cargar, and the lines that follow copy the
                ' columns cargar filled into the properties.
                Me.id = id
                padmin.cargar(c)
                ' Convert.ToInt32 and Convert.ToBoolean throw on DBNull, so tipo and desactivado
                ' must not be NULL; Convert.ToString turns a NULL text column into an empty
                ' string.
                tipo = Convert.ToInt32(padmin("tipo"))
                codigo = Convert.ToString(padmin("codigo"))
                descripcion = Convert.ToString(padmin("descripcion"))
                notas = Convert.ToString(padmin("notas"))
                encargado = Utilidades.nz_integer(padmin("encargado"))
                desactivado = Convert.ToBoolean(padmin("desactivado"))
                ' The setters above marked each column as modified; clearing that makes a freshly
                ' loaded object not dirty, so update does nothing until a property changes.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The code after the highest one of the type ("0009" gives "0010"); "0001" for the first.
    ''' </summary>
    Public Shared Function siguiente(ByVal tipo As Integer) As String
        ' max over text compares strings, so zero-padded codes of equal width are needed: max of
        ' 0009 and 0010 is 0010, but max of 9 and 10 is 9. With no code of the type, max still
        ' returns one row holding NULL, so Rows(0) always exists.
        Dim anterior As String = Utilidades.nz_string(consulta("SELECT max(codigo) FROM referencias.codigos WHERE tipo = @id", tipo).Rows(0)(0))
        If String.IsNullOrEmpty(anterior) Then
            Return "0001"
        Else
            Return Utilidades.inc_correl(anterior)
        End If
    End Function

    Public Function lista_unidades_todas() As DataTable
        ' Uses this object's id; on an object not yet inserted that is still 0, so the query looks
        ' for units with padre = 0.
        Return consulta("SELECT id, codigo, descripcion, desactivada FROM referencias.unidades WHERE padre = @id ORDER BY codigo", id)
    End Function

    ''' <summary>
    ''' Columns id (the link), codigo, descripcion, cerrado and proyecto, as EditarCodigoReferencia
    ''' binds them.
    ''' </summary>
    Public Function proyectos_asociados() As DataTable
        ' The inner join leaves out links whose project row is not found; cerrado is true once the
        ' project has a fecha_fin.
        Return consulta("SELECT pc.id, p.codigo, p.descripcion, p.fecha_fin IS NOT NULL AS cerrado, p.id AS proyecto " &
            "FROM referencias.proyectos_codigos pc JOIN proyectos p ON pc.proyecto = p.id WHERE pc.codigo = @id ORDER BY p.codigo", id)
    End Function

    ''' <summary>
    ''' Uses its own connection rather than c, so the Shared siguiente can call it; Fill opens the
    ''' closed connection and closes it again.
    ''' </summary>
    Private Shared Function consulta(ByVal sql As String, ByVal id As Integer) As DataTable
        Dim t As New DataTable("tabla")
        Using cn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            Dim cmd As New NpgsqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("id", id)
            Using da As New NpgsqlDataAdapter(cmd)
                da.Fill(t)
            End Using
        End Using
        Return t
    End Function

End Class
