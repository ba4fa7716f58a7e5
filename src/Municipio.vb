''' <summary>
''' A municipality of Guatemala (municipios), with its department; contacts, companies and work
''' contracts point to it.
''' </summary>
Public Class Municipio
    Public Property id As Integer
    Public Property municipio As String
    Public Property departamento As String

    Public Sub New(ByVal id As Integer)
        Using r As Npgsql.NpgsqlDataReader = Dal.Pg.Query.reader(String.Format("SELECT id, municipio, departamento FROM municipios WHERE id={0}", Utilidades.fix(id, True, False)))
            If Not r.Read() Then Throw New Dal.IdNoEncontradoException("municipios " & id)
            Me.id = r.GetInt32(0)
            Me.municipio = Utilidades.nz_string(r.GetValue(1))
            Me.departamento = Utilidades.nz_string(r.GetValue(2))
        End Using
    End Sub

    ''' <summary>
    ''' id and nombre ("municipio, departamento") of every municipality, for the combos.
    ''' </summary>
    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla("SELECT id, municipio || ', ' || departamento AS nombre FROM municipios ORDER BY departamento, municipio", "tabla")
    End Function
End Class
