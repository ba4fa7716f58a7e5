' The connection data and the session are shared by the whole program (modules ConnString and
' Sesion), so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Signs the tests in the way Gui.Login does: the connection data go into Dal.Pg.ConnString and
''' ConnString.validar checks them. The database comes from DORSANIA_DB (.ci/db loads it). Then the
''' session is set up the way Gui.MenuInicial's constructor does, without opening the menu.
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

        Sesion.recargarPermisos()
        Sesion.recargarParametros()
        Sesion.hijosVentas = New Gui.Hijos(Nothing)
        Sesion.asignar_empresa_default()
        Sesion.permitidos()
    End Sub
End Module
