''' <summary>
''' Builds the XML that annuls an already certified electronic invoice. The constructor copies four
''' values from the sale and the session: the invoice's certification UUID, its issue date, the
''' receiver's tax id and the session company's tax id. It also stamps the annulment time.
''' TransformText then splices these values into a fixed GTAnulacionDocumento template through the
''' base class's Write calls and returns the accumulated text. The annulment time is fixed when the
''' object is built, so a later TransformText call reuses it.
''' </summary>
<CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.TextTemplating", "14.0.0.0")> _
Public Class CariAnular
    Inherits CariAnularBase

    Public felUuid As String
    Public timestampEmision As Date
    Public timestampAnulacion As Date
    Public nitEmisor As String
    Public nitReceptor As String

    Sub New(anularDoc As Venta)
        ' Hyphens are removed, so a company NIT stored as "1234567-8" is sent as "12345678".
        Me.nitEmisor = sesion.empresa.nit.Replace("-", "")
        ' The number to annul is the sale's fel_uuid_certificador.
        Me.felUuid = anularDoc.fel_uuid_certificador
        Me.timestampEmision = anularDoc.fecha_emision
        Me.timestampAnulacion = Dal.Pg.Servidor.now()
        Me.nitReceptor = anularDoc.nit.Replace("-", "").Trim()
    End Sub

    Public Overridable Function TransformText() As String
        Me.Write("<?xml version=""1.0"" encoding=""UTF-8"" ?>" & vbCrLf & "<dte:GTAnulacionDocumento" & vbCrLf & vbTab & "Version=""0.1""" & vbCrLf & vbTab & "xmlns:ds=""http://www.w3.org/2000/09/xmldsig#""" & vbCrLf & vbTab & "xmlns:dte=""http://www.sat.gob.gt/dte/fel/0.1.0""" & vbCrLf & vbTab & "xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""" & vbCrLf & vbTab & "xsi:schemaLocation=""https://schemas.example/fel/anulacion"">" & vbCrLf & "  <dte:SAT>" & vbCrLf & "    <dte:AnulacionDTE ID=""DatosCertificados"">" & vbCrLf & "      <dte:DatosGenerales  ID=""DatosAnulacion"" NumeroDocumentoAAnular=""")
        Me.Write(Me.ToStringHelper.ToStringWithCulture(felUuid))
        Me.Write(""" NITEmisor=""")
        Me.Write(Me.ToStringHelper.ToStringWithCulture(nitEmisor))
        Me.Write(""" IDReceptor=""")
        Me.Write(Me.ToStringHelper.ToStringWithCulture(nitReceptor.Trim()))
        Me.Write(""" FechaEmisionDocumentoAnular=""")
        ' Both dates use the same pattern, with a literal T between date and time and no
        ' fractional seconds or offset.
        Me.Write(Me.ToStringHelper.ToStringWithCulture(timestampEmision.ToString("yyyy-MM-ddTHH:mm:ss")))
        Me.Write(""" FechaHoraAnulacion=""")
        Me.Write(Me.ToStringHelper.ToStringWithCulture(timestampAnulacion.ToString("yyyy-MM-ddTHH:mm:ss")))
        Me.Write(""" MotivoAnulacion=""Anulado""/>" & vbCrLf & "    </dte:AnulacionDTE>" & vbCrLf & "  </dte:SAT>" & vbCrLf & "</dte:GTAnulacionDocumento>" & vbCrLf)
        Return Me.GenerationEnvironment.ToString()
    End Function
End Class
