Imports Npgsql

Public Class CategoriaGrupo

    Public Const GENERAL As String = "< general >"
    Public Const TODO As String = "< todo >"

    Private padmin As Dal.Pg.PropAdmin
    Private c As NpgsqlConnection = New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As String
    <Dal.Prop("id", "varchar", True, False, "")>
    Public Shadows Property id() As String
        Get
            Return _id
        End Get

        Set(ByVal Value As String)
            ' The value goes into padmin as well as the field. The database calls below hand the
            ' connection only to padmin, so setting the field alone would not reach them.
            padmin.item("id") = Value
            _id = Value
        End Set

    End Property

    ''' <summary>
    ''' This is the default indexed property. For a group with id "A", grupo(True) yields "&lt;
    ''' nuevo grupo &gt;: A" and grupo(False) yields "Grupo A".
    ''' </summary>
    Default ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo = True Then
                Return "< nuevo grupo >: " & id
            Else
                Return "Grupo " & id
            End If
        End Get
    End Property

    Public Shadows Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
        Finally
            c.Close()
        End Try
    End Sub

    Public Shadows Sub update()

        ' When padmin reports no pending changes, the round trip is skipped. The constructor
        ' clears that state after assigning the id.
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Shadows Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Catch ex As Exception
            Throw ex
        Finally
            c.Close()
        End Try

    End Sub

    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla("SELECT id FROM categorias_grupos ORDER BY id", "tabla")
    End Function

    ''' <summary>
    ''' Incluye un registro de Todos.
    ''' </summary>
    Public Shared Function listaTodo() As DataTable
        Return Dal.Pg.Query.tabla(String.Format("SELECT id, valor FROM (SELECT '*' AS id, '{0}' AS valor UNION ALL SELECT id, id AS valor FROM categorias_grupos) base ORDER BY id", TODO), "tabla")
    End Function

    '''<summary>Construye una copia nueva. Si no se especifica el ID, se devuelve
    '''un objeto sin datos. De lo contrario se devuelve una referencia a un objeto
    '''existente en el Dbase.</summary>
    Public Sub New(Optional ByVal id As String = "")
        '' Inicializar padmin SIEMPRE.
        padmin = New Dal.Pg.PropAdmin(Me, "categorias_grupos", "public")
        padmin.insert_devuelve_id = False

        ' An empty id, which is the default, leaves a blank object. Otherwise the id is assigned
        ' and the modification state is reset, so an update with no further changes does nothing.
        If id <> "" Then
            Try
                c.Open()
                Me.id = id
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

End Class
