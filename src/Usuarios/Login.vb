' Lets a user enter server, database, user name and password, keeps the first three in an XML file
' under the user's application data folder, and opens the next form once validation passes. Each
' text box copies its value straight into the imported connection settings as it changes, so
' Guardar and aceptar work on those shared values rather than on the boxes. Cargar prefills the
' boxes from the file at construction. Guardar validates and rewrites the file. When the opened
' form closes, Mostrar clears the password and shows this form again.
Imports System.IO
Imports System.Xml
Imports DORSANIA.Dal.Pg.ConnString
Imports System.Xml.Serialization
Imports DORSANIA.Dal
Imports DORSANIA.General.Controles

Namespace Usuarios
Partial Public Class Login
    Inherits General.Controles.Form

    ''' <summary>
    ''' Shape of the saved file: XmlSerializer writes these three public fields as elements, and the
    ''' password has no field, so it never goes into the file.
    ''' </summary>
    Public Structure ConnString
        Public servidor As String
        Public db As String
        Public usuario As String

        Public Sub New(servidor As String, db As String, usuario As String)
            Me.servidor = servidor
            Me.db = db
            Me.usuario = usuario
        End Sub
    End Structure

    Private filePath As String

    Sub New()
        InitializeComponent()
        ' One file per product, for example Name.config inside the roaming application data
        ' folder; Cargar reads it and Guardar overwrites it.
        filePath = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.ProductName & ".config")
        ' Runs after InitializeComponent because it fills the text boxes, which must already
        ' exist.
        Cargar()
        Dim Ver = New Version(Application.ProductVersion)
        Me.Text = Application.ProductName & " - " & Ver.Major & "." & Ver.Minor & "." & Ver.Build
    End Sub

    Private Sub Cargar()
        Dim archivo As FileStream

        Try
            ' A missing file returns at once, leaving every box empty and the shared settings
            ' untouched.
            archivo = File.OpenRead(filePath)
        Catch ex As FileNotFoundException
            Return
        End Try

        Dim Deserializer = New XmlSerializer(GetType(ConnString))
        Dim datos As ConnString

        ' A malformed file raises InvalidOperationException, which leaves the boxes empty after
        ' Finally closes the stream.
        Try
            datos = CType(Deserializer.Deserialize(archivo), ConnString)
            ' Setting each box also fires its TextChanged handler, which copies the value into the
            ' shared settings, so the assignments below store the same values again.
            txtServidor.Text = datos.servidor
            txtBase.Text = datos.db
            txtUsuario.Text = datos.usuario
            servidor = datos.servidor
            db = datos.db
            usuario = datos.usuario
            ' The password is never in the file, so it is taken from whatever the password box
            ' holds.
            password = txtPasswd.Text
        Catch ex As InvalidOperationException
            Return
        Finally
            archivo.Close()
        End Try
    End Sub

    Protected Function Guardar() As Boolean
        Cursor = Cursors.WaitCursor
        Try
            ' validar signals a failure by raising DORSANIA.Dal.Exception, and its id decides
            ' which field gets focus below.
            validar()
        Catch ex As DORSANIA.Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Select Case ex.id
                ' A rejected password is also selected, so typing replaces it at once.
                Case ErrorValidacion.Constraseña
                    txtPasswd.Focus()
                    txtPasswd.SelectAll()
                Case ErrorValidacion.Servidor
                    txtServidor.Focus()
                Case ErrorValidacion.CadenaConexion, ErrorValidacion.Base
                    txtBase.Focus()
                Case Else
                    txtUsuario.Focus()
            End Select
            ' Returning False keeps the login form on screen and skips writing the file.
            Return False
        Finally
            ' The cursor is restored on both paths, before the file is written.
            Cursor = Cursors.Default
        End Try

        ' Only values that passed validation reach this point, and the password is left out of the
        ' saved record.
        Dim DatosActuales = New ConnString(servidor, db, usuario)
        Dim Serializer = New XmlSerializer(GetType(ConnString))
        ' FileMode.Create truncates an existing file, so each successful login replaces the
        ' previous settings.
        Dim archivo = New FileStream(filePath, FileMode.Create)
        Dim writer = New XmlTextWriter(archivo, System.Text.Encoding.UTF8)
        writer.Formatting = Formatting.Indented

        Try
            Serializer.Serialize(writer, DatosActuales)
        Catch ex As ArgumentException
            ' A serialization error still counts as success: the login goes ahead even though the
            ' file may be incomplete.
            Return True
        Finally
            ' Closing the XmlTextWriter also closes the FileStream beneath it.
            writer.Close()
        End Try
        Return True
    End Function

    Private Sub enter_press(ByVal ctl As Control)
        ' Enter accepts only when all four boxes hold text. Otherwise focus moves forward in tab
        ' order to the next control of the same type as txtUsuario, falling back to txtUsuario
        ' when the tab order runs out.
        If String.IsNullOrEmpty(txtUsuario.Text) OrElse _
            String.IsNullOrEmpty(txtPasswd.Text) OrElse _
            String.IsNullOrEmpty(txtBase.Text) OrElse _
            String.IsNullOrEmpty(txtServidor.Text) Then

            Dim next_ctl = GetNextControl(ctl, True)
            Do Until next_ctl.GetType.Equals(txtUsuario.GetType)
                next_ctl = GetNextControl(next_ctl, True)
                If IsNothing(next_ctl) Then
                    next_ctl = txtUsuario
                    txtUsuario.Focus()
                End If
            Loop
            next_ctl.Focus()
            Exit Sub
        End If

        aceptar()
    End Sub

    Protected Overridable Sub aceptar()
        If Guardar() Then
            ' The user name admin opens the Usuarios form instead of the task menu.
            If usuario = "admin" Then
                f_usuarios = New Usuarios
                f_usuarios = New Usuarios
                f_usuarios.Show()
            Else
                MenuInicial = New MenuInicial
                MenuInicial.Show()
            End If
            ' The login is hidden, not closed, so Mostrar can show it again when the opened form
            ' closes.
            MyClass.Visible = False
        End If
    End Sub

    Private Sub BtnAceptarClick(sender As Object, e As EventArgs) Handles btnAceptar.Click
        aceptar()
    End Sub

    Private Sub BtnCancelarClick(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

    Private Sub TxtUsuarioTextChanged(sender As Object, e As EventArgs) Handles txtUsuario.TextChanged
        ' Each box keeps its shared setting in step with its text, so the settings hold the typed
        ' values before Guardar runs.
        usuario = txtUsuario.Text
    End Sub

    Private Sub TxtServidorTextChanged(sender As Object, e As EventArgs) Handles txtServidor.TextChanged
        servidor = txtServidor.Text
    End Sub

    Private Sub TxtPasswdTextChanged(sender As Object, e As EventArgs) Handles txtPasswd.TextChanged
        password = txtPasswd.Text
    End Sub

    Private Sub TxtBaseTextChanged(sender As Object, e As EventArgs) Handles txtBase.TextChanged
        db = txtBase.Text
    End Sub

    Private Sub txtUsuario_KeyDown(sender As Object, e As KeyEventArgs) Handles txtUsuario.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SuppressKeyPress keeps the Enter from reaching the box as a key press, so the
            ' single-line box does not beep.
            e.SuppressKeyPress = True
            enter_press(txtUsuario)
        End If
    End Sub

    Private Sub txtPasswd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPasswd.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            enter_press(txtPasswd)
        End If
    End Sub

    Private Sub txtBase_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            enter_press(txtBase)
        End If
    End Sub

    Private Sub txtServidor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtServidor.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            enter_press(txtServidor)
        End If
    End Sub

    ''' <summary>
    ''' WithEvents lets Mostrar handle Closed on whichever form aceptar opened.
    ''' </summary>
    Protected WithEvents MenuInicial As MenuInicial

    Protected WithEvents f_usuarios As System.Windows.Forms.Form

    Private Sub Mostrar(sender As Object, e As EventArgs) Handles MenuInicial.Closed, f_usuarios.Closed
        ' Clearing the password means it must be typed again for the next login, while server,
        ' database and user keep their values.
        password = String.Empty
        txtPasswd.Text = String.Empty
        Visible = True
        txtUsuario.Focus()
    End Sub
End Class
End Namespace
