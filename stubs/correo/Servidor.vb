' Stand-in for the SMTP server that Venta.enviarCorreo sends the invoice PDFs through: a small
' local server that receives mail the way the program sends it (System.Net.Mail with EnableSsl,
' that is STARTTLS, then AUTH LOGIN or PLAIN with parametros.smtp_usuario and smtp_password).
' Each message received is written as it came (headers, body and attachments in MIME) to a file
' <number>.eml in its folder, with the envelope in X-Envelope-From / X-Envelope-To lines first.
' Usage: mono Correo.exe puerto carpeta certificado.pfx [usuario contraseña]
' The certificate (with its key) is the server's for STARTTLS; the client must trust its issuer.
' Without usuario any credentials are taken; with it, others get 535.
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Text

Public Module Servidor
    Private carpeta As String
    Private certificado As X509Certificate2
    Private usuario As String
    Private clave As String
    Private recibidos As Integer

    Public Sub Main(ByVal args As String())
        Dim puerto = CInt(args(0))
        carpeta = args(1)
        Directory.CreateDirectory(carpeta)
        certificado = New X509Certificate2(args(2), "")
        If args.Length > 4 Then
            usuario = args(3)
            clave = args(4)
        End If
        Dim l As New TcpListener(IPAddress.Loopback, puerto)
        l.Start()
        Console.WriteLine("Correo escuchando en 127.0.0.1:{0}", puerto)
        While True
            Dim cliente = l.AcceptTcpClient()
            Threading.ThreadPool.QueueUserWorkItem(Sub() atender(cliente))
        End While
    End Sub

    Private Class Sesion
        Public flujo As Stream
        Public lector As StreamReader
        Public tls As Boolean
        Public autenticado As Boolean
        Public remitente As String
        Public destinatarios As New List(Of String)

        Public Sub New(ByVal s As Stream)
            usar(s)
        End Sub

        Public Sub usar(ByVal s As Stream)
            flujo = s
            lector = New StreamReader(s, New UTF8Encoding(False))
        End Sub

        Public Sub responder(ByVal texto As String)
            Dim b = Encoding.ASCII.GetBytes(texto & vbCrLf)
            flujo.Write(b, 0, b.Length)
            flujo.Flush()
        End Sub

        Public Function leer() As String
            Return lector.ReadLine()
        End Function
    End Class

    Private Sub atender(ByVal cliente As TcpClient)
        Try
            Using cliente
                Dim s As New Sesion(cliente.GetStream())
                s.responder("220 localhost SMTP de prueba")
                While True
                    Dim linea = s.leer()
                    If linea Is Nothing Then Exit While
                    Dim comando = linea.Split(" "c)(0).ToUpperInvariant()
                    Dim arg = If(linea.Length > comando.Length, linea.Substring(comando.Length).Trim(), "")
                    Select Case comando
                        Case "EHLO", "HELO"
                            s.responder("250-localhost")
                            If Not s.tls Then s.responder("250-STARTTLS") Else s.responder("250-AUTH LOGIN PLAIN")
                            s.responder("250 8BITMIME")
                        Case "STARTTLS"
                            s.responder("220 Listo para TLS")
                            Dim ssl As New SslStream(cliente.GetStream(), False)
                            ssl.AuthenticateAsServer(certificado, False, SslProtocols.Tls Or SslProtocols.Tls11 Or SslProtocols.Tls12, False)
                            s.usar(ssl)
                            s.tls = True
                        Case "AUTH"
                            If Not s.tls Then
                                s.responder("530 Primero STARTTLS")
                            Else
                                autenticar(s, arg)
                            End If
                        Case "MAIL"
                            If Not s.tls Then
                                s.responder("530 Primero STARTTLS")
                            ElseIf usuario IsNot Nothing AndAlso Not s.autenticado Then
                                s.responder("530 Se requiere autenticación")
                            Else
                                s.remitente = direccion(arg)
                                s.destinatarios.Clear()
                                s.responder("250 OK")
                            End If
                        Case "RCPT"
                            If s.remitente Is Nothing Then
                                s.responder("503 Falta MAIL FROM")
                            Else
                                s.destinatarios.Add(direccion(arg))
                                s.responder("250 OK")
                            End If
                        Case "DATA"
                            If s.destinatarios.Count = 0 Then
                                s.responder("503 Falta RCPT TO")
                            Else
                                s.responder("354 Termine con <CRLF>.<CRLF>")
                                guardar(s)
                                s.responder("250 OK recibido")
                            End If
                        Case "RSET"
                            s.remitente = Nothing
                            s.destinatarios.Clear()
                            s.responder("250 OK")
                        Case "NOOP"
                            s.responder("250 OK")
                        Case "QUIT"
                            s.responder("221 Adiós")
                            Exit While
                        Case Else
                            s.responder("502 Comando no implementado")
                    End Select
                End While
            End Using
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The address of "FROM:&lt;a@b&gt;" or "TO:&lt;a@b&gt;".
    ''' </summary>
    Private Function direccion(ByVal arg As String) As String
        Dim i = arg.IndexOf("<"c), j = arg.IndexOf(">"c)
        If i >= 0 AndAlso j > i Then Return arg.Substring(i + 1, j - i - 1)
        Return arg.Substring(arg.IndexOf(":"c) + 1).Trim()
    End Function

    Private Function base64(ByVal s As String) As String
        Return Encoding.UTF8.GetString(Convert.FromBase64String(s.Trim()))
    End Function

    Private Sub autenticar(ByVal s As Sesion, ByVal arg As String)
        Dim partes = arg.Split(" "c)
        Dim u As String, c As String
        Select Case partes(0).ToUpperInvariant()
            Case "LOGIN"
                If partes.Length > 1 Then
                    u = base64(partes(1))
                Else
                    s.responder("334 " & Convert.ToBase64String(Encoding.ASCII.GetBytes("Username:")))
                    u = base64(s.leer())
                End If
                s.responder("334 " & Convert.ToBase64String(Encoding.ASCII.GetBytes("Password:")))
                c = base64(s.leer())
            Case "PLAIN"
                Dim datos = If(partes.Length > 1, partes(1), Nothing)
                If datos Is Nothing Then
                    s.responder("334 ")
                    datos = s.leer()
                End If
                Dim campos = base64(datos).Split(ChrW(0))
                u = campos(1)
                c = campos(2)
            Case Else
                s.responder("504 Mecanismo no soportado")
                Return
        End Select
        If usuario Is Nothing OrElse (u = usuario AndAlso c = clave) Then
            s.autenticado = True
            s.responder("235 Autenticado")
        Else
            s.responder("535 Credenciales inválidas")
        End If
    End Sub

    Private Sub guardar(ByVal s As Sesion)
        Dim sb As New StringBuilder()
        sb.Append("X-Envelope-From: ").Append(s.remitente).Append(vbCrLf)
        sb.Append("X-Envelope-To: ").Append(String.Join(", ", s.destinatarios)).Append(vbCrLf)
        While True
            Dim linea = s.leer()
            If linea Is Nothing OrElse linea = "." Then Exit While
            If linea.StartsWith("..") Then linea = linea.Substring(1)
            sb.Append(linea).Append(vbCrLf)
        End While
        Dim n = Threading.Interlocked.Increment(recibidos)
        File.WriteAllText(Path.Combine(carpeta, String.Format("{0:yyyyMMddHHmmss}-{1}.eml", Date.Now, n)), sb.ToString())
        s.remitente = Nothing
        s.destinatarios.Clear()
    End Sub
End Module
