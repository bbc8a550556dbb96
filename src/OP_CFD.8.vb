' Turns one invoice row from the facturas table into a letter-size PDF with iTextSharp and writes
' it to the branch's output folder. Genera_PDF_base drives the work: it opens the document, lays
' out the invoice's concept rows page by page, and calls encabezado_base, cuadro_base,
' terminacion_base and pie_pagina_base to draw the header, item grid, totals and seal block, and
' footer of each page it finishes. These routines share the column widths col1x to col5x, maxy,
' co_y, sd_y and the page-count template template_n. template_n must exist before any footer is
' drawn. Each page's frame is drawn after its content, and the page total is written once, after
' the last page.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module OP_CFD


    ''' <summary>
    ''' Builds the PDF for invoice par_Id. Passing serie = "CANCELA" forces the cancelled watermark.
    ''' Because serie is ByRef, the caller gets back the invoice's own serie, or "" if generation
    ''' fails before that value is read.
    ''' </summary>
    Public Sub Genera_PDF_base(ByVal par_Id As Long, ByRef serie As String)
        Dim nombreDeArchivo As String = ""
        ' Bold Helvetica, used for the cancelled watermark and for the page total written into
        ' template_n at the end.
        Dim BaseRelleno As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim relleno As Boolean = False
        If serie = "CANCELA" Then
            relleno = True
        End If

        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        Dim registros As DataTable = crearTablaDatos(SQLtext)
        Dim registro As DataRow
        ' One pass per matching row; a lookup by Id normally yields a single row.
        For Each registro In registros.Rows
            ' Cleared first so that a failure before the row's serie is read leaves the caller's
            ' serie empty.
            serie = ""
            Dim doc_var As New Document(PageSize.LETTER)
            Dim pdfGenerado As Boolean = False
            Try
                ' A blank or "VACIO" serie is left out of the file name. For example, RFC
                ' "abc010101xyz", serie "A" and folio 15 give "ABC010101XYZ_A_15", and with serie
                ' "VACIO" they give "ABC010101XYZ_15". "PRUEBA VACIO" is not matched here, so it
                ' stays in the name.
                If Trim(registro.Item("serie").ToString) = "" Or Trim(registro.Item("serie").ToString) = "VACIO" Then
                    nombreDeArchivo = registro.Item("E_rfc").ToString.ToUpper & "_" & registro.Item("folio").ToString
                Else
                    nombreDeArchivo = registro.Item("E_rfc").ToString.ToUpper & "_" & registro.Item("serie").ToString & "_" & registro.Item("folio").ToString
                End If
                ' FileMode.Create overwrites any earlier PDF with the same name.
                Dim wri_var As PdfWriter = escritorPDF(doc_var, New FileStream(empresa.Sucursal.salida_PDF & nombreDeArchivo & ".pdf", FileMode.Create))
                'metadatos...
                doc_var.AddTitle("Comprobante Fiscal Digital - CFD.")
                serie = registro.Item("serie").ToString
                doc_var.AddSubject("Folio: " & registro.Item("serie").ToString & " " & registro.Item("folio").ToString)
                doc_var.AddCreator("Facturador Digital. Sistemas Contoso")
                doc_var.AddAuthor(dbRazonSocial)
                ' Title, subject, creator and author are set before Open because iText writes the
                ' document info when the document is opened.
                doc_var.Open()  'abrimos el documento
                Dim cb As PdfContentByte = wri_var.directContent

                ' A 50x50 placeholder that every footer places next to "de". It is filled with the
                ' final page count only after all pages exist, so each page shows the same total.
                template_n = cb.CreateTemplate(50, 50)
                ' Runs before any layout that reads maxy, the column widths or the block heights.
                calculamaxy_base(cb, registro)

                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & registro.Item("Id").ToString
                Dim conceptos As DataTable = crearTablaDatos(SQLtext)
                Dim concepto As DataRow
                Dim BaseCFDv2 As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
                Dim MyFont4 As New Font(BaseCFDv2, 8, Font.NORMAL)
                Dim ct As New ColumnText(cb)
                Dim LineWidth As Single = 580
                Dim texto As String

                cb.ResetRGBColorFill()
                cb.ResetRGBColorStroke()
                ' The watermark is drawn once, before the rows, so it lands only on the first
                ' page. It is 68-point text centred at (313, 390) and rotated 30 degrees.
                If relleno Or registro("Estado").ToString = "0" Then
                    cb.BeginText()
                    cb.SetFontAndSize(BaseRelleno, 68)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "C A N C E L A D A", 313, 390, 30)
                    cb.EndText()
                End If
                For Each concepto In conceptos.Rows
                    ' The description column lies inside the third grid column with 3 points of
                    ' padding on each side. LineWidth serves as the column's top edge, not as a
                    ' width.
                    ct.SetSimpleColumn(26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, LineWidth, 10.5, Element.ALIGN_LEFT)
                    texto = concepto("descripcion").ToString
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & concepto("Id").ToString
                    Dim InfoConcepto As DataTable = crearTablaDatos(SQLtext)
                    Dim infconcepto As DataRow
                    For Each infconcepto In InfoConcepto.Rows
                        texto &= vbLf & "Número: " & infconcepto.Item("numero").ToString & ", Fecha: " & Format(CDate(infconcepto.Item("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & infconcepto.Item("aduana").ToString & "."
                    Next
                    ct.AddText(New Phrase(0, texto, MyFont4))
                    ' Go(True) only simulates the layout, so the description's height can be
                    ' measured before anything is drawn for this row.
                    ct.Go(True)

                    ' 31 is the bottom edge of the full-height grid box. If the measured text
                    ' would end below it, the current page is closed with its header, grid and
                    ' footer, and the row starts again at the top of a new page.
                    If ct.getYLine() - 2 < 31 Then '' si no puedo mostrar toda la informacion del renglon..
                        Call encabezado_base(doc_var, cb, registro)
                        Call cuadro_base(cb, 26, 31, 580, 610)

                        Call pie_pagina_base(doc_var, cb, registro, wri_var)
                        doc_var.NewPage()
                        ' 580 sits just below the grid's 22.5-point header band (610 - 22.5 =
                        ' 587.5).
                        LineWidth = 580
                    End If
                    'cantidad
                    ct.SetSimpleColumn(29, 10, 26 + col1x - 3, LineWidth, 10.5, Element.ALIGN_CENTER)
                    ' For example, a quantity of 1234.5 prints as "1,234.5". Unit prices always
                    ' show three decimals and amounts always show two.
                    texto = Format(CDec(concepto("cantidad").ToString), "#,##0.##")
                    ct.AddText(New Phrase(0, texto, MyFont4))
                    ' The quantity, unit, price and amount columns all start at the same top edge,
                    ' LineWidth, so a row's cells line up.
                    ct.Go()
                    'unidad
                    ct.SetSimpleColumn(26 + col1x + 3, 10, 26 + col1x + col2x - 3, LineWidth, 10.5, Element.ALIGN_CENTER)
                    texto = concepto("unidad").ToString
                    ct.AddText(New Phrase(0, texto, MyFont4))
                    ct.Go()
                    'valorUnitario
                    ct.SetSimpleColumn(26 + col1x + col2x + col3x + 3, 10, 26 + col1x + col2x + col3x + col4x - 3, LineWidth, 10.5, Element.ALIGN_RIGHT)
                    texto = Format(CDec(concepto("valorUnitario").ToString), "#,##0.000")
                    ct.AddText(New Phrase(0, texto, MyFont4))
                    ct.Go()
                    'importe
                    ct.SetSimpleColumn(26 + col1x + col2x + col3x + col4x + 3, 10, 26 + col1x + col2x + col3x + col4x + col5x - 3, LineWidth, 10.5, Element.ALIGN_RIGHT)
                    texto = Format(CDec(concepto("importe").ToString), "#,##0.00")
                    ct.AddText(New Phrase(0, texto, MyFont4))
                    ct.Go()
                    'descripcion
                    ct.SetSimpleColumn(26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, LineWidth, 10.5, Element.ALIGN_LEFT)
                    ' The description is rebuilt and drawn for real this time. The simulated pass
                    ' above did not write it.
                    texto = concepto("descripcion").ToString

                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & concepto("Id").ToString
                    InfoConcepto = crearTablaDatos(SQLtext)
                    For Each infconcepto In InfoConcepto.Rows
                        texto &= vbLf & "Número: " & infconcepto.Item("numero").ToString & ", Fecha: " & Format(CDate(infconcepto.Item("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & infconcepto.Item("aduana").ToString & "."
                    Next
                    ct.AddText(New Phrase(0, texto, MyFont4))
                    ct.Go()
                    ' The next row starts 2 points below where this description ended. For
                    ' example, if it ended at y 540, the next row's top is 538. Only the
                    ' description's end point sets the row height.
                    LineWidth = ct.getYLine() - 2
                Next
                'analizamos si debemos pasar el sello a otra hoja...
                If ct.getYLine() - 2 < maxy + 70 Then '' si no puedo mostrar toda la informacion de mi encabezado  del sello en esta hoja 70 es aproximadamente el alto del bloque de la terminacion del cfd
                    'mandamos a imprimir la hoja para bajo y nos preparamos en la misma para poner el sello...
                    Call encabezado_base(doc_var, cb, registro)
                    Call cuadro_base(cb, 26, 31, 580, 610)

                    Call pie_pagina_base(doc_var, cb, registro, wri_var)
                    doc_var.NewPage()
                    Call encabezado_base(doc_var, cb, registro)
                    ' On the page that carries the totals, the grid stops at maxy so the totals
                    ' and seal block fits below it.
                    Call cuadro_base(cb, 26, maxy, 580, 610)
                    Call terminacion_base(doc_var, cb, registro)  'en esta hoja nada mas va lo del sello ..
                    Call pie_pagina_base(doc_var, cb, registro, wri_var)

                Else  'si alcanzo en esta hoja para generar el sello...
                    Call encabezado_base(doc_var, cb, registro)
                    Call cuadro_base(cb, 26, maxy, 580, 610)
                    Call terminacion_base(doc_var, cb, registro)
                    Call pie_pagina_base(doc_var, cb, registro, wri_var)
                End If

                ' Written after the last page, so GetPageNumber gives the total page count. This
                ' fills the placeholder already placed on every page.
                template_n.BeginText()
                template_n.SetFontAndSize(BaseRelleno, 6)
                template_n.ShowText(wri_var.GetPageNumber.ToString)
                template_n.EndText()
                pdfGenerado = True
            Catch ex As Exception
                ' On any failure pdfGenerado stays False, so the database is not updated and the
                ' file is not opened.
                errorGeneral("Error al generar el archivo PDF", ex)
            End Try
            'actualizamos el campo de la base de datos con la direccion del pdf, asi sabemos cual fue el pdf usado para este comprobante
            SQLtext = "UPDATE facturas SET pdf = " & textoDB(nombreDeArchivo & ".pdf") & " WHERE Id = " & par_Id
            ' The name is stored only when generation succeeded. Only the bare file name is stored;
            ' the output folder is prepended only in archivo_pdf.
            If pdfGenerado Then ejecutarSQL(SQLtext)

            cerrarPDF(doc_var)
            doc_var.isOpen()

            ' archivo_pdf is set even when generation failed; only the opening of the file below
            ' depends on success.
            archivo_pdf = empresa.Sucursal.salida_PDF & nombreDeArchivo & ".pdf"
            ' The station setting is compared case-insensitively. Process.Start on a file path
            ' opens it in the program associated with .pdf.
            If pdfGenerado AndAlso obtenervalorsistema(nom_estacion, "mostrarPDF").ToUpper = "TRUE" Then
                Process.Start(archivo_pdf)
            End If
        Next

        registros.Dispose()

        registro = Nothing
    End Sub

    ''' <summary>
    ''' Draws the page header: the logo, the document title box, certificate data, issuer and
    ''' customer details, and the sale or credit-note reference. It is called once per finished
    ''' page.
    ''' </summary>
    Public Sub encabezado_base(ByRef doc_var As iTextSharp.text.Document, ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal registro As DataRow)
        ' A missing or unreadable logo only shows a warning, once per page, and the rest of the
        ' header is still drawn.
        Try
            Dim logo As Image = Image.getInstance(logoEmpresa)
            logo.SetAbsolutePosition(17, 681)
            logo.ScaleAbsolute(141.73, 99.211)
            doc_var.Add(logo)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & logoEmpresa, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try
        cb.SetLineWidth(2)
        ' The title box at the top right. The centred texts below use x 489.7, close to its
        ' horizontal middle.
        cb.Rectangle(400, 705, 180, 73.7)
        cb.ClosePathStroke()
        cb.BeginText()
        Dim BaseNegrita As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim BaseNormal As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.SetFontAndSize(BaseNegrita, 7)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "COMPROBANTE FISCAL DIGITAL", 489.7, 766, 0)
        cb.SetFontAndSize(BaseNegrita, 11)
        ' Any nCredito other than "0" marks the document as a credit note. The same test picks the
        ' NC/VENTA label and value further down.
        If registro("nCredito").ToString <> "0" Then
            cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "NOTA DE CREDITO No.", 489.7, 753.5, 0)
        Else
            cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "FACTURA No.", 489.7, 753.5, 0)
        End If
        ' The folio line depends on serie. "PRUEBA VACIO" prints "PRUEBA 15", "VACIO" prints "15"
        ' alone, and any other serie such as "A" prints "A 15".
        If registro("serie").ToString = "PRUEBA VACIO" Or registro("serie").ToString = "VACIO" Then
            If registro("serie").ToString = "PRUEBA VACIO" Then
                cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "PRUEBA " & registro("folio").ToString, 489.7, 742, 0)
            Else
                cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, registro("folio").ToString, 489.7, 742, 0)
            End If
        Else
            cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, registro("serie").ToString & " " & registro("folio").ToString, 489.7, 742, 0)
        End If
        cb.SetFontAndSize(BaseNormal, 4)
        cb.EndText()

        Dim ct As New ColumnText(cb)
        Dim FuenteNegrita8 As New Font(BaseNegrita, 8, Font.NORMAL)
        Dim FuenteNormal7 As New Font(BaseNormal, 7, Font.NORMAL)
        Dim FuenteNegrita6 As New Font(BaseNegrita, 6, Font.NORMAL)
        Dim FuenteNormal6 As New Font(BaseNormal, 6, Font.NORMAL)
        Dim texto As String

        ' Certificate data fills the lower part of the title box, under the three centred title
        ' lines.
        ct.SetSimpleColumn(400, 705, 580, 743, 10.5, Element.ALIGN_CENTER)
        texto = "No. CERTIFICADO: " & registro("noCertificado").ToString & vbLf
        texto &= "No. APROBACIÓN: " & registro("noAprobacion").ToString & vbLf
        texto &= "AÑO DE APROBACIÓN: " & registro("anoAprobacion").ToString
        ct.AddText(New Phrase(0, texto, FuenteNormal7))
        ct.Go()

        ct.SetSimpleColumn(181, 750, 393, 781.5, 10.5, Element.ALIGN_LEFT)
        ct.AddText(New Phrase(0, registro("E_nombre").ToString & vbLf, FuenteNegrita8))
        ct.Go()

        ' Issuer RFC and fiscal address sit under the issuer name in the band between the logo and
        ' the title box.
        ct.SetSimpleColumn(181, 587, 393, 760, 10.5, Element.ALIGN_LEFT)
        texto = "R.F.C.: " & registro("E_rfc").ToString & vbLf
        texto &= "Domicilio Fiscal: " & vbLf
        texto &= registro("E_UF_calle").ToString & " " & registro("E_UF_noExterior").ToString & " " & registro("E_UF_noInterior").ToString & ", " & registro("E_UF_colonia").ToString & vbLf
        texto &= registro("E_UF_localidad").ToString & ", " & registro("E_UF_municipio").ToString & "." & vbLf
        texto &= registro("E_UF_estado").ToString & ", " & registro("E_UF_pais").ToString & ", C.P.: " & registro("E_UF_codigoPostal").ToString
        ct.AddText(New Phrase(0, texto, FuenteNormal7))
        ct.Go()

        ' Labels and values are separate columns: bold labels at x 26–62 and values at x 66
        ' onward, each value starting with ": ".
        ct.SetSimpleColumn(26, 617, 62, 680, 10.5, Element.ALIGN_LEFT)
        texto = "FECHA:" & vbLf
        texto &= "NOMBRE: " & vbLf
        texto &= "R.F.C.: " & vbLf
        texto &= "DIRECCIÓN: " & vbLf
        ct.AddText(New Phrase(0, texto, FuenteNegrita6))
        ct.Go()

        ct.SetSimpleColumn(66, 617, 329, 680, 10.5, Element.ALIGN_LEFT)
        ' CDate parses the stored date with the current culture. The month is printed by name and
        ' in capitals.
        texto = ": " & Format(CDate(registro("fecha").ToString), "dd-MMMM-yyyy HH:mm:ss").ToUpper & vbLf
        texto &= ": " & registro("R_nombre").ToString & vbLf
        texto &= ": " & registro("R_rfc").ToString & vbLf
        ct.AddText(New Phrase(0, texto, FuenteNormal6))
        ct.Go()

        ' The address uses 8-point leading and a lower top edge so that its first line meets the
        ' fourth label. The labels, with leading 10.5 from top 680, have their fourth baseline at
        ' 638, and 646.5 - 8 = 638.5.
        ct.SetSimpleColumn(66, 600, 329, 646.5, 8, Element.ALIGN_LEFT)
        texto = ": " & Trim(registro("R_DM_calle").ToString & " " & registro("R_DM_noExterior").ToString & " " & registro("R_DM_noInterior").ToString & ", " & registro("R_DM_colonia").ToString) & vbLf
        texto &= ": " & Trim(registro("R_DM_localidad").ToString & " " & registro("R_DM_municipio").ToString) & vbLf
        texto &= ": " & Trim(registro("R_DM_estado").ToString & " " & registro("R_DM_pais").ToString & " " & registro("R_DM_codigoPostal").ToString) & vbLf
        ct.AddText(New Phrase(0, texto, FuenteNormal6))
        ct.Go()

        ct.SetSimpleColumn(340, 617, 376, 680, 10.5, Element.ALIGN_LEFT)
        ' A credit note shows its nCredito number; otherwise the original sale number is shown.
        ' Either value is followed by ".".
        If registro("nCredito").ToString <> "0" Then
            texto = "NC:" & vbLf
        Else
            texto = "VENTA:" & vbLf
        End If
        texto &= "TERMINOS:" & vbLf
        ct.AddText(New Phrase(0, texto, FuenteNegrita6))
        ct.Go()

        ct.SetSimpleColumn(380, 617, 587, 680, 10.5, Element.ALIGN_LEFT)
        If registro("nCredito").ToString <> "0" Then
            texto = registro("nCredito").ToString & "." & vbLf
        Else
            texto = registro("ventaOriginal").ToString & "." & vbLf
        End If
        texto &= registro("condicionesDePago").ToString & "." & vbLf
        ct.AddText(New Phrase(0, texto, FuenteNormal6))
        ct.Go()
    End Sub

    ''' <summary>
    ''' The amount withheld for one tax (ISR or IVA) in the invoice's retencion rows, 0 if none.
    ''' </summary>
    Public Function retenido(ByVal idFactura As Object, ByVal impuesto As String) As Decimal
        ' COALESCE turns "no matching rows" into 0 rather than DBNull, so CDec never sees a null.
        ' If an invoice has two ISR rows of 100 and 50, the result is 150. The ipcfdDB connection
        ' must already be open for ExecuteScalar to run.
        Using cmd As New MySql.Data.MySqlClient.MySqlCommand("SELECT COALESCE(SUM(importe), 0) FROM retencion WHERE idFactura = ?id AND impuesto = ?impuesto", ipcfdDB)
            cmd.Parameters.AddWithValue("?id", idFactura)
            cmd.Parameters.AddWithValue("?impuesto", impuesto)
            Return CDec(cmd.ExecuteScalar())
        End Using
    End Function

    ''' <summary>
    ''' Draws the closing block: extra image, authorisation and signature boxes, the boxed original
    ''' string and digital seal, the totals, and the total in words. Its heights come from co_y,
    ''' sd_y and maxy.
    ''' </summary>
    Public Sub terminacion_base(ByRef doc_var As iTextSharp.text.Document, ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal registro As DataRow)
        ' As with the logo, a missing extra image only shows a warning.
        Try
            Dim imagenExtra As Image = Image.getInstance(logoExtra)
            imagenExtra.SetAbsolutePosition(24, 33.5)
            imagenExtra.ScaleAbsolute(129.35, 71.86)
            doc_var.Add(imagenExtra)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & logoExtra, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try
        cb.SetLineWidth(1.6)
        ' The authorisations box sits beside the extra image, and the name/date/signature box sits
        ' at the right.
        cb.Rectangle(198, 33.5, 156, 71.86)
        cb.Rectangle(411, 64, 169, 41.36)
        cb.ClosePathStroke()
        cb.SetLineWidth(0.6)
        ' The original-string box starts at 108 and is co_y + 4 high. The seal box sits 9 points
        ' above it and is sd_y + 4 high. For example, with co_y = 20 and sd_y = 10, the boxes span
        ' 108–132 and 141–155.
        cb.Rectangle(26, 108, 554, co_y + 4)
        cb.Rectangle(26, 117 + co_y + 4, 554, sd_y + 4)
        cb.ClosePathStroke()
        cb.BeginText()
        Dim BaseNegrita As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim BaseNormal As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.SetFontAndSize(BaseNegrita, 6)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "AUTORIZACIONES", 276, 96, 0)
        cb.SetFontAndSize(BaseNegrita, 6)
        ' Each label sits 2 points above its box's top edge. With the example above, "SELLO
        ' DIGITAL." is at 157 and "CADENA ORIGINAL." is at 134, inside the 9-point gap.
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "SELLO DIGITAL.", 28, 108 + co_y + 4 + 9 + sd_y + 4 + 2, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "CADENA ORIGINAL.", 28, 108 + co_y + 4 + 2, 0)
        ' cfd_tipo "0" prints three total lines; any other value prints six, rising to maxy + 54:
        ' fees, IVA, their sum, and each withholding as the invoice's retencion rows hold it.
        ' Labels start 3 points into the fourth column, and amounts end 3 points before the right
        ' edge of the fifth.
        If cfd_tipo = "0" Then
            cb.SetFontAndSize(BaseNegrita, 7)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "SUB TOTAL:", 26 + col1x + col2x + col3x + 3, maxy + 24, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "I.V.A.:", 26 + col1x + col2x + col3x + 3, maxy + 14, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "TOTAL:", 26 + col1x + col2x + col3x + 3, maxy + 4, 0)
            cb.SetFontAndSize(BaseNormal, 7)
            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("subTotal").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 24, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 14, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("total").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 4, 0)
            cb.EndText()
        Else
            cb.SetFontAndSize(BaseNegrita, 7)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Honorarios:", 26 + col1x + col2x + col3x + 3, maxy + 54, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "IVA:", 26 + col1x + col2x + col3x + 3, maxy + 44, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Sub-Total:", 26 + col1x + col2x + col3x + 3, maxy + 34, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Retención ISR:", 26 + col1x + col2x + col3x + 3, maxy + 24, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Retención IVA:", 26 + col1x + col2x + col3x + 3, maxy + 14, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "TOTAL:", 26 + col1x + col2x + col3x + 3, maxy + 4, 0)
            cb.SetFontAndSize(BaseNormal, 7)
            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("subTotal").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 54, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 44, 0)
            ' This is computed, not read: subTotal plus transferred taxes, for example 1000 + 160
            ' prints " 1,160.00". The TOTAL line, by contrast, prints the stored total as it is.
            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("subTotal").ToString) + CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 34, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(retenido(registro("Id"), "ISR"), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 24, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(retenido(registro("Id"), "IVA"), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 14, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("total").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 4, 0)
            cb.EndText()
        End If

        Dim ct As New ColumnText(cb)
        Dim FuenteNegrita6 As New Font(BaseNegrita, 6, Font.NORMAL)
        Dim FuenteNormal6 As New Font(BaseNormal, 6, Font.NORMAL)
        Dim FuenteNormal4 As New Font(BaseNormal, 4, Font.NORMAL)
        Dim FuenteNegrita7 As New Font(BaseNegrita, 7, Font.NORMAL)
        Dim texto As String

        ' Labels and blank lines for the manual signature, placed inside the box at (411, 64).
        ct.SetSimpleColumn(427, 62, 461, 103, 10.5, Element.ALIGN_LEFT)
        texto = "NOMBRE: " & vbLf
        texto &= "FECHA: " & vbLf
        texto &= "FIRMA: "
        ct.AddText(New Phrase(0, texto, FuenteNormal6))
        ct.Go()

        ct.SetSimpleColumn(478, 62, 575, 103, 10.5, Element.ALIGN_LEFT)
        texto = "_________________________" & vbLf
        texto &= "_________________________" & vbLf
        texto &= "_________________________"
        ct.AddText(New Phrase(0, texto, FuenteNormal6))
        ct.Go()

        ' The original string is set in 4-point text with 5-point leading. The column's top edge
        ' is 1 point below the top of its box.
        ct.SetSimpleColumn(30, 108, 576, 108 + co_y + 3, 5, Element.ALIGN_LEFT)
        ct.AddText(New Phrase(0, registro("cadenaOriginal").ToString, FuenteNormal4))
        ct.Go()

        ' The seal column likewise starts 1 point below the top of the seal box.
        ct.SetSimpleColumn(30, 108, 576, 108 + co_y + 4 + 9 + sd_y + 3, 5, Element.ALIGN_LEFT)
        ct.AddText(New Phrase(0, registro("sello").ToString, FuenteNormal4))
        ct.Go()

        ' The total in words is centred in the description column, 30 points in from each side,
        ' below the top totals line at maxy + 34.
        ct.SetSimpleColumn(26 + col1x + col2x + 30, 108, 26 + col1x + col2x + col3x - 30, maxy + 34, 10.5, Element.ALIGN_CENTER)
        ' Only MXN, compared case-insensitively, omits the exchange rate. For other currencies a
        ' stored rate is added on a second line, formatted "#00.00000": 13.5 prints as "13.50000"
        ' and 9.2 prints as "09.20000".
        If registro("addcurrency").ToString.ToUpper = "MXN" Then
            ct.AddText(New Phrase(0, registro("totalLetra").ToString, FuenteNegrita7))
        Else
            If Not IsDBNull(registro("addcurrencyFunction")) Then
                texto = registro("totalLetra").ToString & vbLf & "Tipo de cambio: " & Format(registro("addcurrencyFunction"), "#00.00000")
            Else
                texto = registro("totalLetra").ToString
            End If
            ct.AddText(New Phrase(0, texto, FuenteNegrita7))
        End If
        ct.Go()
    End Sub

    ''' <summary>
    ''' Draws the item grid between (llx, lly) and (rux, ruy): an outer box, the first four column
    ''' boxes and a 22.5-point header band along the top. The fifth column is whatever lies between
    ''' the fourth column and rux.
    ''' </summary>
    Public Sub cuadro_base(ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)
        Dim ind As Single = 22.5
        cb.SetLineWidth(1)
        cb.Rectangle(llx, lly, rux - llx, ruy - lly)
        cb.Rectangle(llx, lly, col1x, ruy - lly)
        cb.Rectangle(llx + col1x, lly, col2x, ruy - lly)
        cb.Rectangle(llx + col1x + col2x, lly, col3x, ruy - lly)
        cb.Rectangle(llx + col1x + col2x + col3x, lly, col4x, ruy - lly)
        cb.Rectangle(llx, ruy - ind, rux - llx, ind)
        cb.ClosePathStroke()
        cb.BeginText()
        Dim f_language As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.createFont(iTextSharp.text.pdf.BaseFont.HELVETICA_BOLD, iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
        cb.SetFontAndSize(f_language, 8)
        ' The labels are centred in each column. Their baseline is (22.5 - 9) / 2 above the band's
        ' bottom; with ruy = 610 that is 594.25. The TOTAL label assumes col5x matches the
        ' remaining width.
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "CANTIDAD", llx + col1x / 2, (ind - 9) / 2 + ruy - ind, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "UNIDAD", llx + col1x + col2x / 2, (ind - 9) / 2 + ruy - ind, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "DESCRIPCION", llx + col1x + col2x + col3x / 2, (ind - 9) / 2 + ruy - ind, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "P. UNITARIO", llx + col1x + col2x + col3x + col4x / 2, (ind - 9) / 2 + ruy - ind, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "TOTAL", llx + col1x + col2x + col3x + col4x + col5x / 2, (ind - 9) / 2 + ruy - ind, 0)
        cb.EndText()
        cb.ClosePathStroke()
    End Sub

    ''' <summary>
    ''' Draws the footer line at y 23: the fixed legend, the payment method and the page number,
    ''' followed by the shared page-total placeholder.
    ''' </summary>
    Public Sub pie_pagina_base(ByRef doc_var As iTextSharp.text.Document, ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal registro As DataRow, ByVal writer As iTextSharp.text.pdf.PdfWriter)
        cb.BeginText()
        Dim BaseNegrita As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim BaseNormal As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.SetFontAndSize(BaseNormal, 6)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Este documento es una representación impresa de un CFD.", 26, 23, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, registro("formaDePago").ToString, 260, 23, 0)
        cb.SetFontAndSize(BaseNegrita, 6)
        ' The trailing spaces after "de" leave room for template_n, which is placed at x 570. Its
        ' page total is written only at the end of Genera_PDF_base.
        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "Página: " & writer.GetPageNumber.ToString & " de       ", 580, 23, 0)
        cb.EndText()
        cb.AddTemplate(template_n, 570, 23)
    End Sub
End Module
