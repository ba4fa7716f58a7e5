Namespace Core

''' <summary>
''' The connection data checks of Dal.Pg.ConnString.validar, as Gui.Login uses them.
''' </summary>
Public Class CoreConexionTests
    Private Function errorDe(servidor As String, db As String, usuario As String, password As String) As Dal.Exception
        Dal.Pg.ConnString.servidor = servidor
        Dal.Pg.ConnString.db = db
        Dal.Pg.ConnString.usuario = usuario
        Dal.Pg.ConnString.password = password
        ' Gui.Login catches the base Dal.Exception and reads its id.
        Return Assert.ThrowsAny(Of Dal.Exception)(Sub() Dal.Pg.ConnString.validar())
    End Function

    <Fact>
    Public Sub ValidarRechazaCamposVacios()
        Assert.Equal(1, errorDe("127.0.0.1", baseDatos, "", "operador").id)
        Assert.Equal(2, errorDe("", baseDatos, "operador", "operador").id)
        Assert.Equal(3, errorDe("127.0.0.1", "", "operador", "operador").id)
    End Sub

    <Fact>
    Public Sub ValidarRechazaPasswordYBaseDesconocida()
        Dim ex = errorDe("127.0.0.1", baseDatos, "operador", "otra")
        Assert.IsType(Of Dal.LoginException)(ex)
        Assert.Equal(4, ex.id)
        ex = errorDe("127.0.0.1", "no_existe_" & baseDatos, "operador", "operador")
        Assert.Equal(3, ex.id)
        Assert.Contains("no existe", ex.Message)
        ' A server name that doesn't resolve is a connection error, not a crash.
        Assert.IsType(Of Dal.ConexionException)(errorDe("servidor.invalid", baseDatos, "operador", "operador"))
        ' A password with a semicolon is only a wrong password, not a broken connection string.
        Assert.Equal(4, errorDe("127.0.0.1", baseDatos, "operador", "otra;x").id)
    End Sub
End Class

''' <summary>
''' PropAdmin through a class of the program (Empresa): insert, load, update, delete.
''' </summary>
Public Class CorePropAdminTests
    Inherits Prueba
    <Fact>
    Public Sub EmpresaIdaYVuelta()
        Dim e As New Empresa()
        e.nombre = "Sucursal O'Neil"
        e.orden = Empresa.siguiente_orden()
        e.nit = "1234567-8"
        e.nacimiento_representante = New Date(1980, 5, 17)
        e.insert()
        Assert.True(e.id > 0)

        Dim leida As New Empresa(e.id)
        Assert.Equal("Sucursal O'Neil", leida.nombre)
        Assert.Equal("1234567-8", leida.nit)
        Assert.Equal(New Date(1980, 5, 17), leida.nacimiento_representante)

        leida.razon = "Sucursal, S.A."
        leida.update()
        Assert.Equal("Sucursal, S.A.", New Empresa(e.id).razon)
        Assert.Equal("Sucursal O'Neil", New Empresa(e.id).nombre)

        leida.delete()
        Assert.Throws(Of Dal.IdNoEncontradoException)(Sub()
                                                          Dim x As New Empresa(e.id)
                                                      End Sub)
    End Sub
End Class

