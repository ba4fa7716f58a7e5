''' <summary>
''' Produces the same kind of annulment XML as CariAnular from a sale. It differs in two ways: the
''' number to annul comes from fel_uuid, and the root element declares only the dte and xsi
''' namespaces with no schema location. The constructor captures the field values, including the
''' annulment time. TransformText writes them into the template and returns the text built up in
''' GenerationEnvironment.
''' </summary>
<CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.TextTemplating", "14.0.0.0")> _
Public Class DigifactAnular
    Inherits DigifactAnularBase

    Public felUuid As String
    Public timestampEmision As Date
    Public timestampAnulacion As Date
    Public nitEmisor As String
    Public nitReceptor As String

    Sub New(anularDoc As Venta)
        Me.nitEmisor = sesion.empresa.nit.Replace("-", "")
        Me.felUuid = anularDoc.fel_uuid
        Me.timestampEmision = anularDoc.fecha_emision
        Me.timestampAnulacion = Dal.Pg.Servidor.now()
        ' The receiver NIT loses hyphens and surrounding spaces, so " 123-4 " becomes "1234".
        Me.nitReceptor = anularDoc.nit.Replace("-", "").Trim()
    End Sub

    Public Overridable Function TransformText() As String
        Me.Write("<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<dte:GTAnulacionDocumento xmlns:dte=""http://www.sat.gob.gt/dte/fel/0.1.0"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" Version=""0.1"">" & vbCrLf & "  <dte:SAT>" & vbCrLf & "    <dte:AnulacionDTE ID=""DatosCertificados"">" & vbCrLf & "      <dte:DatosGenerales ID=""DatosAnulacion"" NumeroDocumentoAAnular=""")
        Me.Write(Me.ToStringHelper.ToStringWithCulture(felUuid))
        Me.Write(""" NITEmisor=""")
        Me.Write(Me.ToStringHelper.ToStringWithCulture(nitEmisor))
        Me.Write(""" IDReceptor=""")
        Me.Write(Me.ToStringHelper.ToStringWithCulture(nitReceptor.Trim()))
        Me.Write(""" FechaEmisionDocumentoAnular=""")
        Me.Write(Me.ToStringHelper.ToStringWithCulture(timestampEmision.ToString("yyyy-MM-ddTHH:mm:ss")))
        Me.Write(""" FechaHoraAnulacion=""")
        Me.Write(Me.ToStringHelper.ToStringWithCulture(timestampAnulacion.ToString("yyyy-MM-ddTHH:mm:ss")))
        Me.Write(""" MotivoAnulacion=""Anulado""/>" & vbCrLf & "    </dte:AnulacionDTE>" & vbCrLf & "  </dte:SAT>" & vbCrLf & "</dte:GTAnulacionDocumento>" & vbCrLf)
        Return Me.GenerationEnvironment.ToString()
    End Function
End Class
