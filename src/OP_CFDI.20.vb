' Draws the fixed parts of a quotation PDF page with iTextSharp: the column grid and blue header
' of the items table, the totals block, the footer images and branch text, and a page-number line.
' The values come from one invoice DataRow and from module-level layout state: Tpiedepagina,
' Tterminacion, col1x to col6x, maxSellos and maxCadenas. These values are shared with the rest of
' the module. terminacion_base_CFD_cotiza has a test mode that only sets Tterminacion. That lets
' the caller reserve vertical space before a real drawing pass. calculamaxy_base_CFD_cotiza
' measures text without drawing it.
Option Strict Off
Option Explicit On
Imports MySql.Data.MySqlClient
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Imaging


Imports ThoughtWorks.QRCode.Codec
Imports System.Math

Partial Module OP_CFDI

    ''' <summary>
    ''' Draws the block under the items table, which holds the totals, the piece count, the currency
    ''' and the amount in words. It also draws the footer images and the branch text box above
    ''' Tpiedepagina. PDF y grows upward, so the totals rows at Tterminacion-10 through
    ''' Tterminacion-60 stack downward in steps of 10 points.
    ''' </summary>
    Public Sub terminacion_base_CFD_cotiza(ByRef doc_var As iTextSharp.text.Document, ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal registro As DataRow, ByVal prueba As Boolean)

        Dim negrita As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.createFont("Helvetica-Bold", iTextSharp.text.pdf.BaseFont.CP1252, False)
        Dim normal As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.createFont("Helvetica", iTextSharp.text.pdf.BaseFont.CP1252, False)
        Dim bol_ob As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.createFont("Helvetica-BoldOblique", iTextSharp.text.pdf.BaseFont.CP1252, False)
        Dim neg_roto As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.createFont("Helvetica-Oblique", iTextSharp.text.pdf.BaseFont.CP1252, False)

        Dim t05 As New iTextSharp.text.Font(normal, 5, iTextSharp.text.Font.NORMAL)
        Dim t08n As New iTextSharp.text.Font(negrita, 8, iTextSharp.text.Font.NORMAL)
        Dim t07n As New iTextSharp.text.Font(normal, 7, iTextSharp.text.Font.NORMAL)
        Dim t06n As New iTextSharp.text.Font(negrita, 6, iTextSharp.text.Font.NORMAL)
        Dim t06 As New iTextSharp.text.Font(normal, 6, iTextSharp.text.Font.NORMAL)
        Dim t11b As New iTextSharp.text.Font(negrita, 11, iTextSharp.text.Font.ITALIC)
        Dim t10b As New iTextSharp.text.Font(negrita, 10, iTextSharp.text.Font.ITALIC)
        Dim t10n As New iTextSharp.text.Font(negrita, 10, iTextSharp.text.Font.NORMAL)
        Dim t12b As New iTextSharp.text.Font(negrita, 12, iTextSharp.text.Font.ITALIC)

        Dim t09n As New iTextSharp.text.Font(normal, 9, iTextSharp.text.Font.NORMAL)
        Dim t09b As New iTextSharp.text.Font(negrita, 9, iTextSharp.text.Font.ITALIC)
        Dim t08 As New iTextSharp.text.Font(normal, 8, iTextSharp.text.Font.NORMAL)
        Dim t08b As New iTextSharp.text.Font(normal, 8, iTextSharp.text.Font.ITALIC)

        ' In test mode nothing is drawn. Only Tterminacion is set, and the assignment that is kept
        ' puts it 121 points above Tpiedepagina (85+4+2+10+10+10).
        If prueba Then
            Tterminacion = Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2 + 2 + maxSellos + 2 + 2 + 6 + 2 + 10 + 10 + 10
            Tterminacion = Tpiedepagina + 85 + 4 + 2 + 10 + 10 + 10
            Exit Sub
        End If

        'IMAGEN INFERIOR IZQUIERDA
        Try
            ' The left image spans x 26 to 155.35. The branch text box without consignment lines
            ' starts at x 163, so the two do not overlap. If the image fails to load, a warning is
            ' shown and the page is built without it.
            Dim png_inferiorizq As iTextSharp.text.Image = iTextSharp.text.Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_inferiorizq)))
            png_inferiorizq.setAbsolutePosition(26, Tpiedepagina + 6.57)
            png_inferiorizq.scaleAbsolute(129.35, 71.86)
            doc_var.add(png_inferiorizq)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & empresa.Sucursal.logo_Extra, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        'IMAGEN INFERIOR DERECHA
        Try
            Dim png_inferiorder As iTextSharp.text.Image = iTextSharp.text.Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_inferiorder)))
            ' The right image is 157 wide from x 423, so its right edge is at 580. It is 85 high,
            ' which matches the Tpiedepagina+85 top used for the branch text box.
            png_inferiorder.setAbsolutePosition(423, Tpiedepagina)
            png_inferiorder.scaleAbsolute(157, 85)
            doc_var.add(png_inferiorder)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & empresa.Sucursal.logo_Publicidad, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        ' Closes any pending path and resets the fill and stroke colours before the text that
        ' follows, and sets a 0.6 line width.
        cb.closePathStroke()
        cb.resetRGBColorFill()
        cb.resetRGBColorStroke()
        cb.setLineWidth(0.6)
        cb.closePathStroke()

        cb.beginText()

        ''TOTALES
        'CUADRO DE LOS TOTALES [[[3]]]
        If empresa.tipo = "CFD_REC" Then
            ' Labels are right-aligned on the boundary between columns 5 and 6, using the oblique
            ' font and the arguments 83,44,69. The amounts below are right-aligned 2 points inside
            ' the right edge of column 6.
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL 1:  $")
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "SUB TOTAL 2:  $")
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 40, 0, "Retención ISR:  $")
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 50, 0, "Retención IVA:  $")
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60, 0, "TOTAL:  $")

            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro.Item("subTotal").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro.Item("I_totalImpuestosTrasladados").ToString), " #,##0.00"))
            ' SUB TOTAL 2 is computed here, not read from the row. For example, a subTotal of 1000
            ' and a tax of 160 print as " 1,160.00", and the format adds the leading space.
            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro.Item("subTotal")) + CDec(registro.Item("I_totalImpuestosTrasladados")), " #,##0.00"))
            Dim importeIva As Decimal, importeISR As Decimal
            Try
                ' The retention amounts are summed per invoice Id from the retencion table. Any
                ' exception from the query or from converting its result leaves the amount at 0,
                ' so the row still prints "0.00".
                importeISR = General.ejecutarSQLregresar("Select SUM(importe) as suma_importe FROM retencion WHERE impuesto = 'ISR' AND idFactura = " & CLng(registro.Item("Id")).ToString)
            Catch ex3 As Exception
                importeISR = 0
            End Try
            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 40, 0, Format(importeISR, " #,##0.00"))
            Try
                importeIva = General.ejecutarSQLregresar("Select SUM(importe) as suma_importe FROM retencion WHERE impuesto = 'IVA' AND idFactura = " & CLng(registro.Item("Id")).ToString)
            Catch ex2 As Exception
                importeIva = 0
            End Try
            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 50, 0, Format(importeIva, " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 60, 0, Format(CDec(registro.Item("total").ToString), " #,##0.00"))
        ElseIf CDec(registro.Item("totalDeRetenciones")) <> 0 Or CDec(registro.Item("totalDeTraslados")) <> 0 Then
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL 1:  $")
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "SUB TOTAL 2:  $")
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 40, 0, "Impuestos locales retenidos:  $")
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 50, 0, "Impuestos locales trasladados:  $")
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60, 0, "TOTAL:  $")

            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro.Item("subTotal").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro.Item("I_totalImpuestosTrasladados").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro.Item("subTotal")) + CDec(registro.Item("I_totalImpuestosTrasladados")), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 40, 0, Format(CDec(registro.Item("totalDeRetenciones").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 50, 0, Format(CDec(registro.Item("totalDeTraslados").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 60, 0, Format(CDec(registro.Item("total").ToString), " #,##0.00"))
        Else
            ' With no retentions and no local taxes, only three rows are drawn, and TOTAL moves up
            ' to Tterminacion-30.
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL:  $")
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
            cbtexto(cb, 83, 44, 69, neg_roto, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "TOTAL:  $")

            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro.Item("subTotal").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro.Item("I_totalImpuestosTrasladados").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normal, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro.Item("total").ToString), " #,##0.00"))
        End If
        'TOTALES [[[3]]]


        'CUADRO DE CANTIDAD
        If Not IsDBNull(registro.Item("addTcanfac")) Then
            ' The piece count is centred in the quantity column, the same x as the CANTIDAD header
            ' drawn by cuadro_base_CFD_cotiza. With "#,##0.##", 3 prints as "3" and 12.5 as
            ' "12.5".
            cbtexto(cb, 0, 0, 0, normal, 7, "cen", 26 + col1x + col2x + col3x / 2, Tterminacion - 10, 0, "Pzas.: " & Format(Val(registro.Item("addTcanfac")), "#,##0.##"))
        End If

        ' The text block is closed before ColumnText output begins, because ColumnText emits its
        ' own text blocks.
        cb.endText()
        Dim ct As New iTextSharp.text.pdf.ColumnText(cb)

        'CUADRO DE LA DERECHA [[[4]]]
        Dim cuadroder As String
        ' With consignment data, the box starts at x 248 and holds four branch lines plus up to
        ' four consignment lines. Without it, the box starts at x 163 and holds nine branch lines.
        ' Both boxes stop at x 423, where the right image begins.
        If Not IsDBNull(registro.Item("addConsig1")) Then

            cuadroder = empresa.Sucursal.pdf_renglon1 & vbLf & empresa.Sucursal.pdf_renglon2 & vbLf
            cuadroder = cuadroder & empresa.Sucursal.pdf_renglon3 & vbLf
            cuadroder = cuadroder & empresa.Sucursal.pdf_renglon4 & vbLf
            cuadroder = cuadroder & registro.Item("addConsig1").ToString


            If Not IsDBNull(registro.Item("addConsig2")) Then
                cuadroder = cuadroder & vbLf & registro.Item("addConsig2").ToString
            End If
            If Not IsDBNull(registro.Item("addConsig3")) Then
                cuadroder = cuadroder & vbLf & registro.Item("addConsig3").ToString
            End If
            If Not IsDBNull(registro.Item("addConsig4")) Then
                cuadroder = cuadroder & vbLf & registro.Item("addConsig4").ToString
            End If
            cttexto(ct, 248, Tpiedepagina - 5, 423, Tpiedepagina + 85, 9, "izq", t08, False, cuadroder)
        Else
            cuadroder = empresa.Sucursal.pdf_renglon1 & vbLf & empresa.Sucursal.pdf_renglon2 & vbLf
            cuadroder = cuadroder & empresa.Sucursal.pdf_renglon3 & vbLf
            cuadroder = cuadroder & empresa.Sucursal.pdf_renglon4 & vbLf
            cuadroder = cuadroder & empresa.Sucursal.pdf_renglon5 & vbLf
            cuadroder = cuadroder & empresa.Sucursal.pdf_renglon6 & vbLf
            cuadroder = cuadroder & empresa.Sucursal.pdf_renglon7 & vbLf
            cuadroder = cuadroder & empresa.Sucursal.pdf_renglon8 & vbLf & empresa.Sucursal.pdf_renglon9
            cttexto(ct, 163, Tpiedepagina - 5, 423, Tpiedepagina + 85, 9, "izq", t08, False, cuadroder)
        End If
        'CUADRO DE LA DERECHA [[[4]]]

        If IsDBNull(registro.Item("NumCtaPago")) Or Trim(registro.Item("NumCtaPago").ToString) = "" Then
            ' The exchange rate shows at least two and up to five decimals. For example, 17.5
            ' becomes "17.50" and 17.123456 becomes "17.12346".
            cttexto(ct, 26, 10, 26 + col1x + col2x + col3x, Tterminacion, 10, "izq", t07n, False, "Moneda: " & registro.Item("addcurrency").ToString.ToUpper & ".  Tipo de cambio: " & Format(registro.Item("addcurrencyFunction"), "#0.00###") & ".")
        Else
            cttexto(ct, 26, 10, 26 + col1x + col2x + col3x, Tterminacion, 10, "izq", t07n, False, "Moneda: " & registro.Item("addcurrency").ToString.ToUpper & ".  Tipo de cambio: " & Format(registro.Item("addcurrencyFunction"), "#0.00###") & ".")
        End If


        'CUADRO DE TotalLetra
        cttexto(ct, 26, 10, 26 + col1x + col2x + col3x, Tterminacion - 10, 10, "izq", t08b, False, registro.Item("totalLetra").ToString)

    End Sub

    ''' <summary>
    ''' Adds the red footer band image and a line stating the document has no tax validity. It also
    ''' writes the "Página: n de" text and places template_n next to it.
    ''' </summary>
    Public Sub pie_pagina_base_CFD_cotiza(ByRef doc_var As iTextSharp.text.Document, ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal registro As DataRow, ByVal writer As iTextSharp.text.pdf.PdfWriter)

        'CUADRO INFERIOR IZQUIERDO ROJO
        Try
            ' The band is 554 wide from x 27 and 30 high from y 23, just below the footer text at
            ' y 58. A load failure is silently ignored.
            Dim png_rojo As iTextSharp.text.Image = iTextSharp.text.Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_piedepagina)))
            png_rojo.setAbsolutePosition(27, 23)
            png_rojo.scaleAbsolute(554, 30)
            doc_var.add(png_rojo)
        Catch ex As Exception

        End Try

        cb.beginText()
        Dim negrita As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.createFont("Helvetica-Bold", iTextSharp.text.pdf.BaseFont.CP1252, False)
        Dim normal As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.createFont("Helvetica", iTextSharp.text.pdf.BaseFont.CP1252, False)

        cb.setFontAndSize(normal, 6)
        cb.showTextAligned(0, "ESTE DOCUMENTO NO TIENE VALIDEZ FISCAL.", 26, 58, 0)

        cb.setFontAndSize(negrita, 6)
        ' The text is right-aligned to x 580, and the trailing spaces leave room inside it for
        ' template_n, which is placed at x 570 on the same baseline.
        cb.showTextAligned(2, "Página: " & writer.getPageNumber.ToString & " de       ", 580, 58, 0)

        cb.endText()
        cb.addTemplate(template_n, 570, 58)
    End Sub

    ''' <summary>
    ''' Draws the items table frame between lly and ruy and the 23-point blue header band with white
    ''' column titles. Column positions come from the shared col1x to col6x widths, while rux only
    ''' sets the width of the header band.
    ''' </summary>
    Public Sub cuadro_base_CFD_cotiza(ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)
        cb.setRGBColorStroke(41, 73, 106) 'AZUL
        cb.setRGBColorFill(255, 255, 255) 'BLANCO
        cb.setLineWidth(0.5)

        ' All six rectangles start at llx with cumulative widths, so their right edges become the
        ' vertical column dividers.
        cb.rectangle(llx, lly, col1x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x + col6x, ruy - lly)

        cb.closePathStroke()
        'Generar los rectangulos del encabezado
        'CUADRO AZUL
        cb.setRGBColorFill(41, 73, 106) 'AZUL
        cb.rectangle(llx, ruy - 23, rux - llx, 23)
        cb.fillStroke()
        'separadores blancos
        cb.setRGBColorStroke(255, 255, 255) 'Blanco
        ' The white separators are 1 point taller above and below the band (height 25 starting at
        ' ruy-24). They cut through the blue border around columns 2, 4 and 5.
        cb.rectangle(llx + col1x, ruy - 23 - 1, col2x, 25)
        cb.rectangle(llx + col1x + col2x + col3x, ruy - 23 - 1, col4x, 25)
        cb.rectangle(llx + col1x + col2x + col3x + col4x, ruy - 23 - 1, col5x, 25)
        cb.closePathStroke()

        cb.setRGBColorFill(255, 255, 255) 'Blanco

        cb.beginText()
        Dim bol_ob As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.createFont("Helvetica-BoldOblique", iTextSharp.text.pdf.BaseFont.CP1252, False)
        Dim normal As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.createFont("Helvetica", iTextSharp.text.pdf.BaseFont.CP1252, False)
        cb.setFontAndSize(bol_ob, 7)
        ' Titles are centred (alignment 1) on each column's midpoint, 14 points below ruy. For
        ' example, with ruy at 700 the band covers 677 to 700 and the baseline sits at 686.
        cb.showTextAligned(1, "CÓDIGO", llx + col1x / 2, ruy - 14, 0)
        cb.showTextAligned(1, "D E S C R I P C I Ó N", llx + col1x + col2x / 2, Convert.ToSingle(New Decimal(ruy - 14)), 0)
        cb.showTextAligned(1, "CANTIDAD", llx + col1x + col2x + col3x / 2, ruy - 14, 0)
        ' A zero-width unit column gets no title, so no text is drawn in a column that does not
        ' exist.
        If col4x <> 0 Then
            cb.showTextAligned(1, "U.M.", llx + col1x + col2x + col3x + col4x / 2, ruy - 14, 0)
        End If
        ' PRECIO UNITARIO is split over two baselines, 10 and 19 points below ruy, to fit inside
        ' the 23-point band.
        cb.showTextAligned(1, "PRECIO", llx + col1x + col2x + col3x + col4x + col5x / 2, ruy - 10, 0)
        cb.showTextAligned(1, "UNITARIO", llx + col1x + col2x + col3x + col4x + col5x / 2, ruy - 19, 0)
        cb.showTextAligned(1, "TOTAL", llx + col1x + col2x + col3x + col4x + col5x + col6x / 2, ruy - 14, 0)
        cb.endText()
        cb.resetRGBColorFill()

        cb.closePathStroke()
    End Sub

    ''' <summary>
    ''' Measures how tall the seal text and the original string would be in a column from x 30 to
    ''' 576 starting at y 500. It calls go(True), which lays the text out without drawing it, and
    ''' takes 500 minus the resulting y line.
    ''' </summary>
    Public Sub calculamaxy_base_CFD_cotiza(ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal registro As DataRow, ByVal fuente As iTextSharp.text.Font, ByVal interlineado As Integer)
        Dim ct As New iTextSharp.text.pdf.ColumnText(cb)
        ct.setSimpleColumn(30, 10, 576, 500, interlineado, 0)
        Dim texto As String
        texto = "EMISOR:" & vbLf & registro.Item("sello").ToString
        ct.addText(New iTextSharp.text.Phrase(0, texto, fuente))
        ct.go(True)
        maxSellos = 500 - ct.getYLine
        maxSellos = 0
        'CONTAR CADENAS
        ct.setSimpleColumn(30, 10, 576, 500, interlineado, 0)
        texto = registro.Item("cadenaOriginal").ToString
        Dim renglon As String
        ' Long strings are fed in 999-character pieces. For example, 2500 characters become pieces
        ' of 999, 999 and 502. A string of exactly 1000 characters is added whole.
        Do While texto.Length > 1000
            renglon = texto.Substring(0, 999)
            texto = texto.Substring(999)
            ct.addText(New iTextSharp.text.Phrase(0, renglon, fuente))
            ct.go(True)
        Loop
        ct.addText(New iTextSharp.text.Phrase(0, texto, fuente))
        ct.go(True)
        maxCadenas = 500 - ct.getYLine
        maxCadenas = 0


    End Sub

    ''' <summary>
    ''' Delegates the work to Genera_PDF_base_CBB with the same folio and serie.
    ''' </summary>
    Public Function generaPDFcbb(ByVal folio As Long, ByRef serie As String) As Boolean
        Genera_PDF_base_CBB(folio, serie)
    End Function


End Module