''' <summary>
''' How Dal.Pg.Query turns database errors into the program's exceptions.
''' </summary>
Public Class CoreQueryTests
    Inherits Prueba
    <Fact>
    Public Sub QueryMapeaLosErrores()
        ' A Q3 SQLSTATE is the database telling the user something: DORSANIA.Exception with its text.
        Dim propio = Assert.Throws(Of DORSANIA.Exception)(Sub() Dal.Pg.Query.non_query("DO $$ BEGIN RAISE EXCEPTION 'Mes cerrado' USING ERRCODE = 'Q3001'; END $$"))
        Assert.Contains("Mes cerrado", propio.Message)
        Assert.Throws(Of DORSANIA.Exception)(Sub() Dal.Pg.Query.scalar("DO $$ BEGIN RAISE EXCEPTION 'x' USING ERRCODE = 'Q3002'; END $$"))
        ' A repeated key is LlaveDuplicadaException, with the database error kept.
        Dim dup = Assert.Throws(Of Dal.LlaveDuplicadaException)(Sub() Dal.Pg.Query.non_query("INSERT INTO tareas (id, tipo, nombre) VALUES (1, 'x', 'x')"))
        Assert.Equal("23505", DirectCast(dup.PgException, PostgresException).SqlState)
        ' Anything else is the database's own error.
        Dim otro = Assert.Throws(Of PostgresException)(Sub() Dal.Pg.Query.scalar("SELECT x FROM no_existe"))
        Assert.Equal("42P01", otro.SqlState)
    End Sub
End Class

''' <summary>
''' Utilidades.fix writes SQL literals (the default, and what its one-argument callers build) and
''' display text.
''' </summary>
Public Class CoreFixTests
    <Fact>
    Public Sub FixParaSql()
        Assert.Equal("'O''Neil'", fix("O'Neil"))
        Assert.Equal("'C:\\docs'", fix("C:\docs"))
        Assert.Equal("NULL", fix(Nothing))
        Assert.Equal("NULL", fix(""))
        Assert.Equal("NULL", fix(Integer.MinValue))
        Assert.Equal("15", fix(15))
        Assert.Equal("'2024-03-01 00:00:00'", fix(New Date(2024, 3, 1)))
        Assert.Equal("NULL", fix(Date.MinValue))
    End Sub

    <Fact>
    Public Sub FixParaMostrar()
        Assert.Equal("O'Neil", fix("O'Neil", False))
        Assert.Equal("", fix(Nothing, False))
        Assert.Equal("", fix(Integer.MinValue, False))
        Assert.Equal(New Date(2024, 3, 1).ToString("dd/MM/yyyy"), fix(New Date(2024, 3, 1), False))
        Assert.Equal(1234.5D.ToString(Constantes.FMoneda), fix(1234.5D, False))
    End Sub
End Class

''' <summary>
''' What the core job tests share: test users made the way user administration makes them
''' (signed in as admin).
''' </summary>
Friend Module CoreComun
    ''' <summary>
    ''' Signs in as admin and creates the user (a role and its usuarios row), after removing what a
    ''' run that stopped halfway may have left.
    ''' </summary>
    Public Function crearUsuario(nombre As String, clave As String) As Usuario
        conectar("admin", "admin")
        borrarUsuario(nombre)
        Dim u As New Usuario()
        u.usuario = nombre
        u.nombre = "Prueba " & nombre
        u.insert(clave, clave)
        Return u
    End Function

    Public Sub borrarUsuario(nombre As String)
        conectar("admin", "admin")
        sql("DELETE FROM usuarios WHERE usuario = @p0", nombre)
        sql("DROP ROLE IF EXISTS " & nombre)
    End Sub

    Public Function rol(nombre As String) As DataTable
        Using c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            c.Open()
            Using co As New NpgsqlCommand("SELECT rolname, rolcanlogin FROM pg_roles WHERE rolname=@r", c)
                co.Parameters.AddWithValue("r", nombre)
                Dim t As New DataTable()
                t.Load(co.ExecuteReader())
                Return t
            End Using
        End Using
    End Function
End Module

''' <summary>
''' Sign in at Gui.Login: the four values are checked and, but for the password, remembered for
''' the next start.
''' </summary>
Public Class CoreLoginTests
    Inherits Prueba
    Private Class LoginPrueba
        Inherits Gui.Login
        Public Function firmar(usuario As String, password As String) As Boolean
            ctl(Of TextBox)(Me, "txtServidor").Text = "127.0.0.1"
            ctl(Of TextBox)(Me, "txtBase").Text = baseDatos
            ctl(Of TextBox)(Me, "txtUsuario").Text = usuario
            ctl(Of TextBox)(Me, "txtPasswd").Text = password
            Return Guardar()
        End Function
    End Class

    <Fact>
    Public Sub FirmarRecuerdaLosDatos()
        For Each usuario In {"admin", "operador"}
            Using f As New LoginPrueba()
                Assert.True(f.firmar(usuario, usuario))
            End Using
            Using siguiente As New LoginPrueba()
                Assert.Equal(usuario, ctl(Of TextBox)(siguiente, "txtUsuario").Text)
                Assert.Equal(baseDatos, ctl(Of TextBox)(siguiente, "txtBase").Text)
                Assert.Equal("127.0.0.1", ctl(Of TextBox)(siguiente, "txtServidor").Text)
                Assert.Equal("", ctl(Of TextBox)(siguiente, "txtPasswd").Text)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub ArchivoDanadoDejaLosCamposVacios()
        Dim ruta As String
        Using f As New LoginPrueba()
            ruta = ctl(Of String)(f, "filePath")
        End Using
        ' A save that was cut off leaves only the start of the file.
        IO.File.WriteAllText(ruta, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<ConnString>" & vbCrLf & "  <servidor>127.0")
        Using siguiente As New LoginPrueba()
            Assert.Equal("", ctl(Of TextBox)(siguiente, "txtServidor").Text)
            Assert.Equal("", ctl(Of TextBox)(siguiente, "txtUsuario").Text)
            Assert.True(siguiente.firmar("operador", "operador"))
        End Using
    End Sub

    <Fact>
    Public Sub ArchivoEnUsoNoImpideFirmar()
        Using f As New LoginPrueba()
            ' Another program holds the settings file open while the user signs in.
            Using bloqueo As New IO.FileStream(ctl(Of String)(f, "filePath"), IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite, IO.FileShare.None)
                Dim firmo As Boolean
                conMensajes(Sub() firmo = f.firmar("operador", "operador"))
                Assert.True(firmo)
            End Using
        End Using
    End Sub
End Class

''' <summary>
''' User administration (as admin): a user is a role and a usuarios row; editing renames the role
''' and (de)activates its login; its tasks are permisos rows that the main menu reads.
''' </summary>
Public Class CoreUsuariosTests
    Inherits Prueba
    <Fact>
    Public Sub CrearEditarYBorrarUsuario()
        ' The list as the admin screen holds it: cached, reloaded when the table's counts move.
        conectar("admin", "admin")
        Dim nombres = Function() Usuario.lista().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("nombre"))).ToList()
        nombres()
        Dim u = crearUsuario("core_usu", "clave1")
        Assert.True(u.id > 0)
        Assert.Equal(1, rol("core_usu").Rows.Count)
        Assert.Contains("Prueba core_usu (core_usu)", nombres())

        Dim editado As New Usuario(u.id)
        editado.usuario = "core_usu2"
        editado.desactivado = True
        editado.update()
        Assert.Equal(0, rol("core_usu").Rows.Count)
        Assert.False(CBool(rol("core_usu2").Rows(0)("rolcanlogin")))
        Assert.True(New Usuario(u.id).desactivado)
        Assert.Contains("Prueba core_usu (core_usu2)", nombres())

        editado.delete()
        Assert.Equal(0, rol("core_usu2").Rows.Count)
        Assert.Equal(0, Usuario.id_por_usuario("core_usu2"))
        Assert.DoesNotContain("Prueba core_usu (core_usu2)", nombres())
    End Sub

    <Fact>
    Public Sub UsuarioRechazaClavesYRepetidos()
        conectar("admin", "admin")
        Dim u As New Usuario()
        u.usuario = "core_rechazo"
        u.nombre = "Rechazo"
        Assert.Throws(Of Usuarios.PasswordVacioException)(Sub() u.insert("", ""))
        Assert.Throws(Of Usuarios.ConfirmacionVaciaException)(Sub() u.insert("a", ""))
        Assert.Throws(Of Usuarios.MatchPasswordException)(Sub() u.insert("a", "b"))
        Dim repetido As New Usuario()
        repetido.usuario = "operador"
        repetido.nombre = "Otro"
        Assert.Throws(Of Dal.LlaveDuplicadaException)(Sub() repetido.insert("x", "x"))
    End Sub

    <Fact>
    Public Sub PermisosDarQuitarCopiar()
        Dim u = crearUsuario("core_permisos", "clave1")
        Dim tareas As Integer = Utilidades.nz_integer(Dal.Pg.Query.scalar("SELECT count(*) FROM tareas"))
        Dim cuantos = Function() Utilidades.nz_integer(Dal.Pg.Query.scalar("SELECT count(*) FROM permisos WHERE usuario=" & fix(u.id)))

        Permiso.get_permiso(u.id, Tarea.Tareas.ParametrosGenerales).insert()
        Assert.True(Permiso.permitido(u.id, Tarea.Tareas.ParametrosGenerales))
        ' The main menu shows the Parámetros button from the signed-in user's tasks.
        conectar("core_permisos", "clave1")
        Assert.True(Sesion.permitidos.tareaPermitida(Tarea.Tareas.ParametrosGenerales))
        Assert.False(Sesion.permitidos.tareaPermitida(Tarea.Tareas.CatalogoProductos))

        conectar("admin", "admin")
        Permiso.get_permiso(u.id, Tarea.Tareas.ParametrosGenerales).delete()
        Assert.False(Permiso.permitido(u.id, Tarea.Tareas.ParametrosGenerales))

        Usuario.copiar_permisos(Usuario.id_por_usuario("operador"), u.id)
        Assert.Equal(tareas, cuantos())
        Usuario.quitar_todos_los_permisos(u.id)
        Assert.Equal(0, cuantos())
        Usuario.poner_todos_los_permisos(u.id)
        Assert.Equal(tareas, cuantos())

        borrarUsuario("core_permisos")
    End Sub

    <Fact>
    Public Sub SeleccionarUsuario_devuelve_el_usuario_elegido()
        conectar("admin", "admin")
        For Each n In {"core_alba", "core_zoe"}
            borrarUsuario(n)
        Next
        Dim alba As New Usuario() With {.usuario = "core_alba", .nombre = "alba"}
        alba.insert("clave1", "clave1")
        Dim zoe As New Usuario() With {.usuario = "core_zoe", .nombre = "Zoe"}
        zoe.insert("clave1", "clave1")
        Dim elegido As Integer
        Using f As New Gui.SeleccionarUsuario("Copiar permisos de...")
            AddHandler f.Seleccion, Sub(u) elegido = u
            f.Show()
            Dim combo = ctl(Of ComboBox)(f, "comboUsuarios")
            combo.SelectedIndex = combo.FindStringExact("alba (core_alba)")
            ctl(Of Button)(f, "btnAceptar").PerformClick()
        End Using
        borrarUsuario("core_alba")
        borrarUsuario("core_zoe")
        Assert.Equal(alba.id, elegido)
    End Sub
End Class

''' <summary>
''' F7 in a window of the program (Gui.Form) opens Gui.EmpresaActual only when there is more than
''' one company; the chosen one becomes Sesion.empresa and the window hears Actualizado, on which
''' Caja and Operacion retitle.
''' </summary>
Public Class CoreEmpresaActualTests
    Inherits Prueba
    Private Class Ventana
        Inherits Gui.Form
        Public avisos As Integer
        Public Sub tecla(k As Keys)
            Form_KeyDown(Me, New KeyEventArgs(k))
        End Sub
        Private Sub cambio() Handles f_empresa.Actualizado
            avisos += 1
        End Sub
    End Class

    <Fact>
    Public Sub F7CambiaLaEmpresaActiva()
        Dim abiertas = Function() Application.OpenForms.OfType(Of Gui.EmpresaActual)().ToList()
        Using v As New Ventana()
            v.Show()
            Assert.True(Empresa.unica())
            v.tecla(Keys.F7)
            Assert.Empty(abiertas())

            Dim otra As New Empresa()
            otra.nombre = "Sucursal F7"
            otra.orden = Empresa.siguiente_orden()
            otra.insert()
            Try
                v.tecla(Keys.F7)
                Dim f = abiertas().Single()
                ctl(Of ComboBox)(f, "comboEmpresas").SelectedValue = otra.id
                ctl(Of Button)(f, "btnAceptar").PerformClick()
                Assert.Equal("Sucursal F7", Sesion.empresa.nombre)
                Assert.Equal(1, v.avisos)
                Assert.Empty(abiertas())
            Finally
                otra.delete()
                Sesion.asignar_empresa_default()
            End Try
        End Using
    End Sub
