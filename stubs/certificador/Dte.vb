' Stand-in for the e-invoicing certifiers: reading and checking the documents they receive. A SAT
' document (dte:GTDocumento, from Digifact and Cari clients) or an Ecofactura stdTWS document is
' read into a Dte; revisar lists what is wrong with it (amounts that don't add up, a receiver id
' that isn't valid, a missing item, a credit note whose document isn't certified here); certificado
' writes the document back with its certification.

Public Class Dte
    Public Const NS_DTE As String = "http://www.sat.gob.gt/dte/fel/0.2.0"

    Public Class Item
        Public cantidad, precioUnitario, precio, descuento, gravable, impuesto, total As Decimal
        Public conImpuesto As Boolean
        Public descripcion As String
    End Class

    Public tipo As String
    Public emision As Date
    Public moneda As String
    Public nitEmisor As String
    Public nombreEmisor As String
    Public idReceptor As String
    Public tipoEspecial As String
    Public nombreReceptor As String
    Public items As New List(Of Item)
    Public granTotal As Decimal
    Public totalImpuesto As Decimal
    ' The authorization of the document a credit note (NCRE) adjusts.
    Public referencia As String
    Public documento As XmlDocument

    Private Shared Function dec(ByVal s As String) As Decimal
        If String.IsNullOrEmpty(s) Then Return 0
        Return Decimal.Parse(s, NumberStyles.Number, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function texto(ByVal n As XmlNode, ByVal xpath As String, ByVal ns As XmlNamespaceManager) As String
        Dim x = n.SelectSingleNode(xpath, ns)
        Return If(x Is Nothing, Nothing, x.InnerText)
    End Function

    ''' <summary>
    ''' Reads a dte:GTDocumento; a document that isn't well formed throws XmlException.
    ''' </summary>
    Public Shared Function leerSat(ByVal xml As String) As Dte
        Dim d As New Dte
        d.documento = New XmlDocument()
        d.documento.LoadXml(xml)
        Dim ns As New XmlNamespaceManager(d.documento.NameTable)
        ns.AddNamespace("dte", NS_DTE)
        Dim g = d.documento.SelectSingleNode("//dte:DatosGenerales", ns)
        If g IsNot Nothing Then
            d.tipo = g.Attributes("Tipo")?.Value
            d.moneda = g.Attributes("CodigoMoneda")?.Value
            Date.TryParse(g.Attributes("FechaHoraEmision")?.Value, CultureInfo.InvariantCulture, DateTimeStyles.None, d.emision)
        End If
        Dim e = d.documento.SelectSingleNode("//dte:Emisor", ns)
        If e IsNot Nothing Then
            d.nitEmisor = e.Attributes("NITEmisor")?.Value
            d.nombreEmisor = e.Attributes("NombreEmisor")?.Value
        End If
        Dim r = d.documento.SelectSingleNode("//dte:Receptor", ns)
        If r IsNot Nothing Then
            d.idReceptor = r.Attributes("IDReceptor")?.Value
            d.nombreReceptor = r.Attributes("NombreReceptor")?.Value
            d.tipoEspecial = r.Attributes("TipoEspecial")?.Value
        End If
        For Each n As XmlNode In d.documento.SelectNodes("//dte:Items/dte:Item", ns)
            Dim it As New Item With {
                .cantidad = dec(texto(n, "dte:Cantidad", ns)), .precioUnitario = dec(texto(n, "dte:PrecioUnitario", ns)),
                .precio = dec(texto(n, "dte:Precio", ns)), .descuento = dec(texto(n, "dte:Descuento", ns)),
                .total = dec(texto(n, "dte:Total", ns)), .descripcion = texto(n, "dte:Descripcion", ns)}
            Dim imp = n.SelectSingleNode("dte:Impuestos/dte:Impuesto", ns)
            If imp IsNot Nothing Then
                it.conImpuesto = True
                it.gravable = dec(texto(imp, "dte:MontoGravable", ns))
                it.impuesto = dec(texto(imp, "dte:MontoImpuesto", ns))
            End If
            d.items.Add(it)
        Next
        d.granTotal = dec(texto(d.documento, "//dte:Totales/dte:GranTotal", ns))
        Dim ti = d.documento.SelectSingleNode("//dte:Totales/dte:TotalImpuestos/dte:TotalImpuesto", ns)
        If ti IsNot Nothing Then d.totalImpuesto = dec(ti.Attributes("TotalMontoImpuesto")?.Value)
        Dim rn = d.documento.SelectSingleNode("//*[local-name()='ReferenciasNota']")
        If rn IsNot Nothing Then d.referencia = rn.Attributes("NumeroAutorizacionDocumentoOrigen")?.Value
        Return d
    End Function

    ''' <summary>
    ''' Reads an Ecofactura stdTWS document; the issuer is the NIT the request names.
    ''' </summary>
    Public Shared Function leerEcofactura(ByVal xml As String, ByVal nitEmisor As String) As Dte
        Dim d As New Dte
        Dim doc As New XmlDocument()
        doc.LoadXml(xml)
        Dim ns As New XmlNamespaceManager(doc.NameTable)
        ns.AddNamespace("f", "FEL")
        Dim raiz = doc.DocumentElement
        d.tipo = texto(raiz, "f:TipTrnCod", ns)
        d.moneda = texto(raiz, "f:MonCod", ns)
        Date.TryParse(texto(raiz, "f:TrnFec", ns), CultureInfo.InvariantCulture, DateTimeStyles.None, d.emision)
        d.nitEmisor = nitEmisor
        d.idReceptor = texto(raiz, "f:TrnBenConNIT", ns)
        If d.idReceptor IsNot Nothing AndAlso d.idReceptor.StartsWith("DPI") Then
            d.idReceptor = d.idReceptor.Substring(3)
            d.tipoEspecial = "CUI"
        End If
        d.nombreReceptor = texto(raiz, "f:TrnEFACECliNom", ns)
        Dim exento = texto(raiz, "f:TrnExento", ns) = "1"
        For Each n As XmlNode In raiz.SelectNodes("f:stdTWSD/*", ns)
            Dim it As New Item With {.cantidad = dec(texto(n, "f:TrnCan", ns)), .precioUnitario = dec(texto(n, "f:TrnVUn", ns)),
                                     .descuento = dec(texto(n, "f:TrnVDes", ns)), .descripcion = texto(n, "f:TrnArtNom", ns)}
            it.precio = Decimal.Round(it.cantidad * it.precioUnitario, 2)
            it.total = it.precio - it.descuento
            If Not exento Then
                it.conImpuesto = True
                it.gravable = Decimal.Round(it.total / 1.12D, 2)
                it.impuesto = it.total - it.gravable
            End If
            d.items.Add(it)
            d.granTotal += it.total
            d.totalImpuesto += it.impuesto
        Next
        d.referencia = texto(raiz, "f:stdTWSNota/*/f:TDFEPAutorizacion", ns)
        Return d
    End Function

    ''' <summary>
    ''' What keeps the document from being certified; empty when it can be.
    ''' </summary>
    Public Function revisar(ByVal nitSolicitante As String) As List(Of String)
        Dim errores As New List(Of String)
        If String.IsNullOrEmpty(tipo) Then errores.Add("Falta el tipo de documento.")
        If String.IsNullOrEmpty(nitEmisor) OrElse Not Registro.nitValido(nitEmisor) Then
            errores.Add("El NIT del emisor no es válido: " & nitEmisor)
        ElseIf nitSolicitante IsNot Nothing AndAlso Registro.limpio(nitSolicitante).TrimStart("0"c) <> Registro.limpio(nitEmisor).TrimStart("0"c) Then
            errores.Add("El NIT del emisor no es el del solicitante.")
        End If
        Dim rec = Registro.limpio(idReceptor)
        If rec = "" Then
            errores.Add("Falta el receptor.")
        ElseIf tipoEspecial = "CUI" Then
            If Not Registro.cuiValido(rec) Then errores.Add("El CUI del receptor no es válido: " & idReceptor)
        ElseIf tipoEspecial <> "EXT" AndAlso rec <> "CF" AndAlso Not Registro.nitValido(rec) Then
            errores.Add("El NIT del receptor no es válido: " & idReceptor)
        End If
        If items.Count = 0 Then errores.Add("El documento no tiene ítems.")
        If tipo = "NCRE" Then
            Dim origen = Registro.buscar(referencia)
            If origen Is Nothing Then
                errores.Add("La nota de crédito no hace referencia a un documento certificado: " & referencia)
            ElseIf origen.anulado Then
                errores.Add("El documento de origen está anulado: " & referencia)
            ElseIf origen.nitEmisor <> Registro.limpio(nitEmisor) Then
                errores.Add("El documento de origen no es del emisor.")
            End If
        End If
        Dim suma As Decimal = 0, impuestos As Decimal = 0
        For i = 0 To items.Count - 1
            Dim it = items(i)
            If it.cantidad <= 0 Then errores.Add(String.Format("Ítem {0}: la cantidad debe ser mayor que cero.", i + 1))
            If Math.Abs(Decimal.Round(it.cantidad * it.precioUnitario, 2) - it.precio) > 0.01D Then errores.Add(String.Format("Ítem {0}: el precio no es cantidad por precio unitario.", i + 1))
            If Math.Abs(it.precio - it.descuento - it.total) > 0.01D Then errores.Add(String.Format("Ítem {0}: el total no es precio menos descuento.", i + 1))
            If it.conImpuesto AndAlso Math.Abs(it.gravable + it.impuesto - it.total) > 0.01D Then errores.Add(String.Format("Ítem {0}: el monto gravable más el impuesto no es el total.", i + 1))
            suma += it.total
            impuestos += it.impuesto
        Next
        If Math.Abs(suma - granTotal) > 0.01D Then errores.Add("El gran total no es la suma de los ítems.")
        If Math.Abs(impuestos - totalImpuesto) > 0.01D Then errores.Add("El total de impuestos no es la suma de los impuestos de los ítems.")
        Return errores
    End Function

    ''' <summary>
    ''' The SAT document with its certification appended as the last child of dte:DTE (an
    ''' Ecofactura document is first written out as a SAT document).
    ''' </summary>
    Public Function certificado(ByVal doc As Documento) As String
        If documento Is Nothing Then documento = comoSat()
        Dim ns As New XmlNamespaceManager(documento.NameTable)
        ns.AddNamespace("dte", NS_DTE)
        Dim dteNodo = documento.SelectSingleNode("//dte:DTE", ns)
        Dim c = documento.CreateElement("dte", "Certificacion", NS_DTE)
        Dim agregar = Sub(nombre As String, valor As String)
                          Dim e = documento.CreateElement("dte", nombre, NS_DTE)
                          e.InnerText = valor
                          c.AppendChild(e)
                      End Sub
        agregar("NITCertificador", Registro.NIT_CERTIFICADOR)
        agregar("NombreCertificador", Registro.NOMBRE_CERTIFICADOR)
        Dim a = documento.CreateElement("dte", "NumeroAutorizacion", NS_DTE)
        a.SetAttribute("Numero", doc.numero)
        a.SetAttribute("Serie", doc.serie)
        a.InnerText = doc.uuid
        c.AppendChild(a)
        agregar("FechaHoraCertificacion", doc.certificacion.ToString("yyyy-MM-ddTHH:mm:ss"))
        dteNodo.AppendChild(c)
        Return documento.OuterXml
    End Function

    Private Function comoSat() As XmlDocument
        Dim x As New XmlDocument()
        x.AppendChild(x.CreateXmlDeclaration("1.0", "UTF-8", Nothing))
        Dim el = Function(padre As XmlNode, nombre As String) As XmlElement
                     Dim e = x.CreateElement("dte", nombre, NS_DTE)
                     padre.AppendChild(e)
                     Return e
                 End Function
        Dim raiz = el(x, "GTDocumento")
        raiz.SetAttribute("Version", "0.1")
        Dim emisionNodo = el(el(el(raiz, "SAT"), "DTE"), "DatosEmision")
        Dim g = el(emisionNodo, "DatosGenerales")
        g.SetAttribute("Tipo", tipo)
        g.SetAttribute("FechaHoraEmision", emision.ToString("yyyy-MM-ddTHH:mm:ss"))
        g.SetAttribute("CodigoMoneda", moneda)
        el(emisionNodo, "Emisor").SetAttribute("NITEmisor", nitEmisor)
        Dim r = el(emisionNodo, "Receptor")
        r.SetAttribute("IDReceptor", idReceptor)
        r.SetAttribute("NombreReceptor", nombreReceptor)
        Dim its = el(emisionNodo, "Items")
        For Each it In items
            ' The SAT item also has a unit price, a price and a discount. This stub writes only
            ' the quantity, the description and the total. A document written here and read back
            ' through leerSat therefore gets 0 for precioUnitario, precio and descuento, because
            ' texto gives Nothing for a missing node and dec turns that into 0.
            Dim n = el(its, "Item")
            el(n, "Cantidad").InnerText = it.cantidad.ToString(CultureInfo.InvariantCulture)
            el(n, "Descripcion").InnerText = it.descripcion
            el(n, "Total").InnerText = it.total.ToString(CultureInfo.InvariantCulture)
        Next
        el(el(emisionNodo, "Totales"), "GranTotal").InnerText = granTotal.ToString(CultureInfo.InvariantCulture)
        Return x
    End Function
End Class
