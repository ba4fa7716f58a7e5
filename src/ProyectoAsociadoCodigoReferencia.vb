''' <summary>
''' A project linked to a reference code (referencias.proyectos_codigos). A project is linked to a
''' code once: linking it again throws LlaveDuplicadaException.
''' </summary>
Public Class ProyectoAsociadoCodigoReferencia
    ''' <summary>
    ''' Receives every value the setters write; insert and delete pass it the connection c.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As Integer
    Private _proyecto As Integer
    Private _codigo As Integer

    <Dal.Prop("id", "int4", True, True, "referencias.proyectos_codigos_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("proyecto", "int4", False, False, "")>
    Public Property proyecto() As Integer
        Get
            Return _proyecto
        End Get
        Set(ByVal value As Integer)
            padmin("proyecto") = value
            _proyecto = value
        End Set
    End Property

    <Dal.Prop("codigo", "int4", False, False, "")>
    Public Property codigo() As Integer
        Get
            Return _codigo
        End Get
        Set(ByVal value As Integer)
            padmin("codigo") = value
            _codigo = value
        End Set
    End Property

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "proyectos_codigos", "referencias")
        ' Integer.MinValue marks a new link; any other value loads that row, converting proyecto
        ' and codigo back to integers.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                proyecto = Convert.ToInt32(padmin("proyecto"))
                codigo = Convert.ToInt32(padmin("codigo"))
                ' Runs after the setters so that the loaded values do not count as edits.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' The key comes from referencias.proyectos_codigos_id_seq and is read back from padmin
            ' once the insert has run.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            ' The connection is closed even when the delete throws; the exception still reaches
            ' the caller.
            c.Close()
        End Try
    End Sub
End Class
