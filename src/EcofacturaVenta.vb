''' <summary>
''' Writes a Fel in the stdTWS layout that Ecofactura certifies, the layout EcofacturaNC shows for
''' a credit note: header fields, one stdTWSDIt per item and, for a credit note, the note block.
''' </summary>
Public Class EcofacturaVenta
    Inherits TextTransformationBase

    ''' <summary>
    ''' The document to write, set by the constructor and read only by TransformText.
    ''' </summary>
    Public Fel As Fel

    Public Sub New(ByVal fel As Fel)
        Me.Fel = fel
    End Sub

    ''' <summary>
    ''' Escapes one value with marcado True, so &amp;, &lt;, &gt;, and quotes become entities and
    ''' characters XML forbids are dropped; a null or empty value writes as an empty element.
    ''' </summary>
    Private Function t(ByVal valor As String) As String
        Return DORSANIA.Fel.escape(valor, True)
    End Function

    ''' <summary>
    ''' Numbers and dates pass through the base's ToStringHelper, so their text follows its culture
    ''' setting rather than a format given here.
    ''' </summary>
    Private Function n(ByVal valor As Object) As String
        Return Me.ToStringHelper.ToStringWithCulture(valor)
    End Function

    Public Overridable Function TransformText() As String
        Dim f As Fel = Me.Fel
        ' Picks the first phrase that is not type 4, so export and receipt phrases never reach
        ' TrnFraseTipo. FACT gives 1/1 and FPEQ gives 3/1. A donation whose phrases are all type 4
        ' finds Nothing, and both fields below then write 0.
        Dim frase As Fel.Frase = f.frases.Find(Function(x) x.tipo <> 4)
        Me.Write("<stdTWS xmlns=""FEL"">" & vbCrLf)
        Me.Write(vbTab & "<TrnEstNum>" & n(f.establecimiento) & "</TrnEstNum>" & vbCrLf)
        ' tipoDte, moneda, unidad and bienOServicio go out unescaped; Fel sets them only from
        ' fixed codes.
        Me.Write(vbTab & "<TipTrnCod>" & f.tipoDte & "</TipTrnCod>" & vbCrLf)
        Me.Write(vbTab & "<TrnNum>" & t(f.numeroInterno) & "</TrnNum>" & vbCrLf)
        Me.Write(vbTab & "<TrnFec>" & f.fechaEmision.ToString("yyyy-MM-dd") & "</TrnFec>" & vbCrLf)
        Me.Write(vbTab & "<MonCod>" & f.moneda & "</MonCod>" & vbCrLf)
        ' Only a CUI receiver gets the DPI prefix: id 1234567 becomes DPI1234567. EXT and plain
        ' NITs go as they are.
        Me.Write(vbTab & "<TrnBenConNIT>" & t(If(f.tipoEspecialReceptor = "CUI", "DPI", "") & f.idReceptor) & "</TrnBenConNIT>" & vbCrLf)
        Me.Write(vbTab & "<TrnExp>" & If(f.exportacion, "1", "0") & "</TrnExp>" & vbCrLf)
        ' The inverse of conIva, so RDON, FPEQ and any export write 1.
        Me.Write(vbTab & "<TrnExento>" & If(f.conIva, "0", "1") & "</TrnExento>" & vbCrLf)
        Me.Write(vbTab & "<TrnFraseTipo>" & If(IsNothing(frase), "0", n(frase.tipo)) & "</TrnFraseTipo>" & vbCrLf)
        Me.Write(vbTab & "<TrnEscCod>" & If(IsNothing(frase), "0", n(frase.escenario)) & "</TrnEscCod>" & vbCrLf)
        Me.Write(vbTab & "<TrnEFACECliCod>" & t(f.idReceptor) & "</TrnEFACECliCod>" & vbCrLf)
        Me.Write(vbTab & "<TrnEFACECliNom>" & t(f.nombreReceptor) & "</TrnEFACECliNom>" & vbCrLf)
        Me.Write(vbTab & "<TrnEFACECliDir>" & t(f.direccionReceptor) & "</TrnEFACECliDir>" & vbCrLf)
        Me.Write(vbTab & "<TrnObs>" & t(f.observaciones) & "</TrnObs>" & vbCrLf)
        Me.Write(vbTab & "<TrnEmail></TrnEmail>" & vbCrLf)
        ' The internal series and number travel only when adenda was asked for.
        If f.adenda Then
            Me.Write(vbTab & "<TrnCampAd01>" & t(f.serieInterna) & "</TrnCampAd01>" & vbCrLf)
            Me.Write(vbTab & "<TrnCampAd02>" & t(f.numeroInterno) & "</TrnCampAd02>" & vbCrLf)
        End If
        Me.Write(vbTab & "<stdTWSD>" & vbCrLf)
        For Each it In f.items
            Me.Write(vbTab & vbTab & "<stdTWS.stdTWSCIt.stdTWSDIt>" & vbCrLf)
            Me.Write(vbTab & vbTab & vbTab & "<TrnLiNum>" & n(it.numero) & "</TrnLiNum>" & vbCrLf)
            ' The line number stands in both fields; no product code is sent.
            Me.Write(vbTab & vbTab & vbTab & "<TrnArtCod>" & n(it.numero) & "</TrnArtCod>" & vbCrLf)
            Me.Write(vbTab & vbTab & vbTab & "<TrnArtNom>" & t(it.descripcion) & "</TrnArtNom>" & vbCrLf)
            Me.Write(vbTab & vbTab & vbTab & "<TrnCan>" & n(it.cantidad) & "</TrnCan>" & vbCrLf)
            ' Only the unit price and the discount, which Fel already rounded to two places, are
            ' written. Fel's montoGravable, iva and totals are not sent.
            Me.Write(vbTab & vbTab & vbTab & "<TrnVUn>" & n(it.precioUnitario) & "</TrnVUn>" & vbCrLf)
            Me.Write(vbTab & vbTab & vbTab & "<TrnUniMed>" & it.unidad & "</TrnUniMed>" & vbCrLf)
            Me.Write(vbTab & vbTab & vbTab & "<TrnVDes>" & n(it.descuento) & "</TrnVDes>" & vbCrLf)
            Me.Write(vbTab & vbTab & vbTab & "<TrnArtBienSer>" & it.bienOServicio & "</TrnArtBienSer>" & vbCrLf)
            Me.Write(vbTab & vbTab & vbTab & "<TrnArtImpAdiCod>0</TrnArtImpAdiCod>" & vbCrLf)
            Me.Write(vbTab & vbTab & vbTab & "<TrnArtImpAdiUniGrav>0</TrnArtImpAdiUniGrav>" & vbCrLf)
            Me.Write(vbTab & vbTab & "</stdTWS.stdTWSCIt.stdTWSDIt>" & vbCrLf)
        Next
        Me.Write(vbTab & "</stdTWSD>" & vbCrLf)
        ' Only the credit note constructor sets origen, so sale documents never carry this block.
        If f.origen IsNot Nothing Then
            ' A credit note names the document it adjusts, as EcofacturaNC shows.
            Me.Write(vbTab & "<stdTWSNota>" & vbCrLf & vbTab & vbTab & "<stdTWS.stdTWSNota.stdTWSNotaIt>" & vbCrLf)
            Me.Write(vbTab & vbTab & vbTab & "<TDFEPRegimenAntiguo>0</TDFEPRegimenAntiguo>" & vbCrLf)
            Me.Write(vbTab & vbTab & vbTab & "<TDFEPAutorizacion>" & t(f.origen.uuid) & "</TDFEPAutorizacion>" & vbCrLf)
            Me.Write(vbTab & vbTab & vbTab & "<TDFEPSerie>" & t(f.origen.serie) & "</TDFEPSerie>" & vbCrLf)
            Me.Write(vbTab & vbTab & vbTab & "<TDFEPNumero>" & t(f.origen.numero) & "</TDFEPNumero>" & vbCrLf)
            Me.Write(vbTab & vbTab & vbTab & "<TDFEPFecEmision>" & f.origen.fecha.ToString("yyyy-MM-dd") & "</TDFEPFecEmision>" & vbCrLf)
            Me.Write(vbTab & vbTab & "</stdTWS.stdTWSNota.stdTWSNotaIt>" & vbCrLf & vbTab & "</stdTWSNota>" & vbCrLf)
        End If
        Me.Write("</stdTWS>")
        ' Returns everything written above as one string.
        Return Me.GenerationEnvironment.ToString()
    End Function
End Class
