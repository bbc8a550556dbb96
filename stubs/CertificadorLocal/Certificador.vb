' Stands in for the certification service (PAC) that stamps and cancels CFDIs, which can't be reached
' from here: its stamping (TimbradoCFDService, WS-Security UsernameToken) and cancellation
' (SATCancellationService.asmx) SOAP endpoints, as the RService and RServiceC clients call them.
' It listens only on 127.0.0.1 and keeps what it stamped in memory.
' Run: mono CertificadorLocal.exe PUERTO USUARIO CONTRASEÑA (the licence's SenderId and SSP).
Imports System.Net
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml

Public Module Certificador

    Const soap As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Const nsTimbrado As String = "http://timbrado.buzone.interware.com.mx/TimbradoCFD"
    Const nsCancela As String = "http://tempuri.org/"
    Const wsse As String = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd"

    Dim usuario As String
    Dim clave As String
    ' The service's own key signs selloSAT; a number drawn from it stands as noCertificadoSAT.
    Dim llaveSAT As New RSACryptoServiceProvider(2048)
    Dim noCertificadoSAT As String
    ' UUID → cancelled, for every CFDI stamped since the service started.
    Dim timbrados As New Dictionary(Of String, Boolean)
    Dim descripciones As New Dictionary(Of Integer, String) From {
        {201, ""}, {202, "UUID Previamente cancelado"}, {205, "UUID No existe"},
        {1, "Usuario o contraseña del emisor no válidos"}, {2, "La lista de UUID está vacía"}}

    ' Attributes of each element in the order of the CFDI 3.2 cadena original. Elements in neither
    ' list (Addenda, unknown complements) stay out of it.
    Dim atributos As New Dictionary(Of String, String()) From {
        {"Comprobante", {"version", "fecha", "tipoDeComprobante", "formaDePago", "condicionesDePago", "subTotal", "descuento", "TipoCambio", "Moneda", "total", "metodoDePago", "LugarExpedicion", "NumCtaPago", "FolioFiscalOrig", "SerieFolioFiscalOrig", "FechaFolioFiscalOrig", "MontoFolioFiscalOrig"}},
        {"Emisor", {"rfc", "nombre"}}, {"Receptor", {"rfc", "nombre"}}, {"RegimenFiscal", {"Regimen"}},
        {"DomicilioFiscal", {"calle", "noExterior", "noInterior", "colonia", "localidad", "referencia", "municipio", "estado", "pais", "codigoPostal"}},
        {"Concepto", {"cantidad", "unidad", "noIdentificacion", "descripcion", "valorUnitario", "importe"}},
        {"InformacionAduanera", {"numero", "fecha", "aduana"}}, {"CuentaPredial", {"numero"}},
        {"Retencion", {"impuesto", "importe"}}, {"Traslado", {"impuesto", "tasa", "importe"}},
        {"ImpuestosLocales", {"version", "TotaldeRetenciones", "TotaldeTraslados"}},
        {"RetencionesLocales", {"ImpLocRetenido", "TasadeRetencion", "Importe"}},
        {"TrasladosLocales", {"ImpLocTrasladado", "TasadeTraslado", "Importe"}}}
    Dim contenedores As String() = {"Conceptos", "Retenciones", "Traslados", "Complemento", "Impuestos"}

    Sub Main(ByVal args As String())
        Iniciar(CInt(args(0)), args(1), args(2))
        Console.WriteLine("Certificador local en http://127.0.0.1:" & args(0) & "/ (Ctrl+C termina)")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Starts listening on 127.0.0.1:puerto on a background thread and returns.
    ''' </summary>
    Public Sub Iniciar(ByVal puerto As Integer, ByVal senderId As String, ByVal ssp As String)
        usuario = senderId
        clave = ssp
        atributos("ExpedidoEn") = atributos("DomicilioFiscal")
        atributos("Domicilio") = atributos("DomicilioFiscal")
        atributos("Parte") = atributos("Concepto")
        noCertificadoSAT = String.Concat(SHA1.Create().ComputeHash(llaveSAT.ExportParameters(False).Modulus).Select(Function(b) (b Mod 10).ToString))
        Dim escucha As New HttpListener
        escucha.Prefixes.Add("http://127.0.0.1:" & puerto & "/")
        escucha.Start()
        Dim hilo As New Threading.Thread(Sub()
                                             While True
                                                 Atender(escucha.GetContext())
                                             End While
                                         End Sub)
        hilo.IsBackground = True
        hilo.Start()
    End Sub

    Private Sub Atender(ByVal contexto As HttpListenerContext)
        Dim respuesta As String
        Dim codigo As Integer = 200
        Try
            Dim peticion As New XmlDocument
            peticion.Load(contexto.Request.InputStream)
            Dim ns As New XmlNamespaceManager(peticion.NameTable)
            ns.AddNamespace("s", soap) : ns.AddNamespace("t", nsTimbrado) : ns.AddNamespace("c", nsCancela) : ns.AddNamespace("wsse", wsse)
            Dim timbrado = peticion.SelectSingleNode("/s:Envelope/s:Body/t:in0", ns)
            Dim cancela = peticion.SelectSingleNode("/s:Envelope/s:Body/c:CancelaCFDISAT/c:input", ns)
            If timbrado IsNot Nothing Then
                If Not peticion.SelectNodes("/s:Envelope/s:Header/wsse:Security/wsse:UsernameToken", ns).Cast(Of XmlElement).Any(Function(t) t("Username", wsse)?.InnerText = usuario And t("Password", wsse)?.InnerText = clave) Then
                    Throw New UnauthorizedAccessException("wsse:FailedAuthentication: usuario o contraseña no válidos")
                End If
                respuesta = Timbrar(timbrado("xmlCFD", nsTimbrado & "/Schema").InnerText)
            ElseIf cancela IsNot Nothing Then
                respuesta = Cancelar(cancela)
            Else
                Throw New ArgumentException("Operación desconocida")
            End If
        Catch ex As Exception
            codigo = 500
            respuesta = "<soap:Fault><faultcode>soap:Client</faultcode><faultstring>" & SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault>"
        End Try
        Dim bytes = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & soap & """ xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""><soap:Body>" & respuesta & "</soap:Body></soap:Envelope>")
        contexto.Response.StatusCode = codigo
        contexto.Response.ContentType = "text/xml; charset=utf-8"
        contexto.Response.OutputStream.Write(bytes, 0, bytes.Length)
        contexto.Response.Close()
    End Sub

    ''' <summary>
    ''' Stamps a CFDI whose seal verifies against its own certificate and its cadena original: status
    ''' 7 and the CFDI with a TimbreFiscalDigital. A malformed CFDI or a wrong seal gets status 99.
    ''' </summary>
    Private Function Timbrar(ByVal xmlCFD As String) As String
        Dim comprobante As XmlElement = Nothing
        Dim valido As Boolean
        Try
            Dim cfdi As New XmlDocument
            cfdi.LoadXml(xmlCFD)
            comprobante = cfdi.DocumentElement
            Dim certificado As New X509Certificate2(Convert.FromBase64String(comprobante.GetAttribute("certificado")))
            valido = CType(certificado.PublicKey.Key, RSACryptoServiceProvider).VerifyData(Encoding.UTF8.GetBytes("||" & String.Join("|", Cadena(comprobante)) & "||"), "SHA1", Convert.FromBase64String(comprobante.GetAttribute("sello")))
        Catch ex As Exception
            valido = False
        End Try
        If Not valido Then Return Respuesta("", "", "", "", "", "99")

        Dim uuid = Guid.NewGuid.ToString.ToUpper
        Dim fecha = Format(Now, "yyyy-MM-ddTHH:mm:ss")
        Dim selloCFD = comprobante.GetAttribute("sello")
        Dim selloSAT = Convert.ToBase64String(llaveSAT.SignData(Encoding.UTF8.GetBytes("||1.0|" & uuid & "|" & fecha & "|" & selloCFD & "|" & noCertificadoSAT & "||"), "SHA1"))
        Dim tfd = "<tfd:TimbreFiscalDigital xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:schemaLocation=""http://www.sat.gob.mx/TimbreFiscalDigital http://www.sat.gob.mx/TimbreFiscalDigital/TimbreFiscalDigital.xsd"" version=""1.0"" UUID=""" & uuid & """ FechaTimbrado=""" & fecha & """ selloCFD=""" & selloCFD & """ noCertificadoSAT=""" & noCertificadoSAT & """ selloSAT=""" & selloSAT & """/>"
        ' The CFDI goes back as it came, with the TimbreFiscalDigital last in its Complemento.
        Dim fin = xmlCFD.LastIndexOf("</cfdi:Complemento>")
        If fin < 0 Then
            fin = xmlCFD.LastIndexOf("</cfdi:Comprobante>")
            tfd = "<cfdi:Complemento>" & tfd & "</cfdi:Complemento>"
        End If
        SyncLock timbrados
            timbrados(uuid) = False
        End SyncLock
        Return Respuesta(xmlCFD.Insert(fin, tfd), uuid, selloSAT, fecha, selloCFD, "7")
    End Function

    ''' <summary>
    ''' The timbradoCFDReturn element, its fields in the /Schema namespace as the client reads them;
    ''' fechaTimbrado without a UTC offset.
    ''' </summary>
    Private Function Respuesta(ByVal timbrado As String, ByVal uuid As String, ByVal selloSAT As String, ByVal fecha As String, ByVal selloCFD As String, ByVal status As String) As String
        Dim esquema = nsTimbrado & "/Schema"
        Dim texto As New StringBuilder
        Using x = XmlWriter.Create(texto, New XmlWriterSettings With {.OmitXmlDeclaration = True, .ConformanceLevel = ConformanceLevel.Fragment})
            x.WriteStartElement("timbradoCFDReturn", nsTimbrado)
            x.WriteStartElement("xmlCFDTimbrado", esquema)
            x.WriteAttributeString("xsi", "type", "http://www.w3.org/2001/XMLSchema-instance", "xsd:string")
            x.WriteString(timbrado)
            x.WriteEndElement()
            Dim campos = {"UUID", uuid, "selloSAT", selloSAT, "version", "1.0", "noCertificadoSAT", noCertificadoSAT, "selloCFD", selloCFD, "fechaTimbrado", fecha}
            For i = 0 To campos.Length - 1 Step 2
                If campos(i + 1) <> "" Then x.WriteElementString(campos(i), esquema, campos(i + 1))
            Next
            x.WriteStartElement("datosAdicionales", esquema)
            x.WriteElementString("batchId", esquema, Format(Now, "yyyyMMddHHmmssfff"))
            x.WriteElementString("status", esquema, status)
        End Using
        Return texto.ToString
    End Function

    ''' <summary>
    ''' The values of the cadena original, in order: each element's attributes, then its children;
    ''' in Impuestos each total follows its own list.
    ''' </summary>
    Private Function Cadena(ByVal nodo As XmlElement) As List(Of String)
        Dim valores As New List(Of String)
        Dim lista As String() = Nothing
        If atributos.TryGetValue(nodo.LocalName, lista) Then
            valores.AddRange(lista.Where(Function(n) nodo.HasAttribute(n)).Select(Function(n) Regex.Replace(nodo.GetAttribute(n), "[ \t\r\n\f\v]+", " ").Trim))
        ElseIf Not contenedores.Contains(nodo.LocalName) Then
            Return valores
        End If
        For Each hijo In nodo.ChildNodes.OfType(Of XmlElement)()
            valores.AddRange(Cadena(hijo))
            Dim total = If(hijo.LocalName = "Retenciones", "totalImpuestosRetenidos", "totalImpuestosTrasladados")
            If nodo.LocalName = "Impuestos" AndAlso nodo.HasAttribute(total) Then valores.Add(nodo.GetAttribute(total))
        Next
        Return valores
    End Function

    ''' <summary>
    ''' One Output for each UUID of the list (empty and nil entries are skipped): 201 cancelled,
    ''' 202 cancelled before, 205 not stamped here; 1 for a wrong sender, 2 for an empty list.
    ''' </summary>
    Private Function Cancelar(ByVal entrada As XmlNode) As String
        Dim salidas As New StringBuilder
        Dim uuids = entrada.SelectNodes("*[local-name()='UUIDList']/*").Cast(Of XmlNode).Select(Function(n) n.InnerText.Trim.ToUpper).Where(Function(u) u <> "").ToList
        Dim fallo = If(uuids.Count = 0, 2, If(entrada("SenderId", nsCancela)?.InnerText <> usuario Or entrada("SenderPwd", nsCancela)?.InnerText <> clave, 1, 0))
        If uuids.Count = 0 Then uuids.Add("")
        For Each uuid In uuids
            Dim estado = fallo
            Dim cancelado As Boolean
            SyncLock timbrados
                If estado <> 0 Then
                ElseIf Not timbrados.TryGetValue(uuid, cancelado) Then
                    estado = 205
                ElseIf cancelado Then
                    estado = 202
                Else
                    timbrados(uuid) = True
                    estado = 201
                End If
            End SyncLock
            salidas.Append("<Output><Status>" & estado & "</Status><FieldName>" & SecurityElement.Escape(uuid) & "</FieldName><ErrorDescription>" & descripciones(estado) & "</ErrorDescription></Output>")
        Next
        Return "<CancelaCFDISATResponse xmlns=""" & nsCancela & """><CancelaCFDISATResult>" & salidas.ToString & "</CancelaCFDISATResult></CancelaCFDISATResponse>"
    End Function

End Module
