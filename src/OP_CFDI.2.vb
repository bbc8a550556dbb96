' Builds a CFDI version 3.2 invoice XML from one stored invoice and seals it. It reads the header
' row from facturas. It then reads the line items, their customs and part details, the tax rows
' and any local taxes, adding each value to the XML tree and to the pipe-delimited original string
' in cad_org. The unsealed string is written back to the row, signed through sellar, and the
' signature is set on the root before the tree is assembled and saved as a PRE- file. The file
' text is stored again in the database and returned through the ByRef arguments. Shared variables
' outside the function (cad_org, SQLtext, dbInfo, pasarela_error, numCliente, archivo_xml) carry
' state, and pasarela_error is reset before each risky stage so callers can tell which stage
' failed.
Imports System.Xml
Imports JaldaRel.General
Partial Module OP_CFDI

    ''' <summary>
    ''' Returns True only when the whole path succeeds: the row exists, the license passes, sealing
    ''' gives a non-empty seal, and the file is saved and read back. On success XML_CFD receives the
    ''' sealed XML text as read back from disk, and seriefol receives the RFC, the optional serie
    ''' with its underscore, and the folio, for example ABC_A_15. On any failure or exception it
    ''' returns False, and the ByRef arguments may be left unchanged.
    ''' </summary>
    Public Function Generar_XML_CFDi(ByVal folio As Long, ByRef XML_CFD As String, ByRef seriefol As String) As Boolean
        Dim xmlDoc As New XmlDocument
        ' The declaration is created now but attached only at the end, so that it comes before the
        ' root element in the saved file.
        Dim xmlDec As XmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "UTF-8", "")
        ' Every CFDI element is created in this namespace with the cfdi prefix, so all children
        ' serialize as cfdi:Name under one declaration on the root.
        Dim root As XmlElement = xmlDoc.CreateElement("cfdi", "Comprobante", "http://www.sat.gob.mx/cfd/3")
        Dim conAddenda As Boolean = False
        Dim nom_rfc As String
        Dim ser_fol As String
        Dim True_folio As String
        Dim conNota As Boolean = False
        Dim numeroCertificado As String = ""
        Dim cad_sellada As String = ""
        Dim DescT As Decimal = 0
        Dim TrasT As Decimal = 0
        ' This is cleared on every call so a customer number from an earlier invoice cannot carry
        ' over when this invoice has no addenda or no addNumcli.
        numCliente = ""
        Try

            'Leer los datos de la FACTURA en la base de datos
            pasarela_error = "Existe un error en el módulo de generación de pre-xml"
            ' The folio parameter is the row Id in facturas, not the printed folio number; the
            ' printed number comes from the folio column and is kept in True_folio.
            SQLtext = "SELECT * FROM facturas WHERE Id = " & folio
            dbInfo = CrearLector(SQLtext)
            If dbInfo.HasRows Then
                dbInfo.Read()
                'Generar el elemento raiz
                If CDec(dbInfo.Item("totalDeRetenciones")) <> 0 Or CDec(dbInfo.Item("totalDeTraslados")) <> 0 Then
                    root.SetAttribute("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                    root.SetAttribute("xmlns:implocal", "http://www.sat.gob.mx/implocal")
                    ' This three-argument overload places schemaLocation in the XML Schema
                    ' instance namespace. Because xmlns:xsi was set on the root just above, it
                    ' serializes as xsi:schemaLocation. The value pairs each namespace with its
                    ' XSD.
                    root.SetAttribute("schemaLocation", "http://www.w3.org/2001/XMLSchema-instance", _
                                        "http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv32.xsd " & _
                                        "http://www.sat.gob.mx/implocal http://www.sat.gob.mx/sitio_internet/cfd/implocal/implocal.xsd")
                Else
                    root.SetAttribute("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                    root.SetAttribute("schemaLocation", "http://www.w3.org/2001/XMLSchema-instance", _
                                        "http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv32.xsd")
                End If
                root.SetAttribute("version", "3.2")

                'SE VALIDA LA LICENCIA
                If dbInfo.Item("E_rfc").ToString.ToUpper <> "AAA010101AAA" Then
                    If Not validarLicencia(dbInfo.Item("E_rfc").ToString.ToUpper, dbInfo.Item("serie").ToString, CInt(dbInfo.Item("folio").ToString), CDate(dbInfo.Item("fecha"))) Then
                        dbInfo.Close()
                        pasarela_error = "Existe un problema con el archivo de licencia o la licencia no es válida, revise la información de la licencia en la sección de Información."
                        Return False
                    End If
                End If
                ' This begins the original string with the leading double pipe and the version.
                ' Every later piece is added as a pipe and a texto_co value, in the same order as
                ' the XML attributes, and the string is closed with a double pipe after all taxes.
                cad_org = "||3.2"
                'Incluir los datos de la FACTURA
                ser_fol = ""
                ' A serie of VACIO or PRUEBA VACIO is treated as no serie. No serie attribute is
                ' written and ser_fol stays empty, so the file name has no serie part, as in
                ' PRE-ABC_15.xml instead of PRE-ABC_A_15.xml.
                If Not IsDBNull(dbInfo.Item("serie")) Then
                    If dbInfo.Item("serie").ToString <> "VACIO" And dbInfo.Item("serie").ToString <> "PRUEBA VACIO" Then
                        root.SetAttribute("serie", dbInfo.Item("serie").ToString)
                        ser_fol = dbInfo.Item("serie").ToString & "_"
                    End If
                End If
                root.SetAttribute("folio", dbInfo.Item("folio").ToString)
                True_folio = dbInfo.Item("folio").ToString
                ' The date is formatted without a time zone or fractional seconds. The same string
                ' feeds the fecha attribute and the first original-string entry, so the two stay
                ' identical.
                root.SetAttribute("fecha", Format(dbInfo.Item("fecha"), "yyyy-MM-ddTHH:mm:ss"))
                root.SetAttribute("tipoDeComprobante", dbInfo.Item("tipoDeComprobante").ToString)
                root.SetAttribute("formaDePago", dbInfo.Item("formaDePago").ToString)
                root.SetAttribute("noCertificado", dbInfo.Item("noCertificado").ToString())
                numeroCertificado = dbInfo.Item("noCertificado").ToString()

                ' The original string here takes fecha, tipoDeComprobante and formaDePago.
                ' noCertificado and certificado are written only to the XML and never enter the
                ' signed string.
                cad_org &= "|" & texto_co(Format(dbInfo.Item("fecha"), "yyyy-MM-ddTHH:mm:ss"))
                cad_org &= "|" & texto_co(dbInfo.Item("tipoDeComprobante").ToString)
                cad_org &= "|" & texto_co(dbInfo.Item("formaDePago").ToString)

                ' Optional header fields follow one pattern: when the column is DBNull, both the
                ' attribute and its original-string entry are left out. Each XML attribute and its
                ' string piece therefore stay in step.
                If Not IsDBNull(dbInfo.Item("certificado")) Then root.SetAttribute("certificado", dbInfo.Item("certificado").ToString())
                If Not IsDBNull(dbInfo.Item("condicionesDePago")) Then
                    root.SetAttribute("condicionesDePago", dbInfo.Item("condicionesDePago").ToString())
                    cad_org += "|" & texto_co(dbInfo.Item("condicionesDePago").ToString)
                End If

                ' The format #0.00#### always shows two decimals and at most six. 12.5 becomes
                ' 12.50, 1234 becomes 1234.00, and 0.1234567 rounds to 0.123457. The same
                ' formatted text is used in the attribute and in the signed string.
                root.SetAttribute("subTotal", Format(dbInfo.Item("subTotal"), "#0.00####"))
                cad_org &= "|" & texto_co(Format(dbInfo.Item("subTotal"), "#0.00####"))

                If Not IsDBNull(dbInfo.Item("descuento")) Then
                    root.SetAttribute("descuento", Format(dbInfo.Item("descuento"), "#0.00####"))
                    cad_org &= "|" & texto_co(Format(dbInfo.Item("descuento"), "#0.00####"))
                End If

                If Not IsDBNull(dbInfo.Item("motivoDescuento")) Then root.SetAttribute("motivoDescuento", dbInfo.Item("motivoDescuento").ToString())

                If Not IsDBNull(dbInfo.Item("TipoCambio")) Then
                    root.SetAttribute("TipoCambio", dbInfo.Item("TipoCambio").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("TipoCambio").ToString())
                End If

                If Not IsDBNull(dbInfo.Item("moneda")) Then
                    ' The null check reads the moneda column while the value is read through
                    ' Moneda. The attribute is written as Moneda.
                    root.SetAttribute("Moneda", dbInfo.Item("Moneda").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("Moneda").ToString())
                End If

                root.SetAttribute("total", Format(dbInfo.Item("total"), "#0.00####"))
                cad_org &= "|" & texto_co(Format(dbInfo.Item("total"), "#0.00####"))
                root.SetAttribute("metodoDePago", dbInfo.Item("metodoDePago").ToString())
                cad_org &= "|" & texto_co(dbInfo.Item("metodoDePago").ToString())
                root.SetAttribute("LugarExpedicion", dbInfo.Item("LugarExpedicion").ToString())
                cad_org &= "|" & texto_co(dbInfo.Item("LugarExpedicion").ToString())
                ' The account number must be non-null and also not blank after trimming. A value
                ' of only spaces adds neither the attribute nor an original-string entry.
                If Not IsDBNull(dbInfo.Item("NumCtaPago")) And Trim(dbInfo.Item("NumCtaPago").ToString()) <> "" Then
                    root.SetAttribute("NumCtaPago", dbInfo.Item("NumCtaPago").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("NumCtaPago").ToString)
                End If

                ' Emisor, its addresses and RegimenFiscal are filled now but attached to the root
                ' only after sealing. The original string still receives their values in this
                ' exact order: issuer RFC, name, fiscal address, issued-at address, regime.
                Dim EMISOR As XmlElement = xmlDoc.CreateElement("cfdi", "Emisor", "http://www.sat.gob.mx/cfd/3")
                EMISOR.SetAttribute("rfc", dbInfo.Item("E_rfc").ToString())
                cad_org &= "|" & texto_co(dbInfo.Item("E_rfc").ToString())
                ' This is kept for the file name and seriefol, because the reader is closed long
                ' before those are built.
                nom_rfc = dbInfo.Item("E_rfc").ToString()
                EMISOR.SetAttribute("nombre", dbInfo.Item("E_nombre").ToString())
                cad_org &= "|" & texto_co(dbInfo.Item("E_nombre").ToString())

                ' calle, municipio, estado, pais and codigoPostal are always written, even when
                ' the column is DBNull; in that case ToString yields an empty value. The other
                ' address parts are skipped when null.
                Dim U_fiscal As XmlElement = xmlDoc.CreateElement("cfdi", "DomicilioFiscal", "http://www.sat.gob.mx/cfd/3")
                U_fiscal.SetAttribute("calle", dbInfo.Item("E_UF_calle").ToString())
                cad_org &= "|" & texto_co(dbInfo.Item("E_UF_calle").ToString())
                If Not IsDBNull(dbInfo.Item("E_UF_noExterior")) Then
                    U_fiscal.SetAttribute("noExterior", dbInfo.Item("E_UF_noExterior").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_UF_noExterior").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("E_UF_noInterior")) Then
                    U_fiscal.SetAttribute("noInterior", dbInfo.Item("E_UF_noInterior").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_UF_noInterior").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("E_UF_colonia")) Then
                    U_fiscal.SetAttribute("colonia", dbInfo.Item("E_UF_colonia").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_UF_colonia").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("E_UF_localidad")) Then
                    U_fiscal.SetAttribute("localidad", dbInfo.Item("E_UF_localidad").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_UF_localidad").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("E_UF_referencia")) Then
                    U_fiscal.SetAttribute("referencia", dbInfo.Item("E_UF_referencia").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_UF_referencia").ToString())
                End If
                U_fiscal.SetAttribute("municipio", dbInfo.Item("E_UF_municipio").ToString())
                cad_org &= "|" & texto_co(dbInfo.Item("E_UF_municipio").ToString())
                U_fiscal.SetAttribute("estado", dbInfo.Item("E_UF_estado").ToString())
                cad_org &= "|" & texto_co(dbInfo.Item("E_UF_estado").ToString())
                U_fiscal.SetAttribute("pais", dbInfo.Item("E_UF_pais").ToString())
                cad_org &= "|" & texto_co(dbInfo.Item("E_UF_pais").ToString())
                U_fiscal.SetAttribute("codigoPostal", dbInfo.Item("E_UF_codigoPostal").ToString())
                cad_org &= "|" & texto_co(dbInfo.Item("E_UF_codigoPostal").ToString())

                ' In the issued-at address only pais is written without a null check; every other
                ' part is optional.
                Dim U_expedido As XmlElement = xmlDoc.CreateElement("cfdi", "ExpedidoEn", "http://www.sat.gob.mx/cfd/3")
                If Not IsDBNull(dbInfo.Item("E_EE_calle")) Then
                    U_expedido.SetAttribute("calle", dbInfo.Item("E_EE_calle").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_EE_calle").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("E_EE_noExterior")) Then
                    U_expedido.SetAttribute("noExterior", dbInfo.Item("E_EE_noExterior").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_EE_noExterior").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("E_EE_noInterior")) Then
                    U_expedido.SetAttribute("noInterior", dbInfo.Item("E_EE_noInterior").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_EE_noInterior").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("E_EE_colonia")) Then
                    U_expedido.SetAttribute("colonia", dbInfo.Item("E_EE_colonia").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_EE_colonia").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("E_EE_localidad")) Then
                    U_expedido.SetAttribute("localidad", dbInfo.Item("E_EE_localidad").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_EE_localidad").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("E_EE_referencia")) Then
                    U_expedido.SetAttribute("referencia", dbInfo.Item("E_EE_referencia").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_EE_referencia").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("E_EE_municipio")) Then
                    U_expedido.SetAttribute("municipio", dbInfo.Item("E_EE_municipio").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_EE_municipio").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("E_EE_estado")) Then
                    U_expedido.SetAttribute("estado", dbInfo.Item("E_EE_estado").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_EE_estado").ToString())
                End If
                U_expedido.SetAttribute("pais", dbInfo.Item("E_EE_pais").ToString())
                cad_org &= "|" & texto_co(dbInfo.Item("E_EE_pais").ToString())
                If Not IsDBNull(dbInfo.Item("E_EE_codigoPostal")) Then
                    U_expedido.SetAttribute("codigoPostal", dbInfo.Item("E_EE_codigoPostal").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("E_EE_codigoPostal").ToString())
                End If

                Dim R_fiscal As XmlElement = xmlDoc.CreateElement("cfdi", "RegimenFiscal", "http://www.sat.gob.mx/cfd/3")
                R_fiscal.SetAttribute("Regimen", dbInfo.Item("RegimenFiscal").ToString())
                cad_org &= "|" & texto_co(dbInfo.Item("RegimenFiscal").ToString())

                'Sección del RECEPTOR
                Dim RECEPTOR As XmlElement = xmlDoc.CreateElement("cfdi", "Receptor", "http://www.sat.gob.mx/cfd/3")
                RECEPTOR.SetAttribute("rfc", dbInfo.Item("R_rfc").ToString())
                cad_org &= "|" & texto_co(dbInfo.Item("R_rfc").ToString())
                If Not IsDBNull(dbInfo.Item("R_nombre")) Then
                    ' Colons are stripped from the receiver name in both the attribute and the
                    ' string, so the XML and the signed text agree.
                    RECEPTOR.SetAttribute("nombre", dbInfo.Item("R_nombre").ToString().Replace(":", ""))
                    cad_org &= "|" & texto_co(dbInfo.Item("R_nombre").ToString().Replace(":", ""))
                End If
                ' In the receiver address pais is the only unconditional part, the same pattern as
                ' ExpedidoEn.
                Dim R_domicilio As XmlElement = xmlDoc.CreateElement("cfdi", "Domicilio", "http://www.sat.gob.mx/cfd/3")
                If Not IsDBNull(dbInfo.Item("R_DM_calle")) Then
                    R_domicilio.SetAttribute("calle", dbInfo.Item("R_DM_calle").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("R_DM_calle").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("R_DM_noExterior")) Then
                    R_domicilio.SetAttribute("noExterior", dbInfo.Item("R_DM_noExterior").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("R_DM_noExterior").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("R_DM_noInterior")) Then
                    R_domicilio.SetAttribute("noInterior", dbInfo.Item("R_DM_noInterior").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("R_DM_noInterior").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("R_DM_colonia")) Then
                    R_domicilio.SetAttribute("colonia", dbInfo.Item("R_DM_colonia").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("R_DM_colonia").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("R_DM_localidad")) Then
                    R_domicilio.SetAttribute("localidad", dbInfo.Item("R_DM_localidad").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("R_DM_localidad").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("R_DM_referencia")) Then
                    R_domicilio.SetAttribute("referencia", dbInfo.Item("R_DM_referencia").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("R_DM_referencia").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("R_DM_municipio")) Then
                    R_domicilio.SetAttribute("municipio", dbInfo.Item("R_DM_municipio").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("R_DM_municipio").ToString())
                End If
                If Not IsDBNull(dbInfo.Item("R_DM_estado")) Then
                    R_domicilio.SetAttribute("estado", dbInfo.Item("R_DM_estado").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("R_DM_estado").ToString())
                End If
                R_domicilio.SetAttribute("pais", dbInfo.Item("R_DM_pais").ToString())
                cad_org &= "|" & texto_co(dbInfo.Item("R_DM_pais").ToString())
                If Not IsDBNull(dbInfo.Item("R_DM_codigoPostal")) Then
                    R_domicilio.SetAttribute("codigoPostal", dbInfo.Item("R_DM_codigoPostal").ToString())
                    cad_org &= "|" & texto_co(dbInfo.Item("R_DM_codigoPostal").ToString())
                End If

                'Sección de IMPUESTOS
                Dim IMPUESTOS As XmlElement = xmlDoc.CreateElement("cfdi", "Impuestos", "http://www.sat.gob.mx/cfd/3")
                ' The two totals are held back instead of being added to cad_org now. They are
                ' appended later, each one after its own list of tax lines.
                Dim texto_I_retenidos As String = ""
                Dim texto_I_trasladados As String = ""
                If Not IsDBNull(dbInfo.Item("I_totalImpuestosRetenidos")) Then
                    ' Formatting before comparing means any total that rounds to 0.00 at six
                    ' decimals is treated as absent. 0 and 0.0000001 both give 0.00 and are
                    ' skipped, while 0.001 gives 0.001 and is kept.
                    If Format(dbInfo.Item("I_totalImpuestosRetenidos"), "#0.00####") <> "0.00" Then
                        IMPUESTOS.SetAttribute("totalImpuestosRetenidos", Format(dbInfo.Item("I_totalImpuestosRetenidos"), "#0.00####"))
                        texto_I_retenidos &= texto_co(Format(dbInfo.Item("I_totalImpuestosRetenidos"), "#0.00####"))
                    End If
                End If
                If Not IsDBNull(dbInfo.Item("I_totalImpuestosTrasladados")) Then
                    If Format(dbInfo.Item("I_totalImpuestosTrasladados"), "#0.00####") <> "0.00" Then
                        IMPUESTOS.SetAttribute("totalImpuestosTrasladados", Format(dbInfo.Item("I_totalImpuestosTrasladados"), "#0.00####"))
                        texto_I_trasladados &= texto_co(Format(dbInfo.Item("I_totalImpuestosTrasladados"), "#0.00####"))
                    End If
                End If

                'SECCIÓN DE CONCEPTOS
                Dim CONCEPTOS As XmlElement = xmlDoc.CreateElement("cfdi", "Conceptos", "http://www.sat.gob.mx/cfd/3")

                Dim ID_factura As Integer
                ' The concept query is stored in the shared SQLtext here and used only after the
                ' reader is closed. Nothing may reassign SQLtext between this line and the call to
                ' crearTablaDatos.
                SQLtext = "SELECT * FROM conceptos WHERE Idfactura = " & dbInfo.Item("Id").ToString
                'Generar la ADDENDA
                ID_factura = dbInfo.Item("Id")
                Dim ADDENDA As XmlElement = xmlDoc.CreateElement("cfdi", "Addenda", "http://www.sat.gob.mx/cfd/3")
                Dim PEDIDO As XmlElement = xmlDoc.CreateElement("cfdi", "Pedido", "http://www.sat.gob.mx/cfd/3")
                Dim NOTA_CR As XmlElement = xmlDoc.CreateElement("cfdi", "NotaDeCredito", "http://www.sat.gob.mx/cfd/3")
                ' addenda = 1 takes precedence. The credit-note branch is reached only when
                ' addenda is not 1 and nCredito is not 0. Each branch fills its own node and sets
                ' its flag.
                If CInt(dbInfo.Item("addenda")) = 1 Then
                    conAddenda = True
                    If Not IsDBNull(dbInfo.Item("addNumcli")) Then
                        PEDIDO.SetAttribute("Numcli", dbInfo.Item("addNumcli").ToString)
                        numCliente = dbInfo.Item("addNumcli").ToString
                    End If
                    If Not IsDBNull(dbInfo.Item("addOrdcli")) Then PEDIDO.SetAttribute("Ordcli", dbInfo.Item("addOrdcli").ToString)
                    If Not IsDBNull(dbInfo.Item("addNumped")) Then PEDIDO.SetAttribute("Numped", dbInfo.Item("addNumped").ToString)
                    ' Dates in the addenda are parsed from their string form with CDate and
                    ' written as year-month-day only.
                    If Not IsDBNull(dbInfo.Item("addFechped")) Then PEDIDO.SetAttribute("Fechped", Format(CDate(dbInfo.Item("addFechped").ToString), "yyyy-MM-dd"))
                    If Not IsDBNull(dbInfo.Item("addFechVencimiento")) Then PEDIDO.SetAttribute("FechVencimiento", Format(CDate(dbInfo.Item("addFechVencimiento").ToString), "yyyy-MM-dd"))
                    If Not IsDBNull(dbInfo.Item("addcurrency")) Then PEDIDO.SetAttribute("currency", dbInfo.Item("addcurrency").ToString)
                    If Not IsDBNull(dbInfo.Item("addcurrencyFunction")) Then PEDIDO.SetAttribute("currencyFunction", dbInfo.Item("addcurrencyFunction").ToString)
                    If Not IsDBNull(dbInfo.Item("addViaEmbarque")) Then PEDIDO.SetAttribute("ViaEmbarque", dbInfo.Item("addViaEmbarque").ToString)
                    If Not IsDBNull(dbInfo.Item("addConsig1")) Then PEDIDO.SetAttribute("Consig1", dbInfo.Item("addConsig1").ToString)
                    If Not IsDBNull(dbInfo.Item("addConsig2")) Then PEDIDO.SetAttribute("Consig2", dbInfo.Item("addConsig2").ToString)
                    If Not IsDBNull(dbInfo.Item("addConsig3")) Then PEDIDO.SetAttribute("Consig3", dbInfo.Item("addConsig3").ToString)
                    If Not IsDBNull(dbInfo.Item("addConsig4")) Then PEDIDO.SetAttribute("Consig4", dbInfo.Item("addConsig4").ToString)
                    If Not IsDBNull(dbInfo.Item("addAgteVta")) Then PEDIDO.SetAttribute("AgteVta", dbInfo.Item("addAgteVta").ToString)
                    If Not IsDBNull(dbInfo.Item("addComDocCl")) Then PEDIDO.SetAttribute("ComDocCl", dbInfo.Item("addComDocCl").ToString)
                    If Not IsDBNull(dbInfo.Item("addComDocZv")) Then PEDIDO.SetAttribute("ComDocZv", dbInfo.Item("addComDocZv").ToString)
                    If Not IsDBNull(dbInfo.Item("addComDocUp")) Then PEDIDO.SetAttribute("ComDocUp", dbInfo.Item("addComDocUp").ToString)
                    If Not IsDBNull(dbInfo.Item("addTcanfac")) Then PEDIDO.SetAttribute("Tcanfac", dbInfo.Item("addTcanfac").ToString)
                ElseIf dbInfo.Item("nCredito").ToString <> "0" Then
                    conNota = True
                    If Not IsDBNull(dbInfo.Item("addNumcli")) Then NOTA_CR.SetAttribute("Numcli", dbInfo.Item("addNumcli").ToString)
                    If Not IsDBNull(dbInfo.Item("addcurrency")) Then NOTA_CR.SetAttribute("currency", dbInfo.Item("addcurrency").ToString)
                    If Not IsDBNull(dbInfo.Item("addcurrencyFunction")) Then NOTA_CR.SetAttribute("currencyFunction", dbInfo.Item("addcurrencyFunction").ToString)
                End If

                ' The local tax totals are copied out before the reader is closed, because later
                ' steps still need them: the ImpuestosLocales node, the CAD_LOC text and the
                ' decision to attach the Complemento.
                DescT = CDec(dbInfo.Item("totalDeRetenciones"))
                TrasT = CDec(dbInfo.Item("totalDeTraslados"))

                ' Every header value still needed later is in local variables by this point. All
                ' remaining reads go through crearTablaDatos tables instead of the reader.
                dbInfo.Close()

                'Creamos una tabla temporal
                Dim dt_CONCEPTOS As DataTable
                dt_CONCEPTOS = crearTablaDatos(SQLtext)

                ' Each concept adds, in order: cantidad, unidad, optional noIdentificacion,
                ' descripcion, valorUnitario and importe. Its customs entries and property-account
                ' number follow. Changing this order changes the signed string.
                For Each ROW_CONCEP As DataRow In dt_CONCEPTOS.Rows
                    'Creamos un nodo del CONCEPTO
                    Dim CONCEPTO As XmlElement = xmlDoc.CreateElement("cfdi", "Concepto", "http://www.sat.gob.mx/cfd/3")
                    CONCEPTO.SetAttribute("cantidad", Format(ROW_CONCEP.Item("cantidad"), "#0.00####"))
                    cad_org &= "|" & texto_co(Format(ROW_CONCEP.Item("cantidad"), "#0.00####"))
                    CONCEPTO.SetAttribute("unidad", ROW_CONCEP.Item("unidad").ToString)
                    cad_org &= "|" & texto_co(ROW_CONCEP.Item("unidad").ToString)
                    If Not IsDBNull(ROW_CONCEP.Item("noIdentificacion")) Then
                        CONCEPTO.SetAttribute("noIdentificacion", ROW_CONCEP.Item("noIdentificacion").ToString)
                        cad_org &= "|" & texto_co(ROW_CONCEP.Item("noIdentificacion").ToString)
                    End If
                    ' The descripcion, valorUnitario and importe attributes are set before their
                    ' string pieces are added, but the string order still follows the attribute
                    ' order above.
                    CONCEPTO.SetAttribute("descripcion", ROW_CONCEP.Item("descripcion").ToString)
                    CONCEPTO.SetAttribute("valorUnitario", Format(ROW_CONCEP.Item("valorUnitario"), "#0.00####"))
                    CONCEPTO.SetAttribute("importe", Format(ROW_CONCEP.Item("importe"), "#0.00####"))
                    cad_org &= "|" & texto_co(ROW_CONCEP.Item("descripcion").ToString)
                    cad_org &= "|" & texto_co(Format(ROW_CONCEP.Item("valorUnitario"), "#0.00####"))
                    cad_org &= "|" & texto_co(Format(ROW_CONCEP.Item("importe"), "#0.00####"))

                    'Verificamos si el CONCEPTO tiene Infomacion aduanera

                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & ROW_CONCEP.Item("Id").ToString
                    ' Zero or more customs records per concept are nested under the Concepto node.
                    ' Each adds numero, date-only fecha and aduana to the original string.
                    Dim dt_aduanera As DataTable = crearTablaDatos(SQLtext)
                    For Each row_add As DataRow In dt_aduanera.Rows
                        Dim INF_ADUANERA As XmlElement = xmlDoc.CreateElement("cfdi", "InformacionAduanera", "http://www.sat.gob.mx/cfd/3")
                        INF_ADUANERA.SetAttribute("numero", row_add.Item("numero").ToString)
                        INF_ADUANERA.SetAttribute("fecha", Format(CDate(row_add.Item("fecha")), "yyyy-MM-dd"))
                        INF_ADUANERA.SetAttribute("aduana", row_add.Item("aduana").ToString)
                        CONCEPTO.AppendChild(INF_ADUANERA)
                        'Concatenamos a la cadena original - Informacion aduanera
                        cad_org &= "|" & texto_co(row_add.Item("numero").ToString)
                        cad_org &= "|" & texto_co(Format(CDate(row_add.Item("fecha")), "yyyy-MM-dd"))
                        cad_org &= "|" & texto_co(row_add.Item("aduana").ToString)
                    Next

                    'Validamos si el concepto Tiene cuenta predial
                    If Not IsDBNull(ROW_CONCEP.Item("CP_numero")) Then
                        ' A non-null CP_numero adds one CuentaPredial child and one string entry
                        ' after any customs entries.
                        Dim CTA_PREDIAL As XmlElement = xmlDoc.CreateElement("cfdi", "CuentaPredial", "http://www.sat.gob.mx/cfd/3")
                        CTA_PREDIAL.SetAttribute("numero", ROW_CONCEP.Item("CP_numero").ToString)
                        CONCEPTO.AppendChild(CTA_PREDIAL)
                        'Concatenamos a la cadena Original - Cuenta Predial
                        cad_org &= "|" & texto_co(ROW_CONCEP.Item("CP_numero").ToString)
                    End If
                    dt_aduanera.Dispose()
                    dt_aduanera = Nothing

                    'Validamos si existe informacion de la tabla PARTES
                    SQLtext = "SELECT * FROM parte WHERE idConceptos = " & ROW_CONCEP.Item("Id").ToString
                    ' Part rows and their customs records go only into the XML; nothing from them
                    ' is added to cad_org. Their numeric fields are written with plain ToString,
                    ' not the #0.00#### format used elsewhere.
                    Dim dt_partes As DataTable = crearTablaDatos(SQLtext)
                    For Each row_parte As DataRow In dt_partes.Rows
                        Dim parte_node As XmlElement = xmlDoc.CreateElement("cfdi", "Parte", "http://www.sat.gob.mx/cfd/3")
                        ' cantidad and descripcion are always written for a part; unidad,
                        ' noIdentificacion, valorUnitario and importe are written only when
                        ' non-null.
                        parte_node.SetAttribute("cantidad", row_parte.Item("cantidad").ToString)
                        If Not IsDBNull(row_parte.Item("unidad")) Then
                            parte_node.SetAttribute("unidad", row_parte.Item("unidad").ToString)
                        End If
                        If Not IsDBNull(row_parte.Item("noIdentificacion")) Then
                            parte_node.SetAttribute("noIdentificacion", row_parte.Item("noIdentificacion").ToString)
                        End If
                        parte_node.SetAttribute("descripcion", row_parte.Item("descripcion").ToString)
                        If Not IsDBNull(row_parte.Item("valorUnitario")) Then
                            parte_node.SetAttribute("valorUnitario", row_parte.Item("valorUnitario").ToString)
                        End If
                        If Not IsDBNull(row_parte.Item("importe")) Then
                            parte_node.SetAttribute("importe", row_parte.Item("importe").ToString)
                        End If

                        'Obtenemos la informacion aduanera de la parte
                        SQLtext = "SELECT * FROM informacionaduaneraparte WHERE idParte = " & row_parte.Item("Id").ToString
                        ' Customs records for a part hang under the Parte node rather than under
                        ' the Concepto.
                        Dim dt_aduaneraparte As DataTable = crearTablaDatos(SQLtext)
                        For Each row_aduaneraparte As DataRow In dt_aduaneraparte.Rows
                            Dim INF_ADUANERA As XmlElement = xmlDoc.CreateElement("cfdi", "InformacionAduanera", "http://www.sat.gob.mx/cfd/3")
                            INF_ADUANERA.SetAttribute("numero", row_aduaneraparte.Item("numero").ToString)
                            INF_ADUANERA.SetAttribute("fecha", Format(CDate(row_aduaneraparte.Item("fecha")), "yyyy-MM-dd"))
                            INF_ADUANERA.SetAttribute("aduana", row_aduaneraparte.Item("aduana").ToString)
                            parte_node.AppendChild(INF_ADUANERA)
                        Next
                        dt_aduaneraparte.Dispose()
                        dt_aduaneraparte = Nothing

                        ' The part is attached after its own customs children are added, so a
                        ' Concepto lists its InformacionAduanera and CuentaPredial children before
                        ' its Parte nodes.
                        CONCEPTO.AppendChild(parte_node)
                    Next
                    dt_partes.Dispose()
                    dt_partes = Nothing

                    CONCEPTOS.AppendChild(CONCEPTO)
                Next
                dt_CONCEPTOS.Dispose()
                dt_CONCEPTOS = Nothing

                ' The Complemento node is always created but is attached to the root only when a
                ' local tax total is non-zero.
                Dim COMPLEMENTO As XmlElement = xmlDoc.CreateElement("cfdi", "Complemento", "http://www.sat.gob.mx/cfd/3")
                Dim IMP_LOC As XmlElement = xmlDoc.CreateElement("implocal", "ImpuestosLocales", "http://www.sat.gob.mx/implocal")

                Dim CAD_LOC As String = ""
                ' The local tax block is built into CAD_LOC rather than cad_org, so it can be
                ' placed at the very end of the original string, after the federal transfers. With
                ' totals of 10 and 0 it starts as |1.0|10.00|0.00.
                If DescT <> 0 Or TrasT <> 0 Then
                    IMP_LOC.SetAttribute("version", "1.0")
                    IMP_LOC.SetAttribute("TotaldeRetenciones", Format(DescT, "#0.00####"))
                    IMP_LOC.SetAttribute("TotaldeTraslados", Format(TrasT, "#0.00####"))
                    CAD_LOC = "|1.0|" & texto_co(Format(DescT, "#0.00####")) & "|" & texto_co(Format(TrasT, "#0.00####"))

                    ' Sorting by tipo keeps rows of the same type together. Each RETENCION row
                    ' becomes a RetencionesLocales node; any other tipo becomes a TrasladosLocales
                    ' node. Each row adds name, rate and amount to CAD_LOC.
                    Dim dt_IMP_LOC As DataTable = crearTablaDatos("SELECT * FROM impuestoslocales WHERE factura = " & ID_factura.ToString & " ORDER BY tipo")
                    For Each row_IMP_LOC As DataRow In dt_IMP_LOC.Rows
                        If row_IMP_LOC.Item("tipo").ToString = "RETENCION" Then
                            Dim RET_LOCAL As XmlElement = xmlDoc.CreateElement("implocal", "RetencionesLocales", "http://www.sat.gob.mx/implocal")
                            RET_LOCAL.SetAttribute("ImpLocRetenido", row_IMP_LOC.Item("nombre").ToString)
                            RET_LOCAL.SetAttribute("TasadeRetencion", Format(row_IMP_LOC.Item("tasa"), "#0.00####"))
                            RET_LOCAL.SetAttribute("Importe", Format(row_IMP_LOC.Item("importe"), "#0.00####"))
                            CAD_LOC &= "|" & texto_co(row_IMP_LOC.Item("nombre").ToString)
                            CAD_LOC &= "|" & texto_co(Format(row_IMP_LOC.Item("tasa"), "#0.00####"))
                            CAD_LOC &= "|" & texto_co(Format(row_IMP_LOC.Item("importe"), "#0.00####"))
                            IMP_LOC.AppendChild(RET_LOCAL)
                        Else
                            Dim TRA_LOCAL As XmlElement = xmlDoc.CreateElement("implocal", "TrasladosLocales", "http://www.sat.gob.mx/implocal")
                            TRA_LOCAL.SetAttribute("ImpLocTrasladado", row_IMP_LOC.Item("nombre").ToString)
                            TRA_LOCAL.SetAttribute("TasadeTraslado", Format(row_IMP_LOC.Item("tasa"), "#0.00####"))
                            TRA_LOCAL.SetAttribute("Importe", Format(row_IMP_LOC.Item("importe"), "#0.00####"))
                            CAD_LOC &= "|" & texto_co(row_IMP_LOC.Item("nombre").ToString)
                            CAD_LOC &= "|" & texto_co(Format(row_IMP_LOC.Item("tasa"), "#0.00####"))
                            CAD_LOC &= "|" & texto_co(Format(row_IMP_LOC.Item("importe"), "#0.00####"))
                            IMP_LOC.AppendChild(TRA_LOCAL)
                        End If
                    Next
                    dt_IMP_LOC.Dispose()
                    dt_IMP_LOC = Nothing

                    COMPLEMENTO.AppendChild(IMP_LOC)
                End If

                'Secccion de RETENCIONES
                SQLtext = "SELECT * FROM retencion WHERE idFactura = " & ID_factura.ToString
                Dim dt_retenciones As DataTable = crearTablaDatos(SQLtext)
                ' The Retenciones node is created only when at least one row exists, so an invoice
                ' without retentions has no empty container. Each row adds impuesto and importe to
                ' the string.
                If dt_retenciones.Rows.Count > 0 Then
                    Dim RETENCIONES As XmlElement = xmlDoc.CreateElement("cfdi", "Retenciones", "http://www.sat.gob.mx/cfd/3")
                    For Each ROW_retenciones As DataRow In dt_retenciones.Rows
                        Dim RETENCION As XmlElement = xmlDoc.CreateElement("cfdi", "Retencion", "http://www.sat.gob.mx/cfd/3")
                        RETENCION.SetAttribute("impuesto", ROW_retenciones.Item("impuesto").ToString)
                        RETENCION.SetAttribute("importe", Format(ROW_retenciones.Item("importe"), "#0.00####"))
                        RETENCIONES.AppendChild(RETENCION)
                        'Concatenamos a la Cadena Original - Retenciones
                        cad_org &= "|" & texto_co(ROW_retenciones.Item("impuesto").ToString)
                        cad_org &= "|" & texto_co(Format(ROW_retenciones.Item("importe"), "#0.00####"))
                    Next
                    ' Retenciones is attached to Impuestos before Traslados, which matches the
                    ' order of their entries in the original string.
                    IMPUESTOS.AppendChild(RETENCIONES)
                End If

                ' The retained total is added after the individual retention lines, even when
                ' there are no retention rows.
                If texto_I_retenidos <> "" Then cad_org &= "|" & texto_co(texto_I_retenidos)
                dt_retenciones.Dispose()
                dt_retenciones = Nothing

                'Seccion de TRASLADOS
                SQLtext = "SELECT * FROM traslados WHERE idFactura = " & ID_factura.ToString
                Dim dt_traslados As DataTable = crearTablaDatos(SQLtext)
                ' Transfer lines add impuesto, tasa and importe in that order; unlike retentions,
                ' they carry a rate.
                If dt_traslados.Rows.Count > 0 Then
                    Dim TRASLADOS As XmlElement = xmlDoc.CreateElement("cfdi", "Traslados", "http://www.sat.gob.mx/cfd/3")
                    For Each row_Traslados As DataRow In dt_traslados.Rows
                        Dim TRASLADO As XmlElement = xmlDoc.CreateElement("cfdi", "Traslado", "http://www.sat.gob.mx/cfd/3")
                        TRASLADO.SetAttribute("impuesto", row_Traslados.Item("impuesto").ToString)
                        TRASLADO.SetAttribute("tasa", Format(row_Traslados.Item("tasa"), "#0.00####"))
                        TRASLADO.SetAttribute("importe", Format(row_Traslados.Item("importe"), "#0.00####"))
                        TRASLADOS.AppendChild(TRASLADO)
                        cad_org &= "|" & texto_co(row_Traslados.Item("impuesto").ToString)
                        cad_org &= "|" & texto_co(Format(row_Traslados.Item("tasa"), "#0.00####"))
                        cad_org &= "|" & texto_co(Format(row_Traslados.Item("importe"), "#0.00####"))
                    Next
                    IMPUESTOS.AppendChild(TRASLADOS)
                End If

                ' The original string ends with: transferred total, then the local tax block, then
                ' the closing double pipe. For example, a string ending in
                ' …|IVA|0.160000|16.00|16.00||, or, with local taxes,
                ' …|16.00|1.0|10.00|0.00|name|rate|amount||.
                If texto_I_trasladados <> "" Then cad_org &= "|" & texto_co(texto_I_trasladados)
                If DescT <> 0 Or TrasT <> 0 Then cad_org &= CAD_LOC
                cad_org &= "||"

                dt_traslados.Dispose()
                dt_traslados = Nothing

                'GRABAR LA CADENA ORIGINAL SIN SELLAR
                SQLtext = "UPDATE facturas SET cadenaOriginal = " & textoDB(cad_org) & " WHERE Id = " & folio
                ' The unsealed string is saved before signing, so it is kept in the row even if
                ' sealing fails afterwards.
                ejecutarSQL(SQLtext)

                'Sellar la cadena original con el certificado
                pasarela_error = "Existe un error al generar el sello del documento."
                ' The seal is computed over exactly the string just stored, using the certificate
                ' number read from the header. An empty result is the failure signal checked next.
                Dim cad_sello As String = sellar(cad_org, numeroCertificado)

                ' On seal failure the function returns with pasarela_error still holding the
                ' sealing message. Nothing has been assembled or saved yet.
                If cad_sello = "" Then
                    dbInfo.Close()
                    Return False
                End If

                ' The seal goes on the root as an attribute. It is not part of the signed string.
                root.SetAttribute("sello", cad_sello)

                'Crear XML base sellado
                xmlDoc.AppendChild(xmlDec)
                ' The tree is assembled only after sealing. Root children go in this order: Emisor
                ' (fiscal address, issued-at address, regime), Receptor, Conceptos, Impuestos,
                ' then Complemento when present.
                EMISOR.AppendChild(U_fiscal)
                EMISOR.AppendChild(U_expedido)
                EMISOR.AppendChild(R_fiscal)
                root.AppendChild(EMISOR)
                RECEPTOR.AppendChild(R_domicilio)
                root.AppendChild(RECEPTOR)
                root.AppendChild(CONCEPTOS)
                root.AppendChild(IMPUESTOS)
                ' This uses the same non-zero test as the implocal namespace declaration, so the
                ' namespace and the node appear together.
                If DescT <> 0 Or TrasT <> 0 Then root.AppendChild(COMPLEMENTO)
                ' The root is appended after the declaration node, giving a document with one
                ' declaration and one root element.
                xmlDoc.AppendChild(root)

                pasarela_error = "Error al tratar de grabar el archivo PRE-XML"
                ' The file name is the output folder, PRE-, the RFC, an underscore, the optional
                ' serie_ part and the folio. For RFC ABC, serie A and folio 15 this gives
                ' PRE-ABC_A_15.xml.
                xmlDoc.Save(empresa.Sucursal.salida_XML & "PRE-" & nom_rfc & "_" & ser_fol & True_folio & ".xml")

                'Grabamos el Xml sellado en la base de datos
                Dim pre_XML As String = My.Computer.FileSystem.ReadAllText(empresa.Sucursal.salida_XML & "PRE-" & nom_rfc & "_" & ser_fol & True_folio & ".xml", System.Text.Encoding.UTF8)
                ' The stored xml column holds the final file name without the PRE- prefix. proceso
                ' is set to 1, and preXML holds the saved file text read back as UTF-8.
                SQLtext = "UPDATE facturas SET sello = " & textoDB(cad_sello) & _
                    ", xml = " & textoDB(nom_rfc & "_" & ser_fol & True_folio & ".xml") & _
                    ", proceso = 1, preXML = " & textoDB(pre_XML) & " WHERE Id = " & folio

                ejecutarSQL(SQLtext)

                ' archivo_xml points to the file name without PRE- in the same folder; this
                ' function never writes that file itself.
                archivo_xml = empresa.Sucursal.salida_XML & nom_rfc & "_" & ser_fol & True_folio & ".xml"
                XML_CFD = pre_XML
                seriefol = nom_rfc & "_" & ser_fol & True_folio

            Else
                dbInfo.Close()
                pasarela_error = "No es posible encontrar el registro del documento en la base de datos."
                Return False
            End If
            ' On the success path the reader was already closed before the concept queries; this
            ' second Close follows it.
            dbInfo.Close()

            Return True

        Catch ex As Exception
            ' The reader is closed here only if it is still open. pasarela_error keeps the message
            ' of the stage that was running when the exception was thrown.
            If dbInfo IsNot Nothing AndAlso Not dbInfo.IsClosed Then dbInfo.Close()
            Return False
        End Try

    End Function

End Module
