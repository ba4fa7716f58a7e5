''' <summary>
''' Where one destination column of an import profile takes its value from
''' (importar.perfiles_columnas): the source column's 1-based index, or else its header text.
''' </summary>
Public Class ColumnaPerfilImportacion
    ''' <summary>
    ''' Built over Me for perfiles_columnas in schema importar; each setter also records its value
    ''' here, and update runs only when padmin is dirty.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    ''' <summary>
    ''' Backing fields; each setter keeps its field equal to the value it writes into padmin.
    ''' </summary>
    Private _id As Integer
    Private _perfil As Integer
    Private _columna_destino As String
    Private _columna_destino_descripcion As String
    Private _columna_origen As String
    Private _indice_columna As Integer

    <Dal.Prop("id", "int4", True, True, "importar.perfiles_columnas_id_seq")>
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

    <Dal.Prop("columna_destino", "varchar", False, False, "")>
    Public Property columna_destino() As String
        Get
            Return _columna_destino
        End Get
        Set(ByVal value As String)
            padmin("columna_destino") = value
            _columna_destino = value
        End Set
    End Property

    <Dal.Prop("columna_destino_descripcion", "varchar", False, False, "")>
    Public Property columna_destino_descripcion() As String
        Get
            Return _columna_destino_descripcion
        End Get
        Set(ByVal value As String)
            padmin("columna_destino_descripcion") = value
            _columna_destino_descripcion = value
        End Set
    End Property

    <Dal.Prop("columna_origen", "varchar", False, False, "")>
    Public Property columna_origen() As String
        Get
            Return _columna_origen
        End Get
        Set(ByVal value As String)
            padmin("columna_origen") = value
            _columna_origen = value
        End Set
    End Property

    ''' <summary>
    ''' Integer.MinValue stores NULL: the column is then found by its header text.
    ''' </summary>
    <Dal.Prop("indice_columna", "int4", False, False, "")>
    Public Property indice_columna() As Integer
        Get
            Return _indice_columna
        End Get
        Set(ByVal value As Integer)
            padmin("indice_columna") = value
            _indice_columna = value
        End Set
    End Property

    ''' <summary>
    ''' With the default Integer.MinValue the constructor returns at once: no connection is opened
    ''' and every field keeps its default, 0 or Nothing.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "perfiles_columnas", "importar")
        If id = Integer.MinValue Then Return
        Try
            c.Open()
            ' The key is set before cargar; the properties below are then filled from the columns
            ' cargar loaded.
            Me.id = id
            padmin.cargar(c)
            ' Convert.ToInt32 throws on DBNull, so perfil must be non-NULL for the load to
            ' succeed.
            perfil = Convert.ToInt32(padmin("perfil"))
            ' Convert.ToString turns a NULL column into an empty string, so a missing description
            ' or header loads as empty rather than Nothing.
            columna_destino = Convert.ToString(padmin("columna_destino"))
            columna_destino_descripcion = Convert.ToString(padmin("columna_destino_descripcion"))
            columna_origen = Convert.ToString(padmin("columna_origen"))
            indice_columna = Convert.ToInt32(padmin("indice_columna"))
            ' Every setter above marked its column as modified; resetting here keeps a freshly
            ' loaded object from counting as dirty.
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' Returns before opening the connection when no property has changed since the load.
        If Not padmin.dirty Then Exit Sub
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub
End Class
