' Builds a version 2.0 electronic invoice XML from one row of the facturas table and its concept,
' customs, part, retention and transfer rows. While it builds the XML, it also fills the shared
' cad_org field with the pipe-delimited original string. The invoice row is read through the
' shared dbInfo reader, which is closed before the child rows are loaded with
' General.crearTablaDatos. The finished chain is stored, passed to sellar for the seal, and the
' seal and file name are written back to facturas. The document is then assembled, saved under the
' branch's XML output folder, patched as text, and its path is left in archivo_xml.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Xml
Imports System.Security.Cryptography.X509Certificates
Imports ThoughtWorks.QRCode.Codec


Partial Module OP_CFD

#Region "Método -- Generar XML"
    ''' <summary>
    ''' Returns True only when the XML file was written. It returns False when the invoice Id has no
    ''' row, the license check fails, sellar returns an empty seal, or any exception occurs. Side
    ''' effects in cad_org, General.numCliente, archivo_xml and the facturas row are left in place
    ''' on failure.
    ''' </summary>
    Public Function Generar_XML(ByVal folio As Long) As Boolean
        ' Elements are created up front but attached to the tree only after sealing. The seal
        ' needs the finished chain, and the chain is built while each element is filled.
        Dim doc As New XmlDocument
        Dim decl As XmlDeclaration = doc.CreateXmlDeclaration("1.0", "UTF-8", "")
        Dim E_Comprobante As XmlElement = doc.CreateElement("Comprobante")

        Dim tieneAddenda As Boolean = False

        Dim tieneNC As Boolean = False
        Dim numeroAprobacion As String = ""
        Dim anoAprobacion As String = ""

        ' Cleared on every call so a client number from an earlier invoice does not carry over. It
        ' is set again only on the addenda path, and only when addNumcli is present.
        General.numCliente = ""

        Try
            ' These namespace and schema attributes are written to the XML only. They never enter
            ' cad_org.
            E_Comprobante.SetAttribute("xmlns", "http://www.sat.gob.mx/cfd/2")
            E_Comprobante.SetAttribute("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            E_Comprobante.SetAttribute("xsi:schemaLocation", "http://www.sat.gob.mx/cfd/2 http://www.sat.gob.mx/sitio_internet/cfd/2/cfdv2.xsd")

            E_Comprobante.SetAttribute("version", "2.0")

            ' tomando los datos de factura de la tabla facturas de la base de datos

            SQLtext = "SELECT * FROM facturas WHERE Id = " & folio
            ' Loads the invoice row into the shared reader. Every column used later, including Id
            ' for the child queries, must be read before the reader is closed.
            dbInfo = General.CrearLector(SQLtext)

            If dbInfo.HasRows Then
                dbInfo.Read()
                ' An issuer RFC equal to this literal, compared in upper case, skips the license
                ' check. Any other RFC must pass validarLicencia with the row's serie, folio and
                ' fecha. A non-numeric folio makes CInt throw, and the Catch block then returns
                ' False.
                If dbInfo.Item("E_rfc").ToString.ToUpper <> "AAA010101AAA" Then
                    If validarLicencia(dbInfo.Item("E_rfc").ToString.ToUpper, dbInfo.Item("serie").ToString, CInt(dbInfo.Item("folio").ToString), dbInfo.Item("fecha")) = False Then
                        dbInfo.Close()
                        ' A failed license stops generation before anything is written to the
                        ' database or disk.
                        MsgBox("Existe un problema con el archivo de licencia o la licencia no es válida, revise la información de la licencia en la sección de Información.", vbExclamation + vbOKOnly, nombrePrograma)
                        Return False
                    End If
                End If

                cad_org = "||2.0"

                Dim cNombre_E As String = ""

                If Not IsDBNull(dbInfo.Item("serie")) Then
                    ' A null serie, or the literals "VACIO" and "PRUEBA VACIO", leave out the
                    ' serie attribute, its chain segment and its file-name part. For example, with
                    ' RFC X, serie A and folio 15 the file is X_A_15.xml; with serie VACIO it is
                    ' X_15.xml.
                    If Not dbInfo.Item("serie").ToString = "VACIO" And Not dbInfo.Item("serie").ToString = "PRUEBA VACIO" Then
                        E_Comprobante.SetAttribute("serie", dbInfo.Item("serie").ToString)
                        cad_org = cad_org & "|" & texto_co(dbInfo.Item("serie").ToString)
                        cNombre_E = dbInfo.Item("serie").ToString & "_"
                    End If
                End If

                E_Comprobante.SetAttribute("folio", dbInfo.Item("folio").ToString)
                Dim cNombre_F As String = dbInfo.Item("folio").ToString

                ' The "T" has no meaning in a .NET custom date format, so it is copied literally.
                ' For example, a date of 5 March at 14:07:09 is written as yyyy-03-05T14:07:09
                ' with its year.
                E_Comprobante.SetAttribute("fecha", Format(dbInfo.Item("fecha"), "yyyy-MM-ddTHH:mm:ss"))
                E_Comprobante.SetAttribute("noAprobacion", dbInfo.Item("noAprobacion").ToString)
                E_Comprobante.SetAttribute("anoAprobacion", dbInfo.Item("anoAprobacion").ToString)
                E_Comprobante.SetAttribute("formaDePago", dbInfo.Item("formaDePago").ToString)
                ' Both certificate attributes go into the XML but never into cad_org. This column
                ' is also kept in numeroAprobacion, which is later handed to sellar.
                E_Comprobante.SetAttribute("noCertificado", dbInfo.Item("noCertificado").ToString)

                numeroAprobacion = dbInfo.Item("noCertificado").ToString

                cad_org = cad_org & "|" & texto_co(cNombre_F)
                cad_org = cad_org & "|" & texto_co(Format(dbInfo.Item("fecha"), "yyyy-MM-ddTHH:mm:ss"))
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("noAprobacion").ToString)
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("anoAprobacion").ToString)
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("tipoDeComprobante").ToString)
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("formaDePago").ToString)

                If Not IsDBNull(dbInfo.Item("certificado")) Then
                    E_Comprobante.SetAttribute("certificado", dbInfo.Item("certificado").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("condicionesDePago")) Then
                    E_Comprobante.SetAttribute("condicionesDePago", dbInfo.Item("condicionesDePago").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("condicionesDePago").ToString)
                End If

                ' "#0.00####" gives at least two and at most six decimals, with no grouping:
                ' 1234.5 becomes 1234.50, 0.125 stays 0.125 and 3.1234567 becomes 3.123457. The
                ' decimal separator follows the current culture.
                E_Comprobante.SetAttribute("subTotal", Format(dbInfo.Item("subTotal"), "#0.00####"))
                cad_org = cad_org & "|" & texto_co(Format(dbInfo.Item("subTotal"), "#0.00####"))

                If Not IsDBNull(dbInfo.Item("descuento")) Then
                    E_Comprobante.SetAttribute("descuento", Format(dbInfo.Item("descuento"), "#0.00####"))
                    cad_org = cad_org & "|" & texto_co(Format(dbInfo.Item("descuento"), "#0.00####"))
                End If

                ' motivoDescuento and metodoDePago are written to the XML only. They add nothing
                ' to the chain.
                If Not IsDBNull(dbInfo.Item("motivoDescuento")) Then
                    E_Comprobante.SetAttribute("motivoDescuento", dbInfo.Item("motivoDescuento").ToString)
                End If

                E_Comprobante.SetAttribute("total", Format(dbInfo.Item("total"), "#0.00####"))
                cad_org = cad_org & "|" & texto_co(Format(dbInfo.Item("total"), "#0.00####"))

                If Not IsDBNull(dbInfo.Item("metodoDePago")) Then
                    E_Comprobante.SetAttribute("metodoDePago", dbInfo.Item("metodoDePago").ToString)
                End If

                E_Comprobante.SetAttribute("tipoDeComprobante", dbInfo.Item("tipoDeComprobante").ToString)


                ' After the comprobante fields, the chain continues with the issuer RFC and name,
                ' then the fiscal address.
                Dim E_Emisor As XmlElement = doc.CreateElement("Emisor")
                E_Emisor.SetAttribute("rfc", dbInfo.Item("E_rfc").ToString)
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_rfc").ToString)

                Dim cRfc_E As String = dbInfo.Item("E_rfc").ToString

                E_Emisor.SetAttribute("nombre", dbInfo.Item("E_nombre").ToString)
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_nombre").ToString)

                ' Domicilio Fiscal
                Dim E_Direccion As XmlElement = doc.CreateElement("DomicilioFiscal")
                E_Direccion.SetAttribute("calle", dbInfo.Item("E_UF_calle").ToString)
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_UF_calle").ToString)

                ' Optional address parts are added only when not null, so a missing part leaves no
                ' empty pipe segment in the chain.
                If Not IsDBNull(dbInfo.Item("E_UF_noExterior")) Then
                    E_Direccion.SetAttribute("noExterior", dbInfo.Item("E_UF_noExterior").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_UF_noExterior").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("E_UF_noInterior")) Then
                    E_Direccion.SetAttribute("noInterior", dbInfo.Item("E_UF_noInterior").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_UF_noInterior").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("E_UF_colonia")) Then
                    E_Direccion.SetAttribute("colonia", dbInfo.Item("E_UF_colonia").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_UF_colonia").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("E_UF_localidad")) Then
                    E_Direccion.SetAttribute("localidad", dbInfo.Item("E_UF_localidad").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_UF_localidad").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("E_UF_referencia")) Then
                    E_Direccion.SetAttribute("referencia", dbInfo.Item("E_UF_referencia").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_UF_referencia").ToString)
                End If

                ' Municipio, estado, pais and codigoPostal are added without a null check. A null
                ' column becomes an empty string through ToString, so it still adds a segment.
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_UF_municipio").ToString)
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_UF_estado").ToString)
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_UF_pais").ToString)
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_UF_codigoPostal").ToString)


                E_Direccion.SetAttribute("municipio", dbInfo.Item("E_UF_municipio").ToString)
                E_Direccion.SetAttribute("estado", dbInfo.Item("E_UF_estado").ToString)
                E_Direccion.SetAttribute("pais", dbInfo.Item("E_UF_pais").ToString)
                E_Direccion.SetAttribute("codigoPostal", dbInfo.Item("E_UF_codigoPostal").ToString)


                ' Expedido En
                Dim E_DireccionEx As XmlElement = doc.CreateElement("ExpedidoEn")

                If Not IsDBNull(dbInfo.Item("E_EE_calle")) Then
                    E_DireccionEx.SetAttribute("calle", dbInfo.Item("E_EE_calle").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_EE_calle").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("E_EE_noExterior")) Then
                    E_DireccionEx.SetAttribute("noExterior", dbInfo.Item("E_EE_noExterior").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_EE_noExterior").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("E_EE_noInterior")) Then
                    E_DireccionEx.SetAttribute("noInterior", dbInfo.Item("E_EE_noInterior").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_EE_noInterior").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("E_EE_colonia")) Then
                    E_DireccionEx.SetAttribute("colonia", dbInfo.Item("E_EE_colonia").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_EE_colonia").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("E_EE_localidad")) Then
                    E_DireccionEx.SetAttribute("localidad", dbInfo.Item("E_EE_localidad").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_EE_localidad").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("E_EE_referencia")) Then
                    E_DireccionEx.SetAttribute("referencia", dbInfo.Item("E_EE_referencia").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_EE_referencia").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("E_EE_municipio")) Then
                    E_DireccionEx.SetAttribute("municipio", dbInfo.Item("E_EE_municipio").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_EE_municipio").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("E_EE_estado")) Then
                    E_DireccionEx.SetAttribute("estado", dbInfo.Item("E_EE_estado").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_EE_estado").ToString)
                End If

                E_DireccionEx.SetAttribute("pais", dbInfo.Item("E_EE_pais").ToString)
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_EE_pais").ToString)

                If Not IsDBNull(dbInfo.Item("E_EE_codigoPostal")) Then
                    E_DireccionEx.SetAttribute("codigoPostal", dbInfo.Item("E_EE_codigoPostal").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("E_EE_codigoPostal").ToString)
                End If

                '/////////// RECEPTOR
                Dim E_Receptor As XmlElement = doc.CreateElement("Receptor")
                ' The receiver section adds the RFC, an optional name and the Domicilio parts to
                ' the chain. Only pais is added unconditionally.
                E_Receptor.SetAttribute("rfc", dbInfo.Item("R_rfc").ToString)
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("R_rfc").ToString)

                If Not IsDBNull(dbInfo.Item("R_nombre")) Then
                    ' Colons are removed from the name in both the attribute and the chain, so the
                    ' two stay identical.
                    E_Receptor.SetAttribute("nombre", dbInfo.Item("R_nombre").ToString.Replace(":", ""))
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("R_nombre").ToString.Replace(":", ""))
                End If

                ' Domicilio
                Dim R_Direccion As XmlElement = doc.CreateElement("Domicilio")

                If Not IsDBNull(dbInfo.Item("R_DM_calle")) Then
                    R_Direccion.SetAttribute("calle", dbInfo.Item("R_DM_calle").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("R_DM_calle").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("R_DM_noExterior")) Then
                    R_Direccion.SetAttribute("noExterior", dbInfo.Item("R_DM_noExterior").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("R_DM_noExterior").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("R_DM_noInterior")) Then
                    R_Direccion.SetAttribute("noInterior", dbInfo.Item("R_DM_noInterior").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("R_DM_noInterior").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("R_DM_colonia")) Then
                    R_Direccion.SetAttribute("colonia", dbInfo.Item("R_DM_colonia").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("R_DM_colonia").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("R_DM_localidad")) Then
                    R_Direccion.SetAttribute("localidad", dbInfo.Item("R_DM_localidad").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("R_DM_localidad").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("R_DM_referencia")) Then
                    R_Direccion.SetAttribute("referencia", dbInfo.Item("R_DM_referencia").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("R_DM_referencia").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("R_DM_municipio")) Then
                    R_Direccion.SetAttribute("municipio", dbInfo.Item("R_DM_municipio").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("R_DM_municipio").ToString)
                End If

                If Not IsDBNull(dbInfo.Item("R_DM_estado")) Then
                    R_Direccion.SetAttribute("estado", dbInfo.Item("R_DM_estado").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("R_DM_estado").ToString)
                End If

                R_Direccion.SetAttribute("pais", dbInfo.Item("R_DM_pais").ToString)
                cad_org = cad_org & "|" & texto_co(dbInfo.Item("R_DM_pais").ToString)


                If Not IsDBNull(dbInfo.Item("R_DM_codigoPostal")) Then
                    R_Direccion.SetAttribute("codigoPostal", dbInfo.Item("R_DM_codigoPostal").ToString)
                    cad_org = cad_org & "|" & texto_co(dbInfo.Item("R_DM_codigoPostal").ToString)
                End If

                ' Impuestos
                Dim E_Impuestos As XmlElement = doc.CreateElement("Impuestos")

                Dim TotalImpuestosRetenidos As String = ""
                Dim TotalImpuestosTrasladados As String = ""

                If Not IsDBNull(dbInfo.Item("I_totalImpuestosRetenidos")) Then
                    E_Impuestos.SetAttribute("totalImpuestosRetenidos", Format(dbInfo.Item("I_totalImpuestosRetenidos"), "#0.00####"))
                    TotalImpuestosRetenidos = TotalImpuestosRetenidos & texto_co(Format(dbInfo.Item("I_totalImpuestosRetenidos"), "#0.00####"))
                End If

                If Not IsDBNull(dbInfo.Item("I_totalImpuestosTrasladados")) Then
                    E_Impuestos.SetAttribute("totalImpuestosTrasladados", Format(dbInfo.Item("I_totalImpuestosTrasladados"), "#0.00####"))
                    TotalImpuestosTrasladados = TotalImpuestosTrasladados & texto_co(Format(dbInfo.Item("I_totalImpuestosTrasladados"), "#0.00####"))
                End If

                ' Conceptos
                Dim E_Conceptos As XmlElement = doc.CreateElement("Conceptos")


                Dim E_Concepto As XmlElement

                ' The concepts query text is built while the reader is still open, because it
                ' needs the invoice Id. It is executed only after the reader is closed.
                SQLtext = "SELECT * FROM conceptos WHERE Idfactura = " & dbInfo.Item("Id").ToString
                ' The invoice Id is copied so the retention and transfer queries can still use it
                ' after dbInfo closes.
                Dim Folio_FA As Integer = CInt(dbInfo.Item("Id"))

                ' Addenda
                Dim E_NODO_ADDENDA As XmlElement = doc.CreateElement("Addenda")
                Dim E_NODO_Pedido As XmlElement = doc.CreateElement("Pedido")
                Dim E_NODO_NotaDeCredito As XmlElement = doc.CreateElement("NotaDeCredito")


                ' A null addenda column makes CInt throw, and the invocation ends in the Catch
                ' block with False. A value of 1 fills the Pedido element; any other value falls
                ' through to the credit-note check.
                If CInt(dbInfo.Item("addenda")) = 1 Then
                    tieneAddenda = True

                    If Not IsDBNull(dbInfo.Item("addNumcli")) Then
                        E_NODO_Pedido.SetAttribute("Numcli", dbInfo.Item("addNumcli").ToString)
                        ' This is the only place the shared client number is set in this method.
                        General.numCliente = dbInfo.Item("addNumcli").ToString
                    End If
                    If Not IsDBNull(dbInfo.Item("addOrdcli")) Then
                        E_NODO_Pedido.SetAttribute("Ordcli", dbInfo.Item("addOrdcli").ToString)
                    End If
                    If Not IsDBNull(dbInfo.Item("addNumped")) Then
                        E_NODO_Pedido.SetAttribute("Numped", dbInfo.Item("addNumped").ToString)
                    End If
                    If Not IsDBNull(dbInfo.Item("addFechped")) Then
                        ' The stored value is converted to text and parsed again with CDate before
                        ' it is written as yyyy-MM-dd. A string that cannot be parsed throws.
                        E_NODO_Pedido.SetAttribute("Fechped", Format(CDate(dbInfo.Item("addFechped").ToString), "yyyy-MM-dd"))
                    End If
                    If Not IsDBNull(dbInfo.Item("addFechVencimiento")) Then
                        E_NODO_Pedido.SetAttribute("FechVencimiento", Format(CDate(dbInfo.Item("addFechVencimiento").ToString), "yyyy-MM-dd"))
                    End If
                    If Not IsDBNull(dbInfo.Item("addcurrency")) Then
                        E_NODO_Pedido.SetAttribute("currency", dbInfo.Item("addcurrency").ToString)
                    End If
                    If Not IsDBNull(dbInfo.Item("addcurrencyFunction")) Then
                        E_NODO_Pedido.SetAttribute("currencyFunction", dbInfo.Item("addcurrencyFunction").ToString)
                    End If
                    If Not IsDBNull(dbInfo.Item("addViaEmbarque")) Then
                        E_NODO_Pedido.SetAttribute("ViaEmbarque", dbInfo.Item("addViaEmbarque").ToString)
                    End If
                    If Not IsDBNull(dbInfo.Item("addConsig1")) Then
                        E_NODO_Pedido.SetAttribute("Consig1", dbInfo.Item("addConsig1").ToString)
                    End If
                    If Not IsDBNull(dbInfo.Item("addConsig2")) Then
                        E_NODO_Pedido.SetAttribute("Consig2", dbInfo.Item("addConsig2").ToString)
                    End If
                    If Not IsDBNull(dbInfo.Item("addConsig3")) Then
                        E_NODO_Pedido.SetAttribute("Consig3", dbInfo.Item("addConsig3").ToString)
                    End If
                    If Not IsDBNull(dbInfo.Item("addConsig4")) Then
                        E_NODO_Pedido.SetAttribute("Consig4", dbInfo.Item("addConsig4").ToString)
                    End If
                    If Not IsDBNull(dbInfo.Item("addAgteVta")) Then
                        E_NODO_Pedido.SetAttribute("AgteVta", dbInfo.Item("addAgteVta").ToString)
                    End If
                    If Not IsDBNull(dbInfo.Item("addComDocCl")) Then
                        E_NODO_Pedido.SetAttribute("ComDocCl", dbInfo.Item("addComDocCl").ToString)
                    End If
                    If Not IsDBNull(dbInfo.Item("addComDocZv")) Then
                        E_NODO_Pedido.SetAttribute("ComDocZv", dbInfo.Item("addComDocZv").ToString)
                    End If
                    If Not IsDBNull(dbInfo.Item("addComDocUp")) Then
                        E_NODO_Pedido.SetAttribute("ComDocUp", dbInfo.Item("addComDocUp").ToString)
                    End If
                    If Not IsDBNull(dbInfo.Item("addTcanfac")) Then
                        E_NODO_Pedido.SetAttribute("Tcanfac", dbInfo.Item("addTcanfac").ToString)
                    End If
                Else
                    ' The column is compared as text, so only the exact string "0" counts as no
                    ' credit note. A null gives an empty string, which differs from "0", and it
                    ' takes this branch.
                    If dbInfo.Item("nCredito").ToString <> "0" Then
                        tieneNC = True

                        ' Addenda
                        If Not IsDBNull(dbInfo.Item("addNumcli")) Then
                            E_NODO_NotaDeCredito.SetAttribute("Numcli", dbInfo.Item("addNumcli").ToString)
                        End If
                        If Not IsDBNull(dbInfo.Item("addcurrency")) Then
                            E_NODO_NotaDeCredito.SetAttribute("currency", dbInfo.Item("addcurrency").ToString)
                        End If
                        If Not IsDBNull(dbInfo.Item("addcurrencyFunction")) Then
                            E_NODO_NotaDeCredito.SetAttribute("currencyFunction", dbInfo.Item("addcurrencyFunction").ToString)
                        End If

                    End If
                End If

                ' All invoice-row reads are finished here. The code below reads only from
                ' DataTables and does not use dbInfo.
                dbInfo.Close()


                ' Each concept adds to the chain, in order: cantidad, optional unidad, optional
                ' noIdentificacion, descripcion, valorUnitario and importe. Its customs rows come
                ' next, and then its optional property-account number.
                Dim dtConceptos As DataTable = General.crearTablaDatos(SQLtext)
                For Each dr As DataRow In dtConceptos.Rows
                    E_Concepto = doc.CreateElement("Concepto")

                    E_Concepto.SetAttribute("cantidad", Format(dr("cantidad"), "#0.00####"))
                    cad_org = cad_org & "|" & texto_co(Format(dr("cantidad"), "#0.00####"))

                    If Not IsDBNull(dr("unidad")) Then
                        E_Concepto.SetAttribute("unidad", dr("unidad").ToString)
                        cad_org = cad_org & "|" & texto_co(dr("unidad").ToString)
                    End If

                    If Not IsDBNull(dr("noIdentificacion")) Then
                        E_Concepto.SetAttribute("noIdentificacion", dr("noIdentificacion").ToString)
                        cad_org = cad_org & "|" & texto_co(dr("noIdentificacion").ToString)
                    End If

                    E_Concepto.SetAttribute("descripcion", dr("descripcion").ToString)
                    E_Concepto.SetAttribute("valorUnitario", Format(dr("valorUnitario"), "#0.00####"))
                    E_Concepto.SetAttribute("importe", Format(dr("importe"), "#0.00####"))

                    cad_org = cad_org & "|" & texto_co(dr("descripcion").ToString)
                    cad_org = cad_org & "|" & texto_co(Format(dr("valorUnitario"), "#0.00####"))
                    cad_org = cad_org & "|" & texto_co(Format(dr("importe"), "#0.00####"))


                    '**********************DATOS ADUSNEROS PARA EL CONCEPTO ****************************
                    Dim E_InfoAduanera As XmlElement
                    Dim TConceptoAd As DataTable
                    Dim dw As DataRow

                    ' Customs rows are loaded once per concept. Each row adds numero, fecha and
                    ' aduana to both the XML and the chain.
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & dr("Id").ToString
                    TConceptoAd = General.crearTablaDatos(SQLtext)

                    For Each dw In TConceptoAd.Rows
                        E_InfoAduanera = doc.CreateElement("informacionaduanera")
                        E_InfoAduanera.SetAttribute("numero", dw("numero").ToString)
                        ' CDate is applied to the column value. A null fecha makes it throw, and
                        ' the whole invocation returns False.
                        E_InfoAduanera.SetAttribute("fecha", Format(CDate(dw("fecha")), "yyyy-MM-dd"))
                        E_InfoAduanera.SetAttribute("aduana", dw("aduana").ToString)

                        E_Concepto.AppendChild(E_InfoAduanera)

                        cad_org = cad_org & "|" & texto_co(dw("numero").ToString)
                        cad_org = cad_org & "|" & texto_co(Format(CDate(dw("fecha")), "yyyy-MM-dd"))
                        cad_org = cad_org & "|" & texto_co(dw("aduana").ToString)
                    Next

                    ' The element variable is reused for the CuentaPredial node. It is appended
                    ' after any customs rows, so in the XML it comes after them too.
                    If Not IsDBNull(dr("CP_numero")) Then
                        E_InfoAduanera = doc.CreateElement("CuentaPredial")
                        E_InfoAduanera.SetAttribute("numero", dr("CP_numero").ToString)
                        E_Concepto.AppendChild(E_InfoAduanera)
                        cad_org = cad_org & "|" & texto_co(dr("CP_numero").ToString)
                    End If

                    ' Each per-concept table is disposed and cleared before the next iteration
                    ' loads a new one.
                    TConceptoAd.Dispose()
                    TConceptoAd = Nothing

                    SQLtext = "SELECT * FROM parte WHERE idConceptos = " & dr("Id").ToString
                    Dim TConceptoParte As DataTable = General.crearTablaDatos(SQLtext)

                    Dim dd As DataRow

                    ' Part rows are written to the XML only, with unformatted ToString values.
                    ' Unlike concepts, they add nothing to cad_org.
                    For Each dd In TConceptoParte.Rows
                        Dim E_Parte As XmlElement
                        E_Parte = doc.CreateElement("Parte")
                        E_Parte.SetAttribute("cantidad", dd("cantidad").ToString)
                        If Not IsDBNull(dd("unidad")) Then
                            E_Parte.SetAttribute("unidad", dd("unidad").ToString)
                        End If
                        If Not IsDBNull(dd("noIdentificacion")) Then
                            E_Parte.SetAttribute("noIdentificacion", dd("noIdentificacion").ToString)
                        End If
                        E_Parte.SetAttribute("descripcion", dd("descripcion").ToString)
                        If Not IsDBNull(dd("valorUnitario")) Then
                            E_Parte.SetAttribute("valorUnitario", dd("valorUnitario").ToString)
                        End If
                        If Not IsDBNull(dd("importe")) Then
                            E_Parte.SetAttribute("importe", dd("importe").ToString)
                        End If

                        ' Each part gets its own customs query, so a concept with N parts runs N
                        ' extra queries.
                        SQLtext = "SELECT * FROM informacionaduaneraparte WHERE idParte = " & dd("Id").ToString
                        Dim tParteAduana As DataTable = General.crearTablaDatos(SQLtext)

                        Dim dy As DataRow
                        For Each dy In tParteAduana.Rows
                            Dim E_PC_informacionaduanera As XmlElement = doc.CreateElement("informacionaduanera")
                            E_PC_informacionaduanera.SetAttribute("numero", dy("numero").ToString)
                            E_PC_informacionaduanera.SetAttribute("fecha", Format(CDate(dy("fecha")), "yyyy-MM-dd"))
                            E_PC_informacionaduanera.SetAttribute("aduana", dy("aduana").ToString)
                            E_Parte.AppendChild(E_PC_informacionaduanera)
                        Next

                        tParteAduana.Dispose()
                        tParteAduana = Nothing

                        E_Concepto.AppendChild(E_Parte)
                    Next

                    TConceptoParte.Dispose()
                    TConceptoParte = Nothing

                    E_Conceptos.AppendChild(E_Concepto)


                Next

                dtConceptos.Dispose()
                dtConceptos = Nothing


                ' Retenciones

                SQLtext = "SELECT * FROM retencion WHERE idFactura = " & Folio_FA.ToString

                Dim trd As DataTable = General.crearTablaDatos(SQLtext)

                Dim dr1 As DataRow

                If trd.Rows.Count > 0 Then
                    Dim E_NODO_RETENCIONES As XmlElement = doc.CreateElement("Retenciones")

                    For Each dr1 In trd.Rows
                        Dim E_retencion As XmlElement = doc.CreateElement("Retencion")
                        E_retencion.SetAttribute("impuesto", dr1("impuesto").ToString)
                        E_retencion.SetAttribute("importe", Format(dr1("importe"), "#0.00####"))
                        E_NODO_RETENCIONES.AppendChild(E_retencion)

                        ' Each retention adds impuesto and importe. With two rows, say ISR 10.00
                        ' and IVA 16.00, the chain gains |ISR|10.00|IVA|16.00, passed through
                        ' texto_co, followed by the retained total.
                        cad_org = cad_org & "|" & texto_co(dr1("impuesto").ToString)
                        cad_org = cad_org & "|" & texto_co(Format(dr1("importe"), "#0.00####"))
                    Next

                    E_Impuestos.AppendChild(E_NODO_RETENCIONES)
                End If


                If TotalImpuestosRetenidos <> "" Then
                    cad_org = cad_org & "|" & texto_co(TotalImpuestosRetenidos)
                End If

                trd.Dispose()
                trd = Nothing


                'traslados
                SQLtext = "SELECT * FROM traslados WHERE idFactura = " & Folio_FA.ToString

                Dim trd2 As DataTable = General.crearTablaDatos(SQLtext)

                Dim dr2 As DataRow

                ' Transfers are handled the same way as retentions but add three values per row:
                ' impuesto, tasa and importe. For example, a rate of 16 is formatted as 16.00.
                If trd2.Rows.Count > 0 Then
                    Dim E_NODO_RETENCIONES2 As XmlElement = doc.CreateElement("Traslados")

                    For Each dr2 In trd2.Rows
                        Dim E_retencion2 As XmlElement = doc.CreateElement("Traslado")
                        E_retencion2.SetAttribute("impuesto", dr2("impuesto").ToString)
                        E_retencion2.SetAttribute("tasa", Format(dr2("tasa"), "#0.00####"))
                        E_retencion2.SetAttribute("importe", Format(dr2("importe"), "#0.00####"))
                        E_NODO_RETENCIONES2.AppendChild(E_retencion2)

                        cad_org = cad_org & "|" & texto_co(dr2("impuesto").ToString)
                        cad_org = cad_org & "|" & texto_co(Format(dr2("tasa"), "#0.00####"))
                        cad_org = cad_org & "|" & texto_co(Format(dr2("importe"), "#0.00####"))

                    Next

                    E_Impuestos.AppendChild(E_NODO_RETENCIONES2)

                End If

                If TotalImpuestosTrasladados <> "" Then
                    cad_org = cad_org & "|" & texto_co(TotalImpuestosTrasladados)

                End If

                ' Closes the chain with a double pipe, which matches the "||" at its start.
                cad_org = cad_org & "||"

                trd2.Dispose()
                trd2 = Nothing

                ' Sellando

                SQLtext = "UPDATE facturas SET cadenaOriginal = " & General.textoDB(cad_org) & " WHERE Id = " & folio
                ' The original string is saved before sealing, so it stays stored even when
                ' sealing fails and the method returns False.
                General.ejecutarSQL(SQLtext)

                ' The seal is computed from cad_org as accumulated in memory, not from the XML
                ' file. Any later change to the file text does not affect it.
                Dim Sello As String = sellar(cad_org, numeroAprobacion)

                If Sello = "" Then
                    dbInfo.Close()
                    Return False
                End If

                SQLtext = "UPDATE facturas SET sello = " & General.textoDB(Sello) & ", xml = " & General.textoDB(cRfc_E & "_" & cNombre_E & cNombre_F & ".xml") & " WHERE Id = " & folio
                General.ejecutarSQL(SQLtext)

                E_Comprobante.SetAttribute("sello", Sello)
                doc.AppendChild(decl)

                ' Añadiendo los elementos al documento
                ' Emision

                E_Emisor.AppendChild(E_Direccion)
                ' Children are nested at assembly time: DomicilioFiscal and then ExpedidoEn under
                ' Emisor. The Emisor, Receptor, Conceptos and Impuestos nodes are then placed
                ' under the root in that order.
                E_Emisor.AppendChild(E_DireccionEx)
                E_Comprobante.AppendChild(E_Emisor)

                ' Receptor
                E_Receptor.AppendChild(R_Direccion)
                ' Receptor gets its Domicilio before being attached. Conceptos and Impuestos
                ' follow it under the root.
                E_Comprobante.AppendChild(E_Receptor)

                ' Conceptos
                E_Comprobante.AppendChild(E_Conceptos)

                ' impuestos
                E_Comprobante.AppendChild(E_Impuestos)

                doc.AppendChild(E_Comprobante)

                ' The output folder comes from the branch settings and is joined by plain
                ' concatenation. It must therefore already end with a path separator.
                doc.Save(General.empresa.Sucursal.salida_XML & cRfc_E & "_" & cNombre_E & cNombre_F & ".xml")

                Dim xStrCad As String
                xStrCad = My.Computer.FileSystem.ReadAllText(General.empresa.Sucursal.salida_XML & cRfc_E & "_" & cNombre_E & cNombre_F & ".xml")

                ' The saved text is re-read, and every occurrence of the substring is rewritten
                ' with the xsi prefix before the file is overwritten. This is a plain text
                ' replacement over the whole file, not an XML edit.
                xStrCad = xStrCad.Replace("schemaLocation", "xsi:schemaLocation")

                My.Computer.FileSystem.WriteAllText(General.empresa.Sucursal.salida_XML & cRfc_E & "_" & cNombre_E & cNombre_F & ".xml", xStrCad, False)

                ' The final path is left in the shared field for code that runs after this method.
                archivo_xml = General.empresa.Sucursal.salida_XML & cRfc_E & "_" & cNombre_E & cNombre_F & ".xml"


            Else
                ' A missing invoice row returns False without any message or database change.
                dbInfo.Close()
                Return False
            End If

            dbInfo.Close()

            Return True


        Catch ex As Exception
            ' The reader may already be closed when the error happens, so it is closed only if
            ' still open. The error is then reported through errorLocal and False is returned,
            ' while any earlier database updates or file writes remain.
            If dbInfo IsNot Nothing AndAlso Not dbInfo.IsClosed Then dbInfo.Close()
            General.errorLocal("Error en la aplicación.", ex)

            Return False
        End Try

    End Function


#End Region


End Module
