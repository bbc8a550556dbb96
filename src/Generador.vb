' Turns stored invoice records into printable PDF pages and into an XML invoice document, and
' fills a list from which the user picks the invoice to export. For the PDF, Genera_PDF reads one
' invoice row, calls calculamaxy first to measure the seal and certificate text into the shared
' fields sd_y, co_y and maxy, then lays out the concept rows page by page. Each time a page is
' finished it draws the header, the table frame and the footer, and on the last page it also draws
' the closing block. cuadro and terminacion rely on those measured fields, and pie_pagina relies
' on template_n, so both must be set before they are called. The XML handler walks the invoice,
' its concepts, parts, customs data and taxes, and builds a nested element tree that is saved
' under the issuer's tax id, series and folio.
Imports System.Xml
Imports System.IO
Imports ThoughtWorks.QRCode.Codec
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.IO.Compression
Imports MySql.Data.MySqlClient

''' <summary>
''' Keeps state across calls: a data reader and query text reused by the handlers, the page-count
''' template, the measured block heights, and the fixed widths of the five item-table columns.
''' </summary>
Public Class Generador

    ''' <summary>
    ''' Reader shared by the XML handler and the list loader; each one opens it through
    ''' General.CrearLector and closes it when done.
    ''' </summary>
    Dim dbInfo As MySqlDataReader
    ''' <summary>
    ''' Scratch SQL text, overwritten before every query.
    ''' </summary>
    Dim SQLtext As String
    ''' <summary>
    ''' Placeholder drawn in every page footer and filled only once, after the last page, with the
    ''' final page number, so every page shows the same total.
    ''' </summary>
    Dim template_n As PdfTemplate
    ''' <summary>
    ''' Set by calculamaxy: sd_y and co_y are the heights of the seal and certificate text in
    ''' points, and maxy is the y where the item table must end on the last page so the closing
    ''' block fits underneath.
    ''' </summary>
    Dim sd_y, co_y, maxy As Single
    ''' <summary>
    ''' The five column widths add up to the 554-point table width, from x 26 to 580; cuadro,
    ''' terminacion and the row layout in Genera_PDF all add these widths to find column edges.
    ''' </summary>
    Dim col1x As Single = 44.5
    Dim col2x As Single = 58.5
    Dim col3x As Single = 324.5
    Dim col4x As Single = 61.5
    ''' <summary>
    ''' The last column takes the remaining width: 554 - 44.5 - 58.5 - 324.5 - 61.5 = 65.
    ''' </summary>
    Dim col5x As Single = 554 - col1x - col2x - col3x - col4x


    'Funcion para agregar Elementos en toda las facturas 
    Public Sub encabezado(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)

        ' Draws the parts shared by every page: the logo, the boxed invoice number with
        ' certificate and approval data, the issuer block, the recipient block and the payment
        ' terms. Genera_PDF calls it once per page, right before it closes that page.
        Dim imagen As iTextSharp.text.Image
        Try
            ' The logo is read from the PDF output folder. If it cannot be loaded, a warning is
            ' shown and the rest of the header is still drawn.
            imagen = iTextSharp.text.Image.getInstance(General.empresa.Sucursal.salida_PDF & "logocfd.png")

            'Configuramos la posición dentro de la ventana
            imagen.setAbsolutePosition(17.0F, 681.0F)

            'Configuramos la escala
            imagen.scaleAbsolute(141.73, 99.211)

            'Agregamos la imagen
            doc_var.add(imagen)
        Catch excepcion As Exception
            ' This is shown once for each page drawn, because every page calls this method.
            MsgBox("No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & General.empresa.Sucursal.salida_PDF, MsgBoxStyle.Exclamation, General.nombrePrograma)
        End Try

        ' Box at x 400..580, y 705..778.7. The texts below are centered at x 489.7, close to its
        ' middle of 490.
        cb.setLineWidth(2.0F)
        cb.rectangle(400, 705, 180, 73.7)
        cb.closePathStroke()

        ' Only text placed by showTextAligned goes inside this beginText/endText pair. The
        ' ColumnText blocks further down are written outside it.
        cb.beginText()


        Dim bf_boldfont As BaseFont
        Dim bf_normalfont As BaseFont

        Dim strLinea As String
        bf_boldfont = BaseFont.createFont("Helvetica-Bold", _
         BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        bf_normalfont = BaseFont.createFont("Helvetica", _
         BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(bf_boldfont, 7)
        ' The title and the series-plus-folio lines sit at y 766, 753.5 and 742, all inside the
        ' box drawn above.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "COMPROBANTE FISCAL DIGITAL", 489.7, 766, 0)

        cb.setFontAndSize(bf_boldfont, 11)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "FACTURA No.", 489.7, 753.5, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, registro.Item("serie").ToString & " " & registro.Item("folio").ToString, 489.7, 742, 0)

        cb.setFontAndSize(bf_normalfont, 4)
        ' A 90-degree rotation makes this note run upward along the right margin at x 587,
        ' centered at y 390.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "ANOTACIONES FISCALES O REFRENTES A LA FACTURA PUEDEN IR ESTA SECCIÓN DEL TEXTO. INFORMACIÓN, ACLARACIONES O DUDAS: contacto@facturas.example,  www.facturas.example.", 587, 390, 90)
        cb.endText()

        Dim columna As ColumnText = New ColumnText(cb)
        Dim ft_boldfont_8 As iTextSharp.text.Font = New iTextSharp.text.Font(bf_boldfont, 8, iTextSharp.text.Font.NORMAL)
        Dim ft_normalfont_7 As iTextSharp.text.Font = New iTextSharp.text.Font(bf_normalfont, 7, iTextSharp.text.Font.NORMAL)
        Dim ft_boldfont_6 As iTextSharp.text.Font = New iTextSharp.text.Font(bf_boldfont, 6, iTextSharp.text.Font.NORMAL)
        Dim ft_normalfont_6 As iTextSharp.text.Font = New iTextSharp.text.Font(bf_normalfont, 6, iTextSharp.text.Font.NORMAL)

        ' Uses the lower part of the same box, below the folio line: y 705..743, with 10.5 points
        ' of leading.
        columna.setSimpleColumn(400, 705, 580, 743, 10.5F, Element.ALIGN_CENTER)
        strLinea = "No. CERTIFICADO: " & registro.Item("noCertificado").ToString & vbLf
        strLinea = strLinea & "No. APROBACIÓN: " & registro.Item("noAprobacion").ToString & vbLf
        strLinea = strLinea & "AÑO DE APROBACIÓN: " & registro.Item("anoAprobacion").ToString
        columna.addText(New Phrase(0, strLinea, ft_normalfont_7))
        columna.go()


        '*********************************************************
        'datos del emisor
        columna.setSimpleColumn(181, 750, 393, 781.5, 10.5F, Element.ALIGN_LEFT)
        ' The issuer name gets its own bold column, from y 750 to 781.5, above the issuer address
        ' block.
        columna.addText(New Phrase(0, registro.Item("E_nombre").ToString & vbLf, ft_boldfont_8))
        columna.go()

        ' This column overlaps the name column. With 10.5 leading from a top of 760, the first
        ' address line falls below the name.
        columna.setSimpleColumn(181, 687, 393, 760, 10.5F, Element.ALIGN_LEFT)
        strLinea = "R.F.C.: " & registro.Item("E_rfc").ToString & vbLf
        strLinea = strLinea & "Domicilio Fiscal: " & vbLf
        ' Missing parts are not dropped here: an empty exterior or interior number still leaves
        ' its spaces and the ", " separator in the line.
        strLinea = strLinea & registro.Item("E_UF_calle").ToString & " " & registro.Item("E_UF_noExterior").ToString & " " & _
                                  registro.Item("E_UF_noInterior").ToString & ", " & _
                                  registro.Item("E_UF_colonia").ToString & vbLf
        strLinea = strLinea & registro.Item("E_UF_localidad").ToString & ", " & _
                                  registro.Item("E_UF_municipio").ToString & "." & vbLf
        strLinea = strLinea & registro.Item("E_UF_estado").ToString & ", " & registro.Item("E_UF_pais").ToString & ", " & _
                                    "C.P.: " & registro.Item("E_UF_codigoPostal").ToString
        columna.addText(New Phrase(0, strLinea, ft_normalfont_7))
        columna.go()

        '************************************************************
        ' Datos del receptor
        columna.setSimpleColumn(26, 617, 62, 680, 10.5F, Element.ALIGN_LEFT)
        strLinea = "FECHA:" & vbLf
        strLinea = strLinea & "NOMBRE: " & vbLf
        strLinea = strLinea & "R.F.C.: " & vbLf
        strLinea = strLinea & "DIRECCIÓN: " & vbLf
        columna.addText(New Phrase(0, strLinea, ft_boldfont_6))
        columna.go()

        columna.setSimpleColumn(66, 617, 329, 680, 10.5F, Element.ALIGN_LEFT)
        ' The stored date is parsed with CDate and formatted with the full month name, then
        ' uppercased. The month's language therefore depends on the current culture, and a value
        ' CDate cannot parse throws.
        strLinea = ": " & Format(CDate(registro.Item("fecha").ToString), "dd-MMMM-yyyy HH:mm:ss").ToUpper & vbLf
        strLinea = strLinea & ": " & registro.Item("R_nombre").ToString & vbLf
        strLinea = strLinea & ": " & registro.Item("R_rfc").ToString & vbLf

        columna.addText(New Phrase(0, strLinea, ft_normalfont_6))
        columna.go()


        ' The address uses its own column with leading 8 and a top of 646.5, so its first line
        ' falls near y 638. That is the baseline of the fourth label, DIRECCIÓN (680 minus four
        ' 10.5-point lines), and the remaining address lines fit below it.
        columna.setSimpleColumn(66, 600, 329, 646.5, 8.0F, Element.ALIGN_LEFT)
        ' Trim removes only the outer spaces left by empty parts; inner separators such as ", "
        ' stay in the line.
        strLinea = ": " & Trim(registro.Item("R_DM_calle").ToString & " " & _
                        registro.Item("R_DM_noExterior").ToString & " " & _
                        registro.Item("R_DM_noInterior").ToString & ", " & registro.Item("R_DM_colonia").ToString) & vbLf

        strLinea = strLinea & ": " & Trim(registro.Item("R_DM_localidad").ToString & " " & registro.Item("R_DM_municipio").ToString) & vbLf
        strLinea = strLinea & ": " & Trim(registro.Item("R_DM_estado").ToString & " " & _
                                          registro.Item("R_DM_pais").ToString & " " & _
                                          registro.Item("R_DM_codigoPostal").ToString) & vbLf

        columna.addText(New Phrase(0, strLinea, ft_normalfont_6))
        columna.go()

        '**********************************
        'terminos
        columna.setSimpleColumn(340, 617, 376, 680, 10.5F, Element.ALIGN_LEFT)
        strLinea = "TERMINOS:" & vbLf
        columna.addText(New Phrase(0, strLinea, ft_boldfont_6))
        columna.go()

        columna.setSimpleColumn(380, 617, 587, 680, 10.5F, Element.ALIGN_LEFT)
        strLinea = registro.Item("condicionesDePago").ToString & "." & vbLf
        columna.addText(New Phrase(0, strLinea, ft_normalfont_6))
        columna.go()

    End Sub


    'Funcion para las facturas terminadas
    Public Sub terminacion(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)

        ' Draws the closing block of the last page: the image in the lower left, the authorization
        ' and signature boxes, the certificate and seal boxes sized from co_y and sd_y, the totals
        ' beside the table, the fixed payment text and the amount in words. calculamaxy must
        ' already have run for this invoice.
        Dim imagen As iTextSharp.text.Image
        Try
            ' Loaded from the same output folder as the logo, and handled the same way when it is
            ' missing.
            imagen = iTextSharp.text.Image.getInstance(General.empresa.Sucursal.salida_PDF & "rfc.png")

            'Configuramos la posición dentro de la ventana
            imagen.setAbsolutePosition(24.0F, 33.5F)

            'Configuramos la escala
            imagen.scaleAbsolute(129.35, 71.86)

            'Agregamos la imagen
            doc_var.add(imagen)
        Catch excepcion As Exception
            MsgBox("No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & General.empresa.Sucursal.salida_PDF, MsgBoxStyle.Exclamation, General.nombrePrograma)
        End Try

        cb.setLineWidth(1.6F)
        ' The first box (x 198..354, y 33.5..105.36) is the authorization area; its label is
        ' centered at x 276, its midpoint. The second (x 411..580, y 64..105.36) holds the name,
        ' date and signature lines.
        cb.rectangle(198, 33.5, 156, 71.86)
        cb.rectangle(411, 64, 169, 41.36)
        cb.closePathStroke()

        cb.setLineWidth(0.6F)
        ' Stacked boxes above y 108: first the certificate box, 108 to 108+co_y+4, then the seal
        ' box starting 9 points higher. Example: co_y 20 and sd_y 15 give 108..132 and 141..160.
        cb.rectangle(26, 108, 554, co_y + 4)
        cb.rectangle(26, 117 + co_y + 4, 554, sd_y + 4)
        cb.closePathStroke()


        cb.beginText()

        Dim bf_boldfont As BaseFont
        Dim bf_normalfont As BaseFont

        Dim strLinea As String
        bf_boldfont = BaseFont.createFont("Helvetica-Bold", _
         BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        bf_normalfont = BaseFont.createFont("Helvetica", _
         BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(bf_boldfont, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "AUTORIZACIONES", 276, 96, 0)

        cb.setFontAndSize(bf_boldfont, 6)
        ' Each label sits 2 points above the top of its box. With co_y 20 and sd_y 15, SELLO
        ' DIGITAL is at y 162 and CADENA ORIGINAL at y 134.
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "SELLO DIGITAL.", 28, 108 + co_y + 4 + 9 + sd_y + 4 + 2, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "CADENA ORIGINAL.", 28, 108 + co_y + 4 + 2, 0)

        cb.setFontAndSize(bf_boldfont, 7)
        ' Labels start 3 points into the fourth column, at x 26+44.5+58.5+324.5+3 = 456.5. They
        ' are stacked 10 points apart just above maxy, which is the bottom of the shortened table.
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "SUB TOTAL:", 26 + col1x + col2x + col3x + 3, maxy + 24, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "I.V.A.:", 26 + col1x + col2x + col3x + 3, maxy + 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "TOTAL:", 26 + col1x + col2x + col3x + 3, maxy + 4, 0)

        cb.setFontAndSize(bf_normalfont, 7)
        ' Amounts are right-aligned 3 points inside the table's right edge, at x 26+554-3 = 577.
        ' CDec of the text throws if the column holds something that is not a number, an empty
        ' value included.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("subTotal").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 24, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("I_totalImpuestosTrasladados").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("total").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 4, 0)

        cb.endText()

        Dim columna As ColumnText = New ColumnText(cb)
        Dim ft_boldfont_6 As iTextSharp.text.Font = New iTextSharp.text.Font(bf_boldfont, 6, iTextSharp.text.Font.NORMAL)
        Dim ft_normalfont_6 As iTextSharp.text.Font = New iTextSharp.text.Font(bf_normalfont, 6, iTextSharp.text.Font.NORMAL)
        Dim ft_normalfont_4 As iTextSharp.text.Font = New iTextSharp.text.Font(bf_normalfont, 4, iTextSharp.text.Font.NORMAL)
        Dim ft_boldfont_7 As iTextSharp.text.Font = New iTextSharp.text.Font(bf_boldfont, 7, iTextSharp.text.Font.NORMAL)

        ' The label and line columns sit side by side inside the signature box at x 411..580, with
        ' the same 10.5 leading so that each label matches a line.
        columna.setSimpleColumn(427, 62, 461, 103, 10.5F, Element.ALIGN_LEFT)
        strLinea = "NOMBRE: " & vbLf
        strLinea = strLinea & "FECHA: " & vbLf
        strLinea = strLinea & "FIRMA: "
        columna.addText(New Phrase(0, strLinea, ft_normalfont_6))
        columna.go()

        columna.setSimpleColumn(478, 62, 575, 103, 10.5F, Element.ALIGN_LEFT)
        strLinea = "_________________________" & vbLf
        strLinea = strLinea & "_________________________" & vbLf
        strLinea = strLinea & "_________________________"
        columna.addText(New Phrase(0, strLinea, ft_normalfont_6))
        columna.go()

        ' Fixed payment text in 6-point type, with tight 7-point leading so that four lines fit
        ' below the signature box.
        columna.setSimpleColumn(416, 31, 580, 63, 7.0F, Element.ALIGN_LEFT)
        strLinea = "Agradecemos su pago en:" & vbLf
        strLinea = strLinea & "Banamex cuenta: 2853091  sucursal: 0325." & vbLf
        strLinea = strLinea & "BBVA Bancomer convenio CIE 682514." & vbLf
        strLinea = strLinea & "HSBC cuenta:  1245891  sucursal:  145."

        columna.addText(New Phrase(0, strLinea, ft_normalfont_6))
        columna.go()

        ' The certificate text is written in 4-point type with 5-point leading, the same settings
        ' calculamaxy used to measure co_y. Its column top sits just under the top of the
        ' certificate box.
        columna.setSimpleColumn(30, 108, 576, 108 + co_y + 3, 5.0F, Element.ALIGN_LEFT)
        columna.addText(New Phrase(0, registro.Item("certificado").ToString, ft_normalfont_4))
        columna.go()

        ' The seal column starts just under the top of the seal box. The text flows down through a
        ' height of sd_y, which calculamaxy measured with this same font and width.
        columna.setSimpleColumn(30, 108, 576, 108 + co_y + 4 + 9 + sd_y + 3, 5.0F, Element.ALIGN_LEFT)
        columna.addText(New Phrase(0, registro.Item("sello").ToString, ft_normalfont_4))
        columna.go()

        ' The amount in words is centered in the description column, with 30 points cut from each
        ' side, and starts 10 points above the first totals label.
        columna.setSimpleColumn(26 + col1x + col2x + 30, 108, 26 + col1x + col2x + col3x - 30, maxy + 34, 10.5F, Element.ALIGN_CENTER)
        columna.addText(New Phrase(0, registro.Item("totalLetra").ToString, ft_boldfont_7))
        columna.go()

    End Sub

    'Funcion para el cuadro grande de las facturas
    Public Sub cuadro(ByRef cb As PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)


        Dim cuadroTitulo As Single = 22.5
        cb.setLineWidth(1.0F)
        ' Only four column rectangles are drawn inside the outer one; the outer box's right edge
        ' closes the fifth column.
        cb.rectangle(llx, lly, rux - llx, ruy - lly)
        cb.rectangle(llx, lly, col1x, ruy - lly)
        cb.rectangle(llx + col1x, lly, col2x, ruy - lly)
        cb.rectangle(llx + col1x + col2x, lly, col3x, ruy - lly)
        cb.rectangle(llx + col1x + col2x + col3x, lly, col4x, ruy - lly)

        cb.rectangle(llx, ruy - cuadroTitulo, rux - llx, cuadroTitulo)
        cb.beginText()

        Dim bf_boldfont As BaseFont
        bf_boldfont = BaseFont.createFont("Helvetica-Bold", _
         BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(bf_boldfont, 8)

        ' Titles are placed at (22.5-9)/2 above the bottom of the title band. With ruy 610 that is
        ' 587.5+6.75 = 594.25, and each title is centered over its column.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CANTIDAD", llx + col1x / 2, (cuadroTitulo - 9) / 2 + ruy - cuadroTitulo, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "UNIDAD", llx + col1x + col2x / 2, (cuadroTitulo - 9) / 2 + ruy - cuadroTitulo, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "DESCRIPCION", llx + col1x + col2x + col3x / 2, (cuadroTitulo - 9) / 2 + ruy - cuadroTitulo, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "P. UNITARIO", llx + col1x + col2x + col3x + col4x / 2, (cuadroTitulo - 9) / 2 + ruy - cuadroTitulo, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "TOTAL", llx + col1x + col2x + col3x + col4x + col5x / 2, (cuadroTitulo - 9) / 2 + ruy - cuadroTitulo, 0)

        cb.endText()
        cb.closePathStroke()

    End Sub

    'Funcion para el pie de pagina de las facturas
    Public Sub pie_pagina(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)

        cb.beginText()

        Dim bf_boldfont As BaseFont
        Dim bf_normalfont As BaseFont

        bf_boldfont = BaseFont.createFont("Helvetica-Bold", _
         BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        bf_normalfont = BaseFont.createFont("Helvetica", _
         BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(bf_normalfont, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "Este documento es una impresión de un comprobante fiscal digital.", 26, 23, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, registro.Item("formaDePago").ToString, 260, 23, 0)

        cb.setFontAndSize(bf_boldfont, 6)
        ' The trailing spaces leave a gap after "de", right-aligned at x 580, and the template
        ' added at x 570 puts the total page count into it.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "Página: " & writer.getPageNumber().ToString & " de       ", 580, 23, 0)
        cb.endText()

        ' template_n is created in Genera_PDF before any page is drawn and is only filled in after
        ' the last page.
        cb.addTemplate(template_n, 570, 23)

    End Sub

    'Procedimiento para calcular la altura del sello y del certificado y la posicion en y donde termina el cuerpo de la factura electronica
    Public Sub calculamaxy(ByRef cb As PdfContentByte, ByVal registro As DataRow)

        Dim bf_boldfont As BaseFont
        Dim bf_normalfont As BaseFont

        bf_boldfont = BaseFont.createFont("Helvetica-Bold", _
         BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        bf_normalfont = BaseFont.createFont("Helvetica", _
        BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        Dim columna As ColumnText = New ColumnText(cb)

        Dim ft_boldfont_6 As iTextSharp.text.Font = New iTextSharp.text.Font(bf_boldfont, 6, iTextSharp.text.Font.NORMAL)
        Dim ft_normalfont_4 As iTextSharp.text.Font = New iTextSharp.text.Font(bf_normalfont, 4, iTextSharp.text.Font.NORMAL)

        ' The area from y 10 to 500 is only a measuring area, so any text longer than about 490
        ' points is cut off at that height.
        columna.setSimpleColumn(30, 10, 576, 500, 5.0F, Element.ALIGN_LEFT)
        columna.addText(New Phrase(0, registro.Item("sello").ToString, ft_normalfont_4))
        ' go(True) only simulates. After it, getYLine is where the last line ended, so 500 minus
        ' that is the height the text needs.
        columna.go(True)
        sd_y = (500 - columna.getYLine)


        ' The column is reset before measuring the next text, which gives the certificate a fresh
        ' 500-point top.
        columna.setSimpleColumn(30, 10, 576, 500, 5.0F, Element.ALIGN_LEFT)
        columna.addText(New Phrase(0, registro.Item("certificado").ToString, ft_normalfont_4))
        columna.go(True)
        co_y = (500 - columna.getYLine)

        ' Stacks, from y 108 upward: the certificate box (co_y+4), a 9-point gap, the seal box
        ' (sd_y+4), and then 14 points for the label and spacing. Example: sd_y 15 and co_y 20
        ' give 15+20+108+4+18+4+1 = 170.
        maxy = sd_y + co_y + 108 + 4 + 18 + 4 + 1


    End Sub

    'Procedimiento para crear las facturas en formato PDF 
    Public Sub Genera_PDF(ByVal par_Id As Long)

        Dim nombreArchivo As String = ""
        Dim registros_fac_ex, registros_fac_con As DataTable
        Dim registro_fac_ex, registro_fac_con As DataRow
        Dim bf_boldfont As BaseFont
        Dim bf_normalfont As BaseFont

        ' This bold font is used only at the end, to write the page total into the template.
        bf_boldfont = BaseFont.createFont("Helvetica-Bold", _
            BaseFont.CP1252, BaseFont.NOT_EMBEDDED)


        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        registros_fac_ex = General.crearTablaDatos(SQLtext)

        ' One file is written and opened for each row this query returns.
        For Each registro_fac_ex In registros_fac_ex.Rows

            Dim documento As New Document(PageSize.LETTER)

            Try

                ' File name is the uppercased issuer tax id, then the series if it is not blank,
                ' then the folio. Example: tax id "abc", folio 7 gives ABC_7.pdf, and series "B"
                ' gives ABC_B_7.pdf.
                If Trim(registro_fac_ex.Item("serie").ToString) = "" Then
                    nombreArchivo = registro_fac_ex.Item("E_rfc").ToString.ToUpper & "_" & registro_fac_ex.Item("folio").ToString
                Else
                    nombreArchivo = registro_fac_ex.Item("E_rfc").ToString.ToUpper & "_" & _
                    registro_fac_ex.Item("serie").ToString & "_" & _
                    registro_fac_ex.Item("folio").ToString
                End If

                ' FileMode.Create overwrites an existing file of the same name.
                Dim writer As PdfWriter = escritorPDF(documento, New FileStream(General.empresa.Sucursal.salida_PDF & nombreArchivo & ".pdf", FileMode.Create))


                documento.addTitle("Factura Electrónica")
                documento.addSubject("Folio: " & registro_fac_ex.Item("folio").ToString)
                documento.addCreator("obriRia. Incorporación Tecnológica a la Vida Empresarial")
                documento.addAuthor(registro_fac_ex.Item("E_nombre").ToString)

                ' The content byte is only available after open(), so the template and
                ' measurements come after this.
                documento.open()
                Dim cb As PdfContentByte = writer.DirectContent


                ' The template must exist before pie_pagina runs for the first page, and
                ' calculamaxy must run before cuadro and terminacion use maxy.
                template_n = cb.createTemplate(50, 50)
                calculamaxy(cb, registro_fac_ex)


                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & registro_fac_ex.Item("Id").ToString
                registros_fac_con = General.crearTablaDatos(SQLtext)

                bf_normalfont = BaseFont.createFont("Helvetica", _
                BaseFont.CP1252, BaseFont.NOT_EMBEDDED)



                Dim ft_normalfont_8 As iTextSharp.text.Font = New iTextSharp.text.Font(bf_normalfont, 8, iTextSharp.text.Font.NORMAL)
                Dim columna As ColumnText = New ColumnText(cb)
                ' Top y of the next item row, just below the table title band, which ends at 587.5
                ' when the table top is 610.
                Dim line_y As Single = 580

                For Each registro_fac_con In registros_fac_con.Rows

                    Dim cadena_tmp As String
                    ' Simulates the description in its column with the bottom at 10, below the
                    ' table bottom of 31, so the full height of a long description is measured
                    ' instead of stopping at the border.
                    columna.setSimpleColumn(26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, line_y, 10.5F, Element.ALIGN_LEFT)
                    cadena_tmp = registro_fac_con.Item("descripcion").ToString
                    columna.addText(New Phrase(0, cadena_tmp, ft_normalfont_8))
                    columna.go(True)

                    ' If the simulated row would end below the table bottom, the current page is
                    ' finished without this row and the row is placed at y 580 on a new page.
                    ' Example: line_y 60 and a three-line description at 10.5 leading end near
                    ' 28.5, and 28.5-2 < 31.
                    If (columna.getYLine - 2) < (31) Then
                        ' The header, frame and footer of a finished page are drawn only when that
                        ' page is closed, after its rows.
                        encabezado(documento, cb, registro_fac_ex)
                        cuadro(cb, 26, 31, 580, 610)
                        pie_pagina(documento, cb, registro_fac_ex, writer)
                        documento.newPage()
                        line_y = 580
                    End If

                    ' The four short cells share the row's top line_y with the description. Each
                    ' is inset 3 points from its column edges: quantity centered with no decimals,
                    ' unit centered, unit price right-aligned with three decimals, amount
                    ' right-aligned with two.
                    columna.setSimpleColumn(29, 10, 26 + col1x - 3, line_y, 10.5F, Element.ALIGN_CENTER)
                    cadena_tmp = Format(CDec(registro_fac_con.Item("cantidad").ToString), "#,##0")
                    columna.addText(New Phrase(0, cadena_tmp, ft_normalfont_8))
                    columna.go()
                    columna.setSimpleColumn(26 + col1x + 3, 10, 26 + col1x + col2x - 3, line_y, 10.5F, Element.ALIGN_CENTER)
                    cadena_tmp = registro_fac_con.Item("unidad").ToString
                    columna.addText(New Phrase(0, cadena_tmp, ft_normalfont_8))
                    columna.go()
                    columna.setSimpleColumn(26 + col1x + col2x + col3x + 3, 10, 26 + col1x + col2x + col3x + col4x - 3, line_y, 10.5F, Element.ALIGN_RIGHT)
                    cadena_tmp = Format(CDec(registro_fac_con.Item("valorUnitario").ToString), "#,##0.000")
                    columna.addText(New Phrase(0, cadena_tmp, ft_normalfont_8))
                    columna.go()
                    columna.setSimpleColumn(26 + col1x + col2x + col3x + col4x + 3, 10, 26 + col1x + col2x + col3x + col4x + col5x - 3, line_y, 10.5F, Element.ALIGN_RIGHT)
                    cadena_tmp = Format(CDec(registro_fac_con.Item("importe").ToString), "#,##0.00")
                    columna.addText(New Phrase(0, cadena_tmp, ft_normalfont_8))
                    columna.go()

                    ' The description is added again and written for real last, so that getYLine
                    ' afterwards reflects where the description ended. That is usually the tallest
                    ' cell.
                    columna.setSimpleColumn(26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, line_y, 10.5F, Element.ALIGN_LEFT)
                    cadena_tmp = registro_fac_con.Item("descripcion").ToString
                    columna.addText(New Phrase(0, cadena_tmp, ft_normalfont_8))
                    columna.go()


                    ' The next row starts 2 points below where this description ended.
                    line_y = columna.getYLine - 2

                Next

                ' The closing block needs the table to end at maxy, so the last row must end at
                ' least 40 points above it. Otherwise the current page is closed with a
                ' full-height table and the totals go alone on a new page under an empty,
                ' shortened table.
                If columna.getYLine - 2 < (maxy + 40) Then
                    encabezado(documento, cb, registro_fac_ex)
                    cuadro(cb, 26, 31, 580, 610)
                    pie_pagina(documento, cb, registro_fac_ex, writer)
                    documento.newPage()

                    encabezado(documento, cb, registro_fac_ex)
                    cuadro(cb, 26, maxy, 580, 610)
                    terminacion(documento, cb, registro_fac_ex)
                    pie_pagina(documento, cb, registro_fac_ex, writer)
                Else
                    encabezado(documento, cb, registro_fac_ex)
                    cuadro(cb, 26, maxy, 580, 610)
                    terminacion(documento, cb, registro_fac_ex)
                    pie_pagina(documento, cb, registro_fac_ex, writer)
                End If

                ' At this point the page number is that of the last page, so filling the template
                ' now makes every footer show the total page count.
                template_n.beginText()
                template_n.setFontAndSize(bf_boldfont, 6)
                template_n.showText(writer.getPageNumber().ToString)
                template_n.endText()

            Catch ex2 As Exception
                ' After an error, the document is still closed and the file opening below is still
                ' attempted.
                General.errorGeneral("Error al generar el archivo PDF", ex2)
            End Try


            cerrarPDF(documento)
            ' Opens the PDF with whatever program the system associates with the file type.
            Process.Start(General.empresa.Sucursal.salida_PDF & nombreArchivo & ".pdf")

        Next

        registros_fac_ex.Dispose()
        registro_fac_ex = Nothing

    End Sub

    ''' <summary>
    ''' Builds the invoice XML for the Id in TextBoxFOLIO, which ListView1_Click fills with the list
    ''' item's Id. It reads the invoice through the shared reader, then its concepts, parts, customs
    ''' entries, withholdings and transferred taxes, and saves the tree. Optional columns become
    ''' attributes only when they are not DBNull; required ones are always written, as empty text
    ''' when null.
    ''' </summary>
    Private Sub GeneraXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneraXML.Click
        Dim nombreArchivo, forString, folio As String

        'Crear XML del Documento
        Dim xmlDoc As New XmlDocument
        Dim declaracionXml As XmlDeclaration
        ' The declaration is appended to the document before the root element at the end of this
        ' method, so it becomes the document's first node.
        declaracionXml = xmlDoc.CreateXmlDeclaration("1.0", "UTF-8", "")
        Dim rootNode As XmlElement = xmlDoc.CreateElement("Comprobante")

        rootNode.SetAttribute("xmlns", "http://www.sat.gob.mx/cfd/2")
        rootNode.SetAttribute("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        rootNode.SetAttribute("xsi:schemaLocation", "http://www.sat.gob.mx/cfd/2 http://www.sat.gob.mx/sitio_internet/cfd/2/cfdv2.xsd")
        rootNode.SetAttribute("version", "2.0")

        'Inserta datos de la Factuara------------------------------------------------------------------------
        SQLtext = "SELECT * FROM facturas WHERE Id = " & CLng(Val(TextBoxFOLIO.Text))

        ' Val turns non-numeric text into 0 and keeps only a leading number, so "12abc" looks up
        ' Id 12. An Id with no match shows the not-found message.
        dbInfo = General.CrearLector(SQLtext)

        If dbInfo.HasRows Then
            dbInfo.Read()

            nombreArchivo = ""

            If Not IsDBNull(dbInfo.Item("serie")) Then
                rootNode.SetAttribute("serie", dbInfo.Item("serie").ToString)
                ' A series that is not null, even an empty one, adds itself and "_" to the file
                ' name. The PDF name, by contrast, checks for a blank series.
                nombreArchivo = dbInfo.Item("serie").ToString & "_"
            End If

            rootNode.SetAttribute("folio", dbInfo.Item("folio").ToString)
            folio = dbInfo.Item("folio").ToString

            ' Custom date format with a literal T between the date and the time parts.
            rootNode.SetAttribute("fecha", Format(dbInfo.Item("fecha"), "yyyy-MM-ddTHH:mm:ss"))
            rootNode.SetAttribute("sello", dbInfo.Item("sello").ToString)
            rootNode.SetAttribute("noAprobacion", dbInfo.Item("noAprobacion").ToString)
            rootNode.SetAttribute("anoAprobacion", dbInfo.Item("anoAprobacion").ToString)
            rootNode.SetAttribute("formaDePago", dbInfo.Item("formaDePago").ToString)
            rootNode.SetAttribute("noCertificado", dbInfo.Item("noCertificado").ToString)

            If Not IsDBNull(dbInfo.Item("certificado")) Then rootNode.SetAttribute("certificado", dbInfo.Item("certificado").ToString)
            If Not IsDBNull(dbInfo.Item("condicionesDePago")) Then rootNode.SetAttribute("condicionesDePago", dbInfo.Item("condicionesDePago").ToString)
            rootNode.SetAttribute("subTotal", dbInfo.Item("subTotal").ToString)
            If Not IsDBNull(dbInfo.Item("descuento")) Then rootNode.SetAttribute("descuento", dbInfo.Item("descuento").ToString)
            If Not IsDBNull(dbInfo.Item("motivoDescuento")) Then rootNode.SetAttribute("motivoDescuento", dbInfo.Item("motivoDescuento").ToString)
            rootNode.SetAttribute("total", dbInfo.Item("total").ToString)
            If Not IsDBNull(dbInfo.Item("metodoDePago")) Then rootNode.SetAttribute("metodoDePago", dbInfo.Item("metodoDePago").ToString)
            rootNode.SetAttribute("tipoDeComprobante", dbInfo.Item("tipoDeComprobante").ToString)

            ' The child elements are built first and only attached to the root near the end, once
            ' the concept and tax queries are finished.
            Dim subRootNode_Emisor, DomicilioFiscal, ExpedidoEn, subRootNode_Receptor, Domicilio, Impuestos, Conceptos, Concepto, aduana, subparte, Parte, retenciones, retencion, traslados, traslado As XmlElement
            Dim datos_tc, datos_aua, datos_parte, datos_aup, retencion_body, traslado_body As DataTable
            Dim registro_tc, registro_aua, registro_parte, registro_aup, retencion_info, traslado_info As DataRow

            subRootNode_Emisor = xmlDoc.CreateElement("Emisor")
            subRootNode_Emisor.SetAttribute("rfc", dbInfo.Item("E_rfc").ToString)
            ' Issuer tax id kept for the file name, as written, without uppercasing.
            forString = dbInfo.Item("E_rfc").ToString

            subRootNode_Emisor.SetAttribute("nombre", dbInfo.Item("E_nombre").ToString)

            DomicilioFiscal = xmlDoc.CreateElement("DomicilioFiscal")
            DomicilioFiscal.SetAttribute("calle", dbInfo.Item("E_UF_calle").ToString)
            If Not IsDBNull(dbInfo.Item("E_UF_noExterior")) Then DomicilioFiscal.SetAttribute("noExterior", dbInfo.Item("E_UF_noExterior").ToString)
            If Not IsDBNull(dbInfo.Item("E_UF_noInterior")) Then DomicilioFiscal.SetAttribute("noInterior", dbInfo.Item("E_UF_noInterior").ToString)
            If Not IsDBNull(dbInfo.Item("E_UF_colonia")) Then DomicilioFiscal.SetAttribute("colonia", dbInfo.Item("E_UF_colonia").ToString)
            If Not IsDBNull(dbInfo.Item("E_UF_localidad")) Then DomicilioFiscal.SetAttribute("localidad", dbInfo.Item("E_UF_localidad").ToString)
            If Not IsDBNull(dbInfo.Item("E_UF_referencia")) Then DomicilioFiscal.SetAttribute("referencia", dbInfo.Item("E_UF_referencia").ToString)
            DomicilioFiscal.SetAttribute("municipio", dbInfo.Item("E_UF_municipio").ToString)
            DomicilioFiscal.SetAttribute("estado", dbInfo.Item("E_UF_estado").ToString)
            DomicilioFiscal.SetAttribute("pais", dbInfo.Item("E_UF_pais").ToString)
            DomicilioFiscal.SetAttribute("codigoPostal", dbInfo.Item("E_UF_codigoPostal").ToString)


            ' The issued-at address is always attached, even when only its country is present.
            ExpedidoEn = xmlDoc.CreateElement("ExpedidoEn")
            If Not IsDBNull(dbInfo.Item("E_EE_calle")) Then ExpedidoEn.SetAttribute("calle", dbInfo.Item("E_EE_calle").ToString)
            If Not IsDBNull(dbInfo.Item("E_EE_noExterior")) Then ExpedidoEn.SetAttribute("noExterior", dbInfo.Item("E_EE_noExterior").ToString)
            If Not IsDBNull(dbInfo.Item("E_EE_noInterior")) Then ExpedidoEn.SetAttribute("noInterior", dbInfo.Item("E_EE_noInterior").ToString)
            If Not IsDBNull(dbInfo.Item("E_EE_colonia")) Then ExpedidoEn.SetAttribute("colonia", dbInfo.Item("E_EE_colonia").ToString)
            If Not IsDBNull(dbInfo.Item("E_EE_localidad")) Then ExpedidoEn.SetAttribute("localidad", dbInfo.Item("E_EE_localidad").ToString)
            If Not IsDBNull(dbInfo.Item("E_EE_referencia")) Then ExpedidoEn.SetAttribute("referencia", dbInfo.Item("E_EE_referencia").ToString)
            If Not IsDBNull(dbInfo.Item("E_EE_municipio")) Then ExpedidoEn.SetAttribute("municipio", dbInfo.Item("E_EE_municipio").ToString)
            If Not IsDBNull(dbInfo.Item("E_EE_estado")) Then ExpedidoEn.SetAttribute("estado", dbInfo.Item("E_EE_estado").ToString)
            ExpedidoEn.SetAttribute("pais", dbInfo.Item("E_EE_pais").ToString)
            If Not IsDBNull(dbInfo.Item("E_EE_codigoPostal")) Then ExpedidoEn.SetAttribute("codigoPostal", dbInfo.Item("E_EE_codigoPostal").ToString)

            subRootNode_Receptor = xmlDoc.CreateElement("Receptor")
            subRootNode_Receptor.SetAttribute("rfc", dbInfo.Item("R_rfc").ToString)
            If Not IsDBNull(dbInfo.Item("R_nombre")) Then subRootNode_Receptor.SetAttribute("nombre", dbInfo.Item("R_nombre").ToString)

            Domicilio = xmlDoc.CreateElement("Domicilio")
            If Not IsDBNull(dbInfo.Item("R_DM_calle")) Then Domicilio.SetAttribute("calle", dbInfo.Item("R_DM_calle").ToString)
            If Not IsDBNull(dbInfo.Item("R_DM_noExterior")) Then Domicilio.SetAttribute("noExterior", dbInfo.Item("R_DM_noExterior").ToString)
            If Not IsDBNull(dbInfo.Item("R_DM_noInterior")) Then Domicilio.SetAttribute("noInterior", dbInfo.Item("R_DM_noInterior").ToString)
            If Not IsDBNull(dbInfo.Item("R_DM_colonia")) Then Domicilio.SetAttribute("colonia", dbInfo.Item("R_DM_colonia").ToString)
            If Not IsDBNull(dbInfo.Item("R_DM_localidad")) Then Domicilio.SetAttribute("localidad", dbInfo.Item("R_DM_localidad").ToString)
            If Not IsDBNull(dbInfo.Item("R_DM_referencia")) Then Domicilio.SetAttribute("referencia", dbInfo.Item("R_DM_referencia").ToString)
            If Not IsDBNull(dbInfo.Item("R_DM_municipio")) Then Domicilio.SetAttribute("municipio", dbInfo.Item("R_DM_municipio").ToString)
            If Not IsDBNull(dbInfo.Item("R_DM_estado")) Then Domicilio.SetAttribute("estado", dbInfo.Item("R_DM_estado").ToString)
            Domicilio.SetAttribute("pais", dbInfo.Item("R_DM_pais").ToString)
            If Not IsDBNull(dbInfo.Item("R_DM_codigoPostal")) Then Domicilio.SetAttribute("codigoPostal", dbInfo.Item("R_DM_codigoPostal").ToString)

            ' The Impuestos element is always added to the root, even when it has no totals and no
            ' children.
            Impuestos = xmlDoc.CreateElement("Impuestos")
            If Not IsDBNull(dbInfo.Item("I_totalImpuestosRetenidos")) Then Impuestos.SetAttribute("totalImpuestosRetenidos", dbInfo.Item("I_totalImpuestosRetenidos").ToString)
            If Not IsDBNull(dbInfo.Item("I_totalImpuestosTrasladados")) Then Impuestos.SetAttribute("totalImpuestosTrasladados", dbInfo.Item("I_totalImpuestosTrasladados").ToString)

            'Inserta datos de los Conceptos -------------------------------------------------------------------------
            Dim id_fac_tmp As Integer
            Conceptos = xmlDoc.CreateElement("Conceptos")

            SQLtext = "SELECT * FROM conceptos WHERE Idfactura = " & dbInfo.Item("Id").ToString
            ' The Id is copied before the reader closes, because the withholding and transfer
            ' queries further down still need it.
            id_fac_tmp = dbInfo.Item("Id")
            dbInfo.Close()


            datos_tc = General.crearTablaDatos(SQLtext)

            ' Each concept gets its customs entries, an optional CuentaPredial element, and its
            ' parts with their own customs entries, all appended in that order before the concept
            ' joins Conceptos.
            For Each registro_tc In datos_tc.Rows

                Concepto = xmlDoc.CreateElement("Concepto")
                Concepto.SetAttribute("cantidad", registro_tc.Item("cantidad").ToString)
                If Not IsDBNull(registro_tc.Item("unidad")) Then Concepto.SetAttribute("unidad", registro_tc.Item("unidad").ToString)
                If Not IsDBNull(registro_tc.Item("noIdentificacion")) Then Concepto.SetAttribute("noIdentificacion", registro_tc.Item("noIdentificacion").ToString)
                Concepto.SetAttribute("descripcion", registro_tc.Item("descripcion").ToString)
                Concepto.SetAttribute("valorUnitario", registro_tc.Item("valorUnitario").ToString)
                Concepto.SetAttribute("importe", registro_tc.Item("importe").ToString)

                SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & registro_tc.Item("Id").ToString
                datos_aua = General.crearTablaDatos(SQLtext)

                ' Customs entries are matched by the concept's Id and written under the element
                ' name informacionaduanera.
                For Each registro_aua In datos_aua.Rows
                    aduana = xmlDoc.CreateElement("informacionaduanera")
                    aduana.SetAttribute("numero", registro_aua.Item("numero").ToString)
                    aduana.SetAttribute("fecha", registro_aua.Item("fecha").ToString)
                    aduana.SetAttribute("aduana", registro_aua.Item("aduana").ToString)
                    Concepto.AppendChild(aduana)
                Next

                ' The CuentaPredial element is created only when CP_numero is not null; it reuses
                ' the aduana variable.
                If Not IsDBNull(registro_tc.Item("CP_numero")) Then
                    aduana = xmlDoc.CreateElement("CuentaPredial")
                    aduana.SetAttribute("numero", registro_tc.Item("CP_numero").ToString)
                    Concepto.AppendChild(aduana)
                End If

                datos_aua.Dispose()
                datos_aua = Nothing

                SQLtext = "SELECT * FROM parte WHERE idConceptos = " & registro_tc.Item("Id").ToString
                datos_parte = General.crearTablaDatos(SQLtext)

                For Each registro_parte In datos_parte.Rows
                    Parte = xmlDoc.CreateElement("Parte")
                    Parte.SetAttribute("cantidad", registro_parte.Item("cantidad").ToString)
                    If Not IsDBNull(registro_parte.Item("unidad")) Then Parte.SetAttribute("unidad", registro_parte.Item("unidad").ToString)
                    If Not IsDBNull(registro_parte.Item("noIdentificacion")) Then Parte.SetAttribute("noIdentificacion", registro_parte.Item("noIdentificacion").ToString)
                    Parte.SetAttribute("descripcion", registro_parte.Item("descripcion").ToString)
                    If Not IsDBNull(registro_parte.Item("valorUnitario")) Then Parte.SetAttribute("valorUnitario", registro_parte.Item("valorUnitario").ToString)
                    If Not IsDBNull(registro_parte.Item("importe")) Then Parte.SetAttribute("importe", registro_parte.Item("importe").ToString)

                    ' Customs entries of a part come from their own table, matched by the part's
                    ' Id, but use the same element name as the concept's entries.
                    SQLtext = "SELECT * FROM informacionaduaneraparte WHERE idParte = " & registro_parte.Item("Id").ToString
                    datos_aup = General.crearTablaDatos(SQLtext)

                    For Each registro_aup In datos_aup.Rows
                        subparte = xmlDoc.CreateElement("informacionaduanera")
                        subparte.SetAttribute("numero", registro_aup.Item("numero").ToString)
                        subparte.SetAttribute("fecha", registro_aup.Item("fecha").ToString)
                        subparte.SetAttribute("aduana", registro_aup.Item("aduana").ToString)
                        Parte.AppendChild(subparte)
                    Next

                    datos_aup.Dispose()
                    datos_aup = Nothing

                    Concepto.AppendChild(Parte)
                Next

                datos_parte.Dispose()
                datos_parte = Nothing

                Conceptos.AppendChild(Concepto)
            Next

            datos_tc.Dispose()
            datos_tc = Nothing

            'Inserta los impuestos de Retenciones -------------------------------------------------------------------------
            SQLtext = "SELECT * FROM retencion WHERE idFactura = " & id_fac_tmp.ToString
            retencion_body = General.crearTablaDatos(SQLtext)

            ' The Retenciones wrapper is created only when there is at least one withholding row,
            ' so an invoice without withholdings has no empty wrapper.
            If retencion_body.Rows.Count > 0 Then
                retenciones = xmlDoc.CreateElement("Retenciones")

                For Each retencion_info In retencion_body.Rows
                    retencion = xmlDoc.CreateElement("Retencion")
                    retencion.SetAttribute("impuesto", retencion_info.Item("impuesto").ToString)
                    retencion.SetAttribute("importe", retencion_info.Item("importe").ToString)
                    retenciones.AppendChild(retencion)
                Next
                Impuestos.AppendChild(retenciones)
            End If

            retencion_body.Dispose()
            retencion_body = Nothing

            'Inserta los impuestos de Traslados -------------------------------------------------------------------------
            SQLtext = "SELECT * FROM traslados WHERE idFactura = " & id_fac_tmp.ToString
            traslado_body = General.crearTablaDatos(SQLtext)

            ' The Traslados wrapper follows the same rule: it is added only when transfer rows
            ' exist.
            If traslado_body.Rows.Count > 0 Then
                traslados = xmlDoc.CreateElement("Traslados")

                For Each traslado_info In traslado_body.Rows
                    traslado = xmlDoc.CreateElement("Traslado")
                    traslado.SetAttribute("impuesto", traslado_info.Item("impuesto").ToString)
                    traslado.SetAttribute("tasa", traslado_info.Item("tasa").ToString)
                    traslado.SetAttribute("importe", traslado_info.Item("importe").ToString)
                    traslados.AppendChild(traslado)
                Next
                Impuestos.AppendChild(traslados)
            End If

            traslado_body.Dispose()
            traslado_body = Nothing

            'Agrega los encabezados al documento XML
            xmlDoc.AppendChild(declaracionXml)
            subRootNode_Emisor.AppendChild(DomicilioFiscal)
            subRootNode_Emisor.AppendChild(ExpedidoEn)

            ' Root child order: Emisor, Receptor, Conceptos, Impuestos.
            rootNode.AppendChild(subRootNode_Emisor)
            subRootNode_Receptor.AppendChild(Domicilio)
            rootNode.AppendChild(subRootNode_Receptor)

            rootNode.AppendChild(Conceptos)
            rootNode.AppendChild(Impuestos)
            xmlDoc.AppendChild(rootNode)

            'Graba el archivo
            xmlDoc.Save(General.empresa.Sucursal.salida_XML & forString & "_" & nombreArchivo & folio & ".xml")

            MsgBox("Archivo XML generado y grabado con éxito", MsgBoxStyle.Information, General.nombrePrograma)

        Else
            MsgBox("No se encontró el registro en la base de datos.", MsgBoxStyle.Exclamation, General.nombrePrograma)
        End If
        ' This runs on both branches, so the reader is released when no row is found. On the found
        ' branch it was already closed after reading the Id.
        dbInfo.Close()

    End Sub


    Private Sub GeneraPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneraPDF.Click


        Try
            ' The text is converted to the Long Id parameter. Text that does not convert throws,
            ' and the handler below reports it with a generic message.
            Genera_PDF(TextBoxFOLIO.Text)

        Catch ex As Exception
            MsgBox("Error en el proceso de generación de archivo PDF", MsgBoxStyle.Exclamation, General.nombrePrograma)
        End Try

    End Sub


    ''' <summary>
    ''' Reloads the list with every invoice ordered by folio: the Id goes in the first column,
    ''' followed by folio, recipient tax id, recipient name and the xml and pdf columns.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ListView1.Items.Clear()
        SQLtext = "SELECT * FROM facturas ORDER BY folio"

        dbInfo = General.CrearLector(SQLtext)

        While (dbInfo.Read)

            ' The item text is the Id; ListView1_Click reads it back from there.
            With ListView1.Items.Add(CStr(dbInfo.Item("Id")))

                .SubItems.Add(dbInfo.Item("folio").ToString)
                .SubItems.Add(dbInfo.Item("R_rfc").ToString)
                .SubItems.Add(dbInfo.Item("R_nombre").ToString)
                .SubItems.Add(dbInfo.Item("xml").ToString)
                .SubItems.Add(dbInfo.Item("pdf").ToString)

            End With
        End While

        dbInfo.Close()

    End Sub

    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click
        ' Sub-item 1 is the folio and goes to TextBoxId; the item text is the Id and goes to
        ' TextBoxFOLIO, which both generate handlers read.
        TextBoxId.Text = ListView1.SelectedItems(0).SubItems(1).Text
        TextBoxFOLIO.Text = ListView1.SelectedItems(0).Text
    End Sub


End Class
