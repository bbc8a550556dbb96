' Draws the PDF pages of a fiscal invoice with iTextSharp in two page layouts. The layouts share
' module-level state: the column widths col1x–col5x, the measured heights co_y and sd_y, the
' totals baseline maxy and the page-count template template_n. calculamaxy_wellemex must run
' before terminacion_wellemex, because it measures the seal and original-string text and sets the
' heights that those boxes and the totals block use. Genera_PDF_mary loads one invoice and its
' concept rows from the database and lays the concepts out page by page, calling the belvonia
' header, grid and footer routines on each page and the closing block on the last page. It then
' writes the final page number into template_n, records the file name on the invoice and can open
' the PDF.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

Partial Module OP_CFD

#Region "Formatos Especificos"

#Region "wellemex"
    ''' <summary>
    ''' Draws the closing block on the last page: an extra image, two framed boxes, the
    ''' original-string and seal boxes sized from co_y and sd_y, and the totals placed relative to
    ''' maxy, so calculamaxy_wellemex must have run first for the same row.
    ''' </summary>
    Public Sub terminacion_wellemex(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)
        Try
            ' If the image is missing, the message is shown and the rest of the page is still
            ' drawn without the image.
            Dim imagenExtra As Image = Image.getInstance(logoExtra)
            imagenExtra.setAbsolutePosition(24, 33.5)
            imagenExtra.scaleAbsolute(129.35, 71.86)
            doc_var.Add(imagenExtra)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & logoExtra, MsgBoxStyle.Exclamation, nombrePrograma)
            'si no puede encontrar la imágen se continúa sin ella
        End Try

        ' The 1.6-point frames are a box beside the image, as tall as the image's 71.86, and the
        ' authorization box spanning x 411–580 and y 64–105.36.
        cb.setLineWidth(1.6)
        cb.rectangle(198, 33.5, 156, 71.86)
        cb.rectangle(411, 64, 169, 41.36)
        cb.closePathStroke()

        cb.setLineWidth(0.6)
        ' The original-string box rises from y 108 with height co_y+4, and the seal box starts 9
        ' points above its top; with co_y 20 and sd_y 15 they span 108–132 and 141–160.
        cb.rectangle(26, 108, 554, co_y + 4)
        cb.rectangle(26, 117 + co_y + 4, 554, sd_y + 4)
        cb.closePathStroke()

        cb.beginText()
        Dim helb As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim helv As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(helb, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "AUTORIZACIONES", 276, 96, 0)
        cb.setFontAndSize(helb, 6)
        ' Each label sits 2 points above the top of its box; with the same example the seal label
        ' lands at y 162 and the original-string label at 134.
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "SELLO DIGITAL.", 28, 108 + co_y + 4 + 9 + sd_y + 4 + 2, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "CADENA ORIGINAL.", 28, 108 + co_y + 4 + 2, 0)

        cb.setFontAndSize(helb, 7)
        ' Total labels start 3 points inside the fourth column, at x = 26 plus the first three
        ' widths, and are stacked 10 points apart.
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "SUB TOTAL:", 26 + col1x + col2x + col3x + 3, maxy + 24, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "I.V.A.:", 26 + col1x + col2x + col3x + 3, maxy + 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "TOTAL:", 26 + col1x + col2x + col3x + 3, maxy + 4, 0)

        cb.setFontAndSize(helv, 7)
        ' Amounts are right-aligned 3 points inside the right edge of the fifth column, and the
        ' format keeps a leading space, so 1234.5 prints " 1,234.50"; CDec throws on an empty or
        ' non-numeric field and nothing here catches it.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("subTotal").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 24, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("total").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 4, 0)

        cb.endText()

        Dim cb_terminacion As ColumnText = New ColumnText(cb)
        Dim cadena As String
        Dim f_6_b As Font = New Font(helb, 6, Font.NORMAL)
        Dim f_6 As Font = New Font(helv, 6, Font.NORMAL)
        Dim f_4 As Font = New Font(helv, 4, Font.NORMAL)
        Dim f_7_b As Font = New Font(helb, 7, Font.NORMAL)

        'recuadro de autorizaciones
        cb_terminacion.setSimpleColumn(427, 62, 461, 103, 10.5F, Element.ALIGN_LEFT)
        cadena = "NOMBRE: " & vbLf
        cadena = cadena & "FECHA: " & vbLf
        cadena = cadena & "FIRMA: "
        cb_terminacion.addText(New Phrase(0F, cadena, f_6))
        cb_terminacion.go()

        cb_terminacion.setSimpleColumn(478, 62, 575, 103, 10.5F, Element.ALIGN_LEFT)
        cadena = "_________________________" & vbLf
        cadena = cadena & "_________________________" & vbLf
        cadena = cadena & "_________________________"
        cb_terminacion.addText(New Phrase(0F, cadena, f_6))
        cb_terminacion.go()

        'cadena original
        cb_terminacion.setSimpleColumn(30, 108, 576, 108 + co_y + 3, 5, Element.ALIGN_LEFT)
        cb_terminacion.addText(New Phrase(0F, registro("cadenaOriginal").ToString, f_4))
        cb_terminacion.go()

        'sello digital
        cb_terminacion.setSimpleColumn(30, 108, 576, 108 + co_y + 4 + 9 + sd_y + 3, 5, Element.ALIGN_LEFT)
        cb_terminacion.addText(New Phrase(0F, registro("sello").ToString, f_4))
        cb_terminacion.go()

        'total con letra
        cb_terminacion.setSimpleColumn(26 + col1x + col2x + 30, 108, 26 + col1x + col2x + col3x - 30, maxy + 34, 10.5F, Element.ALIGN_CENTER)
        ' The currency test ignores case; for any other currency an exchange-rate line is added
        ' when addcurrencyFunction is not DBNull, formatted so that 17.5 reads "17.50000".
        If registro("addcurrency").ToString.ToUpper = "MXN" Then
            cb_terminacion.addText(New Phrase(0F, registro("totalLetra").ToString, f_7_b))
        Else
            If Not IsDBNull(registro("addcurrencyFunction")) Then
                cadena = registro("totalLetra").ToString & vbLf & "Tipo de cambio: " & Format(registro("addcurrencyFunction"), "#00.00000")
            Else
                cadena = registro("totalLetra").ToString
            End If
            cb_terminacion.addText(New Phrase(0F, cadena, f_7_b))
        End If
        cb_terminacion.go()
    End Sub

    ''' <summary>
    ''' Draws the line-item grid between lower-left (llx, lly) and upper-right (rux, ruy): the outer
    ''' box, full-height boxes for the first four columns (the fifth is what the outer box leaves),
    ''' and a 22.5-point header band along the top.
    ''' </summary>
    Public Sub cuadro_wellemex(ByRef cb As PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)
        Dim altura As Single = 22.5

        cb.setLineWidth(1)
        cb.rectangle(llx, lly, rux - llx, ruy - lly)
        cb.rectangle(llx, lly, col1x, ruy - lly)
        cb.rectangle(llx + col1x, lly, col2x, ruy - lly)
        cb.rectangle(llx + col1x + col2x, lly, col3x, ruy - lly)
        cb.rectangle(llx + col1x + col2x + col3x, lly, col4x, ruy - lly)
        cb.rectangle(llx, ruy - altura, rux - llx, altura)
        cb.closePathStroke()

        cb.beginText()
        Dim helb As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.setFontAndSize(helb, 8)
        ' The baseline (altura − 9) / 2 + ruy − altura roughly centers 8-point text in the band;
        ' with ruy 610 it is 594.25.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CANTIDAD", llx + col1x / 2, (altura - 9) / 2 + ruy - altura, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "UNIDAD", llx + col1x + col2x / 2, (altura - 9) / 2 + ruy - altura, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "DESCRIPCION", llx + col1x + col2x + col3x / 2, (altura - 9) / 2 + ruy - altura, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "P. UNITARIO", llx + col1x + col2x + col3x + col4x / 2, (altura - 9) / 2 + ruy - altura, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "TOTAL", llx + col1x + col2x + col3x + col4x + col5x / 2, (altura - 9) / 2 + ruy - altura, 0)
        cb.endText()
        cb.closePathStroke()
    End Sub

    ''' <summary>
    ''' Writes the footer at y 23; the page label ends at x 580 with trailing spaces that leave room
    ''' for template_n at x 570, into which the total page count is written once every page exists,
    ''' as Genera_PDF_mary does.
    ''' </summary>
    Public Sub pie_pagina_wellemex(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)
        cb.beginText()
        Dim helb As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim helv As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(helv, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "Este documento es una representación impresa de un CFD.", 26, 23, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, registro("formaDePago").ToString, 260, 23, 0)
        cb.setFontAndSize(helb, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "Página: " & writer.getPageNumber.ToString & " de       ", 580, 23, 0)
        cb.endText()

        cb.addTemplate(template_n, 570, 23)
    End Sub

    ''' <summary>
    ''' Measures the two long texts without drawing them: go(True) only simulates layout, and the
    ''' height is 500 minus the Y line reached in a 10–500 column using the same width, font and
    ''' leading that terminacion_wellemex draws with.
    ''' </summary>
    Public Sub calculamaxy_wellemex(ByRef cb As PdfContentByte, ByVal registro As DataRow)
        Dim helb As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim helv As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim ct_calculo As ColumnText = New ColumnText(cb)
        Dim f_6_b As Font = New Font(helb, 6, Font.NORMAL)
        Dim f_4 As Font = New Font(helv, 4, Font.NORMAL)

        'altura del sello digital
        ct_calculo.setSimpleColumn(30, 10, 576, 500, 5, Element.ALIGN_LEFT)
        ct_calculo.addText(New Phrase(0F, registro("sello").ToString, f_4))
        ct_calculo.go(True)
        sd_y = 500 - ct_calculo.getYLine()

        'altura de la cadena original
        ct_calculo.setSimpleColumn(30, 10, 576, 500, 5, Element.ALIGN_LEFT)
        ct_calculo.addText(New Phrase(0F, registro("cadenaOriginal").ToString, f_4))
        ct_calculo.go(True)
        co_y = 500 - ct_calculo.getYLine()

        ' maxy is sd_y + co_y + 135, which leaves 8 points above the seal label at 127+co_y+sd_y;
        ' with sd_y 15 and co_y 20 it is 170.
        maxy = sd_y + co_y + 108 + 4 + 18 + 4 + 1
    End Sub
