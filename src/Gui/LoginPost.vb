' Builds a snapshot of the running session for a login record. The constructor takes the
' application and database versions from the caller. It reads the user and database from the
' shared connection settings, and the company identity from the current session. Each field is set
' once, when the object is created.
Namespace Gui
Public Class LoginPost
    Property stamp As String
    Property usuario As String
    Property db As String
    Property version As String
    Property version_db As String
    Property ejecutable As String
    Property nit As String
    Property empresa As String
    Property direccion As String
    Property establecimiento As String
    Public Sub New(ByVal version As String, Versiondb As String)
        ejecutable = My.Application.Info.AssemblyName
        Me.version = version
        Me.version_db = Versiondb
        ' The stamp is local time on a 24-hour clock, with no time zone and no fractional seconds.
        stamp = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
        usuario = Dal.Pg.ConnString.usuario
        db = Dal.Pg.ConnString.db
        ' The session company must be loaded before this constructor runs, because it reads four
        ' company fields.
        nit = Sesion.empresa.nit
        empresa = Sesion.empresa.nombre
        direccion = Sesion.empresa.direccion_fiscal
        establecimiento = (Sesion.empresa.establecimiento.ToString())
    End Sub
End Class
End Namespace