End Class

''' <summary>
''' Gui.CambiarPassword's work: one's own password, and admin's.
''' </summary>
Public Class CoreClaveTests
    Inherits Prueba
    <Fact>
    Public Sub CambiarLaPropiaClave()
        crearUsuario("core_clave", "uno1")
        conectar("core_clave", "uno1")
        Usuario.actual().cambiar_password("dos2")
        NpgsqlConnection.ClearAllPools()
        conectar("core_clave", "dos2")
        Dim ex = Assert.Throws(Of Dal.LoginException)(Sub() conectar("core_clave", "uno1"))
        Assert.Equal(4, ex.id)
        borrarUsuario("core_clave")
    End Sub

    <Fact>
    Public Sub CambiarLaClaveDeAdmin()
        ' Other sessions sign in as admin too, so its password is set to the one it has.
        conectar("admin", "admin")
        Usuario.cambiar_password_admin("admin")
        NpgsqlConnection.ClearAllPools()
        conectar("admin", "admin")
    End Sub
End Class

''' <summary>
''' Gui.ParametrosGenerales and Gui.EditarEmpresa: what is edited on the screens is saved to
''' parametros and empresas and read back.
''' </summary>
Public Class CoreParametrosTests
    Inherits Prueba
    <Fact>
    Public Sub GuardarParametrosYEmpresa()
        Dim antes As Boolean = Sesion.parametros.requerir_existencias_al_vender
        Using f As New Gui.ParametrosGenerales()
            f.Show()
            Application.DoEvents()
            Dim chk = ctl(Of CheckBox)(f, "chkExistencias")
            chk.Checked = Not chk.Checked
            ctl(Of TextBox)(f, "txtServidorSmtp").Text = "smtp.prueba.local"
            ctl(Of TextBox)(f, "txtRazonEmpresa").Text = "Razón O'Neil, S.A."
            ctl(Of Button)(f, "btnGuardar").PerformClick()
        End Using
        Assert.Equal(Not antes, Sesion.parametros.requerir_existencias_al_vender)
        Assert.Equal(Not antes, New ParametroGeneral().requerir_existencias_al_vender)
        Assert.Equal("smtp.prueba.local", New ParametroGeneral().smtp_servidor)
        Assert.Equal("Razón O'Neil, S.A.", New Empresa(Sesion.empresa.id).razon)

        Using f As New Gui.EditarEmpresa(Sesion.empresa.id)
            f.Show()
            Application.DoEvents()
            ctl(Of TextBox)(f, "txtRepresentante").Text = "Ana Pérez"
            ctl(Of TextBox)(f, "txtCodigoIGSS").Text = "12345"
            ctl(Of Button)(f, "btnGuardar").PerformClick()
        End Using
        Dim e As New Empresa(Sesion.empresa.id)
        Assert.Equal("Ana Pérez", e.representante)
        Assert.Equal("12345", e.patronal)
    End Sub
End Class

''' <summary>
''' Import profiles (Configurar › Perfiles de Importación): a profile, its columns and its steps,
''' reordering, duplicating, exporting to a SQLite file, importing it back and deleting.
''' </summary>
Public Class CorePerfilesTests
    Inherits Prueba
    <Fact>
    Public Sub PerfilColumnasAccionesYExportar()
        Dim p As New PerfilImportacion()
        p.descripcion = "Banco de prueba"
        p.tipo_archivo = "csv"
        p.codificacion = "utf8"
        p.delimitador = ";"
        p.fila_encabezado = 1
        p.fila_inicio_datos = 2
        p.insert()
        p.cargarColumnas(PerfilImportacion.Destinos.TransaccionesBancarias.ToString)
        Dim columnas = p.lista_columnas()
        Assert.True(columnas.Rows.Count > 0)
        Dim col As New ColumnaPerfilImportacion(CInt(columnas.Rows(0)("id")))
        col.columna_origen = "Fecha"
        col.indice_columna = 1
        col.update()
        Assert.Equal("Fecha", New ColumnaPerfilImportacion(col.id).columna_origen)

        For Each nombre In {"uno", "dos"}
            Dim a As New AccionPerfilImportacion()
            a.perfil = p.id
            a.orden = PerfilImportacion.orden_ultima_accion(p.id) + 1
            a.descripcion = nombre
            a.comando = "SELECT 1"
            a.insert()
        Next
        Dim segunda As New AccionPerfilImportacion(CInt(p.lista_acciones().Rows(1)("id")))
        p.subirAccion(segunda)
        Assert.Equal("dos", p.lista_acciones().Rows(0)("descripcion"))
        ' The first step can't go further up.
        p.subirAccion(New AccionPerfilImportacion(segunda.id))
        Assert.Equal("dos", p.lista_acciones().Rows(0)("descripcion"))

        Dim copia As New PerfilImportacion(PerfilImportacion.duplicar(p.id))
        Assert.Equal(columnas.Rows.Count, copia.lista_columnas().Rows.Count)
        Assert.Equal(2, copia.lista_acciones().Rows.Count)

        Dim archivo = IO.Path.Combine(IO.Path.GetTempPath(), "core_perfiles.q3")
        If IO.File.Exists(archivo) Then IO.File.Delete(archivo)
        Dim exportar As New ExportarSqlite(archivo)
        exportar.perfilesImportacion(New List(Of Integer) From {p.id})
        Using c As New SQLite.SQLiteConnection("Data Source=" & archivo)
            c.Open()
            Dim contar = Function(sql As String) Convert.ToInt32(New SQLite.SQLiteCommand(sql, c).ExecuteScalar())
            Assert.Equal(1, contar("SELECT count(*) FROM perfiles WHERE descripcion = 'Banco de prueba'"))
            Assert.Equal(columnas.Rows.Count, contar("SELECT count(*) FROM perfiles_columnas"))
            Assert.Equal(1, contar("SELECT count(*) FROM perfiles_columnas WHERE columna_origen = 'Fecha'"))
            Assert.Equal(2, contar("SELECT count(*) FROM perfiles_acciones"))
        End Using

        ' Importar, in the list the parameters screen opens, reads the file back as new profiles.
        Dim antes = PerfilImportacion.lista(PerfilImportacion.Destinos.Todos).Rows.Count
        Using lista As New Gui.PerfilesImportacion()
            lista.Show()
            conArchivo(archivo, Sub() ctl(Of Button)(lista, "btnImportar").PerformClick())
        End Using
        Dim perfiles = PerfilImportacion.lista(PerfilImportacion.Destinos.Todos)
        Assert.Equal(antes + 1, perfiles.Rows.Count)
        Dim importado As New PerfilImportacion(perfiles.Rows.Cast(Of DataRow).Max(Function(r) CInt(r("id"))))
        Assert.Equal("Banco de prueba", importado.descripcion)
        Assert.Equal(";", importado.delimitador)
        Assert.Equal(columnas.Rows.Count, importado.lista_columnas().Rows.Count)
        Assert.Contains(importado.lista_columnas().Rows.Cast(Of DataRow), Function(r) nz_string(r("columna_origen")) = "Fecha")
        Assert.Equal("dos", importado.lista_acciones().Rows(0)("descripcion"))
        importado.delete()

        copia.delete()
        p.delete()
        Assert.Equal(0, Utilidades.nz_integer(Dal.Pg.Query.scalar("SELECT count(*) FROM importar.perfiles_columnas WHERE perfil=" & fix(p.id))))
        Assert.Throws(Of Dal.IdNoEncontradoException)(Sub()
                                                          Dim x As New PerfilImportacion(p.id)
                                                      End Sub)
    End Sub
End Class

''' <summary>
''' The test e-mail of Gui.ParametrosGenerales, sent through the SMTP server on this machine
''' (ServidorCorreo: STARTTLS and login, as the screen always asks for them).
''' </summary>
Public Class CoreCorreoTests
    Inherits Prueba
    Implements IClassFixture(Of ServidorCorreo)
    Private ReadOnly correo As ServidorCorreo

    Public Sub New(correo As ServidorCorreo)
        Me.correo = correo
    End Sub

    <Fact>
    Public Sub EnviarCorreoDePrueba()
        Using f As New Gui.ParametrosGenerales()
            f.Show()
            Application.DoEvents()
            ctl(Of TextBox)(f, "txtServidorSmtp").Text = "127.0.0.1"
            ctl(Of General.Controles.Edicion.TextBoxNumero)(f, "txtPuertoSmtp").Numero = correo.puerto
            ctl(Of TextBox)(f, "txtUsuarioSmtp").Text = ServidorCorreo.USUARIO
            ctl(Of TextBox)(f, "txtPasswordSmtp").Text = ServidorCorreo.CLAVE
            ctl(Of TextBox)(f, "txtCCSmtp").Text = "contador@dorsania.local"
            ctl(Of TextBox)(f, "txtAsuntoSmtp").Text = "Prueba de correo DORSANIA"
            ctl(Of TextBox)(f, "txtMensajeSmtp").Text = "Mensaje de prueba"
            ' The button is on its own tab, which has to be the one showing for a click.
            Dim boton = ctl(Of Button)(f, "btnEnviarCorreoPrueba")
            Dim pagina As Control = boton.Parent
            While Not TypeOf pagina Is TabPage
                pagina = pagina.Parent
            End While
            DirectCast(pagina.Parent, TabControl).SelectedTab = DirectCast(pagina, TabPage)
            Application.DoEvents()
            boton.PerformClick()
        End Using
        Dim recibido = correo.mensajes().Single()
        Assert.Contains("Prueba de correo DORSANIA", recibido)
        Assert.Contains("contador@dorsania.local", recibido)
    End Sub
End Class

''' <summary>
''' The main menu as a signed-in user sees it: title with database and version, only the buttons of
''' the user's tasks, the keys that open the modules (a hidden one stays closed), and Alt+C, which
''' closes the menu and the windows it opened.
''' </summary>
Public Class CoreMenuTests
    Inherits Prueba
    <Fact>
    Public Sub MenuSegunLasTareasDelUsuario()
        Dim u = crearUsuario("core_menu", "clave1")
        Try
            Permiso.get_permiso(u.id, Tarea.Tareas.ParametrosGenerales).insert()
            conectar("core_menu", "clave1")
            Dim abiertas = Function(t As Type) Application.OpenForms.Cast(Of Form).Count(Function(f) f.GetType() Is t)
            Dim m As New Gui.MenuInicial()
            m.Show()
            Application.DoEvents()
            Assert.Contains(baseDatos & " - " & CStr(sql("SELECT version FROM parametros")), m.Text)
            Assert.True(ctl(Of Button)(m, "btnParametros").Visible)
            Assert.False(ctl(Of Button)(m, "btnCatalogo").Visible)
            Assert.False(ctl(Of Button)(m, "btnCaja").Visible)

            Dim tecla = Sub(k As Keys) llamar(m, "Form_KeyDown", m, New KeyEventArgs(k))
            tecla(Keys.P)
            Assert.Equal(0, abiertas(GetType(Gui.Catalogo)))
            tecla(Keys.G)
            Assert.Equal(1, abiertas(GetType(Gui.ParametrosGenerales)))
            ' Búsqueda is never gated by a task.
            tecla(Keys.B)
            Assert.Equal(1, abiertas(GetType(Gui.Busqueda)))

            tecla(Keys.Alt Or Keys.C)
            Application.DoEvents()
            Assert.True(m.IsDisposed OrElse Not m.Visible)
            Assert.Equal(0, abiertas(GetType(Gui.ParametrosGenerales)))
            Assert.Equal(0, abiertas(GetType(Gui.Caja)))
        Finally
            borrarUsuario("core_menu")
        End Try
    End Sub