#End Region

#Region "belvonia"

    ''' <summary>
    ''' par_Id selects the invoice, and a serie of "CANCELA" forces the cancellation stamp; because
    ''' serie is ByRef and rewritten per row, the caller gets back the last row's series, or "" if
    ''' it failed before the series was read.
    ''' </summary>
    Public Sub Genera_PDF_mary(ByVal par_Id As Long, ByRef serie As String)
        Dim nombreArchivoPDF As String = ""
        Dim helb As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim cancelado As Boolean = False

        ' The cancel flag is taken before the loop, because serie is overwritten inside it.
        If serie = "CANCELA" Then
            cancelado = True
        End If

        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        Dim FacturasDB As DataTable = crearTablaDatos(SQLtext)
        Dim row_f As DataRow

        For Each row_f In FacturasDB.Rows
            Dim re As Document
            Dim writer As PdfWriter
            Dim cb As PdfContentByte
            Dim pdfGenerado As Boolean = False
            serie = ""

            re = New Document(PageSize.LETTER)
            Try
                ' A blank or "VACIO" series is left out of the name; RFC "abc", series "A" and
                ' folio 15 give "ABC_A_15", otherwise "ABC_15".
                If Trim(row_f("serie").ToString()) = "" Or Trim(row_f("serie").ToString()) = "VACIO" Then
                    nombreArchivoPDF = row_f("E_rfc").ToString().ToUpper() & "_" & row_f("folio").ToString()
                Else
                    nombreArchivoPDF = row_f("E_rfc").ToString().ToUpper() & "_" & row_f("serie").ToString() & "_" & row_f("folio").ToString()
                End If
                ' FileMode.Create replaces any earlier PDF with the same name.
                writer = escritorPDF(re, New FileStream(empresa.Sucursal.salida_PDF & nombreArchivoPDF & ".pdf", FileMode.Create))

                re.addTitle("Comprobante Fiscal Digital - CFD.")
                serie = row_f("serie").ToString()
                re.addSubject("Folio: " & row_f("serie").ToString() & " " & row_f("folio").ToString())
                re.addCreator("ipCFD. Incorporación Tecnológica BelroRel, S.A. de C.V.")
                re.addAuthor(dbRazonSocial)

                re.open()
                cb = writer.directContent

                ' The template has to exist before any footer is drawn, so footers can place it,
                ' and it is filled in only after the last page.
                template_n = cb.createTemplate(50, 50)

                ' maxy, read after the concept loop to decide where the closing block goes, is
                ' read only after this call.
                calculamaxy_belvonia(cb, row_f)

                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & row_f("Id").ToString()
                Dim conceptosDB As DataTable = crearTablaDatos(SQLtext)
                Dim row_inc As DataRow

                'inicio de LINEAS DE CONCEPTOS y footer
                Dim helv As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
                Dim f_8 As Font = New Font(helv, 8, Font.NORMAL)

                Dim ct_conceptos As ColumnText = New ColumnText(cb)
                ' Each concept row is drawn from miny downward, and miny then moves below that
                ' row.
                Dim miny As Single = 580

                cb.resetRGBColorFill()
                cb.resetRGBColorStroke()

                ' A state of "0" also marks the invoice as cancelled; the stamp is drawn centered
                ' and turned 30 degrees.
                If cancelado Or row_f("Estado").ToString() = "0" Then
                    cb.beginText()
                    cb.setFontAndSize(helb, 68)
                    cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "C A N C E L A D A", 313, 390, 30)
                    cb.endText()
                End If

                For Each row_inc In conceptosDB.Rows
                    ' In this first pass the description is only simulated, to learn where it
                    ' would end before anything is drawn.
                    ct_conceptos.setSimpleColumn(26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, miny, 10.5F, Element.ALIGN_LEFT)
                    'seccion de descripcion
                    Dim stringparaCT_concepto As String = row_inc("descripcion").ToString()

                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & row_inc("Id").ToString()
                    Dim infoAduaDB As DataTable = crearTablaDatos(SQLtext)
                    Dim row_ia As DataRow

                    ' Each customs record linked to the concept adds one line, with its date
                    ' formatted in the current culture, for example "05-marzo-2010".
                    For Each row_ia In infoAduaDB.Rows
                        stringparaCT_concepto = stringparaCT_concepto & vbLf & "Número: " & row_ia("numero").ToString() & ", Fecha: " & Format(CDate(row_ia("fecha").ToString()), "dd-MMMM-yyyy") & ", Aduana: " & row_ia("aduana").ToString() & "."
                    Next

                    ct_conceptos.addText(New Phrase(0F, stringparaCT_concepto, f_8))
                    ct_conceptos.go(True)

                    ' If the description would end within 2 points of the grid bottom at 31, this
                    ' page is finished with header, full grid and footer, and the row restarts at
                    ' the top of a new page.
                    If ct_conceptos.getYLine() - 2 < 31 Then
                        encabezado_belvonia(re, cb, row_f)
                        cuadro_belvonia(cb, 26, 31, 580, 610)
                        pie_pagina_belvonia(re, cb, row_f, writer)

                        re.newPage()
                        miny = 580
                    End If

                    'seccion de cantidad
                    ct_conceptos.setSimpleColumn(29, 10, 26 + col1x - 3, miny, 10.5F, Element.ALIGN_CENTER)
                    ' Quantities have no decimals (1234 prints "1,234"), unit prices three
                    ' ("12.500") and amounts two.
                    Dim cadena1 As String = Format(CDec(row_inc("cantidad").ToString()), "#,##0")
                    ct_conceptos.addText(New Phrase(0F, cadena1, f_8))
                    ct_conceptos.go()

                    'seccion de unidad
                    ct_conceptos.setSimpleColumn(26 + col1x + 3, 10, 26 + col1x + col2x - 3, miny, 10.5F, Element.ALIGN_CENTER)
                    cadena1 = row_inc("unidad").ToString()
                    ct_conceptos.addText(New Phrase(0F, cadena1, f_8))
                    ct_conceptos.go()

                    'seccion de preunitario
                    ct_conceptos.setSimpleColumn(26 + col1x + col2x + col3x + 3, 10, 26 + col1x + col2x + col3x + col4x - 3, miny, 10.5F, Element.ALIGN_RIGHT)
                    cadena1 = Format(CDec(row_inc("valorUnitario").ToString()), "#,##0.000")
                    ct_conceptos.addText(New Phrase(0F, cadena1, f_8))
                    ct_conceptos.go()

                    'seccion de importe
                    ct_conceptos.setSimpleColumn(26 + col1x + col2x + col3x + col4x + 3, 10, 26 + col1x + col2x + col3x + col4x + col5x - 3, miny, 10.5F, Element.ALIGN_RIGHT)
                    cadena1 = Format(CDec(row_inc("importe").ToString()), "#,##0.00")
                    ct_conceptos.addText(New Phrase(0F, cadena1, f_8))
                    ct_conceptos.go()

                    ' The simulated pass consumed the text in the column, so the description and
                    ' its customs lines are rebuilt and drawn for real.
                    ct_conceptos.setSimpleColumn(26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, miny, 10.5F, Element.ALIGN_LEFT)
                    'seccion de descripcion
                    stringparaCT_concepto = row_inc("descripcion").ToString()

                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & row_inc("Id").ToString()
                    infoAduaDB = crearTablaDatos(SQLtext)

                    For Each row_ia In infoAduaDB.Rows
                        stringparaCT_concepto = stringparaCT_concepto & vbLf & "Número: " & row_ia("numero").ToString() & ", Fecha: " & Format(CDate(row_ia("fecha").ToString()), "dd-MMMM-yyyy") & ", Aduana: " & row_ia("aduana").ToString() & "."
                    Next

                    ct_conceptos.addText(New Phrase(0F, stringparaCT_concepto, f_8))
                    ct_conceptos.go()
                    ' The next row starts 2 points below this description, which is taken as the
                    ' tallest cell of the row.
                    miny = ct_conceptos.getYLine() - 2
                Next

                ' The closing block needs the area down from maxy+70; with maxy 170, a last
                ' description ending below 240 closes this page with the full grid and puts the
                ' totals alone on a new page.
                If ct_conceptos.getYLine() - 2 < maxy + 70 Then 'se necesita otra hoja
                    encabezado_belvonia(re, cb, row_f)
                    cuadro_belvonia(cb, 26, 31, 580, 610)
                    pie_pagina_belvonia(re, cb, row_f, writer)
                    re.newPage()
                    encabezado_belvonia(re, cb, row_f)
                    cuadro_belvonia(cb, 26, maxy, 580, 610)
                    terminacion_belvonia(re, cb, row_f)
                    pie_pagina_belvonia(re, cb, row_f, writer)
                Else
                    encabezado_belvonia(re, cb, row_f)
                    cuadro_belvonia(cb, 26, maxy, 580, 610)
                    terminacion_belvonia(re, cb, row_f)
                    pie_pagina_belvonia(re, cb, row_f, writer)
                End If
                'fin de LINEAS DE CONCEPTOS y footer
                template_n.beginText()
                template_n.setFontAndSize(helb, 6)
                template_n.showText(writer.getPageNumber.ToString)
                template_n.endText()
                pdfGenerado = True

            Catch ex As Exception
                ' On failure pdfGenerado stays False, so the invoice is not updated and the file
                ' is not opened, but the document is still closed below.
                errorGeneral("Error al generar el archivo PDF", ex)
            End Try

            If pdfGenerado Then
                ' Only the file name is stored; the folder comes from the branch's output path.
                SQLtext = "UPDATE facturas SET pdf = " & textoDB(nombreArchivoPDF & ".pdf") & " WHERE Id = " & par_Id
                ejecutarSQL(SQLtext)
            End If

            ' Closing the document finishes writing the file, which is why the PDF is opened only
            ' after this point.
            re.close()
            re.isOpen()
            archivo_pdf = empresa.Sucursal.salida_PDF & nombreArchivoPDF & ".pdf"

            ' The workstation setting is compared after ToUpper, so "true" in any letter case
            ' opens the file in its default program.
            If pdfGenerado AndAlso obtenervalorsistema(nom_estacion, "mostrarPDF").ToUpper() = "TRUE" Then
                Process.Start(archivo_pdf)
            End If
        Next

        FacturasDB.Dispose()
        row_f = Nothing
    End Sub

    ''' <summary>
    ''' Draws the page header: the logo, the fiscal-data box, the document title and folio, the
    ''' sender and receiver blocks, and an office contact block.
    ''' </summary>
    Public Sub encabezado_belvonia(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)
        Try
            ' If the logo is missing, the message is shown and the header text is still drawn
            ' without the logo.
            Dim logotipo As Image = Image.getInstance(logoEmpresa)
            logotipo.setAbsolutePosition(17, 681)
            logotipo.scaleAbsolute(374.32, 99.211)
            doc_var.Add(logotipo)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & logoEmpresa, MsgBoxStyle.Exclamation, nombrePrograma)
            'si no puede encontrar la imágen se continúa sin ella
        End Try

        cb.setLineWidth(2)
        ' The 2-point box spans x 400–580 and y 705–778.7; it holds the title lines at 766, 753.5
        ' and 742 and the fiscal-data column under them.
        cb.rectangle(400, 705, 180, 73.7)
        cb.closePathStroke()

        cb.beginText()
        Dim helv As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim helb As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(helb, 7)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "COMPROBANTE FISCAL DIGITAL", 489.7, 766, 0)
        cb.setFontAndSize(helb, 11)
        ' Any nCredito other than "0", including an empty value, gives the credit-note title.
        If registro("nCredito").ToString <> "0" Then
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "NOTA DE CREDITO No.", 489.7, 753.5, 0)
        Else
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "FACTURA No.", 489.7, 753.5, 0)
        End If

        ' "PRUEBA VACIO" prints "PRUEBA" before the folio, "VACIO" prints the folio alone, and any
        ' other series is printed before the folio.
        If registro("serie").ToString = "PRUEBA VACIO" Or registro("serie").ToString = "VACIO" Then
            If registro("serie").ToString = "PRUEBA VACIO" Then
                cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "PRUEBA " & registro("folio").ToString, 489.7, 742, 0)
            Else
                cb.showTextAligned(PdfContentByte.ALIGN_CENTER, registro("folio").ToString, 489.7, 742, 0)
            End If
        Else
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, registro("serie").ToString & " " & registro("folio").ToString, 489.7, 742, 0)
        End If
        cb.setFontAndSize(helv, 6)
        ' The legend is turned 90 degrees so it runs up the right margin at x 587, centered on y
        ' 390.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "IMPUESTO RETENIDO DE CONFORMIDAD CON LA LEY DEL IMPUESTO AL VALOR AGREGADO.", 587, 390, 90)

        cb.endText()

        Dim cadena As String
        'cabecera de DATOS FISCALES
        Dim cb_cabecera As ColumnText = New ColumnText(cb)
        Dim f_8_b As Font = New Font(helb, 8, Font.NORMAL)
        Dim f_8 As Font = New Font(helv, 8, Font.NORMAL)
        Dim f_8_bb As Font = New Font(helb, 8, Font.NORMAL)
        Dim f_8_b_arial As Font = New Font(helv, 8, Font.NORMAL)

        'recuadro DATOS FISCALES
        cb_cabecera.setSimpleColumn(400, 705, 580, 743, 10.5F, Element.ALIGN_CENTER)
        cadena = "No. CERTIFICADO: " & registro("noCertificado").ToString & vbLf
        cadena = cadena & "No. APROBACIÓN: " & registro("noAprobacion").ToString & vbLf
        cadena = cadena & "AÑO DE APROBACIÓN: " & registro("anoAprobacion").ToString
        cb_cabecera.addText(New Phrase(0F, cadena, f_8))
        cb_cabecera.go()

        'razon social
        cb_cabecera.setSimpleColumn(131, 750, 343, 781.5, 10.5F, Element.ALIGN_LEFT)
        cb_cabecera.addText(New Phrase(0F, registro("E_nombre").ToString & vbLf & "Otorrinolaringología", f_8_bb))
        cb_cabecera.go()

        'direccion fiscal
        cb_cabecera.setSimpleColumn(131, 587, 343, 760, 10.5F, Element.ALIGN_LEFT)
        cadena = "R.F.C.: " & registro("E_rfc").ToString & vbLf
        cadena = cadena & "Domicilio Fiscal: " & vbLf
        cadena = cadena & registro("E_UF_calle").ToString & " " & registro("E_UF_noExterior").ToString & " " & registro("E_UF_noInterior").ToString & vbLf
        cadena = cadena & registro("E_UF_colonia").ToString & registro("E_UF_localidad").ToString & ", " & registro("E_UF_municipio").ToString & "." & vbLf
        cadena = cadena & registro("E_UF_estado").ToString & ", " & registro("E_UF_pais").ToString & ", C.P.: " & registro("E_UF_codigoPostal").ToString
        cb_cabecera.addText(New Phrase(0F, cadena, f_8_b_arial))
        cb_cabecera.go()

        'direccion del receptor
        cb_cabecera.setSimpleColumn(26, 617, 77, 680, 10.5F, Element.ALIGN_LEFT)
        cadena = "FECHA:" & vbLf
        cadena = cadena & "NOMBRE: " & vbLf
        cadena = cadena & "R.F.C.: " & vbLf
        cadena = cadena & "DIRECCIÓN: " & vbLf
        cb_cabecera.addText(New Phrase(0F, cadena, f_8_bb))
        cb_cabecera.go()

        cb_cabecera.setSimpleColumn(81, 617, 344, 680, 10.5F, Element.ALIGN_LEFT)
        cadena = ": " & Format(CDate(registro("fecha").ToString), "dd-MMMM-yyyy HH:mm:ss").ToUpper & vbLf
        cadena = cadena & ": " & registro("R_nombre").ToString & vbLf
        cadena = cadena & ": " & registro("R_rfc").ToString & vbLf
        cb_cabecera.addText(New Phrase(0F, cadena, f_8))
        cb_cabecera.go()

        ' The address column's first baseline, 646.5 − 8 = 638.5, meets the fourth label at 680 −
        ' 4 × 10.5 = 638, and its 8-point leading fits three lines above 600.
        cb_cabecera.setSimpleColumn(81, 600, 344, 646.5, 8, Element.ALIGN_LEFT)
        cadena = ": " & Trim(registro("R_DM_calle").ToString & " " & registro("R_DM_noExterior").ToString & " " & registro("R_DM_noInterior").ToString & ", " & registro("R_DM_colonia").ToString) & vbLf
        cadena = cadena & ": " & Trim(registro("R_DM_localidad").ToString & " " & registro("R_DM_municipio").ToString) & vbLf
        cadena = cadena & ": " & Trim(registro("R_DM_estado").ToString & " " & registro("R_DM_pais").ToString & " " & registro("R_DM_codigoPostal").ToString) & vbLf
        cb_cabecera.addText(New Phrase(0F, cadena, f_8))
        cb_cabecera.go()

        'consultorio medico
        cb_cabecera.setSimpleColumn(450, 617, 590, 701, 10.5F, Element.ALIGN_LEFT)
        cadena = "CONSULTORIO" & vbLf
        cb_cabecera.addText(New Phrase(0F, cadena, f_8_bb))
        cb_cabecera.go()

        cb_cabecera.setSimpleColumn(450, 617, 590, 690.5, 10.5F, Element.ALIGN_LEFT)
        cadena = "TORRE EJEMPLO" & vbLf
        cadena = cadena & "AV. PRINCIPAL #100" & vbLf
        cadena = cadena & "1° PISO, CONSULTORIO #101" & vbLf
        cadena = cadena & "CIUDAD EJEMPLO, MEXICO." & vbLf
        cadena = cadena & "(555) 010-0000 Y 01." & vbLf
        cadena = cadena & "Celular: (555) 010-0002." & vbLf
        cadena = cadena & "Correo: contacto@consultorio.example" & vbLf

        cb_cabecera.addText(New Phrase(0F, cadena, f_8))
        cb_cabecera.go()

    End Sub

#End Region


#End Region

End Module
