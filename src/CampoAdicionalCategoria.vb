' Maps one row of public.categorias_campos_adicionales onto an object. Each property setter writes
' its value both into the PropAdmin column map and into a private backing field. insert, update
' and delete then push that map through the instance's own connection. Passing an id to the
' constructor loads that row, while the default Integer.MinValue gives an unsaved object that
' insert must store first.
#Region "Imports"
Imports Npgsql
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
#End Region

Public Class CampoAdicionalCategoria

#Region "Campos y Constructores"

    Dim padmin As Pg.PropAdmin
    ''' <summary>
    ''' Each instance holds its own connection. Every database method opens it and closes it in
    ''' Finally, so it is closed again even when PropAdmin throws.
    ''' </summary>
    Dim c As New NpgsqlConnection(ConnString.ConString)
#End Region

    <Prop("categoria", "varchar")>
    Public Property categoria As String
        Get
            Return _categoria
        End Get
        Set(ByVal value As String)
            padmin("categoria") = value
            _categoria = value
        End Set
    End Property

    <Prop("id", "int4", PrimaryKey:=True, Autoincrement:=True, Secuencia:="categorias_campos_adicionales_id_seq")>
    Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Prop("nombre", "text")>
    Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    <Prop("orden", "int4")>
    Public Property orden As Integer
        Get
            Return _orden
        End Get
        Set(ByVal value As Integer)
            padmin("orden") = value
            _orden = value
        End Set
    End Property

    Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copies the key produced from categorias_campos_adicionales_id_seq back into id, so
            ' later update or delete calls address the new row.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Sub update()
        ' Skips the round trip entirely when padmin reports no changed column.
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New PropAdmin(Me, "categorias_campos_adicionales", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The key is placed in padmin before cargar, so padmin holds the key of the row
                ' being requested.
                Me.id = id
                padmin.cargar(c)
                'Generado
                categoria = Convert.ToString(padmin("categoria"))
                ' Each loaded value is copied through its property so the backing fields match
                ' padmin. Because these setters also write into padmin, padmin.reset_modificado
                ' follows the copies.
                Me.id = Convert.ToInt32(padmin("id"))
                nombre = Convert.ToString(padmin("nombre"))
                orden = Convert.ToInt32(padmin("orden"))
                'FinGenerado
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Private _categoria As String
    Private _id As Integer
    Private _nombre As String
    Private _orden As Integer
End Class
