' Lays out a bilingual invoice page with iTextSharp: a line-item table grid with headings, a page
' footer, and a closing block with totals, a promissory note, a signature line, the digital seal
' and the original chain. calculamaxy_brinetro lays out the seal and chain text without drawing
' it, to measure their heights, and stores them in the shared co_y, sd_y and maxy, along with the
' consignee and notes flags. terminacion_brinetro then sizes its boxes and places the totals from
' those values. Every horizontal position comes from the shared widths col1x to col9x, so the
' grid, the headings and the totals line up only while those widths stay the same between calls.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.xml


Partial Module OP_CFD


    ''' <summary>
    ''' Draws the totals, promissory note, seal and chain. co_y, sd_y and maxy must already hold the
    ''' values from calculamaxy_brinetro, and col1x to col9x the column widths.
    ''' </summary>
    Public Sub terminacion_brinetro(ByRef doc_var As Document, ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal registro As DataRow)

        ' If the extra image is missing or unreadable, only a warning is shown and the rest of the
        ' page is still drawn.
        Try
            Dim img As iTextSharp.text.Image
            img = iTextSharp.text.Image.getInstance(logoExtra)
            img.setAbsolutePosition(26, 33.5)
            img.scaleAbsolute(129.35, 71.86)
            doc_var.add(img)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & logoExtra, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        ' Strokes any path still open from earlier drawing and restores the default colors, so the
        ' boxes below do not take on the table's blue stroke.
        cb.closePathStroke()
        cb.resetRGBColorFill()
        cb.resetRGBColorStroke()


        cb.setLineWidth(0.6)
        ' The chain box sits on y 108 and is co_y plus 4 high, so with co_y 30 it spans 108 to
        ' 142.
        cb.rectangle(26, 108, 554, co_y + 4) 'Cadena Original
        ' The seal box starts 9 points above the chain box top; with co_y 30 and sd_y 20 it spans
        ' 151 to 175, leaving room for the chain label at 144.
        cb.rectangle(26, 117 + co_y + 4, 554, sd_y + 4) 'Sello digital
        cb.closePathStroke()

        'folio
        cb.setLineWidth(1.2)
        ' A filled strip 1.2 points high forms the signature line at y 51, and the ACEPTO(AMOS)
        ' column is placed under it.
        cb.rectangle(470, 51, 110, 1.2)
        cb.closePathStroke()

        cb.beginText()
        ' The standard Helvetica faces are used unembedded with CP1252, which covers the accented
        ' Spanish letters in the text below.
        Dim bf As BaseFont = BaseFont.createFont("Helvetica-Bold", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim helv As BaseFont = BaseFont.createFont("Helvetica", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim helv_bo As BaseFont = BaseFont.createFont("Helvetica-BoldOblique", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim helv_o As BaseFont = BaseFont.createFont("Helvetica-Oblique", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(bf, 6)
        ' Each label sits 2 points above the top of its box; with co_y 30 and sd_y 20 the seal
        ' label lands at 177 and the chain label at 144.
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "SELLO DIGITAL / DIGITAL SIGNATURE.", 28, 108 + co_y + 4 + 9 + sd_y + 4 + 2, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "CADENA ORIGINAL / ORIGINAL CHAIN.", 28, 108 + co_y + 4 + 2, 0)

        cb.setRGBColorFill(83, 44, 69)

        cb.setFontAndSize(helv_o, 9)
        ' Labels are right-aligned 15 points past the middle of the eighth column, and values 3
        ' points inside the table's right edge. Rows step down 10 points from maxy plus 24, so
        ' with maxy 185 they land at 209, 199 and 189.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "SUB TOTAL:  $", 26 + col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x / 2 + 15, maxy + 24, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "I.V.A. / TAX:  $", 26 + col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x / 2 + 15, maxy + 24 - 10, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "TOTAL / TOTAL AMOUNT:  $", 26 + col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x / 2 + 15, maxy + 24 - 20, 0)

        cb.resetRGBColorFill()

        cb.setFontAndSize(helv, 7)

        ' The quantity total and its label are centered in the third column, just above the totals
        ' rows, and appear only when the row holds a value.
        If Not IsDBNull(registro.Item("addTcanfac")) Then
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "PZS/PCS", 26 + col1x + col2x + col3x / 2, maxy + 45, 0)
        End If
        If Not IsDBNull(registro.Item("addTcanfac")) Then
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, registro.Item("addTcanfac").ToString, 26 + col1x + col2x + col3x / 2, maxy + 39, 0)
        End If

        cb.setFontAndSize(helv, 9)
        ' CDec parses the stored amount from its string form before it is formatted with thousands
        ' separators and two decimals, so 12345.6 prints as " 12,345.60".
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("subTotal").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x + col9x - 3, maxy + 24, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("I_totalImpuestosTrasladados").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x + col9x - 3, maxy + 24 - 10, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("total").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x + col9x - 3, maxy + 24 - 20, 0)

        cb.endText()

        Dim column As ColumnText = New ColumnText(cb)

        Dim fBoldTiny As Font = New Font(bf, 6, Font.NORMAL)
        Dim fNormalTiny As Font = New Font(helv, 6, Font.NORMAL)
        Dim fNextTiny As Font = New Font(helv, 5, Font.NORMAL)

        Dim fBold As Font = New Font(bf, 7, Font.NORMAL)
        Dim fNormal As Font = New Font(helv, 7, Font.NORMAL)
        Dim fItalic As Font = New Font(helv, 9, Font.ITALIC)

        Dim fItalicTiny As Font = New Font(helv, 8, Font.ITALIC)
        Dim fBig As Font = New Font(helv, 10, Font.ITALIC)

        Dim texto As String

        ' The note fills the space between the extra image (x 26 to 155) and the signature area (x
        ' 470 to 580), justified with 8-point leading.
        column.setSimpleColumn(160, 10, 460, 103, 8, Element.ALIGN_JUSTIFIED)

        texto = "CHEQUES DEVUELTOS CAUSARÁN UN CARGO DEL 20% DE CONFORMIDAD CON EL ARTÍCULO 193 DE LA LEY GENERAL DE TÍTULOS Y OPERACIONES DE CRÉDITO." & vbLf & vbLf

        texto += "Por este pagaré me(nos) obligo(amos) a pagar incondicionalmente a la orden de " & dbRazonSocial & ", en sus oficinas en la " & _
        "Ciudad de México, a la vista la cantidad de $ " & Format(CDec(registro.Item("total").ToString), " #,##0.00") & " ( " & registro.Item("totalLetra").ToString & " ). " & _
        "Valor recibido en mercancia a mi(nuestra) entera satisfacción, la suma anterior causará " & _
        "un interés del 7% mensual si no fuera cubierta a su vencimiento."

        column.addText(New Phrase(0, texto, fNormalTiny))

        column.go()

        ' The same column object is reused; each setSimpleColumn moves it to a new rectangle
        ' before the next addText and go.
        column.setSimpleColumn(470, 10, 580, 50, 10.5, PdfContentByte.ALIGN_CENTER)

        texto = "ACEPTO(AMOS)"

        column.addText(New Phrase(0, texto, fNormal))

        column.go()


        Dim aux, aux2 As String

        ' The upper edge is one point below the chain box top, and x 30 to 576 keeps the text 4
        ' points inside the box sides.
        column.setSimpleColumn(30, 108, 576, 108 + co_y + 3, 6, PdfContentByte.ALIGN_LEFT)

        aux = registro.Item("cadenaOriginal").ToString
        ' Chunking must match calculamaxy_brinetro so the drawn height equals the measured co_y.
        While aux.Length > 1000
            ' The chain goes out in chunks of 999 characters, so one of 2500 is split into 999,
            ' 999 and 502, while one of exactly 1000 stays whole. Each go continues from the y
            ' line where the previous chunk ended.
            aux2 = aux.Substring(0, 999)
            aux = aux.Substring(999)
            column.addText(New Phrase(0, aux2, fNextTiny))
            column.go()
        End While

        column.addText(New Phrase(0, aux, fNextTiny))
        column.go()

        ' The top edge is one point below the seal box top, so the seal text fills downward from
        ' there across sd_y.
        column.setSimpleColumn(30, 108, 576, 108 + co_y + 4 + 9 + sd_y + 3, 5, PdfContentByte.ALIGN_LEFT)

        column.addText(New Phrase(0, registro.Item("sello").ToString, fNextTiny))
        column.go()


        cb.resetRGBColorFill()

        ' The column spans from the table's left edge to the right side of the fifth column, to
        ' the left of the totals. Its text starts at maxy plus 34 and runs downward.
        column.setSimpleColumn(26, 108, 26 + col1x + col2x + col3x + col4x + col5x, maxy + 34, 9.5, PdfContentByte.ALIGN_LEFT)

        texto = "         HECHO EN MEXICO / MADE IN MEXICO." + vbLf

        ' The comparison ignores case, so "mxn" also prints only the amount in words. Other
        ' currencies add the exchange rate when one is stored.
        If registro.Item("addcurrency").ToString.ToUpper = "MXN" Then
            texto += registro.Item("totalLetra").ToString
        Else
            If Not IsDBNull(registro.Item("addcurrencyFunction")) Then
                ' "#00.00000" keeps at least two integer digits and five decimals, so 17.5 prints
                ' as 17.50000 and 9.1 as 09.10000.
                texto += registro.Item("totalLetra").ToString & vbLf & "TIPO DE CAMBIO / EXCHANGE RATE: " & Format(registro.Item("addcurrencyFunction"), "#00.00000")
            Else
                texto += registro.Item("totalLetra").ToString
            End If
        End If

        column.addText(New Phrase(0, texto, fItalicTiny))
        column.go()

    End Sub

    ''' <summary>
    ''' Draws the item table frame between llx,lly and rux,ruy, with a 23-point heading band at the
    ''' top. Each rectangle starts at llx and is one column wider than the one before, so their
    ''' right sides form the column dividers, and all are stroked together at the end.
    ''' </summary>
    Public Sub cuadro_brinetro(ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)

        Dim alto_final As Single = 22.5 'suma de altos...

        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(41, 73, 106)


        cb.setLineWidth(0.5)
        ' With col1x 60 and col2x 80, the first two rectangles put dividers at llx plus 60 and llx
        ' plus 140.
        cb.rectangle(llx, lly, col1x, ruy - lly) 'No. parte
        cb.rectangle(llx, lly, col1x + col2x, ruy - lly) 'No. parte del cliente
        cb.rectangle(llx, lly, col1x + col2x + col3x, ruy - lly) 'Cantidad
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x, ruy - lly) 'Unidad de medida
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x, ruy - lly) 'descripción
        ' This divider and the one for the eighth column stop at the bottom of the heading band.
        ' No line then crosses the shared price title or its M.N. and U.S.D. subheads, while below
        ' the band the line still separates the two currency columns.
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x + col6x, ruy - lly - 23) 'p unitario
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x + col6x + col7x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x, ruy - lly - 23) 'importe
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x + col9x, ruy - lly) 'importe
        'Encabezados
        cb.rectangle(llx, ruy - 23, rux - llx, 23)
        cb.closePathStroke()

        cb.setRGBColorFill(83, 44, 69)

        cb.beginText()

        Dim bf As BaseFont = BaseFont.createFont("Helvetica-BoldOblique", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim helv As BaseFont = BaseFont.createFont("Helvetica", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(helv, 6)
        ' Heading words are stacked 7 points apart here, 5.5 apart in the four-line headings and 9
        ' apart in the two-line ones, so each fits within the 23-point band.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "NUESTRO", llx + col1x / 2, ruy - 7, 0) 'col1x/2
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "No. PARTE", llx + col1x / 2, ruy - 7 - 7, 0) 'col1x/2
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "OUR PART No.", llx + col1x / 2, ruy - 7 - 7 - 7, 0) 'col1x/2
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "No. PARTE", llx + col1x + col2x / 2, ruy - 5, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "DEL CLIENTE", llx + col1x + col2x / 2, ruy - 5 - 5.5, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CUSTOMER", llx + col1x + col2x / 2, ruy - 5 - 5.5 - 5.5, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "PART No.", llx + col1x + col2x / 2, ruy - 5 - 5.5 - 5.5 - 5.5, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CANTIDAD", llx + col1x + col2x + col3x / 2, ruy - 9, 0) 'col3x/2
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "QUANTITY", llx + col1x + col2x + col3x / 2, ruy - 9 - 9, 0) 'col3x/2
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "UNIDAD", llx + col1x + col2x + col3x + col4x / 2, ruy - 5, 0) 'col4x/2
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "DE MEDIDA", llx + col1x + col2x + col3x + col4x / 2, ruy - 5 - 5.5, 0) 'col4x/2
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "Measurement", llx + col1x + col2x + col3x + col4x / 2, ruy - 5 - 5.5 - 5.5, 0) 'col4x/2
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "UNIT", llx + col1x + col2x + col3x + col4x / 2, ruy - 5 - 5.5 - 5.5 - 5.5, 0) 'col4x/2

        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "D E S C R I P C I Ó N", llx + col1x + col2x + col3x + col4x + col5x / 2, ruy - 9, 0) 'col5x/2
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "D E S C R I P T I O N", llx + col1x + col2x + col3x + col4x + col5x / 2, ruy - 9 - 9, 0) 'col5x/2

        ' Centering at half of column six plus half of column seven puts the title over both
        ' columns; with widths of 40 and 40 it lands on their shared divider.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "P. UNITARIO / UNIT PRICE", llx + col1x + col2x + col3x + col4x + col5x + col6x / 2 + col7x / 2, ruy - 9, 0) 'col6x/2
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "M.N.", llx + col1x + col2x + col3x + col4x + col5x + col6x / 2, ruy - 9 - 9, 0) 'col6x/2
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "U.S.D.", llx + col1x + col2x + col3x + col4x + col5x + col6x + col7x / 2, ruy - 9 - 9, 0) 'col7x/2

        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "IMPORTE / NET PRICE", llx + col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x / 2 + col9x / 2, ruy - 9, 0) 'col8x/2
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "M.N.", llx + col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x / 2, ruy - 9 - 9, 0) 'col8x/2
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "U.S.D.", llx + col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x + col9x / 2, ruy - 9 - 9, 0) 'col9x/2

        cb.endText()

        cb.resetRGBColorFill()

        cb.closePathStroke()

    End Sub


    ''' <summary>
    ''' Writes the footer on baseline 23: a fixed notice on the left, the payment form from x 260,
    ''' and the page number at the right.
    ''' </summary>
    Public Sub pie_pagina_brinetro(ByRef doc_var As Document, ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)

        cb.beginText()

        Dim bf As BaseFont = BaseFont.createFont("Helvetica-Bold", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim helv As BaseFont = BaseFont.createFont("Helvetica", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)


        cb.setFontAndSize(helv, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "Este documento es una representación impresa de un CFD.", 26, 23, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, registro.Item("formaDePago").ToString & "               EFECTOS FISCALES AL PAGO", 260, 23, 0)

        cb.setFontAndSize(bf, 6)
        ' The trailing spaces after "de" leave a gap at the right end, ending at x 580, where
        ' template_n is drawn at x 570 on the same baseline.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "Página: " & writer.getPageNumber.ToString & " de       ", 580, 23, 0)

        cb.endText()

        cb.addTemplate(template_n, 570, 23)

    End Sub


    ''' <summary>
    ''' Must run before terminacion_brinetro, which draws its boxes from sd_y, co_y and maxy set
    ''' here. Nothing is drawn: every go(True) only simulates, so a block's height is 500 minus the
    ''' line where its text ends.
    ''' </summary>
    Public Sub calculamaxy_brinetro(ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal registro As DataRow)

        Dim bf As BaseFont = BaseFont.createFont("Helvetica-Bold", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim helv As BaseFont = BaseFont.createFont("Helvetica", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        Dim aux, aux2 As String

        Dim column As ColumnText = New ColumnText(cb)

        Dim fBoldTiny As Font = New Font(bf, 6, Font.NORMAL)
        Dim fNextTiny As Font = New Font(helv, 5, Font.NORMAL)


        Dim fItalicTiny As Font = New Font(helv, 8, Font.NORMAL)


        ' The consignee block is off only when all four consignee fields are null; any single
        ' value sets the flag and a 42-point offset.
        If IsDBNull(registro.Item("addConsig1")) And IsDBNull(registro.Item("addConsig2")) And _
            IsDBNull(registro.Item("addConsig3")) And IsDBNull(registro.Item("addConsig4")) Then
            consignatario = False
            Xconsignatario = 0
        Else
            consignatario = True
            Xconsignatario = 42
        End If

        ' Notes are measured only when at least one of the three comment fields has a value;
        ' otherwise Xnotas is 0.
        If IsDBNull(registro.Item("addComDocCl")) And _
            IsDBNull(registro.Item("addComDocZv")) And _
            IsDBNull(registro.Item("addComDocUp")) Then
            notas = False
            Xnotas = 0
        Else
            notas = True
            ' The simulated column runs from y 500 down to 10 with 9-point leading and 8-point
            ' text, and each comment present adds its own line break.
            column.setSimpleColumn(36, 10, 576, 500, 9, PdfContentByte.ALIGN_LEFT)
            If Not IsDBNull(registro.Item("addComDocCl")) Then
                column.addText(New Phrase(0, registro.Item("addComDocCl").ToString & vbLf, fItalicTiny))
            End If
            If Not IsDBNull(registro.Item("addComDocZv")) Then
                column.addText(New Phrase(0, registro.Item("addComDocZv").ToString & vbLf, fItalicTiny))
            End If
            If Not IsDBNull(registro.Item("addComDocUp")) Then
                column.addText(New Phrase(0, registro.Item("addComDocUp").ToString & vbLf, fItalicTiny))
            End If
            column.go(True)
            ' The height is the distance from the top at 500 to where the text ended, so a y line
            ' of 473 gives Xnotas 27 after CInt.
            Xnotas = CInt(500 - column.getYLine)
        End If


        ' Width 30 to 576, leading 5 and the 5-point font must match the seal column drawn in
        ' terminacion_brinetro, or the box will not fit the text.
        column.setSimpleColumn(30, 10, 576, 500, 5, PdfContentByte.ALIGN_LEFT)
        column.addText(New Phrase(0, registro.Item("sello").ToString, fNextTiny))
        column.go(True)
        ' The same measure is used for the seal, so a final y line of 480 gives sd_y 20.
        sd_y = 500 - column.getYLine
        ' Leading 6 must match the original chain column drawn in terminacion_brinetro.
        column.setSimpleColumn(30, 10, 576, 500, 6, PdfContentByte.ALIGN_LEFT)
        aux = registro.Item("cadenaOriginal").ToString
        ' Each chunk's go(True) continues from the previous y line, so the co_y below covers all
        ' chunks together.
        While aux.Length > 1000
            aux2 = aux.Substring(0, 999)
            aux = aux.Substring(999)
            column.addText(New Phrase(0, aux2, fNextTiny))
            column.go(True)
        End While
        column.addText(New Phrase(0, aux, fNextTiny))
        column.go(True)

        ' For example, a final y line of 470 gives co_y 30.
        co_y = 500 - column.getYLine

        ' The fixed terms add up to 135. With sd_y 20 and co_y 30, maxy is 185, which is 10 points
        ' above the seal box top at 175 and so just above the seal label at 177.
        maxy = sd_y + co_y + 108 + 4 + 18 + 4 + 1


    End Sub


End Module
