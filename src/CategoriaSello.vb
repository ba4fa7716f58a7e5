''' <summary>
''' Stamp category (motor.categorias_sellos). Its key is its own name; deleting one moves its
''' stamps to the "&lt; general &gt;" category (the foreign key's default).
''' </summary>
Public Class CategoriaSello

    Private padmin As Dal.Pg.PropAdmin
    Private c As NpgsqlConnection = New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As String
    <Dal.Prop("id", "varchar", True, False, "")>
    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal Value As String)
            padmin("id") = Value
            _id = Value
        End Set
    End Property

    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nueva categoría >: " & id
            Else
                Return "Categoría de sellos " & id
            End If
        End Get
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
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
    ''' Columns id and nombre (both the category's name).
    ''' </summary>
    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla("SELECT id, id AS nombre FROM motor.categorias_sellos ORDER BY id", "tabla")
    End Function

    Public Sub New(Optional ByVal id As String = "")
        padmin = New Dal.Pg.PropAdmin(Me, "categorias_sellos", "motor")
        ' The caller supplies the key, so insert reads no generated id back.
        padmin.insert_devuelve_id = False
        If id <> "" Then
            Me.id = id
            padmin.reset_modificado()
        End If
    End Sub

End Class
