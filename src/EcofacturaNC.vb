''' <summary>
''' Builds a credit-note XML document by writing one literal block through the inherited Write
''' method and then returning the base class's GenerationEnvironment text. The root stdTWS element
''' is in the FEL namespace and has three parts in order. First come header fields: the transaction
''' type NCRE, the currency GTQ, the customer details and thirty TrnCampAd fields. Next, stdTWSD
''' holds two line items, each giving a quantity and unit price; for example, line two is 5 units at
''' 320.23. Last, stdTWSNota identifies the earlier document. No total or tax elements are written.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.TextTemplating", "14.0.0.0")>
Public Class EcofacturaNC
    Inherits EcofacturaNCBase
    ''' <summary>
    ''' Every value here is fixed text, including the number, dates, currency, customer and lines.
    ''' Each call produces the same credit note, and nothing from the instance's data is inserted.
    ''' </summary>
    Public Overridable Function TransformText() As String
        ' Only the first line item carries the five TrnDetCampAdi fields. The note block holds a
        ' fixed authorization, series, number and issue date.
        Me.Write("<stdTWS xmlns=""FEL"">
	<TrnEstNum>1</TrnEstNum>
	<TipTrnCod>NCRE</TipTrnCod>
	<TrnNum>16</TrnNum>
	<TrnFec>2020-03-17</TrnFec>
	<MonCod>GTQ</MonCod>
	<TrnBenConNIT>CF</TrnBenConNIT>
	<TrnExp>0</TrnExp>
	<TrnExento>0</TrnExento>
	<TrnFraseTipo>0</TrnFraseTipo>
	<TrnEscCod>0</TrnEscCod>
	<TrnEFACECliCod>A56445</TrnEFACECliCod>
	<TrnEFACECliNom>Cliente Ejemplo</TrnEFACECliNom>
	<TrnEFACECliDir>Ciudad Ejemplo</TrnEFACECliDir>
	<TrnObs>DEVOLUCION DE TODOS LOS PRODUCTOS EN MAL ESTADO</TrnObs>
	<TrnEmail></TrnEmail>
	<TrnCampAd01>ABCD 01</TrnCampAd01>
	<TrnCampAd02>ABCD 02</TrnCampAd02>
	<TrnCampAd03>ABCD 03</TrnCampAd03>
	<TrnCampAd04>ABCD 04</TrnCampAd04>
	<TrnCampAd05>ABCD 05</TrnCampAd05>
	<TrnCampAd06>ABCD 06</TrnCampAd06>
	<TrnCampAd07>ABCD 07</TrnCampAd07>
	<TrnCampAd08>ABCD 08</TrnCampAd08>
	<TrnCampAd09>ABCD 09</TrnCampAd09>
	<TrnCampAd10>ABCD 10</TrnCampAd10>
	<TrnCampAd11>ABCD 11</TrnCampAd11>
	<TrnCampAd12>ABCD 12</TrnCampAd12>
	<TrnCampAd13>ABCD 13</TrnCampAd13>
	<TrnCampAd14>ABCD 14</TrnCampAd14>
	<TrnCampAd15>ABCD 15</TrnCampAd15>
	<TrnCampAd16>ABCD 16</TrnCampAd16>
	<TrnCampAd17>ABCD 17</TrnCampAd17>
	<TrnCampAd18>ABCD 18</TrnCampAd18>
	<TrnCampAd19>ABCD 19</TrnCampAd19>
	<TrnCampAd20>ABCD 20</TrnCampAd20>
	<TrnCampAd21>ABCD 21</TrnCampAd21>
	<TrnCampAd22>ABCD 22</TrnCampAd22>
	<TrnCampAd23>ABCD 23</TrnCampAd23>
	<TrnCampAd24>ABCD 24</TrnCampAd24>
	<TrnCampAd25>ABCD 25</TrnCampAd25>
	<TrnCampAd26>ABCD 26</TrnCampAd26>
	<TrnCampAd27>ABCD 27</TrnCampAd27>
	<TrnCampAd28>ABCD 28</TrnCampAd28>
	<TrnCampAd29>ABCD 29</TrnCampAd29>
	<TrnCampAd30>ABCD 30</TrnCampAd30>
	<stdTWSD>
		<stdTWS.stdTWSCIt.stdTWSDIt>
			<TrnLiNum>1</TrnLiNum>
			<TrnArtCod>10101</TrnArtCod>
			<TrnArtNom>Producto rojo</TrnArtNom>
			<TrnCan>1</TrnCan>
			<TrnVUn>750</TrnVUn>
			<TrnUniMed>UNI</TrnUniMed>
			<TrnVDes>0</TrnVDes>
			<TrnArtBienSer>B</TrnArtBienSer>
			<TrnArtImpAdiCod>0</TrnArtImpAdiCod>
			<TrnArtImpAdiUniGrav>0</TrnArtImpAdiUniGrav>
			<TrnDetCampAdi01>ABCD 01</TrnDetCampAdi01>
			<TrnDetCampAdi02>ABCD 02</TrnDetCampAdi02>
			<TrnDetCampAdi03>ABCD 03</TrnDetCampAdi03>
			<TrnDetCampAdi04>ABCD 04</TrnDetCampAdi04>
			<TrnDetCampAdi05>ABCD 05</TrnDetCampAdi05>
		</stdTWS.stdTWSCIt.stdTWSDIt>
		<stdTWS.stdTWSCIt.stdTWSDIt>
			<TrnLiNum>2</TrnLiNum>
			<TrnArtCod>20202</TrnArtCod>
			<TrnArtNom>Producto Amarillo</TrnArtNom>
			<TrnCan>5</TrnCan>
			<TrnVUn>320.23</TrnVUn>
			<TrnUniMed>UNI</TrnUniMed>
			<TrnVDes>0</TrnVDes>
			<TrnArtBienSer>B</TrnArtBienSer>
			<TrnArtImpAdiCod>0</TrnArtImpAdiCod>
			<TrnArtImpAdiUniGrav>0</TrnArtImpAdiUniGrav>
		</stdTWS.stdTWSCIt.stdTWSDIt>
	</stdTWSD>
	<stdTWSNota>
		<stdTWS.stdTWSNota.stdTWSNotaIt>
			<TDFEPRegimenAntiguo>0</TDFEPRegimenAntiguo>
			<TDFEPAutorizacion>2C2DC748-04F9-4CF2-9088-183A8AF9A937</TDFEPAutorizacion>
			<TDFEPSerie>2C2DC748</TDFEPSerie>
			<TDFEPNumero>83447026</TDFEPNumero>
			<TDFEPFecEmision>2020-02-26</TDFEPFecEmision>
		</stdTWS.stdTWSNota.stdTWSNotaIt>
	</stdTWSNota>
</stdTWS>")
        ' Returns the accumulated text of GenerationEnvironment, not just the text written by this
        ' call.
        Return Me.GenerationEnvironment.ToString()
    End Function
End Class
