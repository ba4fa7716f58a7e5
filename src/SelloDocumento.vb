''' <summary>
''' Stamps put on documents (motor.sellos_documentos). A document is the pair (id, tipo_doc) of
''' its search row.
''' </summary>
Public Class SelloDocumento

    Private Shared Function parametros(co As NpgsqlCommand, docs As List(Of Tuple(Of Integer, Integer))) As NpgsqlCommand
        co.Parameters.AddWithValue("docs", NpgsqlTypes.NpgsqlDbType.Array Or NpgsqlTypes.NpgsqlDbType.Integer, docs.Select(Function(d) d.Item1).ToArray)
        co.Parameters.AddWithValue("tipos", NpgsqlTypes.NpgsqlDbType.Array Or NpgsqlTypes.NpgsqlDbType.Integer, docs.Select(Function(d) d.Item2).ToArray)
        Return co
    End Function

    ''' <summary>
    ''' The stamps (id, nombre) carried by any of the documents.
    ''' </summary>
    Public Shared Function lista(docs As List(Of Tuple(Of Integer, Integer))) As DataTable
        Using c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            c.Open()
            Using co As New NpgsqlCommand("SELECT DISTINCT s.id, s.nombre FROM motor.sellos s JOIN motor.sellos_documentos sd ON sd.sello = s.id " &
                                          "JOIN unnest(@docs, @tipos) AS d(documento, tipo_doc) ON d.documento = sd.documento AND d.tipo_doc = sd.tipo_doc ORDER BY s.nombre", c)
                Dim t As New DataTable("tabla")
                t.Load(parametros(co, docs).ExecuteReader)
                Return t
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Puts every stamp on every document; a stamp a document already carries stays once.
    ''' </summary>
    Public Shared Sub sellar(docs As List(Of Tuple(Of Integer, Integer)), sellos As List(Of Integer))
        ejecutar("INSERT INTO motor.sellos_documentos (sello, documento, tipo_doc) SELECT s, d.documento, d.tipo_doc FROM unnest(@sellos) AS s, unnest(@docs, @tipos) AS d(documento, tipo_doc) " &
                 "ON CONFLICT (sello, documento, tipo_doc) DO NOTHING", docs, sellos)
    End Sub

    ''' <summary>
    ''' Takes the stamps off the documents.
    ''' </summary>
    Public Shared Sub quitar(sellos As List(Of Integer), docs As List(Of Tuple(Of Integer, Integer)))
        ejecutar("DELETE FROM motor.sellos_documentos sd USING unnest(@docs, @tipos) AS d(documento, tipo_doc) " &
                 "WHERE sd.documento = d.documento AND sd.tipo_doc = d.tipo_doc AND sd.sello = ANY(@sellos)", docs, sellos)
    End Sub

    Private Shared Sub ejecutar(sql As String, docs As List(Of Tuple(Of Integer, Integer)), sellos As List(Of Integer))
        Using c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            c.Open()
            Using co As New NpgsqlCommand(sql, c)
                parametros(co, docs).Parameters.AddWithValue("sellos", NpgsqlTypes.NpgsqlDbType.Array Or NpgsqlTypes.NpgsqlDbType.Integer, sellos.ToArray)
                co.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Class
