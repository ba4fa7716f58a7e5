''' <summary>
''' Bank row in public.bancos: a name and the abbreviation that accounts and transaction series
''' show.
''' </summary>
Public Class Banco
    ''' <summary>
    ''' Created in the constructor over public.bancos; each setter records its column here before
    ''' update or insert reads it.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As Integer
    Private _nombre As String
    Private _abreviatura As String

    <Dal.Prop("id", "int4", True, True, "bancos_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("nombre", "varchar", False, False, "")>
    Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    <Dal.Prop("abreviatura", "varchar", False, False, "")>
    Public Property abreviatura() As String
        Get
            Return _abreviatura
        End Get
        Set(ByVal value As String)
            padmin("abreviatura") = value
            _abreviatura = value
        End Set
    End Property

    Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "bancos", "public")
        ' Any id other than Integer.MinValue loads the row, while the default leaves an empty,
        ' unsaved bank.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                ' id is assigned just before so cargar targets that row, and Finally closes the
                ' connection even if loading throws.
                padmin.cargar(c)
                nombre = Convert.ToString(padmin("nombre"))
                abreviatura = Convert.ToString(padmin("abreviatura"))
                ' Without this reset, the assignments above would leave every column marked as
                ' changed.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            ' For example, nombre "Central" gives "< nuevo banco >: Central" when nuevo is True
            ' and "Banco Central" otherwise.
            If nuevo Then
                Return "< nuevo banco >: " & nombre
            Else
                Return "Banco " & nombre
            End If
        End Get
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copies the key assigned at insert into id, which also writes it back into padmin.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' An unchanged bank skips the connection entirely.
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
    ''' Columns id, abreviatura, nombre: ListaBancos shows column 2 and keys on column 0.
    ''' </summary>
    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla("SELECT id, abreviatura, nombre FROM bancos ORDER BY nombre", "tabla")
    End Function

    Public Shared Function lista_completa() As DataTable
        ' This returns the same rows and order as lista, but with nombre before abreviatura, so
        ' code that reads columns by position sees a different layout.
        Return Dal.Pg.Query.tabla("SELECT id, nombre, abreviatura FROM bancos ORDER BY nombre", "tabla")
    End Function
End Class
