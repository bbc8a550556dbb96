' Builds a version 2.2 CFD invoice XML for one row of the facturas table and signs it. It
' assembles the original string (cad_org) for the seal at the same time. It reads the invoice
' header through the shared reader dbInfo, then its concepts, parts, customs data, taxes and local
' taxes through crearTablaDatos. It stores the original string, gets a seal from sellar and saves
' the XML to the branch's output folder. It writes the seal, file name and file text back to the
' invoice row, so a caller can pick up the result from XML_CFD, seriefol and the module-level
' archivo_xml. Each stage first sets pasarela_error to a message for that stage, so a False return
' carries a reason for the caller to show.
Imports System.Xml

Partial Module OP_CFD


    '--->En esta función se generan los archivos XML, así como sus sellos
    Public Function Generar_XML_CFD(ByVal folio As Long, ByRef XML_CFD As String, ByRef seriefol As String) As Boolean
        ' Every node is created up front and kept detached until the seal exists; the tree is only
        ' assembled near the end, so the sello attribute can be set on Comprobante before it is
        ' saved.
        Dim xDoc As XmlDocument = New XmlDocument               ' Documento XML
        Dim xRetenciones As XmlNode                             ' Nodo Retenciones
        Dim xTraslados As XmlNode                               ' Nodo Traslados
        Dim xDeclaracion As XmlDeclaration = xDoc.CreateXmlDeclaration("1.0", "UTF-8", "")   ' Declaracion
        Dim xCFD As XmlElement = xDoc.CreateElement("Comprobante")                             ' Nodo Comprobante
        Dim xEmisor As XmlElement                               ' Nodo Emisor
        Dim xDomicilioFiscal As XmlElement                      ' Nodo DomicilioFiscal
        Dim xExpedidoEn As XmlElement                           ' Nodo ExpedidoEn
        Dim xRegimenFiscal As XmlElement                        ' Nodo RegimenFiscal
        Dim xReceptor As XmlElement                             ' Nodo Receptor
        Dim xDomicilio As XmlElement                            ' Nodo Domicilio
        Dim xConceptos As XmlElement                            ' Nodo Conceptos
        Dim xConcepto As XmlElement                             ' Nodo Concepto
        Dim xImpuestos As XmlElement                            ' Nodo Impuestos
        Dim xComplemento As XmlElement                          ' Nodo Complemento
        Dim xImpuestosLocales As XmlElement                     ' Nodo ImpuestosLocales
        Dim xAddenda As XmlElement                              ' Nodo Addenda
        Dim agregoAddenda As Boolean = False                    ' Bandera para agregar addenda
        Dim addendaPedido As XmlElement                         ' Nodo addedndaPedido
        Dim addendaNotaCredito As XmlElement                    ' Nodo NotaDeCredito
        Dim tieneCredito As Boolean = False                     ' Bandera para saber si la factura tiene nota de crédito
        Dim noCertificado As String = ""                        ' Almacenara el numero de certificado
        Dim nomArchivo_XML As String = ""                       ' Almacenara el nombre del archivo
        Dim ttlRet As Decimal = 0                               ' Almacena el total de retenciones
        Dim ttlTras As Decimal = 0                              ' Almacena el total de traslados
        ' numCliente lives at module level, so it is cleared here; otherwise a previous invoice's
        ' customer number would carry over when this one has no addenda or no addNumcli.
        numCliente = ""
        Dim rfcEmisor As String                                 ' Variable para mantener el RFC del emisor, se utiliza para el nombre del archivo
        Dim folioArchivo As String                              ' Folio del archivo
        Dim prefArchivo As String = ""                          ' Serie del archivo
        Dim cad_impLocales As String = ""                       ' Cadena para agregar los impuestos locales a la cadena original

        Try
            ' pasarela_error is overwritten before each stage, so on a False return without an
            ' exception it names the stage that failed; after a True return it still holds the
            ' last stage message and means nothing.
            pasarela_error = "Existe un error en el módulo de generación de xml"
            'Rutina que agrega el certificado y los elementos de comprobante
            SQLtext = "SELECT * FROM facturas WHERE Id = " & folio
            dbInfo = CrearLector(SQLtext)
            ' Only the first matching row is read; if no row exists, the Else branch at the end
            ' closes the reader and returns False.
            If dbInfo.HasRows Then
                dbInfo.Read()

                ' The implocal namespace and schema are declared only when local withholdings or
                ' transfers are nonzero; the same test later decides whether the Complemento node
                ' is appended, so the declaration always matches the content.
                If CDec(dbInfo("totalDeRetenciones")) <> 0 Or CDec(dbInfo("totalDeTraslados")) <> 0 Then
                    With xCFD
                        .SetAttribute("xmlns", "http://www.sat.gob.mx/cfd/2")
                        .SetAttribute("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                        .SetAttribute("xmlns:implocal", "http://www.sat.gob.mx/implocal")
                        ' This overload puts schemaLocation in the XML Schema instance namespace
                        ' declared just above, so it is written with that namespace's prefix
                        ' rather than as a plain attribute.
                        .SetAttribute("schemaLocation", "http://www.w3.org/2001/XMLSchema-instance", "http://www.sat.gob.mx/cfd/2 http://www.sat.gob.mx/sitio_internet/cfd/2/cfdv22.xsd http://www.sat.gob.mx/implocal http://www.sat.gob.mx/sitio_internet/cfd/implocal/implocal.xsd")
                    End With
                Else
                    With xCFD
                        .SetAttribute("xmlns", "http://www.sat.gob.mx/cfd/2")
                        .SetAttribute("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                        .SetAttribute("schemaLocation", "http://www.w3.org/2001/XMLSchema-instance", "http://www.sat.gob.mx/cfd/2 http://www.sat.gob.mx/sitio_internet/cfd/2/cfdv22.xsd")
                    End With
                End If
                ' Version 2.2 here must match the "||2.2" that opens cad_org, since the seal is
                ' computed over the string, not over the XML.
                xCFD.SetAttribute("version", "2.2")
                ' When the issuer RFC equals this fixed value the license check is skipped
                ' entirely; any other RFC must pass validarLicencia.
                If dbInfo("E_rfc").ToString.ToUpper <> "AAA010101AAA" Then
                    ' validarLicencia gets the upper-cased RFC, series, folio as an Integer and
                    ' the invoice date; a False result closes the reader and ends the function
                    ' before any XML or database change.
                    If Not validarLicencia(dbInfo("E_rfc").ToString.ToUpper, dbInfo("serie").ToString, CInt(dbInfo("folio").ToString), CDate(dbInfo("fecha"))) Then
                        dbInfo.Close()
                        pasarela_error = "Existe un problema con el archivo de licencia o la licencia no es válida, revise la información de la licencia en la sección de Información."
                        Return False
                    End If
                End If
                '-------------------------Agrega a la cadena original las fechas y folio para su impresión en formato PDF-------------------------
                cad_org = "||2.2"
                nomArchivo_XML = ""

                ' A series of "VACIO" or "PRUEBA VACIO" counts as no series: it is left out of the
                ' XML, the original string and the file name. A series "A" gives the file prefix
                ' "A_".
                If Not IsDBNull(dbInfo("serie")) Then
                    If dbInfo("serie").ToString <> "VACIO" And dbInfo("serie").ToString <> "PRUEBA VACIO" Then
                        xCFD.SetAttribute("serie", dbInfo("serie").ToString)
                        cad_org &= "|" & texto_co(dbInfo("serie").ToString)
                        prefArchivo = dbInfo("serie").ToString & "_"
                    End If
                End If
                xCFD.SetAttribute("folio", dbInfo("folio").ToString)
                folioArchivo = dbInfo("folio").ToString
                ' Dates are written as yyyy-MM-ddTHH:mm:ss with no time-zone part, and the same
                ' formatted text goes into cad_org.
                xCFD.SetAttribute("fecha", Format(dbInfo("fecha"), "yyyy-MM-ddTHH:mm:ss"))
                xCFD.SetAttribute("noAprobacion", dbInfo("noAprobacion").ToString)
                xCFD.SetAttribute("anoAprobacion", dbInfo("anoAprobacion").ToString)
                xCFD.SetAttribute("formaDePago", dbInfo("formaDePago").ToString)
                ' noCertificado is kept because sellar needs it later, after the reader has been
                ' closed.
                xCFD.SetAttribute("noCertificado", dbInfo("noCertificado").ToString)
                noCertificado = dbInfo("noCertificado").ToString
                cad_org &= "|" & texto_co(folioArchivo)
                cad_org &= "|" & texto_co(Format(dbInfo("fecha"), "yyyy-MM-ddTHH:mm:ss"))
                cad_org &= "|" & texto_co(dbInfo("noAprobacion").ToString)
                cad_org &= "|" & texto_co(dbInfo("anoAprobacion").ToString)
                ' tipoDeComprobante enters the original string here, between anoAprobacion and
                ' formaDePago, though its XML attribute is set further down.
                cad_org &= "|" & texto_co(dbInfo("tipoDeComprobante").ToString)
                cad_org &= "|" & texto_co(dbInfo("formaDePago").ToString)
                ' certificado is written only to the XML; it never goes into the original string.
                If Not IsDBNull(dbInfo("certificado")) Then
                    xCFD.SetAttribute("certificado", dbInfo("certificado").ToString)
                End If
                If Not IsDBNull(dbInfo("condicionesDePago")) Then
                    xCFD.SetAttribute("condicionesDePago", dbInfo("condicionesDePago").ToString)
                    cad_org &= "|" & texto_co(dbInfo("condicionesDePago").ToString)
                End If
                ' "#0.00####" always keeps at least two decimals and at most six: 1500 becomes
                ' "1500.00", 12.5 becomes "12.50", and 0.1234567 rounds to "0.123457".
                xCFD.SetAttribute("subTotal", Format(dbInfo("subTotal"), "#0.00####"))
                cad_org &= "|" & texto_co(Format(dbInfo("subTotal"), "#0.00####"))
                If Not IsDBNull(dbInfo("descuento")) Then
                    xCFD.SetAttribute("descuento", Format(dbInfo("descuento"), "#0.00####"))
                    cad_org &= "|" & texto_co(Format(dbInfo("descuento"), "#0.00####"))
                End If
                xCFD.SetAttribute("total", Format(dbInfo("total"), "#0.00####"))
                cad_org &= "|" & texto_co(Format(dbInfo("total"), "#0.00####"))
                xCFD.SetAttribute("tipoDeComprobante", dbInfo("tipoDeComprobante").ToString)
                ' A null metodoDePago is replaced by "No Identificado" in both the XML and the
                ' original string, so the attribute is always present.
                If Not IsDBNull(dbInfo("metodoDePago")) Then
                    xCFD.SetAttribute("metodoDePago", dbInfo("metodoDePago").ToString.Trim)
                    cad_org &= "|" & texto_co(dbInfo("metodoDePago").ToString.Trim)
                Else
                    xCFD.SetAttribute("metodoDePago", "No Identificado")
                    cad_org &= "|" & texto_co("No Identificado")
                End If
                xCFD.SetAttribute("LugarExpedicion", dbInfo("LugarExpedicion").ToString)
                cad_org &= "|" & texto_co(dbInfo("LugarExpedicion").ToString)

                'Se verifica  que no contengan espacios, enters, tabs, etc.
                If Not IsDBNull(dbInfo("NumCtaPago")) And Trim(dbInfo("NumCtaPago").ToString) <> "" Then
                    If Trim(dbInfo("NumCtaPago").ToString).Length > 3 Then
                        xCFD.SetAttribute("NumCtaPago", dbInfo("NumCtaPago").ToString.Trim)
                        cad_org &= "|" & texto_co(dbInfo("NumCtaPago").ToString.Trim)
                    End If
                End If
                ' motivoDescuento goes only into the XML, not into the original string.
                If Not IsDBNull(dbInfo("motivoDescuento")) Then
                    xCFD.SetAttribute("motivoDescuento", dbInfo("motivoDescuento").ToString)
                End If
                ' TipoCambio and Moneda are written with plain ToString, with no numeric format
                ' applied.
                If Not IsDBNull(dbInfo("TipoCambio")) Then
                    xCFD.SetAttribute("TipoCambio", dbInfo("TipoCambio").ToString)
                    cad_org &= "|" & texto_co(dbInfo("TipoCambio").ToString)
                End If
                If Not IsDBNull(dbInfo("moneda")) Then
                    xCFD.SetAttribute("Moneda", dbInfo("Moneda").ToString)
                    cad_org &= "|" & texto_co(dbInfo("Moneda").ToString)
                End If

                'Se agrega la informacion del emisor////////////////////////////////////////////////////////////////////////////////////////////////
                xEmisor = xDoc.CreateElement("Emisor")
                xEmisor.SetAttribute("rfc", dbInfo("E_rfc").ToString)
                cad_org &= "|" & texto_co(dbInfo("E_rfc").ToString)

                ' The issuer RFC is kept because it starts the output file name and seriefol.
                rfcEmisor = dbInfo("E_rfc").ToString
                xEmisor.SetAttribute("nombre", dbInfo("E_nombre").ToString)
                cad_org &= "|" & texto_co(dbInfo("E_nombre").ToString)

                '----->Agrega el domicilio fiscal del emisor
                xDomicilioFiscal = xDoc.CreateElement("DomicilioFiscal")
                ' calle, municipio, estado, pais and codigoPostal of the fiscal address have no
                ' null check; a null column becomes an empty attribute and an empty field in the
                ' original string.
                xDomicilioFiscal.SetAttribute("calle", dbInfo("E_UF_calle").ToString)
                cad_org &= "|" & texto_co(dbInfo("E_UF_calle").ToString)
                If Not IsDBNull(dbInfo("E_UF_noExterior")) Then
                    xDomicilioFiscal.SetAttribute("noExterior", dbInfo("E_UF_noExterior").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_UF_noExterior").ToString)
                End If
                If Not IsDBNull(dbInfo("E_UF_noInterior")) Then
                    xDomicilioFiscal.SetAttribute("noInterior", dbInfo("E_UF_noInterior").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_UF_noInterior").ToString)
                End If
                If Not IsDBNull(dbInfo("E_UF_colonia")) Then
                    xDomicilioFiscal.SetAttribute("colonia", dbInfo("E_UF_colonia").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_UF_colonia").ToString)
                End If
                If Not IsDBNull(dbInfo("E_UF_localidad")) Then
                    xDomicilioFiscal.SetAttribute("localidad", dbInfo("E_UF_localidad").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_UF_localidad").ToString)
                End If
                If Not IsDBNull(dbInfo("E_UF_referencia")) Then
                    xDomicilioFiscal.SetAttribute("referencia", dbInfo("E_UF_referencia").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_UF_referencia").ToString)
                End If
                ' These four fields are appended to cad_org before their XML attributes are set;
                ' only the string order matters for the seal, because attribute order in the XML
                ' is independent.
                cad_org &= "|" & texto_co(dbInfo("E_UF_municipio").ToString)
                cad_org &= "|" & texto_co(dbInfo("E_UF_estado").ToString)
                cad_org &= "|" & texto_co(dbInfo("E_UF_pais").ToString)
                cad_org &= "|" & texto_co(dbInfo("E_UF_codigoPostal").ToString)
                xDomicilioFiscal.SetAttribute("municipio", dbInfo("E_UF_municipio").ToString)
                xDomicilioFiscal.SetAttribute("estado", dbInfo("E_UF_estado").ToString)
                xDomicilioFiscal.SetAttribute("pais", dbInfo("E_UF_pais").ToString)
                xDomicilioFiscal.SetAttribute("codigoPostal", dbInfo("E_UF_codigoPostal").ToString)

                '----->Agrega la expedición del CFD
                xExpedidoEn = xDoc.CreateElement("ExpedidoEn")
                ' In ExpedidoEn every field except pais is optional; each one present is added to
                ' the XML and the original string together, in the order calle, noExterior,
                ' noInterior, colonia, localidad, referencia, municipio, estado, pais,
                ' codigoPostal.
                If Not IsDBNull(dbInfo("E_EE_calle")) Then
                    xExpedidoEn.SetAttribute("calle", dbInfo("E_EE_calle").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_EE_calle").ToString)
                End If
                If Not IsDBNull(dbInfo("E_EE_noExterior")) Then
                    xExpedidoEn.SetAttribute("noExterior", dbInfo("E_EE_noExterior").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_EE_noExterior").ToString)
                End If
                If Not IsDBNull(dbInfo("E_EE_noInterior")) Then
                    xExpedidoEn.SetAttribute("noInterior", dbInfo("E_EE_noInterior").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_EE_noInterior").ToString)
                End If
                If Not IsDBNull(dbInfo("E_EE_colonia")) Then
                    xExpedidoEn.SetAttribute("colonia", dbInfo("E_EE_colonia").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_EE_colonia").ToString)
                End If
                If Not IsDBNull(dbInfo("E_EE_localidad")) Then
                    xExpedidoEn.SetAttribute("localidad", dbInfo("E_EE_localidad").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_EE_localidad").ToString)
                End If
                If Not IsDBNull(dbInfo("E_EE_referencia")) Then
                    xExpedidoEn.SetAttribute("referencia", dbInfo("E_EE_referencia").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_EE_referencia").ToString)
                End If
                If Not IsDBNull(dbInfo("E_EE_municipio")) Then
                    xExpedidoEn.SetAttribute("municipio", dbInfo("E_EE_municipio").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_EE_municipio").ToString)
                End If
                If Not IsDBNull(dbInfo("E_EE_estado")) Then
                    xExpedidoEn.SetAttribute("estado", dbInfo("E_EE_estado").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_EE_estado").ToString)
                End If
                xExpedidoEn.SetAttribute("pais", dbInfo("E_EE_pais").ToString)
                cad_org &= "|" & texto_co(dbInfo("E_EE_pais").ToString)
                If Not IsDBNull(dbInfo("E_EE_codigoPostal")) Then
                    xExpedidoEn.SetAttribute("codigoPostal", dbInfo("E_EE_codigoPostal").ToString)
                    cad_org &= "|" & texto_co(dbInfo("E_EE_codigoPostal").ToString)
                End If

                '----->Regimen fiscal
                xRegimenFiscal = xDoc.CreateElement("RegimenFiscal")
                ' RegimenFiscal is read without a null check and follows the ExpedidoEn fields in
                ' the original string.
                xRegimenFiscal.SetAttribute("Regimen", dbInfo("RegimenFiscal").ToString)
                cad_org &= "|" & texto_co(dbInfo("RegimenFiscal").ToString)

                '->Agrega la informacion del receptor////////////////////////////////////////////////////////////////////////////////////////////////
                xReceptor = xDoc.CreateElement("Receptor")
                xReceptor.SetAttribute("rfc", dbInfo("R_rfc").ToString)
                cad_org &= "|" & texto_co(dbInfo("R_rfc").ToString)
                If Not IsDBNull(dbInfo("R_nombre")) Then
                    ' Colons are removed from the customer name in both places, keeping the XML
                    ' attribute and the sealed string identical.
                    xReceptor.SetAttribute("nombre", dbInfo("R_nombre").ToString.Replace(":", ""))
                    cad_org &= "|" & texto_co(dbInfo("R_nombre").ToString.Replace(":", ""))
                End If

                '----->Agrega el domicilio donde va dirigido el CFD
                xDomicilio = xDoc.CreateElement("Domicilio")
                ' The receiver address follows the same pattern as ExpedidoEn: all fields optional
                ' except pais.
                If Not IsDBNull(dbInfo("R_DM_calle")) Then
                    xDomicilio.SetAttribute("calle", dbInfo("R_DM_calle").ToString)
                    cad_org &= "|" & texto_co(dbInfo("R_DM_calle").ToString)
                End If
                If Not IsDBNull(dbInfo("R_DM_noExterior")) Then
                    xDomicilio.SetAttribute("noExterior", dbInfo("R_DM_noExterior").ToString)
                    cad_org &= "|" & texto_co(dbInfo("R_DM_noExterior").ToString)
                End If
                If Not IsDBNull(dbInfo("R_DM_noInterior")) Then
                    xDomicilio.SetAttribute("noInterior", dbInfo("R_DM_noInterior").ToString)
                    cad_org &= "|" & texto_co(dbInfo("R_DM_noInterior").ToString)
                End If
                If Not IsDBNull(dbInfo("R_DM_colonia")) Then
                    xDomicilio.SetAttribute("colonia", dbInfo("R_DM_colonia").ToString)
                    cad_org &= "|" & texto_co(dbInfo("R_DM_colonia").ToString)
                End If
                If Not IsDBNull(dbInfo("R_DM_localidad")) Then
                    xDomicilio.SetAttribute("localidad", dbInfo("R_DM_localidad").ToString)
                    cad_org &= "|" & texto_co(dbInfo("R_DM_localidad").ToString)
                End If
                If Not IsDBNull(dbInfo("R_DM_referencia")) Then
                    xDomicilio.SetAttribute("referencia", dbInfo("R_DM_referencia").ToString)
                    cad_org &= "|" & texto_co(dbInfo("R_DM_referencia").ToString)
                End If
                If Not IsDBNull(dbInfo("R_DM_municipio")) Then
                    xDomicilio.SetAttribute("municipio", dbInfo("R_DM_municipio").ToString)
                    cad_org &= "|" & texto_co(dbInfo("R_DM_municipio").ToString)
                End If
                If Not IsDBNull(dbInfo("R_DM_estado")) Then
                    xDomicilio.SetAttribute("estado", dbInfo("R_DM_estado").ToString)
                    cad_org &= "|" & texto_co(dbInfo("R_DM_estado").ToString)
                End If
                xDomicilio.SetAttribute("pais", dbInfo("R_DM_pais").ToString)
                cad_org &= "|" & texto_co(dbInfo("R_DM_pais").ToString)
                If Not IsDBNull(dbInfo("R_DM_codigoPostal")) Then
                    xDomicilio.SetAttribute("codigoPostal", dbInfo("R_DM_codigoPostal").ToString)
                    cad_org &= "|" & texto_co(dbInfo("R_DM_codigoPostal").ToString)
                End If

                '------<Agrega impuestos>---------------------------------------------------------------------------------------------------------------
                xImpuestos = xDoc.CreateElement("Impuestos")
                ' The tax totals are buffered in these strings instead of being appended now, so
                ' each total can be placed after its detail rows near the end of the original
                ' string.
                Dim cad_iRet As String = ""                                                                 '--->  Cadena que almacena los Retenidos para la cadena original
                Dim cad_iTrs As String = ""                                                                 '--->  Cadena que almacena los Traslados para la cadena original
                If Not IsDBNull(dbInfo("I_totalImpuestosRetenidos")) Then
                    ' The comparison is made on the formatted text, so a total of 0 or 0.0000001
                    ' (both "0.00") is omitted, while 0.001 ("0.001") is written.
                    If Format(dbInfo("I_totalImpuestosRetenidos"), "#0.00####") <> "0.00" Then
                        xImpuestos.SetAttribute("totalImpuestosRetenidos", Format(dbInfo("I_totalImpuestosRetenidos"), "#0.00####"))
                        cad_iRet &= texto_co(Format(dbInfo("I_totalImpuestosRetenidos"), "#0.00####"))
                    End If
                End If
                If Not IsDBNull(dbInfo("I_totalImpuestosTrasladados")) Then
                    If Format(dbInfo("I_totalImpuestosTrasladados"), "#0.00####") <> "0.00" Then
                        xImpuestos.SetAttribute("totalImpuestosTrasladados", Format(dbInfo("I_totalImpuestosTrasladados"), "#0.00####"))
                        cad_iTrs &= texto_co(Format(dbInfo("I_totalImpuestosTrasladados"), "#0.00####"))
                    End If
                End If

                '----->Agrega los conceptos guardados en la base y a su vez obtiene sus impuestos
                xConceptos = xDoc.CreateElement("Conceptos")
                ' This query text is built while the header row is open but runs only after dbInfo
                ' is closed; SQLtext is shared, so nothing may reassign it before that point.
                SQLtext = "SELECT * FROM conceptos WHERE Idfactura = " & dbInfo("Id").ToString

                '->Crea los nodos adicionales de addenda y Nota de Credito
                Dim idFac As Integer = CInt(dbInfo("Id"))
                ' The addenda nodes are created in the cfd/3 namespace with the cfdi prefix,
                ' unlike the rest of the document.
                xAddenda = xDoc.CreateElement("cfdi", "Addenda", "http://www.sat.gob.mx/cfd/3")
                addendaPedido = xDoc.CreateElement("cfdi", "Pedido", "http://www.sat.gob.mx/cfd/3")
                addendaNotaCredito = xDoc.CreateElement("cfdi", "NotaDeCredito", "http://www.sat.gob.mx/cfd/3")

                ' With addenda set to 1, each non-null add* column becomes an attribute of Pedido,
                ' and addNumcli also fills numCliente. Dates are re-parsed with CDate and written
                ' as yyyy-MM-dd.
                If CInt(dbInfo("addenda")) = 1 Then
                    agregoAddenda = True
                    If Not IsDBNull(dbInfo("addNumcli")) Then
                        addendaPedido.SetAttribute("Numcli", dbInfo("addNumcli").ToString)
                        numCliente = dbInfo("addNumcli").ToString
                    End If
                    If Not IsDBNull(dbInfo("addOrdcli")) Then
                        addendaPedido.SetAttribute("Ordcli", dbInfo("addOrdcli").ToString)
                    End If
                    If Not IsDBNull(dbInfo("addNumped")) Then
                        addendaPedido.SetAttribute("Numped", dbInfo("addNumped").ToString)
                    End If
                    If Not IsDBNull(dbInfo("addFechped")) Then
                        addendaPedido.SetAttribute("Fechped", Format(CDate(dbInfo("addFechped").ToString), "yyyy-MM-dd"))
                    End If
                    If Not IsDBNull(dbInfo("addFechVencimiento")) Then
                        addendaPedido.SetAttribute("FechVencimiento", Format(CDate(dbInfo("addFechVencimiento").ToString), "yyyy-MM-dd"))
                    End If
                    If Not IsDBNull(dbInfo("addcurrency")) Then
                        addendaPedido.SetAttribute("currency", dbInfo("addcurrency").ToString)
                    End If
                    If Not IsDBNull(dbInfo("addcurrencyFunction")) Then
                        addendaPedido.SetAttribute("currencyFunction", dbInfo("addcurrencyFunction").ToString)
                    End If
                    If Not IsDBNull(dbInfo("addViaEmbarque")) Then
                        addendaPedido.SetAttribute("ViaEmbarque", dbInfo("addViaEmbarque").ToString)
                    End If
                    If Not IsDBNull(dbInfo("addConsig1")) Then
                        addendaPedido.SetAttribute("Consig1", dbInfo("addConsig1").ToString)
                    End If
                    If Not IsDBNull(dbInfo("addConsig2")) Then
                        addendaPedido.SetAttribute("Consig2", dbInfo("addConsig2").ToString)
                    End If
                    If Not IsDBNull(dbInfo("addConsig3")) Then
                        addendaPedido.SetAttribute("Consig3", dbInfo("addConsig3").ToString)
                    End If
                    If Not IsDBNull(dbInfo("addConsig4")) Then
                        addendaPedido.SetAttribute("Consig4", dbInfo("addConsig4").ToString)
                    End If
                    If Not IsDBNull(dbInfo("addAgteVta")) Then
                        addendaPedido.SetAttribute("AgteVta", dbInfo("addAgteVta").ToString)
                    End If
                    If Not IsDBNull(dbInfo("addComDocCl")) Then
                        addendaPedido.SetAttribute("ComDocCl", dbInfo("addComDocCl").ToString)
                    End If
                    If Not IsDBNull(dbInfo("addComDocZv")) Then
                        addendaPedido.SetAttribute("ComDocZv", dbInfo("addComDocZv").ToString)
                    End If
                    If Not IsDBNull(dbInfo("addComDocUp")) Then
                        addendaPedido.SetAttribute("ComDocUp", dbInfo("addComDocUp").ToString)
                    End If
                    If Not IsDBNull(dbInfo("addTcanfac")) Then
                        addendaPedido.SetAttribute("Tcanfac", dbInfo("addTcanfac").ToString)
                    End If
                Else
                    ' Without an addenda, a credit note applies whenever nCredito's text differs
                    ' from "0". A null nCredito gives an empty string and also takes this branch.
                    ' Only Numcli, currency and currencyFunction are copied.
                    If dbInfo("nCredito").ToString <> "0" Then

                        tieneCredito = True

                        If Not IsDBNull(dbInfo("addNumcli")) Then
                            addendaNotaCredito.SetAttribute("Numcli", dbInfo("addNumcli").ToString)
                        End If
                        If Not IsDBNull(dbInfo("addcurrency")) Then
                            addendaNotaCredito.SetAttribute("currency", dbInfo("addcurrency").ToString)
                        End If
                        If Not IsDBNull(dbInfo("addcurrencyFunction")) Then
                            addendaNotaCredito.SetAttribute("currencyFunction", dbInfo("addcurrencyFunction").ToString)
                        End If
                    End If
                End If

                ' The local tax totals are read before the reader is closed; they drive the
                ' implocal block, the Complemento node and the tail of the original string.
                ttlRet = CDec(dbInfo("totalDeRetenciones"))
                ttlTras = CDec(dbInfo("totalDeTraslados"))
                ' This is the last use of the header row; everything needed later has already been
                ' copied into locals or nodes.
                dbInfo.Close()

                Dim tablaConceptos As DataTable = crearTablaDatos(SQLtext)
                ' Concepts come out in the order crearTablaDatos returns them, and that order is
                ' also their order in the original string.
                For Each rowConceptos As DataRow In tablaConceptos.Rows

                    '----->Realiza la iteracion de los conceptos que coincidieron con la factura
                    xConcepto = xDoc.CreateElement("Concepto")
                    ' Each concept contributes cantidad, unidad, noIdentificacion (if present),
                    ' descripcion, valorUnitario and importe to the original string, in that
                    ' order.
                    xConcepto.SetAttribute("cantidad", Format(rowConceptos("cantidad"), "#0.00####"))
                    cad_org &= "|" & texto_co(Format(rowConceptos("cantidad"), "#0.00####"))

                    If Not IsDBNull(rowConceptos("unidad")) Then
                        xConcepto.SetAttribute("unidad", rowConceptos("unidad").ToString)
                        cad_org &= "|" & texto_co(rowConceptos("unidad").ToString)
                    Else
                        ' A null unidad defaults to "PZA" in both the XML and the original string.
                        xConcepto.SetAttribute("unidad", "PZA")
                        cad_org &= "|" & texto_co("PZA")
                    End If
                    If Not IsDBNull(rowConceptos("noIdentificacion")) Then
                        xConcepto.SetAttribute("noIdentificacion", rowConceptos("noIdentificacion").ToString)
                        cad_org &= "|" & texto_co(rowConceptos("noIdentificacion").ToString)
                    End If
                    xConcepto.SetAttribute("descripcion", rowConceptos("descripcion").ToString)
                    xConcepto.SetAttribute("valorUnitario", Format(rowConceptos("valorUnitario"), "#0.00####"))
                    xConcepto.SetAttribute("importe", Format(rowConceptos("importe"), "#0.00####"))
                    cad_org &= "|" & texto_co(rowConceptos("descripcion").ToString)
                    cad_org &= "|" & texto_co(Format(rowConceptos("valorUnitario"), "#0.00####"))
                    cad_org &= "|" & texto_co(Format(rowConceptos("importe"), "#0.00####"))

                    'Retorna informacion aduanera para conceptos
                    Dim xinfoAduanera As XmlElement
                    ' Customs records for the concept are added to the XML and to the original
                    ' string (numero, fecha as yyyy-MM-dd, aduana) right after the concept's own
                    ' fields.
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & rowConceptos("Id").ToString
                    Dim tablaInformacion As DataTable = crearTablaDatos(SQLtext)
                    For Each rowInformacionAduanera As DataRow In tablaInformacion.Rows
                        xinfoAduanera = xDoc.CreateElement("InformacionAduanera")
                        xinfoAduanera.SetAttribute("numero", rowInformacionAduanera("numero").ToString)
                        xinfoAduanera.SetAttribute("fecha", Format(CDate(rowInformacionAduanera("fecha")), "yyyy-MM-dd"))
                        xinfoAduanera.SetAttribute("aduana", rowInformacionAduanera("aduana").ToString)
                        xConcepto.AppendChild(xinfoAduanera)
                        cad_org &= "|" & texto_co(rowInformacionAduanera("numero").ToString)
                        cad_org &= "|" & texto_co(Format(CDate(rowInformacionAduanera("fecha")), "yyyy-MM-dd"))
                        cad_org &= "|" & texto_co(rowInformacionAduanera("aduana").ToString)
                    Next

                    'Retorna cuenta predial para conceptos
                    If Not IsDBNull(rowConceptos("CP_numero")) Then
                        xinfoAduanera = xDoc.CreateElement("CuentaPredial")
                        xinfoAduanera.SetAttribute("numero", rowConceptos("CP_numero").ToString)
                        xConcepto.AppendChild(xinfoAduanera)
                        cad_org &= "|" & texto_co(rowConceptos("CP_numero").ToString)
                    End If
                    tablaInformacion.Dispose()
                    tablaInformacion = Nothing

                    'Proceso para obtener los datos de las partes del concepto.
                    Dim tablaPartes As DataTable = Nothing
                    Dim xParte As XmlElement
                    ' Parts and their customs records are written only to the XML; none of their
                    ' values are appended to cad_org.
                    SQLtext = "SELECT * FROM parte WHERE idConceptos = " & rowConceptos("Id").ToString
                    tablaPartes = crearTablaDatos(SQLtext)
                    For Each rowPartes As DataRow In tablaPartes.Rows
                        xParte = xDoc.CreateElement("Parte")
                        ' Part amounts use plain ToString, not the "#0.00####" format used for
                        ' concepts; a null cantidad or descripcion becomes an empty attribute.
                        xParte.SetAttribute("cantidad", rowPartes("cantidad").ToString)
                        If Not IsDBNull(rowPartes("unidad")) Then xParte.SetAttribute("unidad", rowPartes("unidad").ToString)
                        If Not IsDBNull(rowPartes("noIdentificacion")) Then xParte.SetAttribute("noIdentificacion", rowPartes("noIdentificacion").ToString)
                        xParte.SetAttribute("descripcion", rowPartes("descripcion").ToString)
                        If Not IsDBNull(rowPartes("valorUnitario")) Then xParte.SetAttribute("valorUnitario", rowPartes("valorUnitario").ToString)
                        If Not IsDBNull(rowPartes("importe")) Then xParte.SetAttribute("importe", rowPartes("importe").ToString)

                        'Verifica si existe informacioon aduanera para esta parte
                        Dim tablaInformacionP As DataTable = Nothing
                        Dim xinfoAduaneraP As XmlElement
                        SQLtext = "SELECT * FROM informacionaduaneraparte WHERE idParte = " & rowPartes("Id").ToString
                        tablaInformacionP = crearTablaDatos(SQLtext)
                        For Each rowInformacionAduaneraP As DataRow In tablaInformacionP.Rows
                            xinfoAduaneraP = xDoc.CreateElement("InformacionAduanera")
                            xinfoAduaneraP.SetAttribute("numero", rowInformacionAduaneraP("numero").ToString)
                            xinfoAduaneraP.SetAttribute("fecha", Format(CDate(rowInformacionAduaneraP("fecha")), "yyyy-MM-dd"))
                            xinfoAduaneraP.SetAttribute("aduana", rowInformacionAduaneraP("aduana").ToString)
                            xParte.AppendChild(xinfoAduaneraP)
                        Next
                        tablaInformacionP.Dispose()
                        tablaInformacionP = Nothing
                        'Fin informacion aduanera por parte

                        xConcepto.AppendChild(xParte)
                    Next
                    tablaPartes.Dispose()
                    tablaPartes = Nothing

                    ' The concept is attached only after all its customs, property and part
                    ' children, so it is complete when added to Conceptos.
                    xConceptos.AppendChild(xConcepto)
                Next
                tablaConceptos.Dispose()
                tablaConceptos = Nothing

                '----->Agrega el complemento al cfd para los impuestos locales
                xComplemento = xDoc.CreateElement("Complemento")
                xImpuestosLocales = xDoc.CreateElement("implocal", "ImpuestosLocales", "http://www.sat.gob.mx/implocal")
                cad_impLocales = ""

                'implocal se agrega solo si existen retenciones o traslados locales
                If CDec(ttlRet) <> 0 Or CDec(ttlTras) <> 0 Then

                    xImpuestosLocales.SetAttribute("version", "1.0")
                    xImpuestosLocales.SetAttribute("TotaldeRetenciones", Format(ttlRet, "#0.00####"))
                    xImpuestosLocales.SetAttribute("TotaldeTraslados", Format(ttlTras, "#0.00####"))
                    ' The local tax section starts with "|1.0|" and the two totals. With
                    ' retentions 0 and transfers 12.5, that gives "|1.0|0.00|12.50" before
                    ' texto_co is applied to the amounts.
                    cad_impLocales = "|1.0|" & texto_co(Format(ttlRet, "#0.00####")) & "|" & texto_co(Format(ttlTras, "#0.00####"))

                    ' Sorting by tipo keeps rows of the same type together, so the local retention
                    ' and transfer elements come out in contiguous runs.
                    Dim tablaRetImpuestos As DataTable = crearTablaDatos("SELECT * FROM impuestoslocales WHERE factura = " & idFac.ToString & " ORDER BY tipo")
                    For Each rowimpLocales As DataRow In tablaRetImpuestos.Rows
                        ' Only the exact text "RETENCION" makes a retention; any other tipo value
                        ' is written as a TrasladosLocales element.
                        If rowimpLocales("tipo").ToString = "RETENCION" Then
                            Dim xImpLocalRet As XmlElement
                            xImpLocalRet = xDoc.CreateElement("implocal", "RetencionesLocales", "http://www.sat.gob.mx/implocal")
                            xImpLocalRet.SetAttribute("ImpLocRetenido", rowimpLocales("nombre").ToString)
                            xImpLocalRet.SetAttribute("TasadeRetencion", Format(rowimpLocales("tasa"), "#0.00####"))
                            xImpLocalRet.SetAttribute("Importe", Format(rowimpLocales("importe"), "#0.00####"))
                            cad_impLocales &= "|" & texto_co(rowimpLocales("nombre").ToString)
                            cad_impLocales &= "|" & texto_co(Format(rowimpLocales("tasa"), "#0.00####"))
                            cad_impLocales &= "|" & texto_co(Format(rowimpLocales("importe"), "#0.00####"))
                            xImpuestosLocales.AppendChild(xImpLocalRet)
                        Else
                            Dim xImpLocalRet As XmlElement
                            xImpLocalRet = xDoc.CreateElement("implocal", "TrasladosLocales", "http://www.sat.gob.mx/implocal")
                            xImpLocalRet.SetAttribute("ImpLocTrasladado", rowimpLocales("nombre").ToString)
                            xImpLocalRet.SetAttribute("TasadeTraslado", Format(rowimpLocales("tasa"), "#0.00####"))
                            xImpLocalRet.SetAttribute("Importe", Format(rowimpLocales("importe"), "#0.00####"))
                            cad_impLocales &= "|" & texto_co(rowimpLocales("nombre").ToString)
                            cad_impLocales &= "|" & texto_co(Format(rowimpLocales("tasa"), "#0.00####"))
                            cad_impLocales &= "|" & texto_co(Format(rowimpLocales("importe"), "#0.00####"))
                            xImpuestosLocales.AppendChild(xImpLocalRet)
                        End If
                    Next

                    tablaRetImpuestos.Dispose()
                    tablaRetImpuestos = Nothing
                    xComplemento.AppendChild(xImpuestosLocales)
                End If

                '----->Realiza la agregacion de retenciones
                SQLtext = "SELECT * FROM retencion WHERE idFactura = " & idFac.ToString
                Dim tablaRetenciones As DataTable = crearTablaDatos(SQLtext)

                ' The Retenciones node is created only when the invoice has retention rows; each
                ' row adds impuesto and importe to the original string.
                If tablaRetenciones.Rows.Count > 0 Then
                    xRetenciones = xDoc.CreateElement("Retenciones")
                    For Each rowRetenciones As DataRow In tablaRetenciones.Rows
                        Dim xRetencion As XmlElement
                        xRetencion = xDoc.CreateElement("Retencion")
                        xRetencion.SetAttribute("impuesto", rowRetenciones("impuesto").ToString)
                        xRetencion.SetAttribute("importe", Format(rowRetenciones("importe"), "#0.00####"))
                        xRetenciones.AppendChild(xRetencion)
                        cad_org &= "|" & texto_co(rowRetenciones("impuesto").ToString)
                        cad_org &= "|" & texto_co(Format(rowRetenciones("importe"), "#0.00####"))
                    Next
                    xImpuestos.AppendChild(xRetenciones)
                End If
                ' The buffered retention total follows the retention rows in the original string,
                ' whether or not any rows exist.
                If cad_iRet <> "" Then cad_org &= "|" & texto_co(cad_iRet)
                tablaRetenciones.Dispose()
                tablaRetenciones = Nothing

                '----->Realiza la agregacion de traslados
                SQLtext = "SELECT * FROM traslados WHERE idFactura = " & idFac.ToString
                Dim tablaTraslados As DataTable = crearTablaDatos(SQLtext)

                ' Transfers mirror retentions but also carry tasa; each row adds impuesto, tasa
                ' and importe to the original string.
                If tablaTraslados.Rows.Count > 0 Then
                    xTraslados = xDoc.CreateElement("Traslados")
                    For Each rowTraslados As DataRow In tablaTraslados.Rows
                        Dim xTraslado As XmlElement
                        xTraslado = xDoc.CreateElement("Traslado")
                        xTraslado.SetAttribute("impuesto", rowTraslados("impuesto").ToString)
                        xTraslado.SetAttribute("tasa", Format(rowTraslados("tasa"), "#0.00####"))
                        xTraslado.SetAttribute("importe", Format(rowTraslados("importe"), "#0.00####"))
                        xTraslados.AppendChild(xTraslado)
                        cad_org &= "|" & texto_co(rowTraslados("impuesto").ToString)
                        cad_org &= "|" & texto_co(Format(rowTraslados("tasa"), "#0.00####"))
                        cad_org &= "|" & texto_co(Format(rowTraslados("importe"), "#0.00####"))
                    Next
                    xImpuestos.AppendChild(xTraslados)
                End If
                ' The transfer total likewise follows the transfer rows.
                If cad_iTrs <> "" Then cad_org &= "|" & texto_co(cad_iTrs)

                'Agrega la cadena original los impuestos locales
                If ttlRet <> 0 Or ttlTras <> 0 Then
                    cad_org &= cad_impLocales
                End If

                'Cierre de la cadena original
                cad_org &= "||"

                tablaTraslados.Dispose()
                tablaTraslados = Nothing

                ' The original string is saved to the invoice row before sealing, so it is kept
                ' even when sealing then fails.
                SQLtext = "UPDATE facturas SET cadenaOriginal = " & textoDB(cad_org) & " WHERE Id = " & folio
                ejecutarSQL(SQLtext)
                pasarela_error = "Existe un error al generar el sello del documento."

                '----->Rutina que realiza el sellado del archivo
                Dim sello As String = sellar(cad_org, noCertificado)
                If sello = "" Then
                    dbInfo.Close()
                    Return False
                End If

                ' The seal is set before assembly. The children are appended in a fixed order:
                ' Emisor with its DomicilioFiscal, ExpedidoEn and RegimenFiscal, then Receptor,
                ' Conceptos, Impuestos and, optionally, Complemento.
                xCFD.SetAttribute("sello", sello)
                xDoc.AppendChild(xDeclaracion)                                     '   Ingresa la declaracion del XML
                xEmisor.AppendChild(xDomicilioFiscal)                              '   Nodo Emisor del XML
                xEmisor.AppendChild(xExpedidoEn)
                xEmisor.AppendChild(xRegimenFiscal)
                xCFD.AppendChild(xEmisor)
                xReceptor.AppendChild(xDomicilio)
                xCFD.AppendChild(xReceptor)
                xCFD.AppendChild(xConceptos)                                       '   Ingresa los conceptos del CFD
                xCFD.AppendChild(xImpuestos)
                ' Complemento is appended under the same nonzero-total test that declared the
                ' implocal namespace at the top.
                If ttlRet <> 0 Or ttlTras <> 0 Then
                    xCFD.AppendChild(xComplemento)
                End If
                xDoc.AppendChild(xCFD)
                '---> Guarda la información del archivo XML
                pasarela_error = "Error al tratar de grabar el archivo XML"
                ' The file name is the issuer RFC, an underscore, the series prefix and the folio.
                ' Series "A" with folio 15 gives RFC_A_15.xml; with no series it gives RFC_15.xml.
                xDoc.Save(empresa.Sucursal.salida_XML & rfcEmisor & "_" & prefArchivo & folioArchivo & ".xml")


                '---> Actualiza el registro con la información del archivo
                Dim preXML As String = My.Computer.FileSystem.ReadAllText(empresa.Sucursal.salida_XML & rfcEmisor & "_" & prefArchivo & folioArchivo & ".xml", System.Text.Encoding.UTF8)

                ' The seal, the file name without its folder, and the file text are stored on the
                ' invoice row, together with proceso set to 1.
                SQLtext = "UPDATE facturas SET sello = " & textoDB(sello) & _
                          ", xml = " & textoDB(rfcEmisor & "_" & prefArchivo & folioArchivo & ".xml") & _
                          ", proceso = 1, preXML = " & textoDB(preXML) & _
                          " WHERE Id = " & folio
                ejecutarSQL(SQLtext)

                ' archivo_xml gets the full path, XML_CFD the file text and seriefol the file name
                ' without its extension, all for the caller's later use.
                archivo_xml = empresa.Sucursal.salida_XML & rfcEmisor & "_" & prefArchivo & folioArchivo & ".xml"
                XML_CFD = preXML
                seriefol = rfcEmisor & "_" & prefArchivo & folioArchivo


            Else
                ' A missing invoice row is reported here; no XML is built and nothing in the
                ' database changes.
                pasarela_error = "No es posible encontrar el registro del documento en la base de datos."
                dbInfo.Close()
                Return False
            End If
            dbInfo.Close()
            Return True
        Catch ex As Exception
            ' Any exception replaces the stage message with a generic one. The reader is closed
            ' only if it is still open, since the exception may come before or after the close at
            ' the end of the header stage.
            pasarela_error = "Error desconocido en el módulo de generación de PRE-XML."
            If dbInfo IsNot Nothing AndAlso Not dbInfo.IsClosed Then dbInfo.Close()
            Return False
        End Try
    End Function

End Module
