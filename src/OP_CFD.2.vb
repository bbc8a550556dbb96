Imports JaldaRel.General
Imports System.Xml
Imports System.Xml.Linq
Imports ThoughtWorks.QRCode.Codec
Imports Microsoft.Office.Interop

Partial Module OP_CFD
    ''' <summary>
    ''' Reads a CFD XML file and builds, in the module-level SQLfacturas, the body of an INSERT into
    ''' facturas. It also fills module-level arrays with one SQL fragment per concept, part, customs
    ''' entry, withholding and transferred tax. It returns True with copia = -1 when a new invoice
    ''' is ready, and True with copia set to the stored Id when the folio was already loaded. It
    ''' returns True with copia = -88 when a cancelled document matches a stored record, and False
    ''' after any message or exception.
    ''' </summary>
    Public Function cargar_XML(ByVal rutaArchivo As String, ByRef copia As Integer) As Boolean
        Dim Id As Integer
        Dim SQL As String
        Dim pedidosAddenda As String
        Dim ventasAddenda As Boolean
        Dim oID As String
        Dim i As Integer
        Dim IDxml As String
        Dim iCancel As Integer
        Dim monedaXML As String
        Dim notaCred As Boolean
        Dim s As Integer
        Dim serie As String
        Dim destinos As String
        ' The counters are module-level and would otherwise keep values from a previous file, so
        ' they are reset before any array is filled.
        max_conceptos = 0
        max_informacionaduanera = 0
        max_parte = 0
        max_informacionaduaneraparte = 0
        max_retencion = 0
        max_traslados = 0

        ' MXN is the currency kept when no addenda supplies a currency attribute.
        monedaXML = "MXN"
        ventasAddenda = False
        notaCred = False
        pedidosAddenda = ""
        cargar_XML = False
        Dim direcCol As String

        Dim demo As Boolean
        Dim tipoC As String
        Dim tipC As Decimal = 1
        ' -1 is what the caller sees when a new invoice is built; the early-return paths below
        ' overwrite it.
        copia = -1

        Dim XMLdoc As XElement
        Dim XMLcomprobante, XMLemisor, XMLreceptor, XMLDFE, XMLEE, RRecepcion, XMLConceptos, XMLConcepto, XMLimpuestos, XMLmoneda As XElement
        Dim XMLaddenda1, XMLaddenda2, XMLaddndea3 As XElement
        Dim XMLinfoaduanera, XMLcpredial As XElement
        Dim XMLparte, XMLinfoaduaneraparte As XElement
        Dim XMLretenciones, XMLretencion, XMLtraslados, XMLtraslado As XElement
        Dim fechaNota As Date
        Try
            ' Set before the load so that a failure while opening or parsing the file reports this
            ' message.
            cadenaError = "Se generó un error al tratar de abrir el archivo de origen XML."

            ' demo switches the whole run between test and real data. Lookups filter on series
            ' that start with PRUEBA or exclude them, the series gets a "PRUEBA " prefix, and the
            ' issuer RFC is replaced by a fixed test value.
            demo = obtenervalorsistema(nom_estacion, "modoPrueba")

            ' XElement.Load makes XMLdoc the root element itself, so its attributes are read
            ' directly with XMLdoc.@name and its children with Elements.
            XMLdoc = XElement.Load(rutaArchivo)
            'dimensionar las matrices según el número de elementos del documento
            Dim maxElementos As Integer = XMLdoc.DescendantsAndSelf().Count() + 1
            ' Every counted item is a distinct descendant element and the root is never counted,
            ' so each counter stays below maxElementos. The slot counter + 1, used for the end
            ' marker, therefore still fits. Index 0 is never filled because the counters are
            ' incremented before use.
            ReDim mat_conceptos(maxElementos)
            ' In the two-column arrays, column 1 holds the parent's running number and column 2
            ' the SQL fragment.
            ReDim mat_informacionaduanera(maxElementos, 2)
            ReDim mat_parte(maxElementos, 2)
            ReDim mat_informacionaduaneraparte(maxElementos, 2)
            ReDim mat_retencion(maxElementos)
            ReDim mat_traslados(maxElementos)

            ' SQLfacturas collects the column fragments for the facturas row; the INSERT prefix is
            ' only added once everything has succeeded.
            SQLfacturas = ""

            If demo = False Then
                ' The default duplicate check looks for a stored invoice whose ventaOriginal
                ' equals this folio. Backslashes and single quotes are doubled before the folio is
                ' placed between the quotes of the LIKE literal, the same treatment given to every
                ' XML or configuration value put into a query here.
                SQL = "SELECT Id FROM facturas WHERE serie NOT LIKE 'PRUEBA%' AND ventaOriginal LIKE '" & Replace(Replace(XMLdoc.@folio.ToString(), "\", "\\"), "'", "''") & "'"
            Else
                SQL = "SELECT Id FROM facturas WHERE serie LIKE 'PRUEBA%' AND ventaOriginal LIKE '" & Replace(Replace(XMLdoc.@folio.ToString(), "\", "\\"), "'", "''") & "'"
            End If

            ' Para las Notas de creditos
            For Each XMLaddenda1 In XMLdoc.Elements("{http://www.sat.gob.mx/cfd/2}Addenda")
                ' A NotaDeCredito addenda turns the document into a credit note. Its fields go to
                ' add* columns, and its Folio, not the invoice folio, decides the series, the
                ' number and the duplicate check.
                For Each XMLaddndea3 In XMLaddenda1.Elements("{http://www.sat.gob.mx/cfd/2}NotaDeCredito")
                    notaCred = True

                    SQLfacturas = SQLfacturas & construirSQL2("NotaDeCredito", "Numcli", "addNumcli", XMLaddndea3.@Numcli, True, 5)
                    SQLfacturas = SQLfacturas & construirSQL2("NotaDeCredito", "Folio", "nCredito", XMLaddndea3.@Folio, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("NotaDeCredito", "FechNota", "fechaNC", XMLaddndea3.@FechNota, True, 3)
                    SQLfacturas = SQLfacturas & construirSQL2("NotaDeCredito", "currency", "addcurrency", XMLaddndea3.@currency, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("NotaDeCredito", "currencyFunction", "addcurrencyFunction", XMLaddndea3.@currencyFunction, True, 6)
                    ' @currency yields Nothing when the attribute is absent, and If then keeps the
                    ' previous monedaXML (MXN by default).
                    monedaXML = If(XMLaddndea3.@currency, monedaXML)

                    ' Characters 2 to 7 of the credit-note folio become the number. Assigning to
                    ' the Integer s drops leading zeros, so "AB001234" gives 1234. A Folio shorter
                    ' than eight characters throws and ends in the Catch.
                    s = XMLaddndea3.@Folio.ToString().Substring(2, 6)
                    ' The first two characters pick the series through the "SSN" + prefix setting;
                    ' for "AB001234" the key is "SSNAB".
                    serie = General.obtenervalorsistema("SSN" & XMLaddndea3.@Folio.ToString().Substring(0, 2))

                    ' For credit notes the comprobante date column takes FechNota, which is why
                    ' the XML fecha is added further down only when notaCred is False.
                    SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "fecha", "fecha", XMLaddndea3.@FechNota, False, 3)

                    If demo = False Then
                        ' This replaces the ventaOriginal lookup, so a credit note is checked for
                        ' duplicates by nCredito. With several NotaDeCredito elements, the query
                        ' from the last one is the one run.
                        SQL = "SELECT Id FROM facturas WHERE serie NOT LIKE 'PRUEBA%' AND nCredito LIKE '" & Replace(Replace(XMLaddndea3.@Folio, "\", "\\"), "'", "''") & "'"
                    Else
                        SQL = "SELECT Id FROM facturas WHERE serie LIKE 'PRUEBA%' AND nCredito LIKE '" & Replace(Replace(XMLaddndea3.@Folio, "\", "\\"), "'", "''") & "'"
                    End If
                Next
            Next

            ' Pedido addenda are read only when no credit note was found, so one document never
            ' gets both sets of addenda columns.
            If notaCred = False Then
                For Each XMLaddenda2 In XMLdoc.Elements("{http://www.sat.gob.mx/cfd/2}Addenda")
                    ' The flag is set for any Addenda element, even one without a Pedido child,
                    ' and that is enough to add "addenda = 1".
                    ventasAddenda = True

                    For Each XMLaddndea3 In XMLaddenda2.Elements("{http://www.sat.gob.mx/cfd/2}Pedido")
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "Numcli", "addNumcli", XMLaddndea3.@Numcli, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "Ordcli", "addOrdcli", XMLaddndea3.@Ordcli, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "Numped", "addNumped", XMLaddndea3.@Numped, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "Fechped", "addFechped", XMLaddndea3.@Fechped, True, 4)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "FechVencimiento", "addFechVencimiento", XMLaddndea3.@FechVencimiento, True, 4)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "currency", "addcurrency", XMLaddndea3.@currency, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "currencyFunction", "addcurrencyFunction", XMLaddndea3.@currencyFunction, True, 6)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "ViaEmbarque", "addViaEmbarque", XMLaddndea3.@ViaEmbarque, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "Consig1", "addConsig1", XMLaddndea3.@Consig1, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "Consig2", "addConsig2", XMLaddndea3.@Consig2, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "Consig3", "addConsig3", XMLaddndea3.@Consig3, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "Consig4", "addConsig4", XMLaddndea3.@Consig4, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "AgteVta", "addAgteVta", XMLaddndea3.@AgteVta, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "ComDocCl", "addComDocCl", XMLaddndea3.@ComDocCl, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "ComDocZv", "addComDocZv", XMLaddndea3.@ComDocZv, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "ComDocUp", "addComDocUp", XMLaddndea3.@ComDocUp, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "Tcanfac", "addTcanfac", XMLaddndea3.@Tcanfac, True, 2)
                        SQLfacturas = SQLfacturas & construirSQL2("Pedido", "Mail", "addMail", XMLaddndea3.@Mail, True, 2)

                        monedaXML = If(XMLaddndea3.@currency, monedaXML)

                        ' destinatariosAddenda is module-level, so it is the Mail list of the last
                        ' Pedido that remains when the method ends.
                        destinatariosAddenda = Trim(XMLaddndea3.@Mail)

                        If destinatariosAddenda <> "" Then
                            ' i is the count CountSubStr returns for ";" in the list; zero is
                            ' taken to mean a single entry.
                            i = CountSubStr(destinatariosAddenda, ";")

                            If i = 0 Then
                                ' A single entry "a" becomes "a<a>;", the same shape the loop
                                ' below gives each entry.
                                destinatariosAddenda = destinatariosAddenda & "<" & destinatariosAddenda & ">;"
                            Else
                                destinos = ""
                                ' For the list "a;b", i is 1 and the loop runs for pieces 1 and 2,
                                ' building "a<a>;b<b>;".
                                For k As Integer = 1 To i + 1
                                    destinos = destinos & GetSubStr(destinatariosAddenda, ";", k) & "<" & GetSubStr(destinatariosAddenda, ";", k) & ">;"
                                Next
                                destinatariosAddenda = destinos
                            End If
                        End If

                    Next
                Next

                If ventasAddenda = True Then
                    ' This literal ends in ", " like the other fragments, so the two-character
                    ' trim at the end stays correct.
                    SQLfacturas = SQLfacturas & "addenda = 1, "
                End If
            End If

            ' Runs whichever lookup was assigned last: ventaOriginal for invoices, nCredito for
            ' credit notes. An Id of 0 is treated below as not stored yet.
            Id = CInt(ejecutarSQLregresar(SQL))

            IDxml = Id.ToString

            'Verifica si ya fue cancelada
            If Trim(XMLdoc.@tipoDeComprobante.ToString.ToUpper()) = "CANCELADA" Then
                ' copia carries -88 to mark the cancellation case, whichever branch follows.
                copia = -88

                ' A cancellation succeeds only for a document already stored, and it returns True
                ' without building any SQL.
                If CInt(IDxml) <> 0 Then
                    XMLdoc = Nothing
                    cargar_XML = True
                    Exit Function
                Else
                    MsgBox("No es posible cancelar un comprobante que no se ha emitido electrónicamente.", MsgBoxStyle.Exclamation, nombrePrograma)
                    cargar_XML = False
                    Exit Function
                End If
            End If

            ' verifica si ya fue migrado'
            If CInt(IDxml) <> 0 Then
                ' The document is already loaded, so copia returns the stored Id and no SQL is
                ' built; loading the same file twice does not produce a second insert.
                copia = CInt(IDxml)
                cargar_XML = True
                Exit Function
            Else
                If notaCred = False Then
                    ' Same folio split as for credit notes, but over the comprobante folio and the
                    ' "SSF" + prefix setting.
                    s = XMLdoc.@folio.ToString.Substring(2, 6)
                    serie = General.obtenervalorsistema("SSF" & XMLdoc.@folio.ToString.Substring(0, 2))
                End If

            End If

            ' An empty series ends the load before any data is extracted, and the message names
            ' the folio prefix that lacks a series.
            If serie = "" Then
                MsgBox("El sistema está configurado para un control de series por sucursal. La sucursal " & XMLdoc.@folio.ToString.Substring(0, 2) & " no tiene asignada ninguna serie. Configure una serie para esta sucursal antes de continuar.", MsgBoxStyle.Exclamation, nombrePrograma)
                cargar_XML = False
                Exit Function
            End If

            ' From here on, an exception is reported as a data-extraction error rather than a
            ' file-open error.
            cadenaError = "Error en la extracción de datos del archivo XML. Posible error en sintaxis"

            If demo = True Then
                ' The prefix makes the stored series match the 'PRUEBA%' filters that the
                ' test-mode lookups above rely on.
                serie = "PRUEBA " & serie
            End If

            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "serie", "serie", serie, True, 1, 1, 30)

            ' venta stores the integer number s, while ventaOriginal keeps the full folio text
            ' that the lookup at the top searches on a later run.
            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "venta", "venta", s.ToString(), False, 5)
            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "ventaOriginal", "ventaOriginal", XMLdoc.@folio.ToString(), False, 2)

            'si no esta configurada la serie por sucursal
            If serie = "" Then

                'Verifica si es el primer folio del sistema'
                If IsDBNull(ejecutarSQLregresar("SELECT MAX(folio) as lastid FROM facturas")) Then
                    Id = "0"
                Else
                    Id = CInt(ejecutarSQLregresar("SELECT MAX(folio) as lastid FROM facturas"))
                End If

                Id = Id + 1
                oID = Id.ToString
                oID = s.ToString()
                SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "folio", "folio", oID, False, 6)

            Else
                'Verifica si es el primer folio del sistema de la sucursal'
                If IsDBNull(ejecutarSQLregresar("SELECT MAX(folio) as lastid FROM facturas WHERE serie LIKE '" & Replace(Replace(serie, "\", "\\"), "'", "''") & "'")) Then
                    Id = "0"
                Else
                    Id = CInt(ejecutarSQLregresar("SELECT MAX(folio) as lastid FROM facturas WHERE serie LIKE '" & Replace(Replace(serie, "\", "\\"), "'", "''") & "'"))
                End If

                Id = Id + 1
                oID = Id.ToString
                ' The folio column receives s, the number cut from the XML folio, for example 1234
                ' for "AB001234".
                oID = s.ToString()
                SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "folio", "folio", oID, False, 6)


            End If

            Dim xFecha As Date

            ' fecha is laid out as year-month-day, a separator and the time. Positions 0-3, 5-6,
            ' 8-9 and 11-18 are reordered into "day-month-year time" before CDate, so a shorter
            ' fecha throws into the Catch.
            xFecha = CDate(XMLdoc.@fecha.Substring(8, 2) & "-" & XMLdoc.@fecha.Substring(5, 2) & "-" & XMLdoc.@fecha.Substring(0, 4) & " " & XMLdoc.@fecha.Substring(11, 8))

            If notaCred = False Then
                SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "fecha", "fecha", XMLdoc.@fecha, False, 3)
            End If

            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "formaDePago", "formaDePago", XMLdoc.@formaDePago, False, 2)
            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "condicionesDePago", "condicionesDePago", XMLdoc.@condicionesDePago, True, 2)
            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "subTotal", "subTotal", XMLdoc.@subTotal, False, 6)
            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "descuento", "descuento", XMLdoc.@descuento, True, 6)
            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "motivoDescuento", "motivoDescuento", XMLdoc.@motivoDescuento, True, 2)
            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "total", "total", XMLdoc.@total, False, 6)

            ' A blank or missing metodoDePago is stored as "No Identificado"; Trim of Nothing
            ' gives "", so both cases take this branch.
            If Trim(XMLdoc.@metodoDePago) = "" Then
                SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "metodoDePago", "metodoDePago", "No Identificado", True, 2)
            Else
                SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "metodoDePago", "metodoDePago", XMLdoc.@metodoDePago, True, 2)
            End If


            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "tipoDeComprobante", "tipoDeComprobante", XMLdoc.@tipoDeComprobante, False, 2)
            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "NumCtaPago", "NumCtaPago", XMLdoc.@NumCtaPago, True, 2)
            ' The fiscal regime and the version come from the company settings, not from the XML.
            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "RegimenFiscal", "RegimenFiscal", empresa.regimen_fiscal, False, 2)
            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "version", "version", empresa.version, False, 2)
            ' tipC is set to 1 at its declaration and never changed, so TipoCambio is always
            ' stored as 1.
            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "TipoCambio", "TipoCambio", tipC.ToString(), False, 2)
            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "moneda", "moneda", monedaXML, False, 2)

            'Seleccinar moneda para expresar en letras importe
            Dim monedaL As String

            ' Only "USD" changes the word, but monedaL is passed only to numerosAletras, which
            ' runs for MXN.
            If Trim(monedaXML) = "USD" Then
                monedaL = "DOLARES"
            Else
                monedaL = "PESOS"
            End If

            ' The place of issue is built from the company's fiscal branch as municipality, ", ",
            ' state, rather than from the XML.
            SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "LugarExpedicion", "LugarExpedicion", empresa.sucursal_fiscal.e_municipio & ", " & empresa.sucursal_fiscal.e_estado, False, 2)

            ' These fixed Estado and proceso values go into every record this method builds.
            SQLfacturas = SQLfacturas & "Estado = 1, proceso = 10, "

            'EMISOR
            For Each XMLemisor In XMLdoc.Elements("{http://www.sat.gob.mx/cfd/2}Emisor")
                If demo = False Then
                    ' Outside test mode the issuer RFC and name come from the active license, not
                    ' from the XML Emisor attributes.
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor", "rfc", "E_rfc", licenciaActual.RFC, False, 1, 12, 13)
                Else
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor", "rfc", "E_rfc", "AAA010101AAA", False, 1, 12, 13)
                End If
                SQLfacturas = SQLfacturas & construirSQL2("Emisor", "nombre", "E_nombre", licenciaActual.Licenciatario, False, 2)

                '---Lugar de entidad y domicilio
                'Domicilio fiscal del emisor
                For Each XMLDFE In XMLemisor.Elements("{http://www.sat.gob.mx/cfd/2}DomicilioFiscal")
                    ' Because of the Exit For, only the first DomicilioFiscal is read. The same
                    ' pattern keeps only the first Emisor, ExpedidoEn, Receptor, Domicilio,
                    ' Conceptos and Impuestos.
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_DF", "calle", "E_UF_calle", XMLDFE.@calle, False, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_DF", "noExterior", "E_UF_noExterior", XMLDFE.@noExterior, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_DF", "noInterior", "E_UF_noInterior", XMLDFE.@noInterior, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_DF", "colonia", "E_UF_colonia", XMLDFE.@colonia, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_DF", "localidad", "E_UF_localidad", XMLDFE.@localidad, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_DF", "referencia", "E_UF_referencia", XMLDFE.@referencia, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_DF", "municipio", "E_UF_municipio", XMLDFE.@municipio, False, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_DF", "estado", "E_UF_estado", XMLDFE.@estado, False, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_DF", "pais", "E_UF_pais", XMLDFE.@pais, False, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_DF", "codigoPostal", "E_UF_codigoPostal", XMLDFE.@codigoPostal, False, 2)
                    Exit For
                Next

                'Lugar donde expide la factura
                For Each XMLEE In XMLemisor.Elements("{http://www.sat.gob.mx/cfd/2}ExpedidoEn")
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_EE", "calle", "E_EE_calle", XMLEE.@calle, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_EE", "noExterior", "E_EE_noExterior", XMLEE.@noExterior, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_EE", "noInterior", "E_EE_noInterior", XMLEE.@noInterior, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_EE", "colonia", "E_EE_colonia", XMLEE.@colonia, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_EE", "localidad", "E_EE_localidad", XMLEE.@localidad, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_EE", "referencia", "E_EE_referencia", XMLEE.@referencia, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_EE", "municipio", "E_EE_municipio", XMLEE.@municipio, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_EE", "estado", "E_EE_estado", XMLEE.@estado, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_EE", "pais", "E_EE_pais", XMLEE.@pais, False, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Emisor_EE", "codigoPostal", "E_EE_codigoPostal", XMLEE.@codigoPostal, True, 2)
                    Exit For
                Next
                Exit For
            Next

            'Receptor
            For Each XMLreceptor In XMLdoc.Elements("{http://www.sat.gob.mx/cfd/2}Receptor")
                ' Unlike the issuer, the receiver's RFC, name and address come straight from the
                ' XML.
                SQLfacturas = SQLfacturas & construirSQL2("Receptor", "rfc", "R_rfc", XMLreceptor.@rfc, False, 1, 12, 13)
                SQLfacturas = SQLfacturas & construirSQL2("Receptor", "nombre", "R_nombre", XMLreceptor.@nombre, True, 2)

                '---Lugar de entidad y domicilio
                'Domicilio fiscal del receptor
                For Each RRecepcion In XMLreceptor.Elements("{http://www.sat.gob.mx/cfd/2}Domicilio")
                    SQLfacturas = SQLfacturas & construirSQL2("Receptor_D", "calle", "R_DM_calle", RRecepcion.@calle, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Receptor_D", "noInterior", "R_DM_noInterior", RRecepcion.@noInterior, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Receptor_D", "colonia", "R_DM_colonia", RRecepcion.@colonia, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Receptor_D", "localidad", "R_DM_localidad", RRecepcion.@localidad, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Receptor_D", "referencia", "R_DM_referencia", RRecepcion.@referencia, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Receptor_D", "municipio", "R_DM_municipio", RRecepcion.@municipio, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Receptor_D", "estado", "R_DM_estado", RRecepcion.@estado, True, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Receptor_D", "pais", "R_DM_pais", RRecepcion.@pais, False, 2)
                    SQLfacturas = SQLfacturas & construirSQL2("Receptor_D", "codigoPostal", "R_DM_codigoPostal", RRecepcion.@codigoPostal, True, 2)
                    Exit For
                Next

                Exit For

            Next

            'Conceptos
            For Each XMLConceptos In XMLdoc.Elements("{http://www.sat.gob.mx/cfd/2}Conceptos")

                'Conceptos
                For Each XMLConcepto In XMLConceptos.Elements("{http://www.sat.gob.mx/cfd/2}Concepto")
                    ' The counter is incremented before use, so the first concept lands in slot 1.
                    max_conceptos += 1
                    mat_conceptos(max_conceptos) = ""

                    'Datos base
                    mat_conceptos(max_conceptos) = mat_conceptos(max_conceptos) & construirSQL2("Concepto", "cantidad", "cantidad", XMLConcepto.@cantidad, False, 6)
                    mat_conceptos(max_conceptos) = mat_conceptos(max_conceptos) & construirSQL2("Concepto", "unidad", "unidad", XMLConcepto.@unidad, True, 2)
                    mat_conceptos(max_conceptos) = mat_conceptos(max_conceptos) & construirSQL2("Concepto", "noIdentificacion", "noIdentificacion", XMLConcepto.@noIdentificacion, True, 2)
                    mat_conceptos(max_conceptos) = mat_conceptos(max_conceptos) & construirSQL2("Concepto", "descripcion", "descripcion", XMLConcepto.@descripcion, False, 2)
                    mat_conceptos(max_conceptos) = mat_conceptos(max_conceptos) & construirSQL2("Concepto", "valorUnitario", "valorUnitario", XMLConcepto.@valorUnitario, False, 6)
                    mat_conceptos(max_conceptos) = mat_conceptos(max_conceptos) & construirSQL2("Concepto", "importe", "importe", XMLConcepto.@importe, True, 6)

                    'Informacion aduanera
                    For Each XMLinfoaduanera In XMLConcepto.Elements("{http://www.sat.gob.mx/cfd/2}informacionaduanera")
                        max_informacionaduanera += 1
                        ' Column 1 records the current concept number, which ties each customs
                        ' entry back to its concept; two entries under concept 3 both carry 3.
                        mat_informacionaduanera(max_informacionaduanera, 1) = max_conceptos
                        mat_informacionaduanera(max_informacionaduanera, 2) = ""
                        mat_informacionaduanera(max_informacionaduanera, 2) = mat_informacionaduanera(max_informacionaduanera, 2) & construirSQL2("informacionaduanera", "numero", "numero", XMLinfoaduanera.@numero, False, 2)
                        mat_informacionaduanera(max_informacionaduanera, 2) = mat_informacionaduanera(max_informacionaduanera, 2) & construirSQL2("informacionaduanera", "fecha", "fecha", XMLinfoaduanera.@fecha, False, 4)
                        mat_informacionaduanera(max_informacionaduanera, 2) = mat_informacionaduanera(max_informacionaduanera, 2) & construirSQL2("informacionaduanera", "aduana", "aduana", XMLinfoaduanera.@aduana, False, 2)
                    Next

                    'Cuenta Predial
                    For Each XMLcpredial In XMLConcepto.Elements("{http://www.sat.gob.mx/cfd/2}CuentaPredial")
                        ' The property account number is appended to the concept's own fragment
                        ' instead of going to a separate array.
                        mat_conceptos(max_conceptos) = mat_conceptos(max_conceptos) & construirSQL2("CuentaPredial", "numero", "CP_numero", XMLcpredial.@numero, False, 2)
                    Next

                    'Partes'
                    For Each XMLparte In XMLConcepto.Elements("{http://www.sat.gob.mx/cfd/2}Parte")
                        max_parte += 1
                        ' A part links to its concept the same way. Customs entries of a part then
                        ' link to max_parte, the part's running number across all concepts, not
                        ' its position within its own concept.
                        mat_parte(max_parte, 1) = max_conceptos
                        mat_parte(max_parte, 2) = ""
                        mat_parte(max_parte, 2) = mat_parte(max_parte, 2) & construirSQL2("Parte", "cantidad", "cantidad", XMLparte.@cantidad, False, 6)
                        mat_parte(max_parte, 2) = mat_parte(max_parte, 2) & construirSQL2("Parte", "unidad", "unidad", XMLparte.@unidad, True, 2)
                        mat_parte(max_parte, 2) = mat_parte(max_parte, 2) & construirSQL2("Parte", "noIdentificacion", "noIdentificacion", XMLparte.@noIdentificacion, True, 2)
                        mat_parte(max_parte, 2) = mat_parte(max_parte, 2) & construirSQL2("Parte", "descripcion", "descripcion", XMLparte.@descripcion, False, 2)
                        mat_parte(max_parte, 2) = mat_parte(max_parte, 2) & construirSQL2("Parte", "valorUnitario", "valorUnitario", XMLparte.@valorUnitario, True, 6)
                        mat_parte(max_parte, 2) = mat_parte(max_parte, 2) & construirSQL2("Parte", "importe", "importe", XMLparte.@importe, True, 6)

                        'InformaciOn Aduanera de Partes
                        For Each XMLinfoaduaneraparte In XMLparte.Elements("{http://www.sat.gob.mx/cfd/2}informacionaduanera")
                            max_informacionaduaneraparte += 1
                            mat_informacionaduaneraparte(max_informacionaduaneraparte, 1) = max_parte
                            mat_informacionaduaneraparte(max_informacionaduaneraparte, 2) = ""
                            mat_informacionaduaneraparte(max_informacionaduaneraparte, 2) = mat_informacionaduaneraparte(max_informacionaduaneraparte, 2) & construirSQL2("Parte IA", "numero", "numero", XMLinfoaduaneraparte.@numero, False, 2)
                            mat_informacionaduaneraparte(max_informacionaduaneraparte, 2) = mat_informacionaduaneraparte(max_informacionaduaneraparte, 2) & construirSQL2("Parte IA", "fecha", "fecha", XMLinfoaduaneraparte.@fecha, False, 4)
                            mat_informacionaduaneraparte(max_informacionaduaneraparte, 2) = mat_informacionaduaneraparte(max_informacionaduaneraparte, 2) & construirSQL2("Parte IA", "aduana", "aduana", XMLinfoaduaneraparte.@aduana, False, 2)
                        Next


                    Next


                Next

                ' After the last concept, the next slot of each array is cleared and its parent
                ' column set to "0", marking where the filled entries end. These markers are
                ' written only when a Conceptos element exists.
                mat_conceptos(max_conceptos + 1) = ""
                mat_informacionaduanera(max_informacionaduanera + 1, 1) = "0"
                mat_informacionaduanera(max_informacionaduanera + 1, 2) = ""
                mat_parte(max_parte + 1, 1) = "0"
                mat_parte(max_parte + 1, 2) = ""
                mat_informacionaduaneraparte(max_informacionaduaneraparte + 1, 1) = "0"
                mat_informacionaduaneraparte(max_informacionaduaneraparte + 1, 2) = ""
                Exit For

            Next

            'IMPUESTOS'

            For Each XMLimpuestos In XMLdoc.Elements("{http://www.sat.gob.mx/cfd/2}Impuestos")
                ' The tax totals go onto the facturas row, while each individual withholding and
                ' transfer goes into its own array.
                SQLfacturas = SQLfacturas & construirSQL2("Impuestos", "totalImpuestosRetenidos", "I_totalImpuestosRetenidos", XMLimpuestos.@totalImpuestosRetenidos, True, 6)
                SQLfacturas = SQLfacturas & construirSQL2("Impuestos", "totalImpuestosTrasladados", "I_totalImpuestosTrasladados", XMLimpuestos.@totalImpuestosTrasladados, True, 6)
                'Retenciones
                For Each XMLretenciones In XMLimpuestos.Elements("{http://www.sat.gob.mx/cfd/2}Retenciones")
                    For Each XMLretencion In XMLretenciones.Elements("{http://www.sat.gob.mx/cfd/2}Retencion")
                        ' Withholdings and transfers have no parent column; each entry is a single
                        ' fragment.
                        max_retencion += 1
                        mat_retencion(max_retencion) = ""
                        mat_retencion(max_retencion) = mat_retencion(max_retencion) & construirSQL2("Retencion", "impuesto", "impuesto", XMLretencion.@impuesto, False, 2)
                        mat_retencion(max_retencion) = mat_retencion(max_retencion) & construirSQL2("Retencion", "importe", "importe", XMLretencion.@importe, False, 6)
                    Next
                Next

                'Traslados
                For Each XMLtraslados In XMLimpuestos.Elements("{http://www.sat.gob.mx/cfd/2}Traslados")
                    For Each XMLtraslado In XMLtraslados.Elements("{http://www.sat.gob.mx/cfd/2}Traslado")
                        max_traslados += 1
                        mat_traslados(max_traslados) = ""
                        mat_traslados(max_traslados) = mat_traslados(max_traslados) & construirSQL2("Traslado", "impuesto", "impuesto", XMLtraslado.@impuesto, False, 2)
                        mat_traslados(max_traslados) = mat_traslados(max_traslados) & construirSQL2("Traslado", "tasa", "tasa", XMLtraslado.@tasa, False, 6)
                        mat_traslados(max_traslados) = mat_traslados(max_traslados) & construirSQL2("Traslado", "importe", "importe", XMLtraslado.@importe, False, 6)
                    Next
                Next
                Exit For

            Next

            ' These lines sit outside the Impuestos loop, so the end markers exist even when the
            ' document has no taxes.
            mat_retencion(max_retencion + 1) = ""
            mat_traslados(max_traslados + 1) = ""

            If monedaXML = "MXN" Then
                ' The amount in words is added only for MXN and USD; any other currency leaves
                ' totalLetra out of the record.
                SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "", "totalLetra", numerosAletras(CDec(XMLdoc.@total.ToString()), monedaL), True, 2)
            End If

            If monedaXML = "USD" Then
                ' USD uses its own conversion routine, which takes no currency word.
                SQLfacturas = SQLfacturas & construirSQL2("Comprobante", "", "totalLetra", numerosAletrasUsd(CDec(XMLdoc.@total.ToString())), True, 2)
            End If

            XMLdoc = Nothing

        Catch ex As Exception
            ' errorLocal receives whichever cadenaError was current, so the message shows whether
            ' opening or extracting failed.
            errorLocal(cadenaError, ex)
            cargar_XML = False
            Exit Function
        End Try

        ' Only the complete path reaches this point; the early returns leave SQLfacturas as an
        ' unprefixed fragment list. The last two characters are cut to match the ", " that literal
        ' fragments such as "addenda = 1, " end with, and then the INSERT prefix is added.
        SQLfacturas = SQLfacturas.Substring(0, SQLfacturas.Length - 2)
        SQLfacturas = "INSERT INTO facturas SET " & SQLfacturas
        cargar_XML = True
    End Function

End Module
