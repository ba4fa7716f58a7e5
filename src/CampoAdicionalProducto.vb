''' <summary>
''' Maps one row of the public.productos_campos_adicionales table onto an object whose four
''' properties mirror its columns. Each setter hands the value to a Dal.Pg.PropAdmin first and then
''' stores it in a private field, so padmin and the fields carry the same values. New either returns
''' a blank instance or, given an id, loads that row through padmin.cargar. The insert, update and
''' delete methods each open the instance's own connection around a single padmin call and close it
''' in a Finally block, so a failed call still releases the connection.
''' </summary>
Public Class CampoAdicionalProducto
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' Each instance owns one connection, built from the shared connection string when the object
    ''' is created, and no method leaves it open after returning.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _campo As Integer
    Private _id As Integer
    Private _producto As Integer
    Private _valor As String

    <Dal.Prop("campo", "int4", False, False, "")>
    Public Property campo() As Integer
        Get
            Return Me._campo
        End Get
        Set(ByVal value As Integer)
            ' Because padmin is written before the field, the field keeps its previous value if
            ' the padmin assignment throws.
            Me.padmin("campo") = value
            Me._campo = value
        End Set
    End Property

    <Dal.Prop("id", "int4", True, True, "productos_campos_adicionales_id_seq")>
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            Me.padmin("id") = value
            Me._id = value
        End Set
    End Property

    <Dal.Prop("producto", "int4", False, False, "")>
    Public Property producto() As Integer
        Get
            Return Me._producto
        End Get
        Set(ByVal value As Integer)
            Me.padmin("producto") = value
            Me._producto = value
        End Set
    End Property

    <Dal.Prop("valor", "text", False, False, "")>
    Public Property valor() As String
        Get
            Return Me._valor
        End Get
        Set(ByVal value As String)
            Me.padmin("valor") = value
            Me._valor = value
        End Set
    End Property

    ''' <summary>
    ''' Inserta el registro activo en la tabla PRODUCTOS_CAMPOS_ADICIONALES
    ''' </summary>
    Public Sub insert()
        Try
            Me.c.Open()
            Me.padmin.insert(Me.c, True)
            ' Takes the key that padmin holds after the insert and routes it through the id
            ' setter, converting implicitly from whatever type padmin returns.
            Me.id = Me.padmin("id")
        Finally
            Me.c.Close()
        End Try

    End Sub

    ''' <summary>
    ''' actualiza el registro activo de la tabla PRODUCTOS_CAMPOS_ADICIONALES
    ''' </summary>
    Public Sub update()
        If Not Me.padmin.dirty Then Exit Sub

        Try
            Me.c.Open()
            Me.padmin.update(Me.c)
        Finally
            Me.c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Borra el registro activo de la tabla PRODUCTOS_CAMPOS_ADICIONALES
    ''' </summary>
    Public Sub delete()
        Try
            Me.c.Open()
            Me.padmin.delete(Me.c)
        Finally
            Me.c.Close()
        End Try

    End Sub

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        Me.padmin = New Dal.Pg.PropAdmin(Me, "productos_campos_adicionales", "public")

        ' Integer.MinValue is the sentinel for "nothing to load", so New() with no argument yields
        ' an unsaved instance whose fields hold their type defaults.
        If id = Integer.MinValue Then Exit Sub

        Try
            Me.c.Open()

            Me.id = id
            Me.padmin.cargar(Me.c)

            Me.campo = Convert.ToInt32(Me.padmin("campo"))
            Me.id = Convert.ToInt32(Me.padmin("id"))
            Me.producto = Convert.ToInt32(Me.padmin("producto"))
            Me.valor = Convert.ToString(Me.padmin("valor"))
            Me.padmin.reset_modificado()
        Finally
            Me.c.Close()
        End Try

    End Sub

End Class
