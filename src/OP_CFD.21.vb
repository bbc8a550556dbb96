' Draws the closing part of a CFD invoice page with iTextSharp and sends finished PDFs to printers
' through an external program. The methods share module-level fields rather than passing values.
' calculamaxy_belvonia measures the seal and the original string into sd_y and co_y and derives
' maxy. terminacion_belvonia then stacks the boxes upward from y=108 and places the totals above
' them. The column widths col1x to col5x are shared with cuadro_belvonia, so the totals line up
' with the item table columns.
Option Strict Off
Option Explicit On
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Module OP_CFD

    ''' <summary>
    ''' Works in PDF points from the lower-left corner and places everything from co_y, sd_y and
    ''' maxy, so calculamaxy_belvonia must run first for the same registro.
    ''' </summary>
    Public Sub terminacion_belvonia(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)
        Dim totalLetra As String

        'pasamos la imagen a la posicion solicitada
        Try
            ' If the extra image cannot be loaded, the message is shown and the rest of this
            ' page (boxes, totals, seal, amount in words) is still drawn.
            Dim imagen As Image = Image.getInstance(logoExtra) 'se carga la imagen
            ' The image spans y 33.5 to 105.36, just below the original-string box at 108, and
            ' ends at x 153.35, left of the text column at x 165.
            imagen.setAbsolutePosition(24, 33.5)
            imagen.scaleAbsolute(129.35, 71.86)
            doc_var.add(imagen)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & logoExtra, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        cb.setLineWidth(1.6)
        cb.closePathStroke()
        ' This thinner width applies to both boxes stroked below.
        cb.setLineWidth(0.6)

        ' The seal box starts 9 points above the original-string box, leaving room for its label;
        ' with co_y=20 and sd_y=15 the boxes span 108–132 and 141–160.
        cb.rectangle(26, 108, 554, co_y + 4)
        cb.rectangle(26, 117 + co_y + 4, 554, sd_y + 4)
        'escribimos en el grosor de línea predeterminado
        cb.closePathStroke()

        'Enviamos los textos
        cb.beginText()

        Dim f_neg As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim f_nor As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(f_neg, 6)
        ' Each label sits 2 points above the top edge of its box.
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "SELLO DIGITAL.", 28, 108 + co_y + 4 + 9 + sd_y + 4 + 2, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "CADENA ORIGINAL.", 28, 108 + co_y + 4 + 2, 0)

        ' A cfd_tipo of "0" prints three total rows; any other value prints six rows including
        ' retentions. Rows sit 10 points apart upward from maxy+4, with labels 3 points into
        ' column 4 and amounts right-aligned 3 points inside the right edge of column 5.
        If cfd_tipo = "0" Then
            cb.setFontAndSize(f_neg, 7)
            cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "SUB TOTAL:", 26 + col1x + col2x + col3x + 3, maxy + 24, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "I.V.A.:", 26 + col1x + col2x + col3x + 3, maxy + 14, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "TOTAL:", 26 + col1x + col2x + col3x + 3, maxy + 4, 0)

            cb.setFontAndSize(f_nor, 7)
            ' CDec throws on an empty or non-numeric field; the format yields a leading space, so
            ' 1234.5 prints as " 1,234.50".
            cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("subTotal").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 24, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 14, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("total").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 4, 0)
            cb.endText()
        Else
            cb.setFontAndSize(f_neg, 7)
            cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "Honorarios:", 26 + col1x + col2x + col3x + 3, maxy + 54, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "IVA:", 26 + col1x + col2x + col3x + 3, maxy + 44, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "Sub-Total:", 26 + col1x + col2x + col3x + 3, maxy + 34, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "Retención ISR:", 26 + col1x + col2x + col3x + 3, maxy + 24, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "Retención IVA:", 26 + col1x + col2x + col3x + 3, maxy + 14, 0)

            cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "TOTAL:", 26 + col1x + col2x + col3x + 3, maxy + 4, 0)

            cb.setFontAndSize(f_nor, 7)
            cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("subTotal").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 54, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 44, 0)
            ' This row is computed as subTotal plus transferred tax rather than read from the
            ' record, so 1000 + 160 prints 1,160.00.
            cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("subTotal").ToString) + CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 34, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(retenido(registro("Id"), "ISR"), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 24, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(retenido(registro("Id"), "IVA"), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 14, 0)

            ' TOTAL comes from the stored field, not from the rows drawn above it.
            cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro("total").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 4, 0)
            cb.endText()

        End If

        Dim columnx As New ColumnText(cb)
        Dim fuente As New Font(f_neg, 6, Font.NORMAL)
        Dim fuente2 As New Font(f_nor, 6, Font.NORMAL)
        Dim fuente3 As New Font(f_nor, 4, Font.NORMAL)
        Dim fuente4 As New Font(f_neg, 7, Font.NORMAL)

        Dim fuente5 As New Font(f_nor, 11, Font.NORMAL)

        ' Fixed text column from x 165 to 600 and y 10 to 108 with leading 14; five 11-point lines
        ' use about 70 of the 98 points.
        columnx.setSimpleColumn(165, 10, 600, 108, 14, Element.ALIGN_LEFT)
        Dim texto As String
        texto = "Postgraduada Hospital Juárez de México." & vbLf
        texto += "Certificada por el Consejo Mexicano de Otorrinolaringología y " & vbLf
        texto += "Cirugía de Cabeza y Cuello." & vbLf
        texto += "Cédula Profesional: 1234567.  Cédula de Especialidad: 7654321." & vbLf
        texto += "Tel. (555)010-0000 y 01 Celular: (555)010-0001  Correo: consultorio@correo.example" & vbLf
        columnx.addText(New Phrase(0, texto, fuente5))
        columnx.go()

        ' The width and the leading of 5 match the measurement in calculamaxy_belvonia, so the
        ' text fills the co_y height of its box.
        columnx.setSimpleColumn(30, 108, 30 + 546, 108 + co_y + 3, 5, Element.ALIGN_LEFT)
        columnx.addText(New Phrase(0, registro("cadenaOriginal").ToString, fuente3))
        columnx.go()

        ' Text flows down from the seal box top, and the measured sd_y keeps it inside that box
        ' even though the lower limit is 108.
        columnx.setSimpleColumn(30, 108, 30 + 546, 108 + co_y + 4 + 9 + sd_y + 3, 5, Element.ALIGN_LEFT)
        columnx.addText(New Phrase(0, registro("sello").ToString, fuente3))
        columnx.go()

        ' The amount in words is centred over column 3 with 30-point margins, between y 108 and
        ' maxy+34.
        columnx.setSimpleColumn(26 + col1x + col2x + 30, 108, 26 + col1x + col2x + col3x - 30, maxy + 34, 10.5, Element.ALIGN_CENTER)
        ' Only MXN prints the bare words; other currencies add an exchange-rate line when
        ' addcurrencyFunction is present, so 17.5 shows as "17.50000".
        If registro("addcurrency").ToString.ToUpper = "MXN" Then
            columnx.addText(New Phrase(0, registro("totalLetra").ToString, fuente4))
        Else
            If Not IsDBNull(registro("addcurrencyFunction")) Then
                totalLetra = registro("totalLetra").ToString & vbLf & "Tipo de cambio: " & Format(registro("addcurrencyFunction"), "#00.00000")
            Else
                totalLetra = registro("totalLetra").ToString
            End If
            columnx.addText(New Phrase(0, totalLetra, fuente4))
        End If
        columnx.go()


    End Sub

    ''' <summary>
    ''' Frames the item table between the two corners and draws dividers after columns 1 to 4;
    ''' column 5 takes whatever width remains up to rux.
    ''' </summary>
    Public Sub cuadro_belvonia(ByRef cb As PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)
        Dim alto_tabla As Single = 22.5
        cb.setLineWidth(1)
        cb.rectangle(llx, lly, rux - llx, ruy - lly)
        cb.rectangle(llx, lly, col1x, ruy - lly)
        cb.rectangle(llx + col1x, lly, col2x, ruy - lly)
        cb.rectangle(llx + col1x + col2x, lly, col3x, ruy - lly)
        cb.rectangle(llx + col1x + col2x + col3x, lly, col4x, ruy - lly)

        ' This 22.5-point band at the top holds the column headings.
        cb.rectangle(llx, ruy - alto_tabla, rux - llx, alto_tabla)

        cb.closePathStroke()

        cb.beginText()
        Dim f_neg As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.setFontAndSize(f_neg, 8)
        ' A baseline (22.5 - 9) / 2 = 6.75 points above the band bottom roughly centres the
        ' 8-point headings vertically; each heading is centred on its column midpoint.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CANTIDAD", llx + col1x / 2, (alto_tabla - 9) / 2 + ruy - alto_tabla, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "UNIDAD", llx + col1x + col2x / 2, (alto_tabla - 9) / 2 + ruy - alto_tabla, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "DESCRIPCION", llx + col1x + col2x + col3x / 2, (alto_tabla - 9) / 2 + ruy - alto_tabla, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "P. UNITARIO", llx + col1x + col2x + col3x + col4x / 2, (alto_tabla - 9) / 2 + ruy - alto_tabla, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "TOTAL", llx + col1x + col2x + col3x + col4x + col5x / 2, (alto_tabla - 9) / 2 + ruy - alto_tabla, 0)
        cb.endText()
        cb.closePathStroke()
    End Sub
    ''' <summary>
    ''' Writes the footer on one baseline at y=23: the notice, the payment form at x=260 and the
    ''' page label right-aligned at x=580.
    ''' </summary>
    Sub pie_pagina_belvonia(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)
        'en el pie de pagina.
        cb.beginText()

        Dim f_neg As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim f_nor As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(f_nor, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "Este documento es una representación impresa de un CFD.", 26, 23, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, registro("formaDePago").ToString, 260, 23, 0)
        cb.setFontAndSize(f_neg, 6)
        ' The trailing spaces leave room for template_n, which is drawn at x=570 on the same
        ' baseline.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "Página: " & writer.getPageNumber.ToString & " de       ", 580, 23, 0)

        cb.endText()

        'agregamos una plantilla
        cb.addTemplate(template_n, 570, 23)

    End Sub

    ''' <summary>
    ''' Measures the seal and original string without drawing (go(True)) and sets sd_y, co_y and
    ''' maxy, so it must run before terminacion_belvonia, which places every box and total from these
    ''' fields.
    ''' </summary>
    Public Sub calculamaxy_belvonia(ByRef cb As PdfContentByte, ByVal registro As DataRow)
        ' The 490-point trial column from y 10 to 500 has the same width, font and leading as the
        ' real boxes. go(True) lays out text without drawing, and getYLine reports where it
        ' stopped.
        Dim f_neg As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim f_nor As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim columnx As New ColumnText(cb)
        Dim fuente As New Font(f_neg, 6, Font.NORMAL)
        Dim fuente3 As New Font(f_nor, 4, Font.NORMAL)

        'Cálculo del tamaño del sello
        columnx.setSimpleColumn(30, 10, 30 + 546, 500, 5, Element.ALIGN_LEFT)
        columnx.addText(New Phrase(0, registro("sello").ToString, fuente3))
        columnx.go(True)
        ' The height used is 500 minus the final line position; three lines at leading 5 give
        ' about 15.
        sd_y = 500 - columnx.getYLine

        'Cálculo del tamaño de la cadena original
        columnx.setSimpleColumn(30, 10, 30 + 546, 500, 5, Element.ALIGN_LEFT)
        columnx.addText(New Phrase(0, registro("cadenaOriginal").ToString, fuente3))
        columnx.go(True)
        co_y = 500 - columnx.getYLine

        ' The seal box top is 125 + co_y + sd_y, so maxy sits 10 points above it. With co_y=20 and
        ' sd_y=15, maxy is 170 and the box top is 160, keeping the lowest total row clear of the
        ' seal label.
        maxy = sd_y + co_y + 108 + 4 + 18 + 4 + 1
    End Sub
    Public Function ImprimePDF(ByVal nomArchivo As String, ByVal serie As String) As Boolean
        ' Without a viewer path or a file name nothing runs and the result is False.
        If rutaAcrobat = "" Then Return False
        If nomArchivo = "" Then Return False

        Dim sArchvals As String
        Try
            Dim i, j As Integer

            ' Rows 1 to maxMat hold the series, copy count and printer name in columns 1 to 3.
            ' Every matching row prints, so a series listed twice goes to both printers.
            For i = 1 To maxMat
                If matImpresoras(i, 1) = serie Then
                    Using oarchImiAcrobat As New Process
                    oarchImiAcrobat.StartInfo.FileName = rutaAcrobat
                    ' Passes "/t", the quoted file and the quoted printer name to the program at
                    ' rutaAcrobat.
                    sArchvals = "/t " & Chr(34) & nomArchivo & Chr(34) & " " & Chr(34) & matImpresoras(i, 3) & Chr(34)
                    oarchImiAcrobat.StartInfo.Arguments = sArchvals
                    oarchImiAcrobat.StartInfo.CreateNoWindow = True
                    oarchImiAcrobat.StartInfo.ErrorDialog = False
                    oarchImiAcrobat.StartInfo.UseShellExecute = False
                    ' Each Start launches a new process with the same arguments, so a count of "2"
                    ' prints twice; a non-numeric count throws and the result is False.
                    For j = 1 To CInt(matImpresoras(i, 2))
                        oarchImiAcrobat.Start()
                    Next
                    End Using
                End If
            Next

            ' True only means no exception occurred; it holds even when no row matched, and it
            ' does not wait for printing.
            ImprimePDF = True
        Catch ex As Exception
            ImprimePDF = False
        End Try
    End Function
End Module
