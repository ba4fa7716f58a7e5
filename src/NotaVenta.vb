''' <summary>
''' Represents one credit note of the sales ledger, kept as a row of notas_ventas, and serves it to
''' three callers: generic document operations, the accounting-entry (poliza) screens, and the
''' spreading of its amount over projects. Every persisted property setter writes both its private
''' field and the shared PropAdmin map, so that map always mirrors the object and its dirty flag
''' drives update. Totals, balances and project sums are not cached; each read runs a fresh
''' aggregate query keyed by id. Electronic certification fills the fel_* properties from the
''' certifier's reply and then calls update. Printing builds DataTables for the report engine from
''' the series' stored formats.
''' </summary>
Public Class NotaVenta
    Implements IOperable, IPoliza, IRepartibleEnProyectos

    Private _fecha_contable As Date
    Private _numero As String
    Private _id As Integer
    Private _monto As Decimal
    Private _fecha_emision As Date
    Private _tipo_documento As Integer
    Private _rubro_proyecto As Integer
    Private _anulado As Boolean
    Private _apertura As Boolean
    ''' <summary>
    ''' Integer.MinValue marks "no client"; ref_cliente relies on it, and it stays until a client is
    ''' loaded or assigned.
    ''' </summary>
    Private _cliente As Integer = Integer.MinValue
    Private _concepto As String
    Private _direccion As String
    Private _empresa As Integer
    Private _fecha_operacion As Date
    Private _fel_nit_certificador As String
    Private _fel_nombre_certificador As String
    Private _fel_numero As String
    Private _fel_serie As String
    Private _fel_timestamp_certificador As Date
    Private _fel_timestamp_emision As Date
    Private _fel_uuid As String
    Private _fiscal As Boolean
    Private _iva As Decimal
    Private _libro_iva As Integer
    Private _nit As String
    Private _nombre As String
    Private _serie As String
    Private _usuario As String

    <Dal.Prop("fecha_contable", "date", False, False, "")> Public Property fecha_contable As Date Implements IPoliza.fecha_contable
        Set(value As Date)
            ' Posting-period checks in insert, update and delete read this date, so it must be set
            ' before any of them is called.
            padmin("fecha_contable") = value : _fecha_contable = value
        End Set
        Get
            Return _fecha_contable
        End Get
    End Property

    <Dal.Prop("numero", "varchar", False, False, "")> Public Property numero As String Implements IOperable.numero
        Set(Value As String)
            padmin("numero") = Value
            _numero = Value
        End Set
        Get
            Return _numero
        End Get
    End Property

    <Dal.Prop("id", "int4", True, True, "documentos_id_seq")> Public Property id As Integer Implements IOperable.id, IPoliza.id, IRepartibleEnProyectos.id
        Set(value As Integer)
            padmin("id") = value : _id = value
        End Set
        Get
            Return _id
        End Get
    End Property

    <Dal.Prop("monto", "numeric", False, False, "")> Public Property monto As Decimal Implements IPoliza.monto, IRepartibleEnProyectos.monto
        Set(value As Decimal)
            padmin("monto") = value : _monto = value
        End Set
        Get
            Return _monto
        End Get
    End Property

    <Dal.Prop("fecha_emision", "date", False, False, "")> Public Property emision As Date Implements IRepartibleEnProyectos.emision
        Set(value As Date)
            ' Setting the issue date also moves the accounting date to the same day, so a note
            ' issued on a closed month's date is refused by the period check on save.
            padmin("emision") = value
            fecha_contable = value : _fecha_emision = value
        End Set
        Get
            Return _fecha_emision
        End Get
    End Property

    <Dal.Prop("tipo_documento", "int4", False, False, "")> Public Property tipo_documento As Integer
        Set(value As Integer)
            padmin("tipo_documento") = value
            ' fiscal is derived from the document type each time the type is assigned, so
            ' assigning fiscal directly before the type is overwritten.
            fiscal = TipoDocumento.es_fiscal(value)
            _tipo_documento = value
        End Set
        Get
            Return _tipo_documento
        End Get
    End Property

    ''' <summary>
    ''' Assignments are discarded and the getter always reports False, so poliza screens treat the
    ''' entry as never printed.
    ''' </summary>
    Public Property impresa As Boolean Implements IPoliza.impresa
        Set(value As Boolean)
        End Set
        Get
            Return False
        End Get
    End Property

    <Dal.Prop("rubro_proyecto", "int4", False, False, "")> Public Property rubro As Integer Implements IRepartibleEnProyectos.rubro
        Set(value As Integer)
            padmin("rubro") = value : _rubro_proyecto = value
        End Set
        Get
            Return _rubro_proyecto
        End Get
    End Property

    Public ReadOnly Property dolarizado As Boolean Implements IRepartibleEnProyectos.dolarizado
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                ' With nuevo True the title shows a placeholder prefix, for a note that has not
                ' been saved yet, followed by whatever numero holds.
                Return "< nueva nota de crédito >: " & numero
            Else
                Return "Nota de Crédito No." & numero
            End If
        End Get
    End Property

    ''' <summary>
    ''' The window title, as titulo.
    ''' </summary>
    Public Overloads Function ToString(ByVal nuevo As Boolean) As String
        Return titulo(nuevo)
    End Function

    Public ReadOnly Property titulo_detalle As String Implements IPoliza.titulo_detalle
        Get
            Return "Detalle Nota de Crédito No." & numero
        End Get
    End Property

    Public ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "la nota de crédito"
        End Get
    End Property

    Public ReadOnly Property tipo As String
        Get
            Return "Nota de Crédito"
        End Get
    End Property

    ''' <summary>
    ''' Created first in the constructor, because every setter writes into it; any setter call
    ''' before that fails on Nothing.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' One connection per instance, opened and closed inside each persistence call, so calls on the
    ''' same instance must not overlap.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Public ReadOnly Property total_debe As Decimal Implements IPoliza.total_debe
        Get
            ' SUM over no rows yields NULL, which nz_decimal turns into a decimal; lines are
            ' matched by padre = id, so an unsaved note sums nothing of its own.
            Return nz_decimal(Dal.Pg.Query.scalar("SELECT SUM(debe) FROM lineas_partidas_notas_ventas WHERE padre=" & id))
        End Get
    End Property

    Public ReadOnly Property total_haber As Decimal Implements IPoliza.total_haber
        Get
            Return nz_decimal(Dal.Pg.Query.scalar("SELECT SUM(haber) FROM lineas_partidas_notas_ventas WHERE padre=" & id))
        End Get
    End Property

    Public ReadOnly Property saldo As Decimal Implements IPoliza.saldo
        Get
            ' Example: debe 500 and haber 300 give 200; a negative result means haber exceeds
            ' debe. Each read runs both sum queries again.
            Return total_debe - total_haber
        End Get
    End Property

    Public ReadOnly Property cantidad_lineas As Integer Implements IPoliza.cantidad_lineas
        Get
            Return nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM lineas_partidas_notas_ventas WHERE padre=" & id))
        End Get
    End Property

    Public ReadOnly Property diferencia_debe As Decimal Implements IPoliza.diferencia_debe
        Get
            Dim d As Decimal = total_debe
            Dim h As Decimal = total_haber
            ' Only a shortfall on the debe side is reported: debe 100 and haber 150 give 50;
            ' balanced or debe-heavy entries give 0.
            If d = h Then
                Return 0
            ElseIf d > h Then
                Return 0
            Else
                Return h - d
            End If
        End Get
    End Property

    Public ReadOnly Property diferencia_haber As Decimal Implements IPoliza.diferencia_haber
        Get
            Dim d As Decimal = total_debe
            Dim h As Decimal = total_haber
            ' Mirror of diferencia_debe: debe 150 and haber 100 give 50 here, and 0 whenever haber
            ' equals or exceeds debe.
            If h = d Then
                Return 0
            ElseIf h > d Then
                Return 0
            Else
                Return d - h
            End If
        End Get
    End Property

    Private ReadOnly Property titulo_detalle_poliza As String
        Get
            Return "Detalle " & titulo(False)
        End Get
    End Property

    Public ReadOnly Property total As Decimal
        Get
            ' Sums the note's sale lines, not the accounting lines and not the stored monto, so
            ' the two amounts can differ until kept in step elsewhere.
            Return nz_decimal(Dal.Pg.Query.scalar("SELECT SUM(monto) FROM lineas_notas_ventas WHERE nota_venta=" & id))
        End Get
    End Property

    Public ReadOnly Property total_iva As Decimal
        Get
            ' Notes in the exempt sales book report zero; any other book reports the session-wide
            ' iva value rather than the note's own iva property.
            If libro_iva = LibroIva.Tipos.VentasExento Then
                Return 0
            Else
                Return Sesion.iva
            End If
        End Get
    End Property

    Public ReadOnly Property es_electronica As Boolean
        Get
            ' Looks the series up under the credit-note document type; a series with no
            ' configuration counts as not electronic.
            Dim st As SerieVenta = SerieVenta.por_serie(serie, TiposDocumento.NotaCreditoVenta)
            If IsNothing(st) Then Return False
            Return st.es_electronica
        End Get
    End Property

    Public ReadOnly Property ref_cliente As Contacto
        Get
            ' Each read builds a new Contacto from the client id, so callers that need it twice
            ' pay for two loads.
            If cliente = Integer.MinValue Then Return Nothing
            Return New Contacto(cliente)
        End Get
    End Property

    Private ReadOnly Property titulo_proyectos As String Implements IRepartibleEnProyectos.titulo
        Get
            Return "Proyectos Nota Venta " & numero
        End Get
    End Property

    Public ReadOnly Property total_asignado_a_proyectos As Decimal Implements IRepartibleEnProyectos.total_asignado_a_proyectos
        Get
            Return nz_decimal(Dal.Pg.Query.scalar($"SELECT SUM(monto) FROM notas_ventas_proyectos WHERE nota_venta = {id}"))
        End Get
    End Property

    Public ReadOnly Property por_asignar_a_proyectos As Decimal Implements IRepartibleEnProyectos.por_asignar_a_proyectos
        Get
            ' Example: monto 1000 with 600 already assigned to projects leaves 400; a negative
            ' result means more was assigned than the note's amount.
            Return monto - total_asignado_a_proyectos
        End Get
    End Property

    Public ReadOnly Property cantidad_lineas_proyectos As Integer Implements IRepartibleEnProyectos.cantidad_lineas_proyectos
        Get
            Return nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM notas_ventas_proyectos WHERE nota_venta =" & id))
        End Get
    End Property

    Public ReadOnly Property rubro_proyecto_default As Integer Implements IRepartibleEnProyectos.rubro_proyecto_default
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property mostrar_rubros As Boolean Implements IRepartibleEnProyectos.mostrar_rubros
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The project distribution is checked against the note's total, while rubros are hidden and
    ''' default to 0.
    ''' </summary>
    Public ReadOnly Property validar_contra_total As Boolean Implements IRepartibleEnProyectos.validar_contra_total
        Get
            Return True
        End Get
    End Property

    Public Sub update() Implements IRepartibleEnProyectos.update
        ' Returns without touching the database when nothing changed since loading or the last
        ' save, so the period check is skipped too.
        If Not padmin.dirty Then Exit Sub
        If Not MesAbierto.permitido(fecha_contable) Then Throw New MesCerradoException
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub insert()
        ' Unlike update there is no dirty check: every call attempts an insert once the period is
        ' open.
        If Not MesAbierto.permitido(fecha_contable) Then Throw New MesCerradoException
        Try
            c.Open()
            padmin.insert(c, True)
            ' The id comes from the sequence named in the id attribute; copying it back through
            ' the setter lets later queries keyed by id find the new row.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub delete() Implements IOperable.delete
        ' Deletion is refused in a closed period the same way as saving; only the notas_ventas row
        ' is removed by padmin.delete.
        If Not MesAbierto.permitido(fecha_contable) Then Throw New MesCerradoException
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Shared Function siguiente(ByVal serie As String) As String
        ' MAX over the text column compares as strings, which matches numeric order only while
        ' numbers keep the same zero-padded width, for example "00009" before "00010".
        Dim maximo As String = nz_string(Dal.Pg.Query.scalar($"SELECT MAX(numero) FROM notas_ventas WHERE serie={fix(serie, True, False)}"))
        If String.IsNullOrEmpty(maximo) Then
            ' A series with no notes yet starts at "00001"; otherwise the highest number is passed
            ' to inc_correl.
            Return "00001"
        Else
            Return inc_correl(maximo)
        End If
    End Function

    ''' <summary>
    ''' Certifies an electronic note (NCRE) with the certifier of the parameters, as Venta
    ''' certifies a sale: the document is logged to logs.ventas, sent, and the authorization,
    ''' SAT series and number and the certifier are kept on the note. A refusal raises
    ''' VentaFelException and leaves the note as it was.
    ''' </summary>
    Public Sub certificarFEL(ByVal tipoId As Nit.tipoIdFel)
        Dim par As ParametroGeneral = Sesion.parametros
        Dim f As New Fel(Me, tipoId)
        ' Hyphens are removed from the issuer's tax id; for one certifier it is also zero-padded
        ' to 12 characters in the query string, so "1234567-8" becomes "12345678" and then
        ' "000012345678".
        Dim nitEmisor As String = Sesion.empresa.nit.Replace("-", "")
        Select Case par.certificador
            Case Fel.Certificadores.Digifact, Fel.Certificadores.Cari
                ' The two REST certifiers share the request flow; this flag selects the XML
                ' template, the URL suffix, the auth header and how the reply is read.
                Dim digifact As Boolean = par.certificador = Fel.Certificadores.Digifact
                Dim xml As String = Fel.escape(If(digifact, New DigifactVenta(f), New CariVenta(f)).TransformText, False).Trim
                Dim url As String = par.fel_url.TrimEnd("/"c) & If(digifact,
                    String.Format("/FelRequestV2?USERNAME={0}&NIT={1}&TIPO=CERTIFICATE_DTE_XML_TOSIGN&FORMAT=XML/", nitEmisor, nitEmisor.PadLeft(12, "0"c)),
                    "/invoice/emitirdocumento/xml")
                Venta.log("Solicitar FEL nota de crédito", url, xml)
                Dim client As New RestClient(url)
                client.Encoding = System.Text.Encoding.UTF8
                If digifact Then client.AddDefaultHeader("Authorization", par.fel_app_token) Else client.AddDefaultHeader("empresa", par.fel_usuario)
                Dim request As New RestRequest(url, Method.POST)
                request.AddParameter("application/xml", xml, ParameterType.RequestBody)
                Dim response As IRestResponse = client.Execute(request)
                ' Only transport failures are caught here; an HTTP error status is checked below
                ' with the parsed reply.
                If response.ResponseStatus = ResponseStatus.Error Then Throw New VentaFelException("Error al solicitar certificación: " & vbCrLf & response.ErrorMessage)
                Dim certificado As New System.Xml.XmlDocument
                If digifact Then
                    ' The reply is JSON; the certified document comes back base64-encoded in
                    ' ResponseDATA1, and the certifier's data is read from that XML.
                    Dim r As FELRespuestaSAT = Newtonsoft.Json.JsonConvert.DeserializeObject(Of FELRespuestaSAT)(response.Content)
                    If response.StatusCode <> Net.HttpStatusCode.OK OrElse r Is Nothing Then Throw New VentaFelException("Error del certificador: " & vbCrLf & response.Content)
                    fel_uuid = r.Autorizacion
                    fel_serie = r.Serie
                    fel_numero = r.NUMERO
                    certificado.LoadXml(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(r.ResponseDATA1)))
                    Dim ns As New System.Xml.XmlNamespaceManager(certificado.NameTable)
                    ' XPath lookups need the dte prefix bound to the document's namespace; without
                    ' it SelectSingleNode finds nothing and InnerText fails.
                    ns.AddNamespace("dte", "http://www.sat.gob.gt/dte/fel/0.2.0")
                    fel_nit_certificador = certificado.SelectSingleNode("//dte:NITCertificador", ns).InnerText.Trim
                    fel_nombre_certificador = certificado.SelectSingleNode("//dte:NombreCertificador", ns).InnerText.Trim
                    ' ParseExact requires the timestamp to match this pattern exactly, with no
                    ' fraction or offset, or a FormatException is thrown.
                    fel_timestamp_certificador = DateTime.ParseExact(certificado.SelectSingleNode("//dte:FechaHoraCertificacion", ns).InnerText.Trim, "yyyy-MM-ddTHH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo)
                Else
                    Dim r As FELAutorizacionFacturasGT = Newtonsoft.Json.JsonConvert.DeserializeObject(Of FELAutorizacionFacturasGT)(response.Content)
                    ' This certifier signals acceptance through the valid flag as well as the HTTP
                    ' status, so both are required before its sat and certifier maps are read.
                    If Not response.IsSuccessful OrElse r Is Nothing OrElse Not r.valid Then Throw New VentaFelException("Error del certificador: " & vbCrLf & response.Content)
                    fel_uuid = r.sat("authorization")
                    fel_serie = r.sat("serie")
                    fel_numero = r.sat("no")
                    fel_nit_certificador = r.certifier("tax_code")
                    fel_nombre_certificador = r.certifier("name")
                    fel_timestamp_certificador = DateTime.Parse(r.sat("certification_date"), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AssumeLocal)
                End If
            Case Fel.Certificadores.Ecofactura
                Dim xml As String = Fel.escape(New EcofacturaVenta(f).TransformText, False).Trim
                Venta.log("Solicitar FEL nota de crédito", String.Format("Nota: {0}-{1}", serie, numero), xml)
                Dim resp As EcofacturaCertificar.ExecuteResponse
                Try
                    ' Only an unreachable endpoint is turned into a friendly message; other
                    ' service faults propagate as they are.
                    resp = New EcofacturaCertificar.DocumentoSoapPortClient().Execute(New EcofacturaCertificar.ExecuteRequest(par.fel_cliente, par.fel_usuario, par.fel_clave, nitEmisor, xml))
                Catch e As ServiceModel.EndpointNotFoundException
                    Throw New VentaFelException("No hay respuesta del certificador, verifique su conexión a internet.")
                End Try
                Dim dx As New System.Xml.XmlDocument
                dx.LoadXml(resp.Respuesta)
                ' The certifier answers with an XML document whose root is Errores when it refuses
                ' the note; otherwise the first DTE element carries the authorization attributes.
                If dx.DocumentElement.Name = "Errores" Then Throw New VentaFelException("Error" & vbCrLf & resp.Respuesta)
                Dim dte As System.Xml.XmlNode = dx.GetElementsByTagName("DTE")(0)
                fel_uuid = dte.Attributes("NumeroAutorizacion").Value
                fel_serie = dte.Attributes("Serie").Value
                fel_numero = dte.Attributes("Numero").Value
                fel_timestamp_certificador = DateTime.Parse(dte.Attributes("FechaCertificacion").Value)
                ' This certifier's reply carries no certifier identity, so its tax id and name are
                ' filled with fixed values.
                fel_nit_certificador = "64281167"
                fel_nombre_certificador = "OPERADORA ECONÓMICA, S.A."
            Case Else
                Throw New VentaFelException("Debe configurar un certificador en parámetros generales.")
        End Select
        ' The emission timestamp is the database server's clock, not the local machine's, and it
        ' is set after any certifier branch succeeds.
        fel_timestamp_emision = Dal.Pg.Servidor.now
        Venta.log("Nota de crédito certificada", titulo(False), fel_uuid)
        ' The fel_* setters marked the note dirty, so this update writes them, subject to the same
        ' posting-period check as any save.
        update()
    End Sub

    Public Sub borrar_lineas()
        ' Removes only the sale lines of this note; accounting lines and project lines are left
        ' untouched.
        Dal.Pg.Query.non_query($"DELETE FROM lineas_notas_ventas WHERE nota_venta={fix(id, True, False)}")
    End Sub

    Public Function nueva_linea() As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.nueva_linea
        ' Integer.MinValue is the same "new, not loaded" marker the constructors use, so the line
        ' starts empty.
        Return New NotaVentaProyecto(Integer.MinValue)
    End Function

    Public Function linea(id_linea As Integer) As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.linea
        Return New NotaVentaProyecto(id_linea)
    End Function

    Public Function reader_lineas() As Npgsql.NpgsqlDataReader Implements IPoliza.reader_lineas
        Return Dal.Pg.Query.reader(String.Format(My.Resources.qry_lineas_partida_nota_venta, fix(id, True, False)))
    End Function

    Public Function new_linea(Optional id As Integer = Integer.MinValue) As ILineaPoliza Implements IPoliza.new_linea
        Return New LineaPartidaNotaVenta(id)
    End Function

    Public Sub generar_lineas() Implements IPoliza.generar_lineas
        'No se necesita generar, pues cada una es a medida que se digita y se hace automáticamente (por ahora)
    End Sub

    Public Sub generar_lineas_banco(id As Integer, id_asociacion As Integer) Implements IPoliza.generar_lineas_banco
        'no se usará nunca
    End Sub

    Public Function total_lineas() As Integer
        ' With GROUP BY, a note without lines yields no row at all rather than a zero count, and
        ' nz_integer decides the result for that case.
        Return nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM lineas_notas_ventas " &
                                              "WHERE nota_venta = " & fix(id, True, False) &
                                              " GROUP BY nota_venta"))
    End Function

    Public Function lineas() As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_nota_venta, fix(id, True, False)), "tabla")
    End Function

    Public Function lineas_proyectos() As DataTable Implements IRepartibleEnProyectos.lineas
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_notas_ventas_proyectos, id), "tabla")
    End Function

    Public Function datos_impresion_encabezado() As DataTable
        Dim c_ As Type = Type.GetType("System.String")
        Dim d As Type = Type.GetType("System.Decimal")
        Dim b As Type = Type.GetType("System.Boolean")
        ' One-row table for the header report; the values added below must stay in the same order
        ' as these columns.
        Dim r As New DataTable
        r.Columns.Add("id", d)
        r.Columns.Add("nombre_factura", c_)
        r.Columns.Add("direccion_factura", c_)
        r.Columns.Add("nit", c_)
        r.Columns.Add("fecha", Type.GetType("System.DateTime"))
        r.Columns.Add("total", d)
        r.Columns.Add("total_letras", c_)
        r.Columns.Add("observaciones", c_)
        r.Columns.Add("notas", c_)
        r.Columns.Add("serie", c_)
        r.Columns.Add("numero", c_)
        Dim notas As String = String.Empty
        If Not IsNothing(ref_cliente) Then notas = ref_cliente.notas
        ' The total is spelled out in words with the singular and plural currency names; client
        ' notes come from the contact when a client is set.
        r.Rows.Add(id, nombre, direccion, nit, emision, total, spell_numero(total, "QUETZAL", "QUETZALES"), concepto, notas, serie, numero)
        Return r
    End Function

    Public Function datos_impresion_detalle(ByVal lineas As Integer) As DataTable
        Dim r As DataTable = LineaNotaVenta.impresion(id)
        ' A note with more lines than the format allows returns Nothing, which template_formato
        ' turns into an error.
        If r.Rows.Count > lineas Then Return Nothing
        ' Pads with blank rows up to the configured count: 3 lines with a limit of 10 add 7 empty
        ' rows, for indexes 3 to 9.
        For i As Integer = r.Rows.Count To lineas - 1
            r.Rows.Add()
        Next
        Return r
    End Function

    Public Sub template_formato(ByVal ReportManager As PerpetuumSoft.Reporting.Components.ReportManager, Encabezado As PerpetuumSoft.Reporting.Components.InlineReportSlot, Detalle As PerpetuumSoft.Reporting.Components.InlineReportSlot)
        ' Clears earlier reports and data sources so slots from a previous document do not remain.
        ReportManager.Reports.Clear()
        Dim t_encabezado As DataTable = SerieVenta.formatos(serie, tipo_documento)
        If t_encabezado.Rows.Count = 0 Then Throw New Exception("No se encontraron formatos para la serie " & serie)
        ' The first format row supplies the header layout in column 0, the detail layout in column
        ' 1 and the maximum detail lines in column 2.
        Dim r As DataRow = t_encabezado.Rows(0)
        Dim formato_encabezado As String = nz_string(r(0))
        If String.IsNullOrEmpty(formato_encabezado) Then Throw New Exception("No se encontró formato para la serie " & serie)
        Dim formato_detalle As String = nz_string(r(1))
        If String.IsNullOrEmpty(formato_detalle) Then Throw New Exception("No se encontró formato de detalle para la serie " & serie)
        Dim lineas_encabezado As Integer = nz_integer(r(2))
        Encabezado.DocumentStream = formato_encabezado
        Detalle.DocumentStream = formato_detalle
        Detalle.ReportName = "DetalleFactura"
        ReportManager.Reports.Add(Encabezado)
        ReportManager.Reports.Add(Detalle)
        ReportManager.DataSources.Clear()
        ReportManager.DataSources("Datos") = datos_impresion_encabezado()
        ReportManager.DataSources("DatosDetalle") = datos_impresion_detalle(lineas_encabezado)
        ' The detail source is assigned first and then checked, because datos_impresion_detalle
        ' signals too many lines by returning Nothing.
        If IsNothing(ReportManager.DataSources("DatosDetalle")) Then Throw New Exception("La cantidad de líneas en la nota de crédito sobrepasa las configuradas para esta serie en Operación->Mantenimiento->Series de Ventas.")
    End Sub

    ''' <summary>
    ''' The electronic layout uses a single report slot fed straight from the printable line data,
    ''' with no header table and no padding to a line count.
    ''' </summary>
    Public Sub template_fel(ReportManager As PerpetuumSoft.Reporting.Components.ReportManager, Reporte As PerpetuumSoft.Reporting.Components.InlineReportSlot)
        ReportManager.Reports.Clear()
        Dim t_encabezado As DataTable = SerieVenta.formatos(serie, tipo_documento)
        If t_encabezado.Rows.Count = 0 Then Throw New Exception("No se encontraron formatos para la serie " & serie)
        Dim formato_encabezado As String = nz_string(t_encabezado.Rows(0)(0))
        If String.IsNullOrEmpty(formato_encabezado) Then Throw New Exception("No se encontró formato para la serie " & serie)
        Reporte.DocumentStream = formato_encabezado
        ReportManager.Reports.Add(Reporte)
        ReportManager.DataSources.Clear()
        ReportManager.DataSources("Datos") = LineaNotaVenta.impresion(id)
    End Sub

    <Dal.Prop("anulado", "bool", False, False, "")> Public Property anulado As Boolean
        Set(value As Boolean)
            padmin("anulado") = value : _anulado = value
        End Set
        Get
            Return _anulado
        End Get
    End Property

    <Dal.Prop("apertura", "bool", False, False, "")> Public Property apertura As Boolean
        Set(value As Boolean)
            padmin("apertura") = value : _apertura = value
        End Set
        Get
            Return _apertura
        End Get
    End Property

    <Dal.Prop("cliente", "int4", False, False, "")> Public Property cliente As Integer
        Set(value As Integer)
            padmin("cliente") = value : _cliente = value
        End Set
        Get
            Return _cliente
        End Get
    End Property

    <Dal.Prop("concepto", "varchar", False, False, "")> Public Property concepto As String
        Set(value As String)
            padmin("concepto") = value : _concepto = value
        End Set
        Get
            Return _concepto
        End Get
    End Property

    <Dal.Prop("direccion", "varchar", False, False, "")> Public Property direccion As String
        Set(value As String)
            padmin("direccion") = value : _direccion = value
        End Set
        Get
            Return _direccion
        End Get
    End Property

    <Dal.Prop("empresa", "int4", False, False, "")> Public Property empresa As Integer
        Set(value As Integer)
            padmin("empresa") = value : _empresa = value
        End Set
        Get
            Return _empresa
        End Get
    End Property

    <Dal.Prop("fecha_operacion", "date", False, False, "")> Public Property fecha_operacion As Date
        Set(value As Date)
            padmin("fecha_operacion") = value : _fecha_operacion = value
        End Set
        Get
            Return _fecha_operacion
        End Get
    End Property

    <Dal.Prop("fel_nit_certificador", "text", False, False, "")> Public Property fel_nit_certificador As String
        Set(value As String)
            padmin("fel_nit_certificador") = value : _fel_nit_certificador = value
        End Set
        Get
            Return _fel_nit_certificador
        End Get
    End Property

    <Dal.Prop("fel_nombre_certificador", "text", False, False, "")> Public Property fel_nombre_certificador As String
        Set(value As String)
            padmin("fel_nombre_certificador") = value : _fel_nombre_certificador = value
        End Set
        Get
            Return _fel_nombre_certificador
        End Get
    End Property

    <Dal.Prop("fel_numero", "text", False, False, "")> Public Property fel_numero As String
        Set(value As String)
            padmin("fel_numero") = value : _fel_numero = value
        End Set
        Get
            Return _fel_numero
        End Get
    End Property

    <Dal.Prop("fel_serie", "text", False, False, "")> Public Property fel_serie As String
        Set(value As String)
            padmin("fel_serie") = value : _fel_serie = value
        End Set
        Get
            Return _fel_serie
        End Get
    End Property

    <Dal.Prop("fel_timestamp_certificador", "timestamp", False, False, "")> Public Property fel_timestamp_certificador As Date
        Set(value As Date)
            padmin("fel_timestamp_certificador") = value : _fel_timestamp_certificador = value
        End Set
        Get
            Return _fel_timestamp_certificador
        End Get
    End Property

    <Dal.Prop("fel_timestamp_emision", "timestamp", False, False, "")> Public Property fel_timestamp_emision As Date
        Set(value As Date)
            padmin("fel_timestamp_emision") = value : _fel_timestamp_emision = value
        End Set
        Get
            Return _fel_timestamp_emision
        End Get
    End Property

    <Dal.Prop("fel_uuid", "text", False, False, "")> Public Property fel_uuid As String
        Set(value As String)
            padmin("fel_uuid") = value : _fel_uuid = value
        End Set
        Get
            Return _fel_uuid
        End Get
    End Property

    <Dal.Prop("fiscal", "bool", False, False, "")> Public Property fiscal As Boolean
        Set(value As Boolean)
            padmin("fiscal") = value : _fiscal = value
        End Set
        Get
            Return _fiscal
        End Get
    End Property

    <Dal.Prop("iva", "numeric", False, False, "")> Public Property iva As Decimal
        Set(value As Decimal)
            padmin("iva") = value : _iva = value
        End Set
        Get
            Return _iva
        End Get
    End Property

    <Dal.Prop("libro_iva", "int4", False, False, "")> Public Property libro_iva As Integer
        Set(value As Integer)
            padmin("libro_iva") = value : _libro_iva = value
        End Set
        Get
            Return _libro_iva
        End Get
    End Property

    <Dal.Prop("nit", "varchar", False, False, "")> Public Property nit As String
        Set(value As String)
            padmin("nit") = value : _nit = value
        End Set
        Get
            Return _nit
        End Get
    End Property

    <Dal.Prop("nombre", "varchar", False, False, "")> Public Property nombre As String
        Set(value As String)
            padmin("nombre") = value : _nombre = value
        End Set
        Get
            Return _nombre
        End Get
    End Property

    <Dal.Prop("serie", "varchar", False, False, "")> Public Property serie As String
        Set(value As String)
            padmin("serie") = value : _serie = value
        End Set
        Get
            Return _serie
        End Get
    End Property

    <Dal.Prop("usuario", "varchar", False, False, "")> Public Property usuario As String
        Set(value As String)
            padmin("usuario") = value : _usuario = value
        End Set
        Get
            Return _usuario
        End Get
    End Property

    Public Sub New(Optional id As Integer = Integer.MinValue)
        ' The map must exist before the first setter runs, since each setter writes into it.
        padmin = New Dal.Pg.PropAdmin(Me, "notas_ventas", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id is set before cargar so the loader knows which row to read; it is
                ' assigned again from the loaded values below.
                Me.id = id
                padmin.cargar(c)
                ' Loaded values pass through the setters, which write them back into the map; that
                ' is why the change flags are reset at the end.
                anulado = Convert.ToBoolean(padmin("anulado"))
                apertura = Convert.ToBoolean(padmin("apertura"))
                cliente = Convert.ToInt32(padmin("cliente"))
                concepto = Convert.ToString(padmin("concepto"))
                direccion = Convert.ToString(padmin("direccion"))
                empresa = Convert.ToInt32(padmin("empresa"))
                fecha_contable = Convert.ToDateTime(padmin("fecha_contable"))
                ' The emision setter also overwrites fecha_contable, so the loaded date goes into
                ' its field alone and the fecha_contable loaded on the previous line stays.
                _fecha_emision = Convert.ToDateTime(padmin("emision"))
                fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
                fel_nit_certificador = Convert.ToString(padmin("fel_nit_certificador"))
                fel_nombre_certificador = Convert.ToString(padmin("fel_nombre_certificador"))
                fel_numero = Convert.ToString(padmin("fel_numero"))
                fel_serie = Convert.ToString(padmin("fel_serie"))
                fel_timestamp_certificador = Convert.ToDateTime(padmin("fel_timestamp_certificador"))
                fel_timestamp_emision = Convert.ToDateTime(padmin("fel_timestamp_emision"))
                fel_uuid = Convert.ToString(padmin("fel_uuid"))
                fiscal = Convert.ToBoolean(padmin("fiscal"))
                Me.id = Convert.ToInt32(padmin("id"))
                iva = Convert.ToDecimal(padmin("iva"))
                libro_iva = Convert.ToInt32(padmin("libro_iva"))
                monto = Convert.ToDecimal(padmin("monto"))
                nit = Convert.ToString(padmin("nit"))
                nombre = Convert.ToString(padmin("nombre"))
                numero = Convert.ToString(padmin("numero"))
                rubro = Convert.ToInt32(padmin("rubro"))
                serie = Convert.ToString(padmin("serie"))
                ' The tipo_documento setter recomputes fiscal from TipoDocumento.es_fiscal, so the
                ' loaded type goes into its field alone and the stored fiscal loaded earlier stays.
                _tipo_documento = Convert.ToInt32(padmin("tipo_documento"))
                usuario = Convert.ToString(padmin("usuario"))
                ' Without this reset a freshly loaded note would look modified, and update would
                ' write it and apply the period check even when nothing was edited.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

End Class
