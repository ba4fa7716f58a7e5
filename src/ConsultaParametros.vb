''' <summary>
''' Runs SQL whose values travel as parameters: @p0, @p1... in the text take the values in order.
''' </summary>
Friend Module ConsultaParametros
    Private Function comando(ByVal cn As NpgsqlConnection, ByVal sql As String, ByVal valores() As Object) As NpgsqlCommand
        Dim cm As New NpgsqlCommand(sql, cn)
        For i = 0 To valores.Length - 1
            cm.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
        Next
        Return cm
    End Function

    Public Function tablaParametros(ByVal sql As String, ByVal ParamArray valores() As Object) As DataTable
        Using cn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            cn.Open()
            Using cm = comando(cn, sql, valores)
                Dim t As New DataTable("tabla")
                ' The table is filled while the connection is still open; the connection closes
                ' when the outer Using ends.
                Using r = cm.ExecuteReader()
                    t.Load(r)
                End Using
                Return t
            End Using
        End Using
    End Function

    Public Function scalarParametros(ByVal sql As String, ByVal ParamArray valores() As Object) As Object
        Using cn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            cn.Open()
            Using cm = comando(cn, sql, valores)
                ' ExecuteScalar gives Nothing when no row comes back and DBNull.Value when the
                ' first column of the first row is NULL.
                Return cm.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' A duplicate or a referenced key throws the data layer's exceptions, as Query.non_query does.
    ''' </summary>
    Public Sub nonQueryParametros(ByVal sql As String, ByVal ParamArray valores() As Object)
        Try
            Using cn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
                cn.Open()
                Using cm = comando(cn, sql, valores)
                    cm.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As PostgresException When ex.SqlState = "23505"
            Throw New LlaveDuplicadaException(ex)
        Catch ex As PostgresException When ex.SqlState = "23503"
            Throw New LlaveForaneaException(ex.Message)
        End Try
    End Sub
End Module
