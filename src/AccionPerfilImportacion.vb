''' <summary>
''' One step of an import profile (importar.perfiles_acciones): an SQL command run, in orden,
''' after the file's rows were loaded into the temporary table importar_datos.
''' </summary>
Public Class AccionPerfilImportacion
    ''' <summary>
    ''' Built in the constructor over importar.perfiles_acciones; every property setter also writes
    ''' its column here, and insert, update and delete all work through it.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' Each instance has its own connection, which is opened and closed around every database call,
    ''' so no connection stays open between calls.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As Integer
    Private _perfil As Integer
    Private _orden As Integer
    Private _descripcion As String
    Private _comando As String

    <Dal.Prop("id", "int4", True, True, "importar.perfiles_acciones_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("perfil", "int4", False, False, "")>
    Public Property perfil() As Integer
        Get
            Return _perfil
        End Get
        Set(ByVal value As Integer)
            padmin("perfil") = value
            _perfil = value
        End Set
    End Property

    <Dal.Prop("orden", "int4", False, False, "")>
    Public Property orden() As Integer
        Get
            Return _orden
        End Get
        Set(ByVal value As Integer)
            padmin("orden") = value
            _orden = value
        End Set
    End Property

    <Dal.Prop("descripcion", "varchar", False, False, "")>
    Public Property descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property

    <Dal.Prop("comando", "text", False, False, "")>
    Public Property comando() As String
        Get
            Return _comando
        End Get
        Set(ByVal value As String)
            padmin("comando") = value
            _comando = value
        End Set
    End Property

    ''' <summary>
    ''' The default property, indexed by nuevo, picks the prefix: with descripcion "Limpiar" it
    ''' gives "&lt; nueva acción &gt;: Limpiar" for True and "Acción Limpiar" for False.
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then Return "< nueva acción >: " & descripcion
            Return "Acción " & descripcion
        End Get
    End Property

    ''' <summary>
    ''' Integer.MinValue means a new step; any other id loads that row.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "perfiles_acciones", "importar")
        ' For a new step, every field keeps its default and no connection is opened.
        If id = Integer.MinValue Then Return
        Try
            c.Open()
            ' The id is set first so that cargar reads this row.
            Me.id = id
            padmin.cargar(c)
            ' Each setter here writes the loaded value back into padmin, which marks that column
            ' as modified.
            perfil = Convert.ToInt32(padmin("perfil"))
            orden = Convert.ToInt32(padmin("orden"))
            descripcion = Convert.ToString(padmin("descripcion"))
            comando = Convert.ToString(padmin("comando"))
            ' Clears those marks so a freshly loaded step is not dirty; update would otherwise
            ' rewrite an unchanged row.
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Reads the generated key back from padmin; the id setter stores it in padmin again as
            ' well.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' With nothing modified, the method returns before any connection is opened.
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
End Class
