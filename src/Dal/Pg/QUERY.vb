Imports Npgsql
Imports DORSANIA.Dal.Pg

Namespace Dal.Pg
Public Class Query
    Public Shared Function tabla(comando As String,
              Optional nombre As String = "tabla") As DataTable
        Using c As New NpgsqlConnection(ConnString.ConString)
            'Fix, Nulos
            comando = comando.Replace("= NULL", "IS NULL")
            Using co As New NpgsqlCommand(comando, c)
                co.CommandTimeout = 1000
                Try
                    c.Open()
                    Dim t As New DataTable(nombre)
                    Using r As NpgsqlDataReader =
                                co.ExecuteReader()
                        t.Load(r)
                        Return t
                    End Using 'NpgsqlDataReader
                Finally
                    c.Close()
                End Try 'Codigo try/finally
            End Using 'NpgsqlCommand
        End Using 'NpgsqlConnection

    End Function 'Fin de tabla()

    Public Shared Function reader(comando As String) As NpgsqlDataReader
        Dim c As New NpgsqlConnection(ConnString.ConString)
        c.Open()
        'Fix para nulos
        comando = comando.Replace("= NULL", "IS NULL")
        Dim co As New NpgsqlCommand(comando, c)
        'Esto es para que se cierre solo si no te olvidas
        Try
            Return co.ExecuteReader(CommandBehavior.CloseConnection)
        Catch
            c.Dispose()
            Throw
        End Try
    End Function 'Fin de reader

    Public Shared Function scalar(comando As String) As Object
        Dim c As New NpgsqlConnection(ConnString.ConString)
        'Fix para nulos
        comando = comando.Replace("= NULL", "IS NULL")
        Dim co As New NpgsqlCommand(comando, c)
        Try
            c.Open()
            Return co.ExecuteScalar()
        Catch ex As Npgsql.PostgresException
            'ORBSERVAMOS LA EXCEPTION Y ESCUPIMOS UNA PROPIA
            If ex.SqlState.StartsWith("Q3") Then
                Throw New DORSANIA.Exception(ex.Message)
            Else
                Select Case ex.SqlState
                    Case "23505"
                        Throw New LlaveDuplicadaException(ex)
                    Case Else
                End Select
            End If
            'Si no es una de las exceptions que mapea Q3.dal.pg se vuelve a lanzar
            Throw
        Finally
            c.Close()
        End Try
    End Function 'Fin de scalar

    Public Shared Sub non_query(comando As String)
        Dim c As New NpgsqlConnection(ConnString.ConString)
        Dim co As New NpgsqlCommand(comando, c)
        Try
            c.Open()
            co.ExecuteNonQuery()
        Catch ex As Npgsql.PostgresException
            'ORBSERVAMOS LA EXCEPTION Y ESCUPIMOS UNA PROPIA 
            If ex.SqlState.StartsWith("Q3") Then
                Throw New DORSANIA.Exception(ex.Message)
            Else
                Select Case ex.SqlState
                    Case "23505"
                        Throw New LlaveDuplicadaException(ex)
                    Case "23503"
                        Throw New LlaveForaneaException(ex.Message)
                    Case Else
                End Select
            End If
            'Si no es una de las exceptions que mapea Q3.dal.pg se vuelve a lanzar
            Throw
        Finally
            c.Close()
        End Try
    End Sub 'Fin de nonquery

End Class 'Fin de QUERY
End Namespace
