' Stand-in for the e-invoicing certifiers that Venta calls: a small local HTTP server on this
' machine that certifies, annuls and looks up tax ids from the documents it receives, speaking
' the three dialects the program uses:
'   Digifact (REST):  .../FelRequestV2?USERNAME&NIT&TIPO=CERTIFICATE_DTE_XML_TOSIGN|ANULAR_FEL_TOSIGN
'                     .../SHAREDINFO?NIT&DATA1=SHARED_GETINFONITcom|SHARED_GETINFOCUI&DATA2=NIT|id
'   Cari (REST):      .../getNit, .../invoice/emitirdocumento/xml, .../anularDTE
'   Ecofactura (SOAP 1.1, namespace "FEL"): .../ecofactura/receptor, /documento, /anulacion
' Usage: mono Certificador.exe [puerto (8095)] [carpeta de datos (./certificador-datos)]

Public Module Servidor
    Private ReadOnly utf8 As New UTF8Encoding(False)

    Public Sub Main(ByVal args As String())
        Dim puerto As Integer = If(args.Length > 0, CInt(args(0)), 8095)
        Registro.cargar(If(args.Length > 1, args(1), Path.Combine(Directory.GetCurrentDirectory(), "certificador-datos")))
        Dim l As New HttpListener()
        l.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", puerto))
        l.Start()
        Console.WriteLine("Certificador escuchando en http://127.0.0.1:{0}/", puerto)
        While True
            Dim ctx = l.GetContext()
            Threading.ThreadPool.QueueUserWorkItem(Sub() atender(ctx))
        End While
    End Sub

    Private Sub atender(ByVal ctx As HttpListenerContext)
        Dim cuerpo As String
        Using r As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
            cuerpo = r.ReadToEnd()
        End Using
        Dim ruta = ctx.Request.Url.AbsolutePath.TrimEnd("/"c).ToLowerInvariant()
        Dim respuesta As Tuple(Of Integer, String, String)
        Try
            If ruta.EndsWith("/felrequestv2") Then
                respuesta = Digifact.solicitud(ctx.Request, cuerpo)
            ElseIf ruta.EndsWith("/sharedinfo") Then
                respuesta = Digifact.consulta(ctx.Request)
            ElseIf ruta.EndsWith("/getnit") Then
                respuesta = Cari.consulta(ctx.Request, cuerpo)
            ElseIf ruta.EndsWith("/invoice/emitirdocumento/xml") Then
                respuesta = Cari.certificar(ctx.Request, cuerpo)
            ElseIf ruta.EndsWith("/anulardte") Then
                respuesta = Cari.anular(ctx.Request, cuerpo)
            ElseIf ruta.EndsWith("/ecofactura/receptor") OrElse ruta.EndsWith("/ecofactura/documento") OrElse ruta.EndsWith("/ecofactura/anulacion") Then
                respuesta = Ecofactura.atender(ruta.Substring(ruta.LastIndexOf("/"c) + 1), cuerpo)
            Else
                respuesta = Tuple.Create(404, "text/plain", "No existe: " & ruta)
            End If
        Catch ex As Exception
            respuesta = Tuple.Create(500, "text/plain", ex.Message)
        End Try
        Console.WriteLine("{0} {1} -> {2}", ctx.Request.HttpMethod, ctx.Request.Url.PathAndQuery, respuesta.Item1)
        Dim bytes = utf8.GetBytes(respuesta.Item3)
        ctx.Response.StatusCode = respuesta.Item1
        ctx.Response.ContentType = respuesta.Item2 & "; charset=utf-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    Public Function json(ByVal estado As Integer, ByVal valor As Object) As Tuple(Of Integer, String, String)
        Return Tuple.Create(estado, "application/json", JsonConvert.SerializeObject(valor))
    End Function

    Public Function base64(ByVal texto As String) As String
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(texto))
    End Function

    Public Function parametro(ByVal r As HttpListenerRequest, ByVal nombre As String) As String
        Return HttpUtility.ParseQueryString(r.Url.Query)(nombre)
    End Function

    ''' <summary>
    ''' A document sent with a line break or spaces before the declaration is taken as it is.
    ''' </summary>
    Public Function sinBom(ByVal xml As String) As String
        Return xml.TrimStart(ChrW(&HFEFF), " "c, vbCr, vbLf, vbTab)
    End Function
End Module

''' <summary>
''' Digifact: the token goes in the Authorization header; answers carry the documents in Base64.
''' </summary>
Public Module Digifact
    Public Function solicitud(ByVal r As HttpListenerRequest, ByVal cuerpo As String) As Tuple(Of Integer, String, String)
        ' Only the presence of the Authorization header is checked, so any non-empty token is
        ' accepted here; Digifact validates the token it issued.
        If String.IsNullOrEmpty(r.Headers("Authorization")) Then Return json(401, New With {.Codigo = 0, .Mensaje = "Falta el token."})
        Dim nit = parametro(r, "NIT")
        Select Case parametro(r, "TIPO")
            Case "CERTIFICATE_DTE_XML_TOSIGN"
                Dim d As Dte
                Try
                    d = Dte.leerSat(sinBom(cuerpo))
                Catch ex As Xml.XmlException
                    Return json(400, New With {.Codigo = 0, .Mensaje = "XML inválido", .ResponseDATA1 = ex.Message})
                End Try
                Dim errores = d.revisar(nit)
                If errores.Count > 0 Then Return json(400, New With {.Codigo = 0, .Mensaje = "Documento rechazado", .ResponseDATA1 = String.Join(vbCrLf, errores)})
                Dim doc = Registro.certificar(d.nitEmisor, d.idReceptor, d.emision)
                Registro.aprender(d.nitEmisor, d.nombreEmisor)
                Registro.aprender(d.idReceptor, d.nombreReceptor)
                Return json(200, New With {.Codigo = 1, .Mensaje = "Documento certificado", .AcuseReciboSAT = doc.uuid,
                    .ResponseDATA1 = base64(d.certificado(doc)), .Autorizacion = doc.uuid, .Serie = doc.serie, .NUMERO = doc.numero,
                    .Fecha_DTE = d.emision.ToString("s"), .NIT_EFACE = d.nitEmisor, .NOMBRE_EFACE = d.nombreEmisor,
                    .NIT_COMPPRADOR = d.idReceptor, .NOMBRE_COMPRADOR = d.nombreReceptor})
            Case "ANULAR_FEL_TOSIGN"
                Dim x As New Xml.XmlDocument()
                Try
                    x.LoadXml(sinBom(cuerpo))
                Catch ex As Xml.XmlException
                    Return json(400, New With {.Codigo = 0, .Mensaje = "XML inválido", .ResponseDATA1 = ex.Message})
                End Try
                Dim g = CType(x.GetElementsByTagName("DatosGenerales", "http://www.sat.gob.gt/dte/fel/0.1.0")(0), Xml.XmlElement)
                If g Is Nothing Then Return json(400, New With {.Codigo = 0, .Mensaje = "Documento rechazado", .ResponseDATA1 = "Faltan los datos de la anulación."})
                Dim fallo = Registro.anular(Registro.buscar(g.GetAttribute("NumeroDocumentoAAnular")), g.GetAttribute("NITEmisor"))
                If fallo IsNot Nothing Then Return json(400, New With {.Codigo = 0, .Mensaje = "Anulación rechazada", .ResponseDATA1 = fallo})
                ' The answer is the request's own XML in Base64 with no signature added, whereas
                ' the certifier returns the annulment signed.
                Return json(200, New With {.Codigo = 1, .Mensaje = "Documento anulado", .ResponseDATA1 = Servidor.base64(x.OuterXml)})
            Case Else
                Return json(400, New With {.Codigo = 0, .Mensaje = "TIPO desconocido", .ResponseDATA1 = parametro(r, "TIPO")})
        End Select
    End Function

    ''' <summary>
    ''' Looks up a NIT or CUI (DATA2 is "NIT|id" or "CUI|id"): 406 when it isn't registered.
    ''' </summary>
    Public Function consulta(ByVal r As HttpListenerRequest) As Tuple(Of Integer, String, String)
        If String.IsNullOrEmpty(r.Headers("Authorization")) Then Return json(401, New With {.Codigo = 0, .Mensaje = "Falta el token."})
        Dim dato = If(parametro(r, "DATA2"), "").Split("|"c)
        Dim id = If(dato.Length > 1, dato(1), "")
        Dim nombre = Registro.nombre(id)
        Dim valido = If(dato(0) = "CUI", Registro.cuiValido(id), Registro.nitValido(id))
        If Not valido OrElse nombre Is Nothing Then
            Return json(406, New With {.REQUEST_DATA = {New With {.Respuesta = 0, .Codigo = "406", .Mensaje = "No registrado", .Descripcion = id}}})
        End If
        Return json(200, New With {.REQUEST_DATA = {New With {.Respuesta = 1, .Codigo = "200", .Mensaje = "OK"}},
                                   .RESPONSE = {New With {.PAIS = "GT", .NIT = id, .NOMBRE = nombre, .Direccion = "CIUDAD"}}})
    End Function
End Module

''' <summary>
''' Cari: the company goes in the "empresa" header; answers are JSON with the SAT data.
''' </summary>
Public Module Cari
    Private Function sinEmpresa(ByVal r As HttpListenerRequest) As Boolean
        Return String.IsNullOrEmpty(r.Headers("empresa"))
    End Function

    Public Function consulta(ByVal r As HttpListenerRequest, ByVal cuerpo As String) As Tuple(Of Integer, String, String)
        ' Any non-empty "empresa" header is accepted here; Cari checks the company against its
        ' accounts.
        If sinEmpresa(r) Then Return Tuple.Create(401, "text/plain", "Falta la empresa.")
        Dim pedido = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(cuerpo)
        Dim id = If(pedido.ContainsKey("valor"), pedido("valor"), "")
        Dim tipo = If(pedido.ContainsKey("tipo"), pedido("tipo"), "NIT")
        Dim nombre = Registro.nombre(id)
        Dim valido = If(tipo = "CUI", Registro.cuiValido(id), Registro.nitValido(id))
        If Not valido OrElse nombre Is Nothing Then Return json(404, {New With {.error = "El " & tipo & " " & id & " no está registrado."}})
        Return json(200, {New With {.id = Registro.limpio(id), .tax_code_type = tipo, .tax_code = Registro.limpio(id), .tax_name = nombre, .name = nombre}})
    End Function

    Public Function certificar(ByVal r As HttpListenerRequest, ByVal cuerpo As String) As Tuple(Of Integer, String, String)
        If sinEmpresa(r) Then Return Tuple.Create(401, "text/plain", "Falta la empresa.")
        Dim d As Dte
        Try
            d = Dte.leerSat(sinBom(cuerpo))
        Catch ex As Xml.XmlException
            Return json(400, New With {.valid = False, .errors = {"XML inválido: " & ex.Message}})
        End Try
        Dim errores = d.revisar(Nothing)
        If errores.Count > 0 Then Return json(400, New With {.valid = False, .errors = errores})
        Dim doc = Registro.certificar(d.nitEmisor, d.idReceptor, d.emision)
        Registro.aprender(d.nitEmisor, d.nombreEmisor)
        Registro.aprender(d.idReceptor, d.nombreReceptor)
        Return json(200, New With {.valid = True, .uuid = doc.uuidCertificador, .errors = New String() {},
            .sat = New Dictionary(Of String, String) From {{"authorization", doc.uuid}, {"serie", doc.serie}, {"no", doc.numero},
                                                           {"certification_date", doc.certificacion.ToString("yyyy-MM-ddTHH:mm:ss")}},
            .certifier = New Dictionary(Of String, String) From {{"tax_code", Registro.NIT_CERTIFICADOR}, {"name", Registro.NOMBRE_CERTIFICADOR}},
            .xml = base64(d.certificado(doc))})
    End Function

    ''' <summary>
    ''' The document is named by the certifier's own uuid; a refusal is a 200 with success false.
    ''' </summary>
    Public Function anular(ByVal r As HttpListenerRequest, ByVal cuerpo As String) As Tuple(Of Integer, String, String)
        If sinEmpresa(r) Then Return Tuple.Create(401, "text/plain", "Falta la empresa.")
        Dim x As New Xml.XmlDocument()
        Try
            x.LoadXml(sinBom(cuerpo))
        Catch ex As Xml.XmlException
            Return json(400, New With {.success = False, .errors = "XML inválido: " & ex.Message})
        End Try
        Dim g = CType(x.GetElementsByTagName("DatosGenerales", "http://www.sat.gob.gt/dte/fel/0.1.0")(0), Xml.XmlElement)
        If g Is Nothing Then Return json(400, New With {.success = False, .errors = "Faltan los datos de la anulación."})
        Dim doc = Registro.buscar(g.GetAttribute("NumeroDocumentoAAnular"))
        Dim fallo = Registro.anular(doc, g.GetAttribute("NITEmisor"))
        If fallo IsNot Nothing Then Return json(200, New With {.uuid = g.GetAttribute("NumeroDocumentoAAnular"), .success = False, .errors = fallo})
        Return json(200, New With {.uuid = doc.uuidCertificador, .success = True, .errors = CType(Nothing, String),
            .certifier = New Dictionary(Of String, String) From {{"tax_code", Registro.NIT_CERTIFICADOR}, {"name", Registro.NOMBRE_CERTIFICADOR}}})
    End Function
End Module

''' <summary>
''' Ecofactura: SOAP 1.1 requests whose body is the wrapper element (Documento.Execute,
''' Anulacion.Execute, ReceptorInfo.Execute) in namespace "FEL"; the answer text is an XML
''' document of its own (DTE, RECEPTOR or Errores).
''' </summary>
Public Module Ecofactura
    Private Const FEL As String = "FEL"

    Private Function sobre(ByVal operacion As String, ByVal miembro As String, ByVal contenido As String) As Tuple(Of Integer, String, String)
        Dim x As New Xml.XmlDocument()
        Dim env = x.CreateElement("s", "Envelope", "http://schemas.xmlsoap.org/soap/envelope/")
        x.AppendChild(env)
        Dim body = x.CreateElement("s", "Body", "http://schemas.xmlsoap.org/soap/envelope/")
        env.AppendChild(body)
        Dim w = x.CreateElement(operacion & "Response", FEL)
        body.AppendChild(w)
        Dim m = x.CreateElement(miembro, FEL)
        m.InnerText = contenido
        w.AppendChild(m)
        Return Tuple.Create(200, "text/xml", x.OuterXml)
    End Function

    Private Function errores(ByVal mensajes As IEnumerable(Of String)) As String
        Dim sb As New StringBuilder("<?xml version=""1.0"" encoding=""utf-8""?><Errores>")
        For Each m In mensajes
            sb.Append("<Error>").Append(SecurityElement(m)).Append("</Error>")
        Next
        Return sb.Append("</Errores>").ToString()
    End Function

    Private Function SecurityElement(ByVal s As String) As String
        Return System.Security.SecurityElement.Escape(s)
    End Function

    Public Function atender(ByVal servicio As String, ByVal cuerpo As String) As Tuple(Of Integer, String, String)
        Dim x As New Xml.XmlDocument()
        x.LoadXml(sinBom(cuerpo))
        Dim ns As New Xml.XmlNamespaceManager(x.NameTable)
        ns.AddNamespace("f", FEL)
        Dim valor = Function(n As String) As String
                        Dim e = x.SelectSingleNode("//f:" & n, ns)
                        Return If(e Is Nothing, "", e.InnerText)
                    End Function
        ' Any non-empty Cliente, Usuario and Clave pass here; Ecofactura checks them against the
        ' account.
        If valor("Cliente") = "" OrElse valor("Usuario") = "" OrElse valor("Clave") = "" Then
            Dim op = If(servicio = "receptor", "ReceptorInfo.Execute", If(servicio = "documento", "Documento.Execute", "Anulacion.Execute"))
            Return sobre(op, If(servicio = "receptor", "Informacion", "Respuesta"), errores({"Credenciales incompletas."}))
        End If
        Select Case servicio
            Case "receptor"
                Dim id = valor("Receptorid")
                Dim esCui = id.StartsWith("DPI")
                If esCui Then id = id.Substring(3)
                Dim nombre = Registro.nombre(id)
                If Not If(esCui, Registro.cuiValido(id), Registro.nitValido(id)) OrElse nombre Is Nothing Then
                    Return sobre("ReceptorInfo.Execute", "Informacion", errores({"El identificador " & id & " no está registrado."}))
                End If
                Return sobre("ReceptorInfo.Execute", "Informacion", "<?xml version=""1.0"" encoding=""utf-8""?><RECEPTOR>" &
                             If(esCui, "<ID>", "<NIT>") & SecurityElement(Registro.limpio(id)) & If(esCui, "</ID>", "</NIT>") &
                             "<NOMBRE>" & SecurityElement(nombre) & "</NOMBRE><FALLECIDO>NO</FALLECIDO></RECEPTOR>")
            Case "documento"
                Dim d As Dte
                Try
                    d = Dte.leerEcofactura(sinBom(valor("Xmldoc")), valor("Nitemisor"))
                Catch ex As Xml.XmlException
                    Return sobre("Documento.Execute", "Respuesta", errores({"XML inválido: " & ex.Message}))
                End Try
                Dim lista = d.revisar(Nothing)
                If lista.Count > 0 Then Return sobre("Documento.Execute", "Respuesta", errores(lista))
                Dim doc = Registro.certificar(d.nitEmisor, d.idReceptor, d.emision)
                Registro.aprender(d.idReceptor, d.nombreReceptor)
                Return sobre("Documento.Execute", "Respuesta", String.Format(
                    "<?xml version=""1.0"" encoding=""utf-8""?><DTE NumeroAutorizacion=""{0}"" Serie=""{1}"" Numero=""{2}"" FechaEmision=""{3}"" FechaCertificacion=""{4}""><Xml>{5}</Xml></DTE>",
                    doc.uuid, doc.serie, doc.numero, (d.emision.Date + doc.certificacion.TimeOfDay).ToString("dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture),
                    doc.certificacion.ToString("yyyy-MM-ddTHH:mm:ss"), base64(d.certificado(doc))))
            Case Else
                Dim fallo = Registro.anular(Registro.buscar(valor("Numautorizacionuuid")), valor("Nitemisor"))
                If fallo IsNot Nothing Then Return sobre("Anulacion.Execute", "Respuesta", errores({fallo}))
                Dim anulacion = String.Format("<?xml version=""1.0"" encoding=""utf-8""?><Anulacion NumeroAutorizacion=""{0}"" Motivo=""{1}""/>",
                                              SecurityElement(valor("Numautorizacionuuid")), SecurityElement(valor("Motivoanulacion")))
                Return sobre("Anulacion.Execute", "Respuesta", String.Format(
                    "<?xml version=""1.0"" encoding=""utf-8""?><DTE NumeroAutorizacion=""{0}"" FechaAnulacion=""{1}""><Xml>{2}</Xml></DTE>",
                    SecurityElement(valor("Numautorizacionuuid")), Date.Now.ToString("yyyy-MM-ddTHH:mm:ss"), base64(anulacion)))
        End Select
    End Function
End Module
