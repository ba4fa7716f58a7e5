' Login form that collects a PostgreSQL server, database, user and password and remembers all but
' the password in an XML file under the user's application data folder. The TextChanged handlers
' copy each box into the Pg.ConnString fields, which the database-list query and Guardar then
' read. Cargar fills the boxes from the saved file at construction. Pressing Enter walks through
' the fields until all four are filled, then aceptar runs Guardar and opens the next window. When
' that window closes, Mostrar clears the password and shows the login again.
Imports System.IO
Imports System.Windows.Forms
Imports Npgsql
Imports DORSANIA.Dal
Imports System.Xml.Serialization
Namespace Gui
Partial Public Class Login
    ''' <summary>
    ''' XmlSerializer writes the three public fields as elements. The password has no field here, so
    ''' it is never written to disk.
    ''' </summary>
    Public Structure ConnString
        Dim servidor As String
        Dim db As String
        Dim usuario As String
        Public Sub New(servidor As String, db As String, usuario As String)
            Me.servidor = servidor
            Me.db = db
            Me.usuario = usuario
        End Sub
    End Structure
    Dim filePath As String

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Dim ver As Version = New Version(Application.ProductVersion)
        Text = String.Concat(Application.ProductName, " - ", ver.Major, ".", ver.Minor, ".", ver.Build, IIf(ver.Revision > 0, "." & ver.Revision, ""))
        filePath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.ProductName)
        ' The file name carries only major and minor, so 2.3.x builds share Title-2.3.config,
        ' while a 2.4 build starts with empty fields.
        filePath = Path.Combine(filePath, String.Format("{0}-{1}.{2}.config", My.Application.Info.Title, ver.Major, ver.Minor))
        Cargar()
        Icon = My.Resources.parametros
    End Sub
    Private Sub listarBasesAutocomplete()
        txtBase.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        ' Autocomplete is turned off unless server, user and password are all non-empty, and in
        ' that case no connection is tried.
        If String.IsNullOrEmpty(txtServidor.Text) Then txtBase.AutoCompleteMode = AutoCompleteMode.None
        If String.IsNullOrEmpty(txtUsuario.Text) Then txtBase.AutoCompleteMode = AutoCompleteMode.None
        If String.IsNullOrEmpty(txtPasswd.Text) Then txtBase.AutoCompleteMode = AutoCompleteMode.None
        If txtBase.AutoCompleteMode = AutoCompleteMode.None Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim Conn As New NpgsqlConnection
        ' Connects to the built-in postgres database, which lets the query list databases before
        ' the chosen one is known to exist.
        Conn.ConnectionString = Pg.ConnString.crear(Pg.ConnString.servidor, "postgres", Pg.ConnString.usuario, Pg.ConnString.password)
        Try
            Conn.Open()
            Dim da As NpgsqlDataReader
            ' Template databases and postgres itself are left out, and the names come back sorted.
            Dim comando As New NpgsqlCommand("SELECT datname FROM pg_database WHERE datistemplate=false AND datname <> 'postgres' ORDER BY datname", Conn)
            da = comando.ExecuteReader
            Dim strCollection As New AutoCompleteStringCollection
            Do While da.Read
                strCollection.Add(da.GetString(0))
            Loop
            txtBase.AutoCompleteSource = AutoCompleteSource.CustomSource
            ' A connection or query error skips these assignments, so any earlier suggestion list
            ' stays in place.
            txtBase.AutoCompleteCustomSource = strCollection
        Catch ex As NpgsqlException
        Catch ex As Net.Sockets.SocketException
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub Cargar()
        Dim stream As FileStream
        Dim config As ConnString
        Try
            ' A missing file or folder, as on a first run, leaves every box empty.
            stream = File.OpenRead(filePath)
        Catch ex As FileNotFoundException
            Exit Sub
        Catch ex As DirectoryNotFoundException
            Exit Sub
        End Try
        Dim serial As New XmlSerializer(GetType(ConnString))
        Try
            config = CType(serial.Deserialize(stream), ConnString)
            txtServidor.Text = config.servidor
            txtBase.Text = config.db
            txtUsuario.Text = config.usuario
            Pg.ConnString.servidor = config.servidor
            Pg.ConnString.db = config.db
            Pg.ConnString.usuario = config.usuario
            ' Only the three stored values come from the file; the password is taken from whatever
            ' txtPasswd holds.
            Pg.ConnString.password = txtPasswd.Text
            listarBasesAutocomplete()
        Catch ex As InvalidOperationException
            ' A damaged file is ignored, and the fields stay empty.
        Finally : stream.Close() : End Try
    End Sub
    ''' <summary>
    ''' Returns False only when validation fails, which keeps the form open. Once validation passes
    ''' it returns True even if the file can't be written, so a failed save never blocks login.
    ''' </summary>
    Protected Function Guardar() As Boolean
        Cursor = Cursors.WaitCursor
        Try
            lblAccesando.Visible = True
            ' lblAccesando stays visible while validation runs and is hidden again on every
            ' failure path.
            Pg.ConnString.validar()
        Catch ex As IOException
            lblAccesando.Visible = False
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch ex As Dal.Exception
            lblAccesando.Visible = False
            ' The error id only decides which box gets focus. 1 goes to the password, with its
            ' text selected for retyping, 2 to the server, 3 or 4 to the database, and any other
            ' id to the user.
            Select Case ex.id
                Case 1
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtPasswd.Focus()
                    txtPasswd.SelectAll()
                Case 2
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtServidor.Focus()
                Case 3, 4
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtBase.Focus()
                Case Else
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtUsuario.Focus()
            End Select
            Return False
        Catch ex As NpgsqlException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtServidor.Focus()
            lblAccesando.Visible = False
            Return False
        Finally
            Cursor = Cursors.Default
        End Try
        Dim config As ConnString = New ConnString(Pg.ConnString.servidor, Pg.ConnString.db, Pg.ConnString.usuario)
        Dim serial As New XmlSerializer(GetType(ConnString))

        Dim carpeta As String = My.Computer.FileSystem.GetParentPath(filePath)
        Dim stream As FileStream
        Try
            If Not My.Computer.FileSystem.DirectoryExists(carpeta) Then My.Computer.FileSystem.CreateDirectory(carpeta)

            ' FileMode.Create truncates an existing file, so an old longer file leaves no trailing
            ' XML behind.
            stream = New FileStream(filePath, FileMode.Create)
        Catch ex As System.Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        End Try
        Dim writer As New Xml.XmlTextWriter(stream, System.Text.Encoding.UTF8)
        writer.Formatting = Xml.Formatting.Indented
        Try
            serial.Serialize(writer, config)
        Catch ex As IOException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        Catch ex As ArgumentException
            Return True
        Finally : writer.Close() : End Try

        Return True
    End Function
    ''' <summary>
    ''' If any box is empty, focus moves to the next control in tab order. From txtBase it goes back
    ''' to txtUsuario instead. Once all four are filled, Enter starts the login.
    ''' </summary>
    Private Sub enter_press(ByVal ctl As Control)
        ' Muestra de como emular el TAB (Try it) SI NECESITAS TIRAR ENTER
        If String.IsNullOrEmpty(txtUsuario.Text) OrElse String.IsNullOrEmpty(txtPasswd.Text) OrElse String.IsNullOrEmpty(txtBase.Text) OrElse String.IsNullOrEmpty(txtServidor.Text) Then
            If Not ctl.Equals(txtBase) Then
                GetNextControl(ctl, True).Focus()
            Else
                txtUsuario.Focus()
            End If
        Else
            aceptar()
        End If
  End Sub

    Protected Overridable Sub aceptar()
        If Not Guardar() Then Exit Sub
        ' The admin user opens user administration and the login form stays visible. Every other
        ' user hides the login and gets the main menu.
        If Pg.ConnString.usuario = "admin" Then
            f_usuarios = New AdministrarUsuarios
            f_usuarios.Show()
        Else
            Visible = False
            lblAccesando.Visible = False
            MenuInicial = New MenuInicial
            MenuInicial.Show()
        End If
    End Sub
    Private Sub TxtUsuarioTextChanged(sender As Object, e As EventArgs) Handles txtUsuario.TextChanged
        ' Each TextChanged handler trims the text, so surrounding spaces never reach the
        ' connection values.
        Pg.ConnString.usuario = txtUsuario.Text.Trim
    End Sub

    Private Sub TxtServidorTextChanged(sender As Object, e As EventArgs) Handles txtServidor.TextChanged
        Pg.ConnString.servidor = txtServidor.Text.Trim
    End Sub

    Private Sub TxtPasswdTextChanged(sender As Object, e As EventArgs) Handles txtPasswd.TextChanged
        Pg.ConnString.password = txtPasswd.Text.Trim
    End Sub

    Private Sub TxtBaseTextChanged(sender As Object, e As EventArgs) Handles txtBase.TextChanged
        Pg.ConnString.db = txtBase.Text.Trim
    End Sub
    Private Sub txtUsuario_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtUsuario.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key press keeps Enter from reaching the text box as a character.
            e.SuppressKeyPress = True
            enter_press(txtUsuario)
        End If
    End Sub
    Private Sub txtPasswd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtPasswd.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            enter_press(txtPasswd)
        End If
    End Sub
    Private Sub txtBase_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            enter_press(txtBase)
        End If
    End Sub

    Private Sub txtServidor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtServidor.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            enter_press(txtServidor)
        End If
    End Sub

    Private Sub Login_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Alt+C closes the form.
        If e.KeyCode = Keys.C And e.Alt Then
            Close()
        End If
    End Sub

    Private Sub Login_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Mandatory and Synchronous make the update check finish before Load returns, so it runs
        ' before the user can log in.
        AutoUpdaterDotNET.AutoUpdater.Mandatory = True
        AutoUpdaterDotNET.AutoUpdater.Synchronous = True
        AutoUpdaterDotNET.AutoUpdater.Start("https://git.example/instaladores-q3/raw/branch/main/2020.19.11.xml", Nothing)
    End Sub

    ''' <summary>
    ''' Leaving server, password or user refreshes the database suggestions. Leaving txtBase does
    ''' not, since the database name does not affect the list.
    ''' </summary>
    Private Sub VerificarAutocompleteBases(sender As Object, e As EventArgs) Handles txtServidor.Leave, txtPasswd.Leave, txtUsuario.Leave
        listarBasesAutocomplete()
    End Sub

    Private Sub Mostrar(sender As Object, e As EventArgs) Handles MenuInicial.Closed, f_usuarios.Closed
        ' The password is cleared both in the box and in Pg.ConnString, so the next login must
        ' retype it.
        Pg.ConnString.password = String.Empty
        txtPasswd.Text = String.Empty
        lblAccesando.Visible = False
        Visible = True
        txtUsuario.Focus()
    End Sub
    ''' <summary>
    ''' WithEvents lets Mostrar's Handles clause follow whichever instance aceptar assigns. Each new
    ''' MenuInicial or AdministrarUsuarios is therefore wired automatically.
    ''' </summary>
    Protected WithEvents MenuInicial As MenuInicial
    Protected WithEvents f_usuarios As AdministrarUsuarios
End Class
End Namespace
