' Renders the printed form of a fiscal invoice (CFD) as a PDF with iTextSharp, drawing directly on
' the page content. Genera_PDF_mst reads the invoice row and its concepts. It measures the closing
' block, lays out item rows with page breaks, then draws header, grid, closing block and footer
' through calculamaxy_mst, encabezado_mst, cuadro_mst, terminacion_mst and pie_pagina_mst. The
' _bal routines here do the same jobs: measuring, grid, closing block and footer. They share
' module-level state: the widths col1x..col5x, the heights co_y, sd_y, Xnotas and maxy, the notas
' and consignatario flags, and the page-count template template_n. Measuring must run before the
' closing block is drawn, and the template is filled only after the last page.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing.Imaging
Imports ThoughtWorks.QRCode.Codec


Partial Module OP_CFD

    ''' <summary>
    ''' Draws the closing block of the last page: extra logo, cadena original and sello boxes with
    ''' their text, totals, branch addresses chosen by dbRFC, and the amount in words. Box heights
    ''' and total row positions come from co_y, sd_y and maxy, so calculamaxy_bal must have run for
    ''' the same registro, and col1x..col5x must already be set.
    ''' </summary>
    Public Sub terminacion_bal(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)
        Try
            ' The image is placed at fixed page coordinates in the lower-left corner and scaled to
            ' 129.35 by 71.86 points whatever its pixel size; the path is the module-level
            ' logoExtra.
            Dim logo2 As iTextSharp.text.Image = iTextSharp.text.Image.getInstance(logoExtra)
            logo2.setAbsolutePosition(26, 33.5)
            logo2.scaleAbsolute(129.35, 71.86)
            doc_var.add(logo2)
        Catch ex As Exception
            ' Any exception from loading or adding the image lands here, not only a missing file,
            ' and shows the same message naming the configured path.
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & logoExtra, MsgBoxStyle.Exclamation, nombrePrograma)
            ' The rest of the page is still drawn without the extra image.
        End Try
        '''''''''''''''''''''''''''''''''
        cb.closePathStroke()
        cb.resetRGBColorFill()
        cb.resetRGBColorStroke()
        cb.setLineWidth(0.6)
        ' The cadena original box starts at y=108 with height co_y+4; the sello box starts 9
        ' points above its top (117+co_y+4) with height sd_y+4. With co_y=40 and sd_y=20 they span
        ' 108–152 and 161–185.
        cb.rectangle(26, 108, 554, co_y + 4)
        cb.rectangle(26, 117 + co_y + 4, 554, sd_y + 4)
        cb.closePathStroke()
        ''''''''''''''''
        cb.beginText()
        Dim of1Bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim of1 As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim of1BoldItalic As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim of1Italic As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_OBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.setFontAndSize(of1Bold, 6)
        ' Each label sits 2 points above the top edge of its box: with co_y=40 and sd_y=20 the
        ' sello label is at y=187 and the cadena label at y=154.
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "SELLO DIGITAL.", 28, 108 + co_y + 4 + 9 + sd_y + 4 + 2, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "CADENA ORIGINAL.", 28, 108 + co_y + 4 + 2, 0)
        '''''''''''''''''''''''''''''''''
        cb.setRGBColorFill(83, 44, 69)
        cb.setFontAndSize(of1Italic, 9)
        ' Labels are right-aligned at the middle of the price column plus 15, since by operator
        ' precedence only col4x is halved. With widths 89, 245, 50, 80 and 90 that x is
        ' 26+89+245+50+40+15 = 465. The three rows sit 10 points apart just above maxy.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "SUB TOTAL:  " & "$", (26 + col1x + col2x + col3x + col4x / 2) + 15, maxy + 24, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "I.V.A. 16%:  " & "$", (26 + col1x + col2x + col3x + col4x / 2) + 15, maxy + 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "TOTAL:  " & "$", (26 + col1x + col2x + col3x + col4x / 2) + 15, maxy + 4, 0)
        cb.resetRGBColorFill()
        ' Only the second setFontAndSize takes effect, so the amounts are drawn at 9 points.
        cb.setFontAndSize(of1, 7)
        cb.setFontAndSize(of1, 9)
        ' Amounts are right-aligned 3 points inside the table's right edge (26+554-3 = 577 with
        ' those widths), on the same rows as their labels. The format keeps a leading space, e.g.
        ' 1234.5 prints " 1,234.50". CDec throws on empty or non-numeric text, which ends the
        ' whole method.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("subTotal").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 24, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("I_totalImpuestosTrasladados").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("total").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 4, 0)
        cb.endText()
        Dim columntext As New ColumnText(cb)
        Dim FontBold As Font = New Font(of1Bold, 6, Font.NORMAL)
        Dim FontNormal As Font = New Font(of1, 6, Font.NORMAL)
        Dim FontMini As Font = New Font(of1, 5, Font.NORMAL)
        Dim FontBoldTit As Font = New Font(of1Bold, 7, Font.NORMAL)
        Dim FontTitulos As Font = New Font(of1, 7, Font.NORMAL)
        Dim FontTotal As Font = New Font(of1, 9, Font.ITALIC)
        Dim FontTotal2 As Font = New Font(of1, 8, Font.ITALIC)
        Dim FontCor As Font = New Font(of1, 10, Font.ITALIC)
        Dim Texto As String
        ' dbRFC is upper-cased before matching, so either case selects a block; any other value
        ' prints no addresses.
        Dim rfc As String = dbRFC.ToUpper()
        Select Case rfc
            Case "BAL620129Q59"
                ' Three 140-point columns side by side (160–300, 300–440, 440–580) between y=10
                ' and y=103, right of the extra logo, with 8-point leading; each address is queued
                ' and drawn with go() before the column is moved.
                columntext.setSimpleColumn(160, 10, 300, 103, 8, Element.ALIGN_LEFT)
                Texto = "MATRIZ CENTRO" & vbLf
                Texto &= "CALLE PRINCIPAL No. 100" & vbLf
                Texto &= "COLONIA MODELO" & vbLf
                Texto &= "00000. CIUDAD EJEMPLO" & vbLf
                Texto &= "TELS.: (00) 55 55 01 01" & vbLf
                Texto &= "FAX:    (00) 55 55 01 02" & vbLf & vbLf
                Texto &= "E-MAIL: ventas1@empresa-a.example" & vbLf
                columntext.addText(New Phrase(0, Texto, FontNormal))
                columntext.go()
                columntext.setSimpleColumn(300, 10, 440, 103, 8, Element.ALIGN_LEFT)
                Texto = "SUCURSAL NORTE" & vbLf
                Texto &= "CALLE SEGUNDA No. 200" & vbLf
                Texto &= "COLONIA INDUSTRIAL" & vbLf
                Texto &= "00001. CIUDAD EJEMPLO" & vbLf
                Texto &= "TELS.:  (00) 55 55 02 01" & vbLf
                Texto &= "FAX:     (00) 55 55 02 02" & vbLf & vbLf
                Texto &= "E-MAIL: ventas2@empresa-a.example" & vbLf
                columntext.addText(New Phrase(0, Texto, FontNormal))
                columntext.go()
                columntext.setSimpleColumn(440, 10, 580, 103, 8, Element.ALIGN_LEFT)
                Texto = "SUCURSAL SUR" & vbLf
                Texto &= "AVENIDA TERCERA No. 300" & vbLf
                Texto &= "COLONIA PUERTO" & vbLf
                Texto &= "00002. CIUDAD PUERTO, ESTADO" & vbLf
                Texto &= "TELS.:  (000) 555 03 01" & vbLf
                Texto &= "FAX:     (000) 555 03 02" & vbLf & vbLf
                Texto &= "E-MAIL: ventas3@empresa-a.example" & vbLf
                columntext.addText(New Phrase(0, Texto, FontNormal))
                columntext.go()
            Case "DMT900611799"
                columntext.setSimpleColumn(160, 10, 300, 103, 8, Element.ALIGN_LEFT)
                Texto = "MATRIZ CAPITAL" & vbLf
                Texto &= "CALLE LAGO EJEMPLO No. 10" & vbLf
                Texto &= "COLONIA LAGOS" & vbLf
                Texto &= "00010. CIUDAD EJEMPLO" & vbLf
                Texto &= "TELS.:  (00) 55 55 10 01" & vbLf
                Texto &= "             (00) 55 55 10 02" & vbLf
                Texto &= "FAX:     (00) 55 55 10 03" & vbLf
                Texto &= "E-MAIL: matriz@empresa-b.example" & vbLf
                columntext.addText(New Phrase(0, Texto, FontNormal))
                columntext.go()
                columntext.setSimpleColumn(300, 10, 440, 103, 8, Element.ALIGN_LEFT)
                Texto = "SUCURSAL NORESTE" & vbLf
                Texto &= "AVENIDA PRIMERA No. 20" & vbLf
                Texto &= "COLONIA FABRICAS" & vbLf
                Texto &= "00020. CIUDAD NORTE, ESTADO" & vbLf
                Texto &= "TELS.:  (00) 55 55 20 01" & vbLf
                Texto &= "             (00) 55 55 20 02" & vbLf
                Texto &= "FAX:     (00) 55 55 20 03" & vbLf
                Texto &= "E-MAIL: noreste@empresa-b.example" & vbLf
                columntext.addText(New Phrase(0, Texto, FontNormal))
                columntext.go()
                columntext.setSimpleColumn(440, 10, 580, 103, 8, Element.ALIGN_LEFT)
                Texto = "SUCURSAL OCCIDENTE" & vbLf
                Texto &= "CALLE ARBOL No. 30" & vbLf
                Texto &= "COLONIA JARDINES" & vbLf
                Texto &= "00030. CIUDAD OESTE, ESTADO" & vbLf
                Texto &= "TELS.:  (00) 55 55 30 01" & vbLf
                Texto &= "             (00) 55 55 30 02" & vbLf
                Texto &= "FAX:     (00) 55 55 30 03." & vbLf
                Texto &= "E-MAIL: occidente@empresa-b.example" & vbLf
                columntext.addText(New Phrase(0, Texto, FontNormal))
                columntext.go()
        End Select
        ''''''''''''''''''''
        columntext.setSimpleColumn(30, 108, 576, 108 + co_y + 3, 6, Element.ALIGN_LEFT)
        Dim cadenaoriginal As String = registro.Item("cadenaOriginal").ToString
        Dim textoparcial As String
        ' The cadena is fed in 999-character Phrases while more than 1000 remain. For example,
        ' 2500 characters go out as 999, 999 and a final 502, and each go() continues in the same
        ' column where the previous chunk stopped.
        Do While (cadenaOriginal.Length > 1000)
            textoparcial = cadenaOriginal.Substring(0, 999)
            cadenaOriginal = cadenaOriginal.Substring(999)
            columntext.addText(New Phrase(0, textoparcial, FontMini))
            columntext.go()
        Loop
        columntext.addText(New Phrase(0, cadenaOriginal, FontMini))
        columntext.go()
        ' setSimpleColumn restarts layout at the new top, 1 point below the sello box top, with
        ' the 5-point leading used when measuring sd_y.
        columntext.setSimpleColumn(30, 108, 576, 108 + co_y + 4 + 9 + sd_y + 3, 5, Element.ALIGN_LEFT)
        columntext.addText(New Phrase(0, registro.Item("sello").ToString, FontMini))
        columntext.go()
        cb.resetRGBColorFill()
        ' The amount in words uses the full table width, from y=108 up to maxy+34, just above the
        ' totals rows; the leading vbLf in precioLetra pushes its first visible line down one
        ' 9.5-point line.
        columntext.setSimpleColumn(26, 108, 26 + col1x + col2x + col3x + col4x + col5x, maxy + 34, 9.5, Element.ALIGN_LEFT)
        Dim precioLetra As String = vbLf
        ' The currency check is case-insensitive. MXN shows only the amount in words. Other
        ' currencies add the exchange rate on a second line when addcurrencyFunction is not null,
        ' with five decimals, e.g. 17.5 prints "17.50000".
        If registro("addcurrency").ToString.ToUpper = "MXN" Then
            precioLetra &= registro.Item("totalLetra").ToString
        Else
            If Not IsDBNull(registro("addcurrencyFunction")) Then
                precioLetra &= registro.Item("totalLetra").ToString & vbLf & "TIPO DE CAMBIO: " & Format(registro("addcurrencyFunction"), "#00.00000")
            Else
                precioLetra &= registro.Item("totalLetra").ToString
            End If
        End If
        columntext.addText(New Phrase(0, precioLetra, FontTotal2))
        columntext.go()
    End Sub

    ''' <summary>
    ''' Draws the item grid: five rectangles all anchored at (llx, lly) with cumulative widths, so
    ''' their right edges form the column dividers, plus a 23-point header band under ruy. rux sets
    ''' only the band's width, so the grid lines meet the band's right end only when col1x..col5x
    ''' sum to rux-llx (554 for 26 to 580).
    ''' </summary>
    Public Sub cuadro_bal(ByRef cb As PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)
        Dim top As Single = 22.5
        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(41, 73, 106)
        cb.setLineWidth(0.5)

        cb.rectangle(llx, lly, col1x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x, ruy - lly)
        cb.rectangle(llx, ruy - 23, rux - llx, 23)
        ' One closePathStroke strokes all six rectangles in the blue set above; the fill colour is
        ' changed next only for the header text.
        cb.closePathStroke()
        cb.setRGBColorFill(83, 44, 69)
        cb.beginText()
        Dim of1BoldItalic As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim of1 As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.setFontAndSize(of1, 7)
        ' The code header takes two lines (ruy-9 and ruy-18); the other headers sit on one line at
        ' ruy-14, each centred in its column.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CÓDIGO DEL", llx + (col1x / 2), ruy - 9, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "ARTÍCULO", llx + (col1x / 2), ruy - 18, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "D E S C R I P C I Ó N", llx + col1x + (col2x / 2), CDec(ruy - 14), 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CANTIDAD", llx + col1x + col2x + (col3x / 2), ruy - 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "PRECIO UNITARIO", llx + col1x + col2x + col3x + (col4x / 2), ruy - 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "TOTAL", llx + col1x + col2x + col3x + col4x + (col5x / 2), ruy - 14, 0)
        cb.endText()
        cb.resetRGBColorFill()
        cb.closePathStroke()
    End Sub
    ''' <summary>
    ''' Writes the footer at y=23: a fixed legend, the payment form and "Página: n de" right-aligned
    ''' at x=580. The trailing spaces leave room for template_n at x=570. Genera_PDF_mst writes into
    ''' that template only after the last page, so each page that adds it shows the final page
    ''' count.
    ''' </summary>
    Public Sub pie_pagina_bal(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)
        '' Líneas de pié de página
        cb.beginText()
        Dim of1Bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim of1 As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.setFontAndSize(of1, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "Este documento es una representación impresa de un CFD.", 26, 23, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, registro.Item("formaDePago").ToString & "               EFECTOS FISCALES AL PAGO", 260, 23, 0)
        cb.setFontAndSize(of1Bold, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "Página: " & writer.getPageNumber().ToString & " de       ", 580, 23, 0)
        cb.endText()
        cb.addTemplate(template_n, 570, 23)
    End Sub
    ''' <summary>
    ''' Measures, without drawing, how tall the notes, sello and cadena original will be, using
    ''' go(True) in a column whose top is y=500; each height is 500 minus the y where the text
    ''' ended. The results go into the module-level Xnotas, sd_y, co_y and maxy, which
    ''' terminacion_bal and the page layout read.
    ''' </summary>
    Public Sub calculamaxy_bal(ByRef cb As PdfContentByte, ByVal registro As DataRow)
        Dim of1Bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim of1 As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim columntextt As ColumnText = New ColumnText(cb)
        Dim FontBold As Font = New Font(of1Bold, 6, Font.NORMAL)
        Dim FontQ As Font = New Font(of1, 5, Font.NORMAL)
        Dim FontTitulos As Font = New Font(of1, 8, Font.NORMAL)
        ' Both branches set consignatario to False and Xconsignatario to 0, so consignee fields
        ' never reserve space here.
        If IsDBNull(registro("addConsig1")) And IsDBNull(registro("addConsig2")) And IsDBNull(registro("addConsig3")) And IsDBNull(registro("addConsig4")) Then
            ' No se ha capturado ningún domicilio del consignatario.
            consignatario = False
            Xconsignatario = 0
        Else
            ' Se ha capturado algún domicilio del cliente
            consignatario = False
            Xconsignatario = 0
        End If
        ' Notes are measured only when at least one of the three fields is non-null and
        ' addComDocCl, trimmed, is not a lone "-". A "-" there suppresses the notes even when the
        ' other two fields have text.
        If IsDBNull(registro("addComDocCl")) And IsDBNull(registro("addComDocZv")) And IsDBNull(registro("addComDocUp")) Then
            ' Ningún dato en las notas
            notas = False
            Xnotas = 0
        Else
            ' Hay por lo menos 1 linea en las notas.
            If Trim(registro("addComDocCl").ToString) = "-" Then
                notas = False
                Xnotas = 0
            Else
                notas = True
                ' Width 36–576 with 9-point leading and the 8-point font, one line per non-null
                ' field. If the text ends at y=473, Xnotas is 27.
                columntextt.setSimpleColumn(36, 10, 576, 500, 9, Element.ALIGN_LEFT)
                If Not IsDBNull(registro("addComDocCl")) Then
                    columntextt.addText(New Phrase(0, registro("addComDocCl").ToString & vbLf, FontTitulos))
                End If
                If Not IsDBNull(registro("addComDocZv")) Then
                    columntextt.addText(New Phrase(0, registro("addComDocZv").ToString & vbLf, FontTitulos))
                End If
                If Not IsDBNull(registro("addComDocUp")) Then
                    columntextt.addText(New Phrase(0, registro("addComDocUp").ToString & vbLf, FontTitulos))
                End If
                columntextt.go(True)
                Xnotas = 500 - columntextt.getYLine
            End If
        End If
        ' Width and leading must match terminacion_bal's drawing columns (30–576, leading 5 for
        ' sello and 6 for cadena), or the drawn text would not fit its box; setSimpleColumn also
        ' restarts layout at y=500.
        columntextt.setSimpleColumn(30, 10, 576, 500, 5, Element.ALIGN_LEFT)
        columntextt.addText(New Phrase(0, registro.Item("sello").ToString, FontQ))
        columntextt.go(True)
        sd_y = 500 - columntextt.getYLine
        columntextt.setSimpleColumn(30, 10, 576, 500, 6, Element.ALIGN_LEFT)
        Dim cadenaoriginal As String = registro.Item("cadenaOriginal").ToString
        Dim textoparcial As String
        ' Uses the same 999-character chunking as terminacion_bal, so the measured height matches
        ' the drawn one.
        Do While (cadenaOriginal.Length > 1000)
            textoparcial = cadenaOriginal.Substring(0, 999)
            cadenaOriginal = cadenaOriginal.Substring(999)
            columntextt.addText(New Phrase(0, textoparcial, FontQ))
            columntextt.go(True)
        Loop
        columntextt.addText(New Phrase(0, cadenaOriginal, FontQ))
        columntextt.go(True)
        co_y = 500 - columntextt.getYLine
        ' maxy is the lowest y the item rows may reach on the final page. For example, sd_y=20 and
        ' co_y=40 give 20+40+108+4+18+4+1 = 195, and the totals rows then sit at 199, 209 and 219.
        maxy = sd_y + co_y + 108 + 4 + 18 + 4 + 1
    End Sub

    ''' <summary>
    ''' Builds one PDF per facturas row with Id par_Id. It names and opens the file, measures the
    ''' closing block, lays out the concept rows with page breaks, and finishes with the totals
    ''' page. It then fills in the page count, stores the file name in facturas and may open the
    ''' file. serie is handed back ByRef.
    ''' </summary>
    Public Sub Genera_PDF_mst(ByVal par_Id As Long, ByRef serie As String)
        Dim PDF As String = ""
        Dim of1Bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim ad_CP As Boolean = False
        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        Dim REG_C As DataTable = crearTablaDatos(SQLtext)
        '' Determinar anchos de columnas
        col1x = 89
        col2x = 245
        col3x = 50
        col4x = 80
        col5x = 90
        Dim drw_c As DataRow
        For Each drw_c In REG_C.Rows
            ' serie is reset for each row and set only after the writer exists, so if naming or
            ' file creation fails the caller receives an empty serie.
            serie = ""
            Dim div_doc As Document = New Document(PageSize.LETTER)
            Dim generado As Boolean = False
            Try
                ' A blank or "VACIO" serie is left out of the name: RFC "abc" with folio 12 gives
                ' "ABC_12", and with serie "A" it gives "ABC_A_12". FileMode.Create overwrites an
                ' existing file of that name in the branch's salida_PDF folder.
                If Trim(drw_c.Item("serie").ToString) = "" Or drw_c.Item("serie").ToString = "VACIO" Then
                    PDF = drw_c.Item("E_rfc").ToString.ToUpper & "_" & drw_c.Item("folio").ToString
                Else
                    PDF = drw_c.Item("E_rfc").ToString.ToUpper & "_" & drw_c.Item("serie").ToString & "_" & drw_c.Item("folio").ToString
                End If
                Dim writer As PdfWriter = escritorPDF(div_doc, New FileStream(empresa.Sucursal.salida_PDF & PDF & ".pdf", FileMode.Create))
                div_doc.addTitle("Comprobante Fiscal Digital - CFD.")
                serie = drw_c.Item("serie").ToString
                div_doc.addSubject("Folio: " & drw_c("serie").ToString & " " & drw_c("folio").ToString)
                div_doc.addCreator("ipCFD. Desarrolladora de Sistemas, S.A. de C.V.")
                div_doc.addAuthor(dbRazonSocial)
                div_doc.open()
                Dim cb As PdfContentByte = writer.directContent
                ' One 50×50 template per document; the footers place it on each page, and it is
                ' written to only at the end, once the last page number is known.
                template_n = cb.createTemplate(50, 50)
                ' consignatario, notas and Xnotas, read just below, and maxy, read after the rows,
                ' are module-level values that must be set before any row is placed.
                calculamaxy_mst(cb, drw_c)
                ' CONCEPTOS  
                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & drw_c("Id").ToString
                Dim REG_CON As DataTable = crearTablaDatos(SQLtext)
                Dim of1 As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
                Dim FontNormal As Font = New Font(of1, 10, Font.NORMAL)
                Dim columntext As ColumnText = New ColumnText(cb)
                Dim Texto As String
                ' tope_y starts at 615 and drops 62 for a consignee block and 19+Xnotas for notes.
                ' partidas keeps that value as the grid top, and rows start 27 points lower, under
                ' the 23-point header band. For example, notes with Xnotas=27 give partidas=569
                ' and a first row at 542.
                Dim tope_y As Single = 615
                If consignatario Then
                    tope_y = tope_y - 62
                End If
                If notas Then
                    tope_y = tope_y - 19 - Xnotas
                End If
                partidas = tope_y
                tope_y = tope_y - 27
                ''''''''
                cb.resetRGBColorFill()
                cb.resetRGBColorStroke()
                For Each drw_p As DataRow In REG_CON.Rows
                    ' The description is first laid out in simulation to find where it would end.
                    ' If that is below y=31, the page is closed with header, grid down to 31 and
                    ' footer, and the row moves to the top of the next page's table.
                    columntext.setSimpleColumn(26 + col1x + 3, 10, 26 + col1x + col2x - 3, tope_y, 11, Element.ALIGN_LEFT)
                    Texto = drw_p.Item("descripcion").ToString
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & drw_p.Item("Id").ToString
                    Dim REG_Adu As DataTable = crearTablaDatos(SQLtext)
                    For Each drw_Adu As DataRow In REG_Adu.Rows
                        Texto = Texto & vbLf & "Número: " & drw_Adu.Item("numero").ToString & ", Fecha: " & Format(CDate(drw_Adu.Item("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & drw_Adu.Item("aduana").ToString & "."
                    Next
                    columntext.addText(New Phrase(0, Texto, FontNormal))
                    columntext.go(True)
                    If (columntext.getYLine - 2) < 31 Then
                        encabezado_mst(div_doc, cb, drw_c)
                        cuadro_mst(cb, 26, 31, 580, partidas)
                        pie_pagina_mst(div_doc, cb, drw_c, writer)
                        div_doc.newPage()
                        tope_y = partidas - 27
                    End If
                    ' Code, quantity, unit price and total are drawn from the same tope_y in their
                    ' own columns, inset 1–3 points from the grid lines, with 11-point leading.
                    columntext.setSimpleColumn(29, 10, 26 + col1x - 1, tope_y, 11, Element.ALIGN_LEFT)
                    If Not IsDBNull(drw_p("noIdentificacion")) Then
                        Texto = GetSubStr(drw_p.Item("noIdentificacion").ToString, ":", 1)
                    Else
                        Texto = ""
                    End If
                    columntext.addText(New Phrase(0, Texto, FontNormal))
                    columntext.go()
                    columntext.setSimpleColumn(26 + col1x + col2x + 1, 10, 26 + col1x + col2x + col3x - 1, tope_y, 11, Element.ALIGN_CENTER) ' Cantidad
                    ' Quantity is shown without decimals, so 3.7 prints as "4"; CDec needs numeric
                    ' text here and in the two amounts below.
                    Texto = Format(CDec(drw_p.Item("cantidad").ToString), "#,##0")
                    columntext.addText(New Phrase(0, Texto, FontNormal))
                    columntext.go()
                    columntext.setSimpleColumn(26 + col1x + col2x + col3x + 1, 10, 26 + col1x + col2x + col3x + col4x - 2, tope_y, 11, Element.ALIGN_RIGHT) ' Precio Unitario
                    Texto = Format(CDec(drw_p.Item("valorUnitario").ToString), "#,##0.00")
                    columntext.addText(New Phrase(0, Texto, FontNormal))
                    columntext.go()
                    columntext.setSimpleColumn(26 + col1x + col2x + col3x + col4x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x - 2, tope_y, 11, Element.ALIGN_RIGHT) '' Total
                    Texto = Format(CDec(drw_p.Item("importe").ToString), "#,##0.00")
                    columntext.addText(New Phrase(0, Texto, FontNormal))
                    columntext.go()
                    ' The description, with one line per customs record (number, date as
                    ' dd-MMMM-yyyy, customs office), is drawn last so getYLine reflects its
                    ' height; the next row starts 2 points below it.
                    columntext.setSimpleColumn(26 + col1x + 2, 10, 26 + col1x + col2x - 1, tope_y, 11, Element.ALIGN_LEFT) ' Descripción
                    Texto = drw_p.Item("descripcion").ToString
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & drw_p.Item("Id").ToString
                    REG_Adu = crearTablaDatos(SQLtext)
                    For Each drw_Adu As DataRow In REG_Adu.Rows
                        Texto = Texto & vbLf & "Número: " & drw_Adu.Item("numero").ToString & ", Fecha: " & Format(CDate(drw_Adu.Item("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & drw_Adu.Item("aduana").ToString & "."
                    Next
                    columntext.addText(New Phrase(0, Texto, FontNormal))
                    columntext.go()
                    tope_y = columntext.getYLine - 2
                Next
                '''''''''''''''''
                If (columntext.getYLine - 2) < maxy + 40 Then
                    encabezado_mst(div_doc, cb, drw_c)
                    cuadro_mst(cb, 26, 31, 580, partidas)
                    pie_pagina_mst(div_doc, cb, drw_c, writer)
                    div_doc.newPage()
                    encabezado_mst(div_doc, cb, drw_c)
                    cuadro_mst(cb, 26, maxy + 36, 580, partidas)
                    terminacion_mst(div_doc, cb, drw_c)
                    pie_pagina_mst(div_doc, cb, drw_c, writer)
                Else
                    encabezado_mst(div_doc, cb, drw_c)
                    cuadro_mst(cb, 26, maxy + 36, 580, partidas)
                    terminacion_mst(div_doc, cb, drw_c)
                    pie_pagina_mst(div_doc, cb, drw_c, writer)
                End If
                ' Runs after the final page, so getPageNumber gives the total page count, written
                ' into the template that the footers show.
                template_n.beginText()
                template_n.setFontAndSize(of1Bold, 6)
                template_n.showText(writer.getPageNumber().ToString)
                template_n.endText()
                generado = True
            Catch ex As Exception
                ' generado stays False here, so facturas is not updated and the PDF is not opened,
                ' but the document is still closed below.
                errorGeneral("Error al generar el archivo PDF", ex)
            End Try
            If generado Then
                ' Stores only the file name, without the output folder.
                SQLtext = "UPDATE facturas SET pdf = " & textoDB(PDF & ".pdf") & " WHERE Id = " & par_Id
                ejecutarSQL(SQLtext)
            End If
            cerrarPDF(div_doc)
            archivo_pdf = empresa.Sucursal.salida_PDF & PDF & ".pdf"
            ' Process.Start opens the file with the system's default handler for .pdf; the station
            ' setting "mostrarPDF" is compared case-insensitively with "TRUE".
            If generado AndAlso obtenervalorsistema(nom_estacion, "mostrarPDF").ToUpper = "TRUE" Then
                System.Diagnostics.Process.Start(archivo_pdf)
            End If
        Next
        REG_C.Dispose()
        drw_c = Nothing
    End Sub

End Module
