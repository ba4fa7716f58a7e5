''' <summary>
''' The data of one electronic invoice (DTE) as the certifiers receive it, taken from a sale: the
''' issuer (the current company and parameters), the receiver, the items with their VAT, the
''' totals and the phrases. DigifactVenta, EcofacturaVenta and CariVenta write it out in each
''' certifier's format. Also the names of the certifiers, VAT affiliations and PDF groupings the
''' parameters store, and the folder and file names of the PDFs.
''' </summary>
Public Class Fel
    ''' <summary>
    ''' The certifiers offered in the parameters, stored as this text in parametros.certificador.
    ''' </summary>
    Public Class Certificadores
        Public Const Digifact As String = "Digifact"
        Public Const Ecofactura As String = "Ecofactura"
        Public Const Cari As String = "Cari"
    End Class

    ''' <summary>
    ''' SAT VAT affiliation codes, stored in parametros.afiliacion_iva.
    ''' </summary>
    Public Class AfiliacionIVA
        Public Const General As String = "GEN"
        Public Const PequenoContribuyente As String = "PEQ"
    End Class

    ''' <summary>
    ''' How the PDFs are grouped in subfolders of pdf_fel_carpeta, stored in pdf_fel_agrupar.
    ''' </summary>
    Public Class AgruparPDF
        Public Const FechaDía As String = "Fecha (día)"
        Public Const FechaMes As String = "Fecha (mes)"
    End Class

    Public Class Item
        Public numero As Integer
        Public bienOServicio As String
        Public cantidad As Decimal
        Public unidad As String = "UNI"
        Public descripcion As String
        Public precioUnitario As Decimal
        Public precio As Decimal
        Public descuento As Decimal
        Public montoGravable As Decimal
        Public iva As Decimal
        Public total As Decimal
    End Class

    Public Class Frase
        Public tipo As Integer
        Public escenario As Integer
    End Class

    Public venta As Venta
    Public observaciones As String
    Public serieInterna As String
    Public numeroInterno As String
    Public tipoDte As String
    Public moneda As String
    Public fechaEmision As Date
    Public exportacion As Boolean
    Public adenda As Boolean

    Public nitEmisor As String
    Public nombreEmisor As String
    Public nombreComercial As String
    Public direccionEmisor As String
    Public establecimiento As Integer
    Public afiliacion As String

    Public idReceptor As String
    Public tipoEspecialReceptor As String
    Public nombreReceptor As String
    Public direccionReceptor As String

    Public items As New List(Of Item)
    Public frases As New List(Of Frase)
    Public totalIva As Decimal
    Public granTotal As Decimal

    ''' <summary>
    ''' The document a credit note (NCRE) adjusts: its authorization, SAT series and number, issue
    ''' date, and the reason of the adjustment.
    ''' </summary>
    Public Class Referencia
        Public uuid As String
        Public serie As String
        Public numero As String
        Public fecha As Date
        Public motivo As String
    End Class
    Public origen As Referencia

    ''' <summary>
    ''' cambiaria gives an FCAM document (with its payment complement), donacion a receipt for a
    ''' donation (RDON) and frase_recibo the type 4 phrase scenario of receipts; a small taxpayer
    ''' issues FPEQ. tipoId says how the receiver's id is sent: a CUI or a foreign id go with their
    ''' special type. adenda adds the program's own series and number to the document.
    ''' </summary>
    Public Sub New(ByVal venta As Venta, ByVal cambiaria As Boolean, ByVal donacion As Boolean, ByVal frase_recibo As String, ByVal tipoId As Nit.tipoIdFel, ByVal adenda As Boolean)
        Me.venta = venta
        Me.adenda = adenda
        serieInterna = venta.serie
        numeroInterno = venta.numero
        observaciones = venta.concepto
        exportacion = venta.es_exportacion
        moneda = If(venta.es_dolarizada, "USD", "GTQ")
        emisor(venta.fecha_emision, venta.establecimiento)

        If donacion Then
            tipoDte = "RDON"
        ElseIf afiliacion = AfiliacionIVA.PequenoContribuyente Then
            tipoDte = "FPEQ"
        ElseIf cambiaria Then
            tipoDte = "FCAM"
        Else
            tipoDte = "FACT"
        End If

        receptor(venta.nit, venta.nombre, venta.direccion, tipoId)

        ' Phrases: VAT withholding scenario of the affiliation, exports, and the receipt's phrase.
        If tipoDte = "FPEQ" Then
            frases.Add(New Frase With {.tipo = 3, .escenario = 1})
        ElseIf tipoDte <> "RDON" Then
            frases.Add(New Frase With {.tipo = 1, .escenario = 1})
        End If
        If exportacion Then frases.Add(New Frase With {.tipo = 4, .escenario = 1})
        If donacion AndAlso IsNumeric(frase_recibo) Then frases.Add(New Frase With {.tipo = 4, .escenario = CInt(frase_recibo)})

        ' The sale's VAT rate, a fraction (0.12).
        Dim tasa As Decimal = If(venta.iva > 0, venta.iva, 0.12D)
        Dim lineas As New DataTable("tabla")
        Using cn As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString),
              co As New Npgsql.NpgsqlCommand("SELECT l.cantidad, l.descripcion, l.monto, l.descuento, l.monto_dolares, l.descuento_dolares, coalesce(p.costo_servicio, 0) <> 0 AS servicio FROM lineas_ventas l LEFT JOIN productos p ON p.id = l.producto WHERE l.venta = @venta ORDER BY l.id", cn)
            co.Parameters.AddWithValue("venta", venta.id)
            cn.Open()
            Using r = co.ExecuteReader()
                lineas.Load(r)
            End Using
        End Using
        For Each r As DataRow In lineas.Rows
            Dim it As New Item
            it.numero = items.Count + 1
            it.bienOServicio = If(CBool(r("servicio")), "S", "B")
            it.cantidad = Nz_decimal(r("cantidad"))
            it.descripcion = Nz_string(r("descripcion"))
            If venta.es_dolarizada Then
                it.precioUnitario = Nz_decimal(r("monto_dolares"))
                it.descuento = Decimal.Round(Nz_decimal(r("descuento_dolares")), 2)
            Else
                it.precioUnitario = Nz_decimal(r("monto"))
                it.descuento = Decimal.Round(Nz_decimal(r("descuento")), 2)
            End If
            it.precio = Decimal.Round(it.cantidad * it.precioUnitario, 2)
            it.total = it.precio - it.descuento
            If conIva Then
                it.montoGravable = Decimal.Round(it.total / (1 + tasa), 2)
                it.iva = it.total - it.montoGravable
            Else
                it.montoGravable = it.total
            End If
            totalIva += it.iva
            granTotal += it.total
            items.Add(it)
        Next
    End Sub

    ''' <summary>
    ''' A credit note (NCRE) of the sales its lines credit, all of one certified sale: one item a
    ''' line for the amount credited, with the VAT the note carries, and the sale as its reference.
    ''' </summary>
    Public Sub New(ByVal nota As NotaVenta, ByVal tipoId As Nit.tipoIdFel)
        serieInterna = nota.serie
        numeroInterno = nota.numero
        observaciones = nota.concepto
        tipoDte = "NCRE"
        moneda = "GTQ"
        emisor(nota.emision, 0)
        receptor(nota.nit, nota.nombre, nota.direccion, tipoId)

        Dim ventas As New List(Of Integer)
        Dim tasa As Decimal = If(nota.iva > 0, nota.iva, 0.12D)
        For Each r As DataRow In nota.lineas().Rows
            Dim v As New Venta(CInt(r("venta")))
            If Not ventas.Contains(v.id) Then ventas.Add(v.id)
            Dim it As New Item With {.numero = items.Count + 1, .bienOServicio = "B", .cantidad = 1,
                .descripcion = If(String.IsNullOrEmpty(nota.concepto), "CRÉDITO A LA VENTA " & v.serie & "-" & v.numero, nota.concepto),
                .precioUnitario = Nz_decimal(r("monto"))}
            it.precio = Decimal.Round(it.precioUnitario, 2)
            it.total = it.precio
            it.montoGravable = Decimal.Round(it.total / (1 + tasa), 2)
            it.iva = it.total - it.montoGravable
            totalIva += it.iva
            granTotal += it.total
            items.Add(it)
        Next
        If ventas.Count <> 1 Then Throw New VentaFelException("Una nota de crédito electrónica debe acreditar una sola venta.")
        Dim v0 As New Venta(ventas(0))
        If String.IsNullOrEmpty(v0.fel_uuid) Then Throw New VentaFelException("La venta " & v0.serie & "-" & v0.numero & " no está certificada.")
        origen = New Referencia With {.uuid = v0.fel_uuid, .serie = v0.fel_serie, .numero = v0.fel_numero,
            .fecha = v0.fecha_emision, .motivo = If(String.IsNullOrEmpty(nota.concepto), "DEVOLUCIÓN", nota.concepto)}
    End Sub

    ''' <summary>
    ''' The issuer is the current company with the parameters' VAT affiliation; the issue time is the
    ''' document's date at the server's time of day.
    ''' </summary>
    Private Sub emisor(ByVal fecha As Date, ByVal establecimientoDocumento As Integer)
        fechaEmision = If(fecha = Nothing, Dal.Pg.Servidor.now(), fecha.Date + Dal.Pg.Servidor.now().TimeOfDay)
        Dim par As ParametroGeneral = Sesion.parametros
        afiliacion = If(String.IsNullOrEmpty(par.afiliacion_iva), AfiliacionIVA.General, par.afiliacion_iva)
        nitEmisor = Nit.limpio(Sesion.empresa.nit)
        nombreEmisor = If(String.IsNullOrEmpty(Sesion.empresa.razon), Sesion.empresa.nombre, Sesion.empresa.razon)
        nombreComercial = Sesion.empresa.nombre
        direccionEmisor = If(String.IsNullOrEmpty(Sesion.empresa.direccion_fiscal), "CIUDAD", Sesion.empresa.direccion_fiscal)
        establecimiento = If(establecimientoDocumento > 0, establecimientoDocumento, If(Sesion.empresa.establecimiento > 0, Sesion.empresa.establecimiento, 1))
    End Sub

    Private Sub receptor(ByVal id As String, ByVal nombre As String, ByVal direccion As String, ByVal tipoId As Nit.tipoIdFel)
        idReceptor = Nit.limpio(id)
        If String.IsNullOrEmpty(idReceptor) Then idReceptor = "CF"
        Select Case tipoId
            Case Nit.tipoIdFel.CUI
                tipoEspecialReceptor = "CUI"
            Case Nit.tipoIdFel.EXTRANJERO
                tipoEspecialReceptor = "EXT"
        End Select
        nombreReceptor = If(String.IsNullOrEmpty(nombre), "CONSUMIDOR FINAL", nombre)
        direccionReceptor = If(String.IsNullOrEmpty(direccion), "CIUDAD", direccion)
    End Sub

    ''' <summary>
    ''' True when the document carries VAT (FACT, FCAM and NCRE that are not exports).
    ''' </summary>
    Public ReadOnly Property conIva As Boolean
        Get
            Return (tipoDte = "FACT" OrElse tipoDte = "FCAM" OrElse tipoDte = "NCRE") AndAlso Not exportacion
        End Get
    End Property

    ''' <summary>
    ''' Makes text safe for an XML document: characters XML does not allow are dropped, and with
    ''' marcado the markup characters &amp;, &lt;, &gt; and quotes become entities. A whole
    ''' document is cleaned with marcado False, a single value with True.
    ''' </summary>
    Public Shared Function escape(ByVal texto As String, ByVal marcado As Boolean) As String
        If String.IsNullOrEmpty(texto) Then Return String.Empty
        Dim s As String = Regex.Replace(texto, "[^\x09\x0A\x0D\x20-\uD7FF\uE000-\uFFFD]", "")
        If marcado Then
            s = s.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")
        End If
        Return s
    End Function

    ''' <summary>
    ''' Where a sale's PDF is written: pdf_fel_carpeta, in a subfolder of the issue day or month
    ''' (pdf_fel_agrupar), named after the series and number. The folder is created if missing.
    ''' </summary>
    Public Shared Function ventaPDF(ByVal v As Venta) As String
        Return archivoPDF(v.fecha_emision, String.Format("Factura {0}-{1}.pdf", v.serie, v.numero))
    End Function

    Public Shared Function reciboPDF(ByVal r As ReciboCaja) As String
        Return archivoPDF(r.fecha, String.Format("Recibo {0}.pdf", r.numero))
    End Function

    Private Shared Function archivoPDF(ByVal fecha As Date, ByVal nombre As String) As String
        Dim carpeta As String = Nz_string(Sesion.parametros.pdf_fel_carpeta).Replace("\\", "\")
        If String.IsNullOrEmpty(carpeta) Then
            carpeta = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "FEL")
        End If
        If Sesion.parametros.pdf_fel_agrupar = AgruparPDF.FechaMes Then
            carpeta = Path.Combine(carpeta, fecha.ToString("yyyy-MM"))
        Else
            carpeta = Path.Combine(carpeta, fecha.ToString("yyyy-MM-dd"))
        End If
        Directory.CreateDirectory(carpeta)
        Return Path.Combine(carpeta, String.Join("_", nombre.Split(Path.GetInvalidFileNameChars())))
    End Function
End Class
