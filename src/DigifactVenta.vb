''' <summary>
''' Writes a Fel as the SAT document (dte:GTDocumento) sent to Digifact for signing and
''' certification. Values come already escaped from Fel.escape; amounts use the invariant
''' culture through ToStringHelper. CariVenta writes the same document with its own header.
''' </summary>
Public Class DigifactVenta
    Inherits TextTransformationBase

    ''' <summary>
    ''' Set by the constructor and read at the start of TransformText; every value in the document
    ''' comes from it.
    ''' </summary>
    Public Fel As Fel

    Public Sub New(ByVal fel As Fel)
        Me.Fel = fel
    End Sub

    ''' <summary>
    ''' The opening of the document: namespaces and version.
    ''' </summary>
    Protected Overridable Function encabezado() As String
        ' TransformText writes this right after the XML declaration and closes dte:GTDocumento
        ' itself at the end, so an override returns only the opening tag.
        Return "<dte:GTDocumento xmlns:dte=""http://www.sat.gob.gt/dte/fel/0.2.0"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" Version=""0.1"">"
    End Function

    ''' <summary>
    ''' Used for names, addresses, descriptions and reference fields; codes such as tipoDte, moneda,
    ''' unidad and the phrase numbers are written without it.
    ''' </summary>
    Private Function t(ByVal valor As String) As String
        Return DORSANIA.Fel.escape(valor, True)
    End Function

    ''' <summary>
    ''' Decimal.Round with no mode rounds half to even: 2.345 gives 2.34 and 2.355 gives 2.36.
    ''' </summary>
    Private Function m(ByVal valor As Decimal) As String
        Return Me.ToStringHelper.ToStringWithCulture(Decimal.Round(valor, 2))
    End Function

    Private Sub direccion(ByVal etiqueta As String, ByVal texto As String)
        ' Only Direccion varies; postal code, municipality, department and country are the same
        ' fixed text for both emitter and receiver.
        Me.Write("<dte:" & etiqueta & "><dte:Direccion>" & t(texto) & "</dte:Direccion><dte:CodigoPostal>01001</dte:CodigoPostal><dte:Municipio>GUATEMALA</dte:Municipio><dte:Departamento>GUATEMALA</dte:Departamento><dte:Pais>GT</dte:Pais></dte:" & etiqueta & ">" & vbCrLf)
    End Sub

    Public Overridable Function TransformText() As String
        Dim f As Fel = Me.Fel
        Me.Write("<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf & encabezado() & vbCrLf & "<dte:SAT ClaseDocumento=""dte"">" & vbCrLf & "<dte:DTE ID=""DatosCertificados"">" & vbCrLf & "<dte:DatosEmision ID=""DatosEmision"">" & vbCrLf)
        ' Exp="SI" is added only for an export; otherwise the attribute is left out.
        Me.Write("<dte:DatosGenerales Tipo=""" & f.tipoDte & """ FechaHoraEmision=""" & f.fechaEmision.ToString("yyyy-MM-ddTHH:mm:ss") & """ CodigoMoneda=""" & f.moneda & """" & If(f.exportacion, " Exp=""SI""", "") & "/>" & vbCrLf)
        Me.Write("<dte:Emisor NITEmisor=""" & t(f.nitEmisor) & """ NombreEmisor=""" & t(f.nombreEmisor) & """ CodigoEstablecimiento=""" & Me.ToStringHelper.ToStringWithCulture(f.establecimiento) & """ NombreComercial=""" & t(f.nombreComercial) & """ AfiliacionIVA=""" & t(f.afiliacion) & """>" & vbCrLf)
        direccion("DireccionEmisor", f.direccionEmisor)
        Me.Write("</dte:Emisor>" & vbCrLf)
        ' TipoEspecial appears only when tipoEspecialReceptor is neither Nothing nor empty.
        Me.Write("<dte:Receptor IDReceptor=""" & t(f.idReceptor) & """ NombreReceptor=""" & t(f.nombreReceptor) & """" & If(String.IsNullOrEmpty(f.tipoEspecialReceptor), "", " TipoEspecial=""" & f.tipoEspecialReceptor & """") & ">" & vbCrLf)
        direccion("DireccionReceptor", f.direccionReceptor)
        Me.Write("</dte:Receptor>" & vbCrLf)
        ' With no phrases the Frases element is left out entirely rather than written empty.
        If f.frases.Count > 0 Then
            Me.Write("<dte:Frases>")
            For Each fr In f.frases
                Me.Write("<dte:Frase TipoFrase=""" & fr.tipo & """ CodigoEscenario=""" & fr.escenario & """/>")
            Next
            Me.Write("</dte:Frases>" & vbCrLf)
        End If
        Me.Write("<dte:Items>" & vbCrLf)
        For Each it In f.items
            Me.Write("<dte:Item NumeroLinea=""" & it.numero & """ BienOServicio=""" & it.bienOServicio & """>")
            ' Cantidad and PrecioUnitario go through ToStringWithCulture without m, so they keep
            ' every decimal the item holds.
            Me.Write("<dte:Cantidad>" & Me.ToStringHelper.ToStringWithCulture(it.cantidad) & "</dte:Cantidad><dte:UnidadMedida>" & it.unidad & "</dte:UnidadMedida><dte:Descripcion>" & t(it.descripcion) & "</dte:Descripcion>")
            Me.Write("<dte:PrecioUnitario>" & Me.ToStringHelper.ToStringWithCulture(it.precioUnitario) & "</dte:PrecioUnitario><dte:Precio>" & m(it.precio) & "</dte:Precio><dte:Descuento>" & m(it.descuento) & "</dte:Descuento>")
            ' conIva decides both the per-item Impuestos block here and the TotalImpuestos in
            ' Totales below, so the two always agree.
            If f.conIva Then
                Me.Write("<dte:Impuestos><dte:Impuesto><dte:NombreCorto>IVA</dte:NombreCorto><dte:CodigoUnidadGravable>1</dte:CodigoUnidadGravable><dte:MontoGravable>" & m(it.montoGravable) & "</dte:MontoGravable><dte:MontoImpuesto>" & m(it.iva) & "</dte:MontoImpuesto></dte:Impuesto></dte:Impuestos>")
            End If
            Me.Write("<dte:Total>" & m(it.total) & "</dte:Total></dte:Item>" & vbCrLf)
        Next
        Me.Write("</dte:Items>" & vbCrLf & "<dte:Totales>")
        If f.conIva Then
            Me.Write("<dte:TotalImpuestos><dte:TotalImpuesto NombreCorto=""IVA"" TotalMontoImpuesto=""" & m(f.totalIva) & """/></dte:TotalImpuestos>")
        End If
        Me.Write("<dte:GranTotal>" & m(f.granTotal) & "</dte:GranTotal></dte:Totales>" & vbCrLf)
        If f.tipoDte = "FCAM" Then
            ' A single payment for the whole total, due after the sale's term.
            Me.Write("<dte:Complementos><dte:Complemento IDComplemento=""1"" NombreComplemento=""AbonosFacturaCambiaria"" URIComplemento=""http://www.sat.gob.gt/dte/fel/CompCambiaria/0.1.0"">")
            ' The due date is fechaEmision plus vence days, with a negative vence taken as 0:
            ' vence 30 gives a date 30 days later, vence -5 gives the emission date itself.
            Me.Write("<cfc:AbonosFacturaCambiaria xmlns:cfc=""http://www.sat.gob.gt/dte/fel/CompCambiaria/0.1.0"" Version=""1""><cfc:Abono><cfc:NumeroAbono>1</cfc:NumeroAbono><cfc:FechaVencimiento>" & f.fechaEmision.AddDays(Math.Max(f.venta.vence, 0)).ToString("yyyy-MM-dd") & "</cfc:FechaVencimiento><cfc:MontoAbono>" & m(f.granTotal) & "</cfc:MontoAbono></cfc:Abono></cfc:AbonosFacturaCambiaria>")
            Me.Write("</dte:Complemento></dte:Complementos>" & vbCrLf)
        End If
        ' Independent of tipoDte: any Fel with an origen gets this complement.
        If f.origen IsNot Nothing Then
            ' A credit note names the document it adjusts.
            Dim r = f.origen
            Me.Write("<dte:Complementos><dte:Complemento IDComplemento=""1"" NombreComplemento=""ReferenciasNota"" URIComplemento=""http://www.sat.gob.gt/face2/ComplementoReferenciaNota/0.1.0"">")
            ' Only the origin's date is written, as yyyy-MM-dd, while FechaHoraEmision above
            ' carries the time too.
            Me.Write("<cno:ReferenciasNota xmlns:cno=""http://www.sat.gob.gt/face2/ComplementoReferenciaNota/0.1.0"" Version=""0.0"" NumeroAutorizacionDocumentoOrigen=""" & t(r.uuid) & """ SerieDocumentoOrigen=""" & t(r.serie) & """ NumeroDocumentoOrigen=""" & t(r.numero) & """ FechaEmisionDocumentoOrigen=""" & r.fecha.ToString("yyyy-MM-dd") & """ MotivoAjuste=""" & t(r.motivo) & """/>")
            Me.Write("</dte:Complemento></dte:Complementos>" & vbCrLf)
        End If
        Me.Write("</dte:DatosEmision>" & vbCrLf & "</dte:DTE>" & vbCrLf)
        ' The adenda is written after DTE closes, still inside dte:SAT.
        If f.adenda Then
            Me.Write("<dte:Adenda><SerieInterna>" & t(f.serieInterna) & "</SerieInterna><NumeroInterno>" & t(f.numeroInterno) & "</NumeroInterno></dte:Adenda>" & vbCrLf)
        End If
        Me.Write("</dte:SAT>" & vbCrLf & "</dte:GTDocumento>" & vbCrLf)
        ' Everything written above has accumulated in GenerationEnvironment; this returns it as
        ' one string.
        Return Me.GenerationEnvironment.ToString()
    End Function
End Class
