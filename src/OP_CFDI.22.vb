' Draws the fixed parts of a PDF invoice page with iTextSharp: the item-table header grid, the
' closing block with totals and branch legend lines, and the page footer with payment text and
' page counter, plus a layout-only pass over the seal and chain text. All four routines share
' module-level layout state: the column widths col1x to col6x, the vertical anchors Tpiedepagina
' and Tterminacion, and the page-count template template_n. Those widths and anchors must be set
' before any routine runs, because every x and y here is computed from them. Drawing goes straight
' onto the given PdfContentByte, or into the Document for images.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports Microsoft.Reporting.WinForms


Partial Module OP_CFDI
#Region "PDF"

    ''' <summary>
    ''' In test mode nothing is drawn and only Tterminacion is moved; otherwise it draws two branch
    ''' images, the right-aligned totals, the branch legend column, the currency line and the amount
    ''' in words, all placed relative to Tpiedepagina and Tterminacion.
    ''' </summary>
    Sub terminacion_base_CBB(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal prueba As Boolean)
        Dim fuente_bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim fuente As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim fuente_bold_oblicua As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim fuente_oblicua As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_OBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        Dim fuente_letrapequena As Font = New Font(fuente, 5, 0)
        Dim fuente_gen_b As Font = New Font(fuente_bold, 8, 0)
        Dim fuente_gen As Font = New Font(fuente, 7, 0)
        Dim fuente_concepto_b As Font = New Font(fuente_bold, 6, 0)
        Dim fuente_concepto As Font = New Font(fuente, 6, 0)
        Dim fuente_total As Font = New Font(fuente_bold, 11, 2)
        Dim fuente_totalCant As Font = New Font(fuente_bold, 10, 2)
        Dim fuente_totalCant_nb As Font = New Font(fuente_bold, 10, 0)
        Dim fuente_pzas As Font = New Font(fuente_bold, 12, 2)
        Dim fuente_letra As Font = New Font(fuente, 9, 0)
        Dim fuente_letra_b As Font = New Font(fuente_bold, 9, 2)
        Dim fuente_leyendas As Font = New Font(fuente, 8, 0)
        Dim fuente_leyendas_b As Font = New Font(fuente, 8, 2)
        Dim m As ColumnText

        If prueba = True Then
            ' Test mode sets the totals baseline 119 points above the footer anchor, e.g.
            ' Tpiedepagina 60 gives Tterminacion 179.
            Tterminacion = Tpiedepagina + 85 + 4 + 30
        Else
            Try
                ' Each image is loaded in its own Try, so a missing file only shows a warning and
                ' the rest of the block is still drawn.
                Dim imagen_qr As Image = Image.getInstance(imagenPNG(New System.Drawing.Bitmap(General.empresa.Sucursal.pdf_inferiorizq)))
                imagen_qr.setAbsolutePosition(26, Tpiedepagina)
                imagen_qr.scaleAbsolute(129.35, 71.86)
                doc_var.Add(imagen_qr)
            Catch ex As Exception
                MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & General.empresa.Sucursal.logo_Extra, MsgBoxStyle.Exclamation, General.nombrePrograma)
            End Try
            Try
                ' Agrega la imagen del logotipo
                Dim imagen_logotipo As Image = Image.getInstance(imagenPNG(New System.Drawing.Bitmap(General.empresa.Sucursal.pdf_inferiorder)))
                imagen_logotipo.setAbsolutePosition(423, Tpiedepagina)
                imagen_logotipo.scaleAbsolute(157, 85)
                doc_var.Add(imagen_logotipo)
            Catch ex As Exception
                MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & General.empresa.Sucursal.logo_Publicidad, MsgBoxStyle.Exclamation, General.nombrePrograma)
            End Try
            cb.closePathStroke()
            cb.resetRGBColorFill()
            cb.resetRGBColorStroke()
            cb.setLineWidth(0.6)
            cb.closePathStroke()

            cb.beginText()
            ' The labels are right-aligned on the right edge of the fifth column (26 plus the
            ' widths of columns 1 to 5), with the three rows 10 points apart going down from
            ' Tterminacion.
            cbtexto(cb, 83, 44, 69, fuente_oblicua, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUBTOTAL:  $")
            cbtexto(cb, 83, 44, 69, fuente_oblicua, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
            cbtexto(cb, 83, 44, 69, fuente_oblicua, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "TOTAL:  $")

            ' The amounts are right-aligned 2 points inside the right edge of the sixth column, so
            ' each one sits on the same row as its label; CDec throws if the field does not hold a
            ' number.
            cbtexto(cb, 0, 0, 0, fuente, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro("subTotal").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, fuente, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, fuente, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro("total").ToString), " #,##0.00"))
            ' The piece count is centred over the third column and printed on the subtotal row,
            ' only when the field is not null.
            If Not IsDBNull(registro("addTcanfac")) Then cbtexto(cb, 0, 0, 0, fuente, 7, "cen", 26 + col1x + col2x + col3x / 2, Tterminacion - 10, 0, "Pzas.: " & registro("addTcanfac").ToString)
            cb.endText()

            m = New ColumnText(cb)
            Dim izq As String

            ' The nine legend lines are joined with line feeds into one block that flows in the
            ' column between the two images (x 248 to 423), from 5 points below the footer anchor
            ' up to 85 above it.
            izq = General.empresa.Sucursal.pdf_renglon1 & vbLf & General.empresa.Sucursal.pdf_renglon2 & vbLf
            izq = izq & General.empresa.Sucursal.pdf_renglon3 & vbLf
            izq = izq & General.empresa.Sucursal.pdf_renglon4 & vbLf
            izq = izq & General.empresa.Sucursal.pdf_renglon5 & vbLf
            izq = izq & General.empresa.Sucursal.pdf_renglon6 & vbLf
            izq = izq & General.empresa.Sucursal.pdf_renglon7 & vbLf
            izq = izq & General.empresa.Sucursal.pdf_renglon8 & vbLf & General.empresa.Sucursal.pdf_renglon9
            cttexto(m, 248, Tpiedepagina - 5, 423, Tpiedepagina + 85, 9, "izq", fuente_leyendas, False, izq)

            If Not IsDBNull(registro("addcurrency")) Then
                ' The currency line is only written when a currency is present, and its exchange
                ' rate shows at least two and at most five decimals.
                cttexto(m, 26 + col1x, 10, 26 + col1x + col2x + col3x, Tterminacion, 10, "izq", fuente_gen, False, "Divisa: " & registro("addcurrency").ToString.ToUpper & ".  TIPO DE CAMBIO: " & Format(registro("addcurrencyFunction"), "#0.00###"))
            End If
            ' The amount in words shares the same ColumnText, which is reset by each cttexto call,
            ' and starts 10 points below the totals anchor at the left margin.
            cttexto(m, 26, 10, 26 + col1x + col2x + col3x, Tterminacion - 10, 10, "izq", fuente_leyendas_b, False, registro("totalLetra").ToString)
        End If
    End Sub

    ''' <summary>
    ''' Puts the footer image near the bottom margin, then writes the payment text and the "Página n
    ''' de" label on the same baseline at y 58.
    ''' </summary>
    Sub pie_pagina_base_CBB(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)
        Dim fuente_bold As BaseFont
        Dim fuente As BaseFont
        Try
            ' A missing footer image is silently ignored, so the footer text is still written.
            Dim imagen_piedepag As Image = Image.getInstance(imagenPNG(New System.Drawing.Bitmap(General.empresa.Sucursal.pdf_piedepagina)))
            imagen_piedepag.setAbsolutePosition(27, 23)
            imagen_piedepag.scaleAbsolute(554, 30)
            doc_var.Add(imagen_piedepag)
        Catch ex As Exception
        End Try

        cb.beginText()

        fuente_bold = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        fuente = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.setFontAndSize(fuente, 6)

        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, registro("formaDePago").ToString.ToUpper & "               EFECTOS FISCALES AL PAGO", 260, 58, 0)

        cb.setFontAndSize(fuente_bold, 6)
        ' The blank space after "de" leaves room for template_n, which is placed at x 570 on the
        ' same baseline, so whatever that template holds shows up as the page total.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "Página: " & writer.getPageNumber.ToString & " de       ", 580, 58, 0)
        cb.endText()

        cb.addTemplate(template_n, 570, 58)
    End Sub

    ''' <summary>
    ''' Draws the item-table frame and header; rux is only used for the width of the header band,
    ''' while the column edges come from col1x to col6x.
    ''' </summary>
    Sub cuadro_base_CBB(ByRef cb As PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)
        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(255, 255, 255)
        cb.setLineWidth(0.5)
        ' Every rectangle starts at llx and has a cumulative width, so their right edges together
        ' form the vertical column dividers; a zero-width column just repeats the previous edge.
        cb.rectangle(llx, lly, col1x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x + col6x, ruy - lly)
        cb.closePathStroke()
        cb.setRGBColorFill(41, 73, 106)
        ' The header band is the top 23 points of the box, filled and stroked in the same blue as
        ' the grid.
        cb.rectangle(llx, ruy - 23, rux - llx, 23)
        cb.fillStroke()
        cb.setRGBColorStroke(255, 255, 255)
        ' White outlines 25 high, starting 1 point below the band, mark off the description, unit
        ' and unit-price header cells inside the band.
        cb.rectangle(llx + col1x, ruy - 23 - 1, col2x, 25)
        cb.rectangle(llx + col1x + col2x + col3x, ruy - 23 - 1, col4x, 25)
        cb.rectangle(llx + col1x + col2x + col3x + col4x, ruy - 23 - 1, col5x, 25)
        cb.closePathStroke()
        cb.setRGBColorFill(255, 255, 255)

        cb.beginText()
        Dim fuente_bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim fuente_rs As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.setFontAndSize(fuente_bold, 7)
        ' Each header label is centred at its column's left edge plus half its width, 14 points
        ' below the top.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CÓDIGO", llx + col1x / 2, ruy - 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "D E S C R I P C I Ó N", llx + col1x + col2x / 2, CDec(ruy - 14), 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CANTIDAD", llx + col1x + col2x + col3x / 2, ruy - 14, 0)
        ' The unit header is skipped when the unit column has zero width, so no label is written
        ' over a hidden column.
        If col4x <> 0 Then cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "U.M.", llx + col1x + col2x + col3x + col4x / 2, ruy - 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "PRECIO UNITARIO", llx + col1x + col2x + col3x + col4x + col5x / 2, ruy - 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "TOTAL", llx + col1x + col2x + col3x + col4x + col5x + col6x / 2, ruy - 14, 0)
        cb.endText()
        cb.resetRGBColorFill()
        cb.closePathStroke()
    End Sub

    ''' <summary>
    ''' Runs the seal text and then the original chain through a ColumnText in simulate mode
    ''' (go(True)), which lays out the text without drawing it, and then sets maxSellos and
    ''' maxCadenas.
    ''' </summary>
    Sub calculamaxy_base_CBB(ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal fuente As Font, ByVal interlineado As Integer)
        Dim CBB, restosx As String
        Dim m As New ColumnText(cb)

        ' SISTEMA Y VARIABLES PARA EL CAMPO DE LOS SELLOS
        m.setSimpleColumn(30, 10, 576, 500, interlineado, 0)

        ' Both seals are put into one phrase, with a label line before each one, separated by line
        ' feeds.
        CBB = "SAT:" & Chr(10) & registro("selloSAT").ToString & Chr(10)
        CBB = CBB & "EMISOR:" & Chr(10) & registro("sello").ToString


        m.addText(New Phrase(0, CBB, fuente))
        m.go(True)

        maxSellos = 10

        ' SISTEMA Y VARIABLES PARA EL CAMPO DE LAS CADENAS
        m.setSimpleColumn(30, 10, 576, 500, interlineado, 0)

        CBB = registro("cadenaOriginal").ToString
        ' Long chains are passed in 999-character pieces while more than 1000 characters remain;
        ' e.g. 2500 characters give pieces of 999, 999 and a final 502.
        While CBB.Length > 1000
            restosx = CBB.Substring(0, 999)
            CBB = CBB.Substring(999)
            m.addText(New Phrase(0, restosx, fuente))
            m.go(True)
        End While
        m.addText(New Phrase(0, CBB, fuente))
        m.go(True)

        maxCadenas = 10
    End Sub

#End Region
End Module
