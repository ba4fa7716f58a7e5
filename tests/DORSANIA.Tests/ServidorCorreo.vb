''' <summary>
''' The SMTP server on this machine that the e-mail tests send to (a class fixture, shared by the
''' core, sales and search tests): Debian's aiosmtpd (python3-aiosmtpd), as the program meets a mail
''' server: STARTTLS with a certificate of its own (openssl makes it), then a login that succeeds
''' only with USUARIO and CLAVE. Each message it receives is kept in a maildir folder (mensajes).
''' While it runs, the program trusts that certificate and no other one besides those Mono trusts.
''' </summary>
Public Class ServidorCorreo
    Implements IDisposable
    Public Const USUARIO As String = "ventas@dorsania.local"
    Public Const CLAVE As String = "secreto"
    Public ReadOnly puerto As Integer
    Private ReadOnly carpeta As String = Path.Combine(Path.GetTempPath(), "smtp-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly servidor As Process

    Public Sub New()
        Directory.CreateDirectory(carpeta)
        Dim cert = Path.Combine(carpeta, "cert.pem"), llave = Path.Combine(carpeta, "key.pem")
        Using p = Process.Start(New ProcessStartInfo("openssl", String.Format("req -x509 -newkey rsa:2048 -nodes -days 1 -subj /CN=127.0.0.1 -keyout ""{0}"" -out ""{1}""", llave, cert)) With {
                                .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            p.StandardError.ReadToEnd()
            p.WaitForExit()
        End Using
        ' The server's own certificate is the only one trusted besides those Mono trusts already.
        Dim propio = Convert.FromBase64String(String.Concat(File.ReadAllLines(cert).Where(Function(l) Not l.StartsWith("-----"))))
        Net.ServicePointManager.ServerCertificateValidationCallback =
            Function(s, c, cadena, errores) errores = Net.Security.SslPolicyErrors.None OrElse (c IsNot Nothing AndAlso c.GetRawCertData().SequenceEqual(propio))

        Dim libre As New TcpListener(Net.IPAddress.Loopback, 0)
        libre.Start()
        puerto = CType(libre.LocalEndpoint, Net.IPEndPoint).Port
        libre.Stop()
        ' STARTTLS at the security level Mono's TLS client reaches; the server runs until its
        ' standard input is closed.
        servidor = Process.Start(New ProcessStartInfo("/usr/bin/python3", String.Format("-c ""import ssl, sys; " &
            "from aiosmtpd.controller import Controller; from aiosmtpd.smtp import AuthResult; from aiosmtpd.handlers import Mailbox; " &
            "c = ssl.create_default_context(ssl.Purpose.CLIENT_AUTH); c.set_ciphers('DEFAULT:@SECLEVEL=0'); c.load_cert_chain('{1}', '{2}'); " &
            "s = Controller(Mailbox('{3}'), hostname='127.0.0.1', port={0}, tls_context=c, " &
            "authenticator=lambda servidor, sesion, sobre, mecanismo, datos: AuthResult(success=(datos.login, datos.password) == (b'{4}', b'{5}'), handled=False)); " &
            "s.start(); sys.stdin.read(); s.stop()""", puerto, cert, llave, Path.Combine(carpeta, "buzon"), USUARIO, CLAVE)) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True})
        For i = 1 To 100
            Try
                Using t As New TcpClient("127.0.0.1", puerto)
                    Exit Sub
                End Using
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Throw New Exception("El servidor de correo no arrancó: " & servidor.StandardError.ReadToEnd())
    End Sub

    ''' <summary>The messages received so far, each as its text with the envelope's headers (X-MailFrom, X-RcptTo).</summary>
    Public Function mensajes() As List(Of String)
        Dim nuevos = Path.Combine(carpeta, "buzon", "new")
        If Not Directory.Exists(nuevos) Then Return New List(Of String)
        Return Directory.GetFiles(nuevos).Select(Function(a) File.ReadAllText(a)).ToList()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
        If Not servidor.HasExited Then
            servidor.StandardInput.Close()
            If Not servidor.WaitForExit(5000) Then servidor.Kill()
        End If
    End Sub
End Class
