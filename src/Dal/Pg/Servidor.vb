Imports Npgsql

Namespace Dal.Pg
Public Module Servidor
    Public Function hora() As DateTime
        Dim c As New NpgsqlConnection(ConnString.ConString)
        Dim com As New NpgsqlCommand("SELECT CURRENT_TIME;", c)
        Dim rDate As Object = Nothing
        Try
            c.Open()
            rDate = com.ExecuteScalar
        Catch ex As NpgsqlException
            'Esto podria ser por que no hay una tabla
            'con registros
            Dim ahora As Date = Date.Now
            Return New DateTime(Date.MinValue.Year,
                       Date.MinValue.Month,
                       Date.MinValue.Day,
                       ahora.Hour,
                       ahora.Minute,
                       ahora.Second)
        Finally
            c.Close()
        End Try
        'Usamos una datetime dos (el tipo es datetimeoffset)
        Dim DT2 As DateTimeOffset = rDate
        Dim horamin As Date = DT2.DateTime
        Return New DateTime(Date.MinValue.Year,
                       Date.MinValue.Month,
                       Date.MinValue.Day,
                       horamin.Hour,
                       horamin.Minute,
                       horamin.Second)
    End Function

    Public Function fecha() As Date
        Dim c As New NpgsqlConnection(ConnString.ConString)
        Dim com As New NpgsqlCommand("SELECT CURRENT_DATE;", c)
        Dim rFecha As Object = Nothing
        Try
            c.Open()
            rFecha = com.ExecuteScalar
        Catch ex As NpgsqlException
            'Esto podria ser por que no hay una tabla
            'con registros
            Return Date.Today
        Finally
            c.Close()
        End Try
        'Retornamos la fecha
        Return rFecha
    End Function

    Public Function now() As DateTime
        Dim c As New NpgsqlConnection(ConnString.ConString)
        Dim com As New NpgsqlCommand("SELECT NOW();", c)
        Dim rDate As Object = Nothing
        Try
            c.Open()
            rDate = com.ExecuteScalar
        Catch ex As NpgsqlException
            'Esto podria ser por que no hay una tabla
            'con registros
            Return Date.Now
        Finally
            c.Close()
        End Try
        'Retornamos la fecha
        Return DirectCast(rDate, DateTime)
    End Function

    Public Function fecha(c As NpgsqlConnection) As Date
        Dim com As New NpgsqlCommand
        Dim rFecha As Object = Nothing
        c.ConnectionString = ConnString.ConString
        Try
            com.Connection = c
            com.CommandText = "SELECT CURRENT_DATE;"
            c.Open()
            rFecha = com.ExecuteScalar
        Catch ex As NpgsqlException
            'Esto podria ser por que no hay una tabla
            'con registros
            Return Date.Today
        Finally
            c.Close()
        End Try
        'Retornamos la fecha
        Return Convert.ToDateTime(rFecha)
    End Function

End Module 'Fin de SERVIDOR
End Namespace