End Class

''' <summary>
''' Marcar/Quitar Grupo in user administration inverts the visible tasks and saves each one once,
''' also while a task of the list is selected (the one last ticked by hand).
''' </summary>
Public Class CoreAdministrarUsuariosTests
    Inherits Prueba
    <Fact>
    Public Sub MarcarGrupoConUnaTareaSeleccionada()
        Dim u = crearUsuario("core_grupo", "clave1")
        Try
            ' The screen lists users from a cache that follows the table's statistics.
            For i = 1 To 40
                If Usuario.lista().Select("id = " & u.id).Length > 0 Then Exit For
                Threading.Thread.Sleep(500)
            Next
            Using f As New Gui.AdministrarUsuarios()
                f.Show()
                Application.DoEvents()
                ctl(Of ListBox)(f, "lstUsuarios").SelectedValue = u.id
                Dim tareas = ctl(Of CheckedListBox)(f, "lstTareas")
                Dim visibles = tareas.Items.Cast(Of DataRowView).Select(Function(r) CInt(r("id"))).ToList()
                Dim i = visibles.IndexOf(Tarea.Tareas.ParametrosGenerales)
                Assert.True(i >= 0 AndAlso visibles.Count > 2)
                tareas.SelectedIndex = i
                tareas.SetItemChecked(i, True)
                Assert.True(Permiso.permitido(u.id, Tarea.Tareas.ParametrosGenerales))

                Dim mensajes = conMensajes(Sub() ctl(Of Button)(f, "btnTodos").PerformClick())
                Assert.Empty(mensajes)
                Dim guardadas = visibles.Where(Function(t) Permiso.permitido(u.id, t)).ToList()
                Dim marcadas = visibles.Where(Function(t, n) tareas.GetItemChecked(n)).ToList()
                Assert.Equal(visibles.Where(Function(t) t <> Tarea.Tareas.ParametrosGenerales).ToList(), guardadas)
                Assert.Equal(guardadas, marcadas)
            End Using
        Finally
            borrarUsuario("core_grupo")
        End Try
    End Sub
End Class

End Namespace
