Imports DORSANIA.Dal
Imports Npgsql

Public Class Titulo
    Private padmin As Pg.PropAdmin
    Private c As New NpgsqlConnection(Pg.ConnString.ConString)
    Private _id As String
    <Prop("id", "varchar", True)>
    Public Property id As String
        Get
            Return _id
        End Get
        Set(value As String)
            padmin("id") = value
            _id = value
        End Set
    End Property

    Public Sub insert()
        ' Open sits before the Try here, so a failed Open propagates without Close being called.
        c.Open()
        Try
            padmin.insert(c, True)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' Only touches the database when padmin reports a change since the constructor's
        ' reset_modificado.
        If padmin.dirty Then
            c.Open()
            Try
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub delete()
        c.Open()
        Try
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Shared Function lista() As DataTable
        Return Pg.Query.tabla(sql_lista(), "tabla")
    End Function
    Private Shared Function sql_lista() As String
        Dim buffer As String = ""
        buffer += "SELECT   titulos.id "
        buffer += "FROM     titulos "
        buffer += "ORDER BY titulos.id; "
        Return buffer
    End Function
    ''' <summary>
    ''' An empty string means nothing is loaded; any other value is looked up as the key.
    ''' </summary>
    Public Sub New(Optional ByVal id As String = "")
        padmin = New Pg.PropAdmin(Me, "titulos", "public")
        If id <> "" Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                ' Reassigns id from the loaded row, and reset_modificado then clears the change
                ' those assignments recorded.
                Me.id = Convert.ToString(padmin("id"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
