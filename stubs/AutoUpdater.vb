' STAND-IN for AutoUpdater.NET (AutoUpdaterDotNET.AutoUpdater), the update check that Gui.Login
' runs at load; the package is not served here. It fetches the appcast (XML with <version> and
' <url>) at the URL it is given and compares its version with the program's. A newer version is
' shown to the user (and, when Mandatory, the program ends so that it gets installed); when there
' is none, or the host can't be reached, the login goes on.

Namespace AutoUpdaterDotNET
    Public Class AutoUpdater
        Public Shared Property Mandatory As Boolean
        Public Shared Property Synchronous As Boolean
        ''' <summary>How long the appcast may take to arrive, in milliseconds.</summary>
        Public Shared Property TiempoEspera As Integer = 3000

        Public Shared Sub Start(appCast As String, Optional myAssembly As Assembly = Nothing)
            Dim ensamblado = If(myAssembly, Assembly.GetEntryAssembly())
            Dim actual = ensamblado.GetName().Version
            If Synchronous Then
                revisar(appCast, actual)
            Else
                Threading.ThreadPool.QueueUserWorkItem(Sub() revisar(appCast, actual))
            End If
        End Sub

        Private Shared Sub revisar(appCast As String, actual As Version)
            Dim nueva As Version = Nothing, descarga As String = Nothing
            Try
                Dim pedido = WebRequest.Create(appCast)
                pedido.Timeout = TiempoEspera
                Using respuesta = pedido.GetResponse(), flujo = respuesta.GetResponseStream()
                    Dim item = XDocument.Load(flujo).Descendants("item").First()
                    nueva = New Version(item.Element("version").Value.Trim())
                    descarga = item.Element("url")?.Value.Trim()
                End Using
            Catch ex As Exception
                ' No appcast (host unreachable, not found, not readable): nothing to update.
                Return
            End Try
            If nueva <= actual Then Return
            MessageBox.Show(String.Format("Hay una nueva versión ({0}) disponible en:{1}{2}", nueva, Environment.NewLine, descarga),
                            "Actualización", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If Mandatory Then Environment.Exit(0)
        End Sub
    End Class
End Namespace
