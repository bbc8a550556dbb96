Imports System.Xml
Imports System.Xml.Linq

''' <summary>
''' Windows form that loads an XML invoice file, shows it indented in TextBox1 and lists each
''' attribute it reads in ListView1. cargar_Click turns the attributes into SQL fragments of the
''' form "campo = valor, ", and guardar_Click inserts them all inside one transaction. The
''' module-level arrays use 1-based indexes and leave index 0 unused, and each max_* counter holds
''' the number of filled entries. The two-column arrays keep the 1-based index of the parent element
''' in column 1 and the SQL fragment in column 2.
''' </summary>
Public Class cargarXML
    ''' <summary>
    ''' Holds the comma-separated pairs for the Comprobante header, the issuer, the receiver and the
    ''' tax totals. cargar_Click prefixes "INSERT INTO facturas SET " to it, and guardar_Click runs
    ''' that statement first so its generated id can be given to the child rows.
    ''' </summary>
    Dim SQLfacturas As String
    'matriz para guardar el SQL de los conceptos
    Dim mat_conceptos(100) As String, max_conceptos As Integer = 0
    'matriz para guardar el SQL de la información aduanera vinculada a un concepto
    Dim mat_informacionaduanera(100, 2) As String, max_informacionaduanera As Integer = 0
    'matriz para guardar el SQL de las partes de un concepto
    Dim mat_parte(100, 2) As String, max_parte As Integer = 0
    'matriz para guardar el SQL de la información aduanera vinculada a una parte
    Dim mat_informacionaduaneraparte(100, 2) As String, max_informacionaduaneraparte As Integer = 0
    'matriz para guardar el SQL de la retenciones
    Dim mat_retencion(100) As String, max_retencion As Integer = 0
    'matriz para guardar el SQL de la traslados
    Dim mat_traslados(100) As String, max_traslados As Integer = 0

    ''' <summary>
    ''' Opens the file dialog at the path already typed, so picking again starts from the last
    ''' choice. Only an OK result copies the chosen name back into rutaArchivo.
    ''' </summary>
    Private Sub ActConfigLocation_Click(ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles buscar.Click

        ' Any runtime error while setting up or showing the dialog moves on to the next statement
        ' instead of reaching the user, so a failure here leaves the path unchanged.
        On Error Resume Next

        With OpenFileDialog1
            .DefaultExt = "xml"
            .FileName = rutaArchivo.Text
            .Filter = "XML Files (*.xml)|*.xml|All Files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Archivo XML a cargar..."

            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            rutaArchivo.Text = .FileName
        End With

    End Sub

    ''' <summary>
    ''' Reads the file twice: XmlDocument for the indented display and XElement for extraction.
    ''' Every construirSQL call first adds a grid row, so after a validation failure the last row in
    ''' ListView1 is the attribute that failed. When an exception is thrown, the method exits early
    ''' and SQLfacturas keeps whatever was built up to that point.
    ''' </summary>
    Private Sub cargar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cargar.Click
        Dim xmlDoc As New System.Xml.XmlDocument

        ListView1.Items.Clear()
        TextBox1.Text = ""

        'inicializar los contadores
        max_conceptos = 0
        ' guardar_Click loops from 1 up to these counters, so resetting them makes a second load
        ' overwrite the previous file's entries instead of appending after them.
        max_informacionaduanera = 0
        max_parte = 0
        max_informacionaduaneraparte = 0
        max_retencion = 0
        max_traslados = 0

        'cargar el archivo para almacenarlo en el control
        Try
            ' A missing or malformed file is reported here and the method returns before any array
            ' or SQL is touched.
            xmlDoc.Load(rutaArchivo.Text)
            Dim stringWriter As New System.IO.StringWriter
            ' Serializes the loaded document again with indentation so TextBox1 shows a readable
            ' copy, whatever the original file's formatting was.
            Dim xmlTextWriter As New XmlTextWriter(stringWriter)
            xmlTextWriter.Formatting = System.Xml.Formatting.Indented
            xmlDoc.WriteTo(xmlTextWriter)
            xmlTextWriter.Flush()
            TextBox1.Text = stringWriter.ToString
        Catch ex As Exception
            General.errorLocal("No fué posible abrir el archivo en la ruta que especificó", ex)
            Exit Sub
        End Try

        'leer documento en XElement
        Dim factura As XElement = XElement.Load(rutaArchivo.Text)

        'dimensionar las matrices según el número de elementos del documento
        Dim maxElementos As Integer = factura.DescendantsAndSelf().Count() + 1
        ' Each concepto, parte, customs entry, retention or transfer is one element, so the total
        ' number of elements is an upper bound for every counter. The +1 leaves room for the
        ' closing entry written at max+1. For example, 20 elements give indexes 0..21, so even 20
        ' conceptos fit with their closing entry at 21. ReDim without Preserve also discards the
        ' previous file's fragments.
        ReDim mat_conceptos(maxElementos)
        ReDim mat_informacionaduanera(maxElementos, 2)
        ReDim mat_parte(maxElementos, 2)
        ReDim mat_informacionaduaneraparte(maxElementos, 2)
        ReDim mat_retencion(maxElementos)
        ReDim mat_traslados(maxElementos)

        Try

            ' construirSQL clears this message at its start and sets it before each check that can
            ' fail, so on a failed load the message usually names the failing field instead of
            ' this text.
            General.cadenaError = "Error en la extración de datos del archivo XML. Posible error en sintaxis"
            'Datos de la cabecera del documento

            SQLfacturas = ""
            ' The arguments are the grid label, the attribute, the database column, the value,
            ' whether it is optional, the type code (see construirSQL), and min/max length, which
            ' only type 1 uses. Here serie is optional trimmed text of 1 to 10 characters. A
            ' missing attribute comes back from .@ as Nothing and is treated as empty.
            SQLfacturas &= construirSQL("Comprobante", "serie", "serie", factura.@serie, True, 1, 1, 10)
            SQLfacturas &= construirSQL("Comprobante", "folio", "folio", factura.@folio, False, 6, 0, 0)
            SQLfacturas &= construirSQL("Comprobante", "fecha", "fecha", factura.@fecha, False, 3, 0, 0)
            SQLfacturas &= construirSQL("Comprobante", "sello", "sello", factura.@sello, False, 2, 0, 0)
            ' Type 5 values go through CInt, so a non-integer noAprobacion or anoAprobacion stops
            ' the load.
            SQLfacturas &= construirSQL("Comprobante", "noAprobacion", "noAprobacion", factura.@noAprobacion, False, 5, 0, 0)
            SQLfacturas &= construirSQL("Comprobante", "anoAprobacion", "anoAprobacion", factura.@anoAprobacion, False, 5, 0, 0)
            SQLfacturas &= construirSQL("Comprobante", "formaDePago", "formaDePago", factura.@formaDePago, False, 2, 0, 0)
            ' min and max are both 20, so a present noCertificado must be exactly 20 characters
            ' long once trimmed.
            SQLfacturas &= construirSQL("Comprobante", "noCertificado", "noCertificado", factura.@noCertificado, False, 1, 20, 20)
            SQLfacturas &= construirSQL("Comprobante", "certificado", "certificado", factura.@certificado, True, 2, 0, 0)
            SQLfacturas &= construirSQL("Comprobante", "condicionesDePago", "condicionesDePago", factura.@condicionesDePago, True, 2, 0, 0)
            SQLfacturas &= construirSQL("Comprobante", "subTotal", "subTotal", factura.@subTotal, False, 6, 0, 0)
            SQLfacturas &= construirSQL("Comprobante", "descuento", "descuento", factura.@descuento, True, 6, 0, 0)
            SQLfacturas &= construirSQL("Comprobante", "motivoDescuento", "motivoDescuento", factura.@motivoDescuento, True, 2, 0, 0)
            SQLfacturas &= construirSQL("Comprobante", "total", "total", factura.@total, False, 6, 0, 0)
            SQLfacturas &= construirSQL("Comprobante", "metodoDePago", "metodoDePago", factura.@metodoDePago, True, 2, 0, 0)
            SQLfacturas &= construirSQL("Comprobante", "tipoDeComprobante", "tipoDeComprobante", factura.@tipoDeComprobante, False, 2, 0, 0)

            'Datos del emisor
            For Each emisor In factura.Elements("{http://www.sat.gob.mx/cfd/2}Emisor")

                ' The RFC must be 12 or 13 characters after trimming, and it is required.
                SQLfacturas &= construirSQL("Emisor", "rfc", "E_rfc", emisor.@rfc, False, 1, 12, 13)
                SQLfacturas &= construirSQL("Emisor", "nombre", "E_nombre", emisor.@nombre, False, 2, 0, 0)

                For Each DomicilioFiscal In emisor.Elements("{http://www.sat.gob.mx/cfd/2}DomicilioFiscal")
                    SQLfacturas &= construirSQL("Emisor_DF", "calle", "E_UF_calle", DomicilioFiscal.@calle, False, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_DF", "noExterior", "E_UF_noExterior", DomicilioFiscal.@noExterior, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_DF", "noInterior", "E_UF_noInterior", DomicilioFiscal.@noInterior, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_DF", "colonia", "E_UF_colonia", DomicilioFiscal.@colonia, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_DF", "localidad", "E_UF_localidad", DomicilioFiscal.@localidad, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_DF", "referencia", "E_UF_referencia", DomicilioFiscal.@referencia, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_DF", "municipio", "E_UF_municipio", DomicilioFiscal.@municipio, False, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_DF", "estado", "E_UF_estado", DomicilioFiscal.@estado, False, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_DF", "pais", "E_UF_pais", DomicilioFiscal.@pais, False, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_DF", "codigoPostal", "E_UF_codigoPostal", DomicilioFiscal.@codigoPostal, False, 2, 0, 0)
                    ' Only the first DomicilioFiscal is read. A second one would otherwise add
                    ' duplicate column assignments to the same INSERT.
                    Exit For
                Next

                ' Every ExpedidoEn field is optional except pais, so an ExpedidoEn element without
                ' pais stops the load.
                For Each ExpedidoEn In emisor.Elements("{http://www.sat.gob.mx/cfd/2}ExpedidoEn")
                    SQLfacturas &= construirSQL("Emisor_EE", "calle", "E_EE_calle", ExpedidoEn.@calle, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_EE", "noExterior", "E_EE_noExterior", ExpedidoEn.@noExterior, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_EE", "noInterior", "E_EE_noInterior", ExpedidoEn.@noInterior, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_EE", "colonia", "E_EE_colonia", ExpedidoEn.@colonia, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_EE", "localidad", "E_EE_localidad", ExpedidoEn.@localidad, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_EE", "referencia", "E_EE_referencia", ExpedidoEn.@referencia, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_EE", "municipio", "E_EE_municipio", ExpedidoEn.@municipio, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_EE", "estado", "E_EE_estado", ExpedidoEn.@estado, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_EE", "pais", "E_EE_pais", ExpedidoEn.@pais, False, 2, 0, 0)
                    SQLfacturas &= construirSQL("Emisor_EE", "codigoPostal", "E_EE_codigoPostal", ExpedidoEn.@codigoPostal, True, 2, 0, 0)
                    Exit For
                Next
                ' Only the first Emisor is read, so the header statement gets one set of E_
                ' columns.
                Exit For
            Next

            'Datos del receptor
            For Each receptor In factura.Elements("{http://www.sat.gob.mx/cfd/2}Receptor")
                ' The receiver's RFC has the same 12 to 13 character rule as the issuer's, but the
                ' name (R_nombre) is optional here.
                SQLfacturas &= construirSQL("Receptor", "rfc", "R_rfc", receptor.@rfc, False, 1, 12, 13)
                SQLfacturas &= construirSQL("Receptor", "nombre", "R_nombre", receptor.@nombre, True, 2, 0, 0)
                For Each Domicilio In receptor.Elements("{http://www.sat.gob.mx/cfd/2}Domicilio")
                    SQLfacturas &= construirSQL("Receptor_D", "calle", "R_DM_calle", Domicilio.@calle, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Receptor_D", "noExterior", "R_DM_noExterior", Domicilio.@noExterior, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Receptor_D", "noInterior", "R_DM_noInterior", Domicilio.@noInterior, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Receptor_D", "colonia", "R_DM_colonia", Domicilio.@colonia, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Receptor_D", "localidad", "R_DM_localidad", Domicilio.@localidad, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Receptor_D", "referencia", "R_DM_referencia", Domicilio.@referencia, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Receptor_D", "municipio", "R_DM_municipio", Domicilio.@municipio, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Receptor_D", "estado", "R_DM_estado", Domicilio.@estado, True, 2, 0, 0)
                    SQLfacturas &= construirSQL("Receptor_D", "pais", "R_DM_pais", Domicilio.@pais, False, 2, 0, 0)
                    SQLfacturas &= construirSQL("Receptor_D", "codigoPostal", "R_DM_codigoPostal", Domicilio.@codigoPostal, True, 2, 0, 0)
                    Exit For
                Next
                ' Only the first Receptor is read, for the same single-row reason as the Emisor
                ' loop.
                Exit For
            Next

            'Datos de los diferentes conceptos
            For Each componente In factura.Elements("{http://www.sat.gob.mx/cfd/2}Conceptos")
                'Datos del concepto
                For Each m_concepto In componente.Elements("{http://www.sat.gob.mx/cfd/2}Concepto")
                    ' The counter is incremented before use, so the first concepto lands at index
                    ' 1 and index 0 stays unused.
                    max_conceptos += 1
                    mat_conceptos(max_conceptos) = ""
                    mat_conceptos(max_conceptos) &= construirSQL("Concepto", "cantidad", "cantidad", m_concepto.@cantidad, False, 6, 0, 0)
                    mat_conceptos(max_conceptos) &= construirSQL("Concepto", "unidad", "unidad", m_concepto.@unidad, True, 2, 0, 0)
                    mat_conceptos(max_conceptos) &= construirSQL("Concepto", "noIdentificacion", "noIdentificacion", m_concepto.@noIdentificacion, True, 2, 0, 0)
                    mat_conceptos(max_conceptos) &= construirSQL("Concepto", "descripcion", "descripcion", m_concepto.@descripcion, False, 2, 0, 0)
                    mat_conceptos(max_conceptos) &= construirSQL("Concepto", "valorUnitario", "valorUnitario", m_concepto.@valorUnitario, False, 6, 0, 0)
                    mat_conceptos(max_conceptos) &= construirSQL("Concepto", "importe", "importe", m_concepto.@importe, True, 6, 0, 0)

                    'Datos de la informacionaduanera
                    For Each informacionaduanera In m_concepto.Elements("{http://www.sat.gob.mx/cfd/2}informacionaduanera")
                        max_informacionaduanera += 1
                        ' Stores the 1-based position of the owning concepto as text.
                        ' guardar_Click converts it back and looks up that concepto's database id
                        ' in iConceptos. For example, two customs entries under the second
                        ' concepto both get "2".
                        mat_informacionaduanera(max_informacionaduanera, 1) = CStr(max_conceptos)
                        mat_informacionaduanera(max_informacionaduanera, 2) = ""
                        mat_informacionaduanera(max_informacionaduanera, 2) &= construirSQL("informacionaduanera", "numero", "numero", informacionaduanera.@numero, False, 2, 0, 0)
                        ' Type 4 passes the trimmed text straight to General.fechaDB; an empty
                        ' result is rejected because the field is required.
                        mat_informacionaduanera(max_informacionaduanera, 2) &= construirSQL("informacionaduanera", "fecha", "fecha", informacionaduanera.@fecha, False, 4, 0, 0)
                        mat_informacionaduanera(max_informacionaduanera, 2) &= construirSQL("informacionaduanera", "aduana", "aduana", informacionaduanera.@aduana, False, 2, 0, 0)
                    Next

                    'Datos de la CuentaPredial
                    For Each CuentaPredial In m_concepto.Elements("{http://www.sat.gob.mx/cfd/2}CuentaPredial")
                        ' CuentaPredial is appended to the concepto's own fragment under
                        ' CP_numero, so it is stored in the same conceptos row instead of a
                        ' separate table.
                        mat_conceptos(max_conceptos) &= construirSQL("CuentaPredial", "numero", "CP_numero", CuentaPredial.@numero, False, 2, 0, 0)
                    Next

                    'Datos de las diferentes partes
                    For Each parte In m_concepto.Elements("{http://www.sat.gob.mx/cfd/2}Parte")
                        max_parte += 1
                        ' Links the parte to its concepto by position, the same way the customs
                        ' entries of a concepto are linked.
                        mat_parte(max_parte, 1) = CStr(max_conceptos)
                        mat_parte(max_parte, 2) = ""
                        mat_parte(max_parte, 2) &= construirSQL("Parte", "cantidad", "cantidad", parte.@cantidad, False, 6, 0, 0)
                        mat_parte(max_parte, 2) &= construirSQL("Parte", "unidad", "unidad", parte.@unidad, True, 2, 0, 0)
                        mat_parte(max_parte, 2) &= construirSQL("Parte", "noIdentificacion", "noIdentificacion", parte.@noIdentificacion, True, 2, 0, 0)
                        mat_parte(max_parte, 2) &= construirSQL("Parte", "descripcion", "descripcion", parte.@descripcion, False, 2, 0, 0)
                        mat_parte(max_parte, 2) &= construirSQL("Parte", "valorUnitario", "valorUnitario", parte.@valorUnitario, True, 6, 0, 0)
                        mat_parte(max_parte, 2) &= construirSQL("Parte", "importe", "importe", parte.@importe, True, 6, 0, 0)

                        'Datos de la informacionaduanera de la parte
                        For Each informacionaduaneraparte In parte.Elements("{http://www.sat.gob.mx/cfd/2}informacionaduanera")
                            max_informacionaduaneraparte += 1
                            ' Stores the position of the owning parte (not the concepto), which
                            ' guardar_Click resolves through iParte after the partes are inserted.
                            mat_informacionaduaneraparte(max_informacionaduaneraparte, 1) = CStr(max_parte)
                            mat_informacionaduaneraparte(max_informacionaduaneraparte, 2) = ""
                            ' "Parte IA" is only the grid label; the table and columns used come
                            ' from guardar_Click and the campo argument.
                            mat_informacionaduaneraparte(max_informacionaduaneraparte, 2) &= construirSQL("Parte IA", "numero", "numero", informacionaduaneraparte.@numero, False, 2, 0, 0)
                            mat_informacionaduaneraparte(max_informacionaduaneraparte, 2) &= construirSQL("Parte IA", "fecha", "fecha", informacionaduaneraparte.@fecha, False, 4, 0, 0)
                            mat_informacionaduaneraparte(max_informacionaduaneraparte, 2) &= construirSQL("Parte IA", "aduana", "aduana", informacionaduaneraparte.@aduana, False, 2, 0, 0)
                        Next
                    Next

                Next

                'marcar la llave de cierre del SQL para los arreglos si no hay información aduanera o una parte
                mat_conceptos(max_conceptos + 1) = ""
                ' Writes a closing entry just past the last filled index, with parent "0" and
                ' empty SQL. The insert loops stop at the max_* counters and never read it. These
                ' lines only run when a Conceptos element exists.
                mat_informacionaduanera(max_informacionaduanera + 1, 1) = "0"
                mat_informacionaduanera(max_informacionaduanera + 1, 2) = ""
                mat_parte(max_parte + 1, 1) = "0"
                mat_parte(max_parte + 1, 2) = ""
                mat_informacionaduaneraparte(max_informacionaduaneraparte + 1, 1) = "0"
                mat_informacionaduaneraparte(max_informacionaduaneraparte + 1, 2) = ""

                ' Only the first Conceptos container is processed.
                Exit For
            Next

            'Datos de las retenciones
            For Each impuestos In factura.Elements("{http://www.sat.gob.mx/cfd/2}Impuestos")
                ' Both totals are optional decimals; when absent they become an unquoted NULL
                ' instead of a quoted empty string.
                SQLfacturas &= construirSQL("Impuestos", "totalImpuestosRetenidos", "I_totalImpuestosRetenidos", impuestos.@totalImpuestosRetenidos, True, 6, 0, 0)
                SQLfacturas &= construirSQL("Impuestos", "totalImpuestosTrasladados", "I_totalImpuestosTrasladados", impuestos.@totalImpuestosTrasladados, True, 6, 0, 0)

                'Datos de los impuestos retenidos
                For Each retenciones In impuestos.Elements("{http://www.sat.gob.mx/cfd/2}Retenciones")
                    'Datos de la retención
                    For Each retencion In retenciones.Elements("{http://www.sat.gob.mx/cfd/2}Retencion")
                        ' Retentions and transfers have no parent index, because guardar_Click
                        ' links them straight to the invoice id.
                        max_retencion += 1
                        mat_retencion(max_retencion) = ""
                        mat_retencion(max_retencion) &= construirSQL("Retencion", "impuesto", "impuesto", retencion.@impuesto, False, 2, 0, 0)
                        mat_retencion(max_retencion) &= construirSQL("Retencion", "importe", "importe", retencion.@importe, False, 6, 0, 0)
                    Next
                Next

                'Datos de los impuestos trasladados
                For Each traslados In impuestos.Elements("{http://www.sat.gob.mx/cfd/2}Traslados")
                    'Datos del traslado
                    For Each traslado In traslados.Elements("{http://www.sat.gob.mx/cfd/2}Traslado")
                        max_traslados += 1
                        mat_traslados(max_traslados) = ""
                        mat_traslados(max_traslados) &= construirSQL("Traslado", "impuesto", "impuesto", traslado.@impuesto, False, 2, 0, 0)
                        ' tasa is parsed as a decimal like the amounts, so a non-numeric rate
                        ' stops the load.
                        mat_traslados(max_traslados) &= construirSQL("Traslado", "tasa", "tasa", traslado.@tasa, False, 6, 0, 0)
                        mat_traslados(max_traslados) &= construirSQL("Traslado", "importe", "importe", traslado.@importe, False, 6, 0, 0)
                    Next
                Next
                ' Only the first Impuestos element is processed.
                Exit For

            Next

            'marcar la llave de cierre del SQL para los arreglos si no hay retención o traslado
            mat_retencion(max_retencion + 1) = ""
            mat_traslados(max_traslados + 1) = ""

        Catch ex As Exception
            ' Any exception from extraction, including the ArgumentException thrown by
            ' construirSQL and conversion errors, ends here. The Save button is not enabled on
            ' this path.
            General.errorLocal(General.cadenaError, ex)
            Exit Sub
        End Try


        'limpiar supresor de valores nulos de la información capturada
        SQLfacturas = SQLfacturas.Substring(0, SQLfacturas.Length - 2)
        SQLfacturas = "INSERT INTO facturas SET " & SQLfacturas

        ' Only the header statement is shown; the child fragments stay in the arrays until
        ' guardar_Click builds them.
        TextBox1.Text &= Environment.NewLine & Environment.NewLine & SQLfacturas
        TextBox1.Text &= Environment.NewLine & Environment.NewLine
        ' Saving is enabled only after extraction finished without an exception.
        guardar.Enabled = True
    End Sub

    ''' <summary>
    ''' Logs the raw value in the grid, turns Nothing into "", trims it, and then checks and formats
    ''' it by tipo: 1 is length-checked text, 2 is text, 3 is date-time, 4 is date, 5 is integer, 6
    ''' is decimal. Missing required values raise ArgumentException. Failed CInt or CDec conversions
    ''' and too-short date strings raise their own exceptions, after cadenaError has been set to
    ''' name the column. The result always ends in ", ", which callers strip from the last fragment.
    ''' </summary>
    Private Function construirSQL(ByVal nodo As String, ByVal atributo As String, ByVal campo As String, ByVal valor As String, ByVal opcional As Boolean, ByVal tipo As Integer, ByVal min As Integer, ByVal max As Integer) As String
        'tipos de datos para la construcción del SQL
        '1=alfanumérico, le quita los espacios al inicio y al fin
        '2=alfanumérico, le deja los espacios al inicio y al final
        '3=fecha-tiempo
        '4=fecha
        '5=numérico entero
        '6=numérico decimal
        Dim retorno As String = ""

        'limpiar mensaje de error
        General.cadenaError = ""

        'escribir los datos del grid
        Dim lvi As ListViewItem
        ' The grid gets the value before trimming, so it shows exactly what the attribute
        ' contained.
        lvi = ListView1.Items.Add(nodo)
        lvi.SubItems.Add(atributo)
        lvi.SubItems.Add(valor)
        lvi = Nothing

        If String.IsNullOrEmpty(valor) Then valor = ""
        ' Trimming happens before the Select for every type code, so surrounding spaces never
        ' reach the SQL.
        valor = Trim(valor)

        'validar tipo de dato para la construción del SQL
        Select Case tipo
            Case 1
                If String.IsNullOrEmpty(Trim(valor)) And Not opcional Then
                    General.cadenaError = "Error en la validación de tipos del dato: " & campo
                    Throw New ArgumentException("Dato inválido o fuera de rango")
                End If

                ' The length range is checked only for non-empty values, so an optional empty
                ' value passes. For example, a 19-character noCertificado fails against
                ' min=max=20.
                If Not String.IsNullOrEmpty(valor) Then
                    If valor.Length < min Or valor.Length > max Then
                        General.cadenaError = "Error en la validación de tipos del dato: " & campo
                        Throw New ArgumentException("Dato inválido o fuera de rango")
                    End If
                End If

                ' Quoting and formatting the text for the database are left to General.textoDB.
                retorno = General.textoDB(valor)
            Case 2
                If String.IsNullOrEmpty(valor) And Not opcional Then
                    General.cadenaError = "Error en la validación de tipos del dato: " & campo
                    Throw New ArgumentException("Dato inválido o fuera de rango")
                End If

                retorno = General.textoDB(valor)
            Case 3
                General.cadenaError = "Error en la validación de tipos del dato: " & campo
                ' Reorders by fixed positions from the "yyyy-MM-ddTHH:mm:ss" layout into
                ' "dd-MM-yyyy HH:mm:ss"; for example "2010-05-17T13:45:00" becomes "17-05-2010
                ' 13:45:00". A value shorter than 19 characters makes Substring throw, and
                ' cadenaError already names the field when that happens.
                retorno = General.fechaTiempoDB(valor.Substring(8, 2) & "-" & valor.Substring(5, 2) & "-" & valor.Substring(0, 4) & " " & valor.Substring(11, 8))
                If String.IsNullOrEmpty(retorno) And Not opcional Then
                    General.cadenaError = "Error en la validación de tipos del dato: " & campo
                    Throw New ArgumentException("Dato inválido o fuera de rango")
                End If
            Case 4
                ' An empty result from General.fechaDB counts as a failure, but only for required
                ' fields.
                retorno = General.fechaDB(valor)
                If String.IsNullOrEmpty(retorno) And Not opcional Then
                    General.cadenaError = "Error en la validación de tipos del dato: " & campo
                    Throw New ArgumentException("Dato inválido o fuera de rango")
                End If
            Case 5
                If String.IsNullOrEmpty(valor) And Not opcional Then
                    General.cadenaError = "Error en la validación de tipos del dato: " & campo
                    Throw New ArgumentException("Dato inválido o fuera de rango")
                End If

                ' An optional empty integer is written as an unquoted NULL. Otherwise CInt parses
                ' the text, which rounds fractions to the nearest even integer ("2.5" becomes 2)
                ' and raises on non-numeric or overflowing input.
                If String.IsNullOrEmpty(valor) And opcional Then
                    retorno = "NULL"
                Else
                    General.cadenaError = "Error en la validación de tipos del dato: " & campo
                    retorno = CStr(CInt(valor))
                End If

            Case 6
                If String.IsNullOrEmpty(valor) And Not opcional Then
                    General.cadenaError = "Error en la validación de tipos del dato: " & campo
                    Throw New ArgumentException("Dato inválido o fuera de rango")
                End If

                ' An optional empty decimal is written as NULL. Otherwise CDec parses the text
                ' with the current culture, and CStr prints it back, keeping the scale, so
                ' "1500.50" stays "1500.50".
                If String.IsNullOrEmpty(valor) And opcional Then
                    retorno = "NULL"
                Else
                    General.cadenaError = "Error en la validación de tipos del dato: " & campo
                    retorno = CStr(CDec(valor))
                End If
        End Select

        ' Every fragment ends with ", " so fragments can simply be concatenated; the last
        ' separator is removed where the full statement is built.
        retorno = campo & " = " & retorno & ", "
        Return retorno
    End Function

    ''' <summary>
    ''' Inserts the invoice first, then the conceptos, their customs entries, the partes, the
    ''' partes' customs entries, the retentions and the transfers. This order is required because
    ''' each child statement needs an id read back from an earlier insert. All of it runs in one
    ''' transaction, and any exception reverts the whole save.
    ''' </summary>
    Private Sub guardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles guardar.Click
        Dim i, idFactura As Integer
        Dim sentencia As String
        'matriz para almacenar los id creados para los conceptos
        Dim iConceptos(max_conceptos) As Integer
        'matriz para almacenar los id creados para las partes
        Dim iParte(max_parte) As Integer

        'mensaje de error a mostrar si falla la grabación
        General.cadenaError = "Error al tratar de grabar datos en la base de datos"
        Try

            'empiezo la transacción de captura
            General.empezarTransac()

            'capturo las facturas
            General.ejecutarSQL(SQLfacturas)
            'obtengo el identificador de la factura generada
            idFactura = CInt(General.ejecutarSQLregresar("SELECT last_insert_id()"))

            'capturar los conceptos
            For i = 1 To max_conceptos
                'limpiar supresor de valores nulos de la información capturada
                sentencia = mat_conceptos(i).Substring(0, mat_conceptos(i).Length - 2)
                ' The foreign key is placed first, so the built statement reads "SET idfactura =
                ' n, cantidad = ...".
                sentencia = "INSERT INTO conceptos SET idfactura = " & CStr(idFactura) & ", " & sentencia
                General.ejecutarSQL(sentencia)
                'obtengo el identificador del concepto generado
                iConceptos(i) = CInt(General.ejecutarSQLregresar("SELECT last_insert_id()"))
            Next

            'capturar la información aduanera de los conceptos
            For i = 1 To max_informacionaduanera
                'limpiar supresor de valores nulos de la información capturada
                sentencia = mat_informacionaduanera(i, 2).Substring(0, mat_informacionaduanera(i, 2).Length - 2)
                ' The stored parent position picks the concepto id; for example a row whose column
                ' 1 is "2" gets the id saved in iConceptos(2).
                sentencia = "INSERT INTO informacionaduanera SET idConceptos = " & CStr(iConceptos(CInt(mat_informacionaduanera(i, 1)))) & ", " & sentencia
                General.ejecutarSQL(sentencia)
            Next

            'capturar las diferentes partes
            For i = 1 To max_parte
                'limpiar supresor de valores nulos de la información capturada
                sentencia = mat_parte(i, 2).Substring(0, mat_parte(i, 2).Length - 2)
                ' Partes are inserted after every concepto, so any parent position already has its
                ' id in iConceptos.
                sentencia = "INSERT INTO parte SET idconceptos = " & CStr(iConceptos(CInt(mat_parte(i, 1)))) & ", " & sentencia
                General.ejecutarSQL(sentencia)
                'obtengo el identificador de la parte generado
                iParte(i) = CInt(General.ejecutarSQLregresar("SELECT last_insert_id()"))
            Next

            'capturar la información aduanera de las partes
            For i = 1 To max_informacionaduaneraparte
                'limpiar supresor de valores nulos de la información capturada
                sentencia = mat_informacionaduaneraparte(i, 2).Substring(0, mat_informacionaduaneraparte(i, 2).Length - 2)
                ' Resolves the parte position through iParte, which the previous loop filled for
                ' positions 1..max_parte.
                sentencia = "INSERT INTO informacionaduaneraparte SET idParte = " & CStr(iParte(CInt(mat_informacionaduaneraparte(i, 1)))) & ", " & sentencia
                General.ejecutarSQL(sentencia)
            Next

            'capturar las retenciones
            For i = 1 To max_retencion
                'limpiar supresor de valores nulos de la información capturada
                sentencia = mat_retencion(i).Substring(0, mat_retencion(i).Length - 2)
                ' Retentions and transfers hang directly from the invoice, so they use idFactura
                ' instead of a parent position.
                sentencia = "INSERT INTO retencion SET idFactura = " & CStr(idFactura) & ", " & sentencia
                General.ejecutarSQL(sentencia)
            Next

            'capturar los traslados
            For i = 1 To max_traslados
                'limpiar supresor de valores nulos de la información capturada
                sentencia = mat_traslados(i).Substring(0, mat_traslados(i).Length - 2)
                sentencia = "INSERT INTO traslados SET idFactura = " & CStr(idFactura) & ", " & sentencia
                General.ejecutarSQL(sentencia)
            Next

            'confimo la transacción de captura
            General.confirmarTransac()
            ' Disabling after the commit keeps the same parsed data from being inserted again
            ' until another file is loaded.
            guardar.Enabled = False

            'mensaje de que todos los datos si se guardaron correctamente
            MsgBox("Datos guardados", MsgBoxStyle.Information, General.nombrePrograma)

        Catch ex As Exception
            ' Undoes every insert made since empezarTransac, so a failure partway through leaves
            ' none of the invoice's rows.
            General.revertirTransac()
            'desplegar el error grabado
            General.errorLocal(General.cadenaError, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Starts the form with no path, no text and no grid rows; Save keeps whatever state the
    ''' designer gave it until a load succeeds.
    ''' </summary>
    Private Sub cargarXML_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rutaArchivo.Text = ""
        TextBox1.Text = ""
        ListView1.Items.Clear()
    End Sub

End Class
