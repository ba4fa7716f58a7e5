' Runs the application's main menu form. The constructor reloads session permissions and
' parameters, forces TLS 1.2, lays out the buttons, builds the window title from the executable
' and database versions, and assigns the default company. Unless the database name starts with
' "ref_", it then posts a login report. On Load, the executable's major.minor version must match
' the version stored in the database; otherwise the form closes. If they match, each button is
' hidden unless the user holds the matching task permission. Every button and keyboard shortcut
' opens a child form with this form as its papa.
Imports Q3.Bl
Imports RestSharp

Namespace Gui
Public Class MenuInicial : Implements IFormPadre
    ''' <summary>
    ''' Cached child forms. Each one is reused when Utilidades.se_puede_abrir accepts it and
    ''' recreated otherwise, so these windows are not opened in duplicate, unlike the forms created
    ''' on every click.
    ''' </summary>
    Private f_parametros As ParametrosGenerales
    Private f_reportes As Reportes
    Private f_busqueda As BusquedaProductos
    Private WithEvents f_empresa As EmpresaActual
    Private cancelar As Boolean = False

    ''' <summary>
    ''' Raised from Form_FormClosed so the owner implementing IFormPadre learns that the main menu
    ''' has closed.
    ''' </summary>
    Public Event FormCerrado As IFormPadre.FormCerradoEventHandler Implements IFormPadre.FormCerrado

    Public Sub New()
        ' Cargar lo que necesita cargarse en esta sesión.

        ' Este llamado es exigido por el Diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Sesion.recargarPermisos()
        Sesion.recargarParametros()
        Sesion.hijosVentas = New Hijos(Me)

        ' Protocolo moderno
        Net.ServicePointManager.Expect100Continue = True
        ' This replaces the process-wide protocol list with TLS 1.2 only. It has to be set before
        ' the login report below opens its HTTPS connection.
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

        lblUsuario.Text = " ::  " & Dal.Pg.ConnString.usuario
        ' The fixed window size and button positions are set in code after InitializeComponent, so
        ' they override whatever the designer placed.
        Size = New Size(405, 610)
        btnParametros.Location = New System.Drawing.Point(252, 12)
        btnProyectos.Location = New System.Drawing.Point(137, 61)
        btnComisiones.Location = New System.Drawing.Point(66, 115)
        btnCatalogo.Location = New System.Drawing.Point(40, 188)
        btnContactos.Location = New System.Drawing.Point(30, 269)
        btnCaja.Location = New System.Drawing.Point(59, 345)
        btnBancos.Location = New System.Drawing.Point(85, 420)
        btnOperacion.Location = New System.Drawing.Point(184, 292)
        btnBusqueda.Location = New System.Drawing.Point(252, 292)
        btnReportes.Location = New System.Drawing.Point(318, 292)

        Dim v = New Version(Application.ProductVersion)
        Dim title = String.Format("{0} - {1}.{2}.{3}{4}", My.Application.Info.Title, v.Major, v.Minor, v.Build, IIf(v.Revision > 0, "." & v.Revision, ""))
        ' nz_string turns the scalar from the parametros table into a string before it is shown in
        ' the title and sent in the login report.
        Dim dbversion As String = Utilidades.nz_string(Dal.Pg.Query.scalar("SELECT version FROM parametros"))
        Dim vercompuesta = String.Format("{0}.{1}", v.Major, v.Minor)

        ' Si el titulo del ejecutable no es el estándar, es versión revendida.
        Dim tituloEjecutable = My.Application.Info.Title
        If tituloEjecutable <> "Q3" Then vercompuesta &= "-" & tituloEjecutable
        Me.Text = String.Format("{0} :: {1} - {2}", title, Dal.Pg.ConnString.db, dbversion)
        ' Icono del programa
        Me.Icon = My.Resources.parametros

        ' Asignación de las variables de sesión
        Sesion.asignar_empresa_default()
        ' Cargar permisos del usuario, de ser necesario.
        Sesion.permitidos()

        ' Reportar login
        If Not Dal.Pg.ConnString.db.StartsWith("ref_") Then
            ' Any failure of the login report, including the 3000 ms timeout, is swallowed, so it
            ' never blocks opening the menu.
            Try
                Dim client = New RestClient()
                Dim headers = New Dictionary(Of String, String) From {{"Content-Type", "application/json"}}
                client.Authenticator = New Authenticators.HttpBasicAuthenticator("<usuario>", "<clave>")
                client.AddDefaultHeaders(headers)
                Dim request = New RestRequest("https://q3.vendor.example/login_ext", Method.POST)
                Dim datos = New LoginPost(String.Join(".", v.Major.ToString, v.Minor.ToString, v.Build.ToString, v.Revision.ToString), dbversion)
                request.AddJsonBody(datos)
                request.Timeout = 3000
                client.Execute(request)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Load runs after the constructor, so the session permissions loaded there are available to
    ''' the visibility checks below.
    ''' </summary>
    Private Sub MenuInicial_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim v = New Version(Application.ProductVersion)
        ' Chequear compatibilidad de versión con la base de datos
        Dim dbversion As String = Utilidades.nz_string(Dal.Pg.Query.scalar("SELECT version FROM parametros"))
        Dim vercompuesta = String.Format("{0}.{1}", v.Major, v.Minor)

        ' Si el titulo del ejecutable tiene un guion, es versión revendida.
        If My.Application.Info.ProductName.Contains("-") Then
            ' Only the text between the first and second dash is kept. A product name "App-Extra"
            ' turns "3.2" into "3.2-Extra".
            vercompuesta &= "-" & My.Application.Info.ProductName.Split("-")(1) ' asuming just one "-"
        End If

        ' This is an exact string comparison. An executable 3.2 passes against a stored "3.2" but
        ' fails against "3.3" or "3.2.0".
        If vercompuesta <> dbversion Then
            MessageBox.Show(String.Format("La versión del Q3 ({0}) es distinta a la de la base de datos ({1}).{2}Por favor descargue la versión {1} de www.vendor.example/instaladores", vercompuesta, dbversion, vbCrLf), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After closing, the first form in Application.OpenForms is shown and focused again.
            ' Exit Sub skips the permission setup for the closed menu.
            Me.Close()
            Application.OpenForms(0).Visible = True
            Application.OpenForms(0).Focus()
            Exit Sub
        End If
        ' Restricciones de Windows
        btnParametros.Visible = Sesion.permitidos.tareaPermitida(Tarea.Tareas.ParametrosGenerales)
        ' Caja is shown when the user has either the general cash task or the plain cash task.
        btnCaja.Visible = Sesion.permitidos.tareaPermitida(Tarea.Tareas.CajaGeneral) OrElse Sesion.permitidos.tareaPermitida(Tarea.Tareas.Caja)
        btnCatalogo.Visible = Sesion.permitidos.tareaPermitida(Tarea.Tareas.CatalogoProductos)
        btnContactos.Visible = Sesion.permitidos.tareaPermitida(Tarea.Tareas.Contactos)
        btnComisiones.Visible = Sesion.permitidos.tareaPermitida(Tarea.Tareas.Comisiones)
        btnBancos.Visible = Sesion.permitidos.tareaPermitida(Tarea.Tareas.CuentasBancos)
        btnProyectos.Visible = Sesion.permitidos.tareaPermitida(Tarea.Tareas.Proyectos)
        btnConta.Visible = Sesion.permitidos.tareaPermitida(Tarea.Tareas.Contabilidad)
    End Sub

    ''' <summary>
    ''' Closing the main menu is treated as closing the program and is reported through FormCerrado.
    ''' </summary>
    Private Sub Form_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Cierre del programa
        RaiseEvent FormCerrado()
    End Sub

    Private Sub btnOperacion_Click(sender As System.Object, e As System.EventArgs) Handles btnOperacion.Click
        Dim operaciones As Operacion
        Cursor = Cursors.WaitCursor
        operaciones = New Operacion
        operaciones.papa = Me
        operaciones.Show()
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Using disposes the modal password dialog once it returns.
    ''' </summary>
    Private Sub BtnCambiarPasswdClick(sender As System.Object, e As EventArgs) Handles btnCambiarPasswd.Click
        Using t As New CambiarPassword
            t.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' This handler has no visibility guard, so its shortcut R always opens or refocuses the cached
    ''' reports form.
    ''' </summary>
    Private Sub btnReportes_Click(sender As Object, e As EventArgs) Handles btnReportes.Click
        Cursor = Cursors.WaitCursor
        If Not Utilidades.se_puede_abrir(f_reportes) Then
            f_reportes = New Gui.Reportes
        End If
        f_reportes.papa = Me
        f_reportes.Show()
        f_reportes.Focus()
        Cursor = Cursors.Default
    End Sub
    Private Sub btnParametros_Click(sender As Object, e As EventArgs) Handles btnParametros.Click
        ' Keyboard shortcuts call this handler directly, so the visibility check is what keeps a
        ' user without permission from opening the form by key.
        If Not btnParametros.Visible Then Exit Sub
        Cursor = Cursors.WaitCursor
        If Not Utilidades.se_puede_abrir(f_parametros) Then
            f_parametros = New Gui.ParametrosGenerales
        End If
        f_parametros.papa = Me
        f_parametros.Show()
        f_parametros.Focus()
        Cursor = Cursors.Default
    End Sub

    Private Sub btnCatalogo_Click(sender As System.Object, e As System.EventArgs) Handles btnCatalogo.Click
        If Not btnCatalogo.Visible Then Exit Sub
        Cursor = Cursors.WaitCursor
        ' A new Catalogo is created on every click, so several copies can be open at once.
        Dim frm = New Gui.Catalogo()
        frm.papa = Me
        frm.Show()
        Cursor = Cursors.Default
    End Sub

    Private Sub btnCaja_Click(sender As System.Object, e As System.EventArgs) Handles btnCaja.Click
        If Not btnCaja.Visible Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim frm = New Gui.Caja()
        frm.papa = Me
        frm.Show()
        Cursor = Cursors.Default
    End Sub

    Private Sub btnContactos_Click(sender As System.Object, e As System.EventArgs) Handles btnContactos.Click
        If Not btnContactos.Visible Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim frm = New Gui.Contactos()
        frm.papa = Me
        frm.Show()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Like Operacion, Busqueda is opened without a permission check and a new instance is created
    ''' each time.
    ''' </summary>
    Private Sub btnBusqueda_Click(sender As Object, e As EventArgs) Handles btnBusqueda.Click
        Cursor = Cursors.WaitCursor
        Dim frm = New Gui.Busqueda
        frm.papa = Me
        frm.Show()
        Cursor = Cursors.Default
    End Sub

    Private Sub btnBancos_Click(sender As Object, e As EventArgs) Handles btnBancos.Click
        If Not btnBancos.Visible Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim frm As New Gui.Bancos
        frm.papa = Me
        frm.Show()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Letter keys reuse the button handlers, which carry their own permission guards. Alt+C must
    ''' be tested before plain C; otherwise Alt+C would open Caja instead of closing the menu.
    ''' </summary>
    Private Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            If Not Utilidades.se_puede_abrir(f_busqueda) Then
                f_busqueda = New Gui.BusquedaProductos(False, True, False, 0)
            End If
            f_busqueda.Show()
            f_busqueda.Focus()
        ElseIf e.KeyCode = Keys.F7 Then
            ' cambio de empresa activa F7
            If Not Empresa.unica() Then
                If Not Utilidades.se_puede_abrir(f_empresa) Then
                    f_empresa = New Gui.EmpresaActual()
                End If
                f_empresa.Show()
                f_empresa.Focus()
            End If
        ElseIf e.KeyCode = Keys.C AndAlso e.Alt Then
            ' Se replica el comportamiento ALT+F4
            Me.Close()
        ElseIf e.KeyCode = Keys.V Then
            btnComisiones_Click(sender, New EventArgs())
        ElseIf e.KeyCode = Keys.P Then
            btnCatalogo_Click(sender, New EventArgs())
        ElseIf e.KeyCode = Keys.N Then
            btnContactos_Click(sender, New EventArgs())
        ElseIf e.KeyCode = Keys.C Then
            btnCaja_Click(sender, New EventArgs())
        ElseIf e.KeyCode = Keys.R Then
            btnReportes_Click(sender, New EventArgs())
        ElseIf e.KeyCode = Keys.B Then
            btnBusqueda_Click(sender, New EventArgs())
        ElseIf e.KeyCode = Keys.O Then
            btnOperacion_Click(sender, New EventArgs())
        ElseIf e.KeyCode = Keys.G Then
            btnParametros_Click(sender, New EventArgs())
        ElseIf e.KeyCode = Keys.A Then
            btnBancos_Click(sender, New EventArgs())
        ElseIf e.KeyCode = Keys.Y Then
            btnProyectos_Click(sender, New EventArgs())
        ElseIf e.KeyCode = Keys.T Then
            btnConta_Click(sender, New EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' V and the Comisiones button both land here. The Visible check also applies to the shortcut.
    ''' </summary>
    Private Sub btnComisiones_Click(sender As Object, e As EventArgs) Handles btnComisiones.Click
        If Not btnComisiones.Visible Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim f = New Gui.Comisiones()
        f.papa = Me
        f.Show()
        Cursor = Cursors.Default
    End Sub

    Private Sub btnProyectos_Click(sender As Object, e As EventArgs) Handles btnProyectos.Click
        If Not btnProyectos.Visible Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim f = New Gui.Proyectos()
        f.papa = Me
        f.Show()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' T and the Conta button both land here. btnConta is hidden in Load unless the user holds the
    ''' Contabilidad task.
    ''' </summary>
    Private Sub btnConta_Click(sender As Object, e As EventArgs) Handles btnConta.Click
        If Not btnConta.Visible Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim f = New Gui.CuentasContables()
        f.papa = Me
        f.Show()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Payload for the login report. AddJsonBody serializes its public properties as JSON fields
    ''' with these names.
    ''' </summary>
    Public Class LoginPost
        Public Property stamp As String
        Public Property usuario As String
        Public Property db As String
        Public Property version As String
        Public Property version_db As String
        Public Property ejecutable As String
        Public Property nit As String
        Public Property empresa As String
        Public Property direccion As String
        Public Property establecimiento As String

        ''' <summary>
        ''' version carries the four-part executable version, and versiondb the text read from
        ''' parametros. The remaining fields come from the connection string and the current session
        ''' company.
        ''' </summary>
        Public Sub New(version As String, versiondb As String)
            ejecutable = My.Application.Info.AssemblyName
            Me.version = version
            version_db = versiondb
            ' This is local time with a 24-hour clock, e.g. "2024-01-31 14:05:09".
            stamp = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
            usuario = Dal.Pg.ConnString.usuario
            db = Dal.Pg.ConnString.db
            nit = Sesion.empresa.nit
            empresa = Sesion.empresa.nombre
            direccion = Sesion.empresa.direccion_fiscal
            ' establecimiento is converted to text so that every payload field is a string.
            establecimiento = Sesion.empresa.establecimiento.ToString()
        End Sub
    End Class
End Class

End Namespace
