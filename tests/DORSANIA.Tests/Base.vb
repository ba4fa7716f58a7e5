''' <summary>
''' Signs the tests in the way Gui.Login does: the connection data go into Dal.Pg.ConnString and
''' ConnString.validar checks them. The database comes from DORSANIA_DB (.ci/db loads it).
''' </summary>
Public Module Base
    Public ReadOnly Property baseDatos As String
        Get
            Return If(Environment.GetEnvironmentVariable("DORSANIA_DB"), "dorsania_test")
        End Get
    End Property

    Public Sub conectar(Optional usuario As String = "operador", Optional password As String = "operador")
        Dal.Pg.ConnString.servidor = "127.0.0.1"
        Dal.Pg.ConnString.db = baseDatos
        Dal.Pg.ConnString.usuario = usuario
        Dal.Pg.ConnString.password = password
        Dal.Pg.ConnString.validar()
    End Sub
End Module
