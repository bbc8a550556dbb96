' Draws the closing parts of a quotation-style CFDI page with iTextSharp: the totals block, branch
' and consignee text, currency line, amount in words, the footer with its page number, and the
' item table's grid and header. It also measures how tall the seal and chain text would be. The
' methods share module-level layout state: Tpiedepagina, Tterminacion, the column widths col1x to
' col6x, maxSellos, maxCadenas, template_n and empresa. terminacion_base_CFDi_cotiza has two
' modes. With prueba True it only sets Tterminacion. Otherwise it draws at positions measured from
' that value, so Tterminacion must already be set before a drawing call.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.OleDb
Imports Microsoft.Web.Services2
Imports ThoughtWorks.QRCode.Codec


Partial Module OP_CFDI

    ''' <summary>
    ''' Labels and amounts are anchored by x position. Labels end where the fifth column ends, and
    ''' amounts end 2 points inside the sixth column's right edge. Rows step down 10 points at a
    ''' time from Tterminacion.
    ''' </summary>
    Public Sub terminacion_base_CFDi_cotiza(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal prueba As Boolean)
        ' Go by the BaseFont constants, not the names: fuente_BoldI is Helvetica Bold, while
        ' fuente_bold is Helvetica Bold Oblique.
        Dim fuente_BoldI As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim fuente_regular As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim fuente_bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim fuente_Ioblique As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_OBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim fuente_xmini = New Font(fuente_regular, 5, Font.NORMAL)
        Dim fuente_mini As Font = New Font(fuente_BoldI, 8, Font.NORMAL)
        Dim fuente_regular_normal As Font = New Font(fuente_regular, 7, Font.NORMAL)
        Dim fuente_promini As Font = New Font(fuente_BoldI, 6, Font.NORMAL)
        Dim fuente_promini_normal As Font = New Font(fuente_regular, 6, Font.NORMAL)
        Dim fuente_10_bold As Font = New Font(fuente_BoldI, 11, Font.ITALIC)
        Dim fuente_10I_bold As Font = New Font(fuente_BoldI, 10, Font.ITALIC)
        Dim fuente_10Inb As Font = New Font(fuente_BoldI, 10, Font.NORMAL)
        Dim fuente_12_bold As Font = New Font(fuente_BoldI, 12, Font.ITALIC)
        Dim fuente_letras_10 As Font = New Font(fuente_regular, 9, Font.NORMAL)
        Dim fuente_letras_10_bold As Font = New Font(fuente_BoldI, 9, Font.ITALIC)
        Dim fuente_letras_10_normal As Font = New Font(fuente_regular, 8, Font.NORMAL)
        Dim fuente_letras_10_noraml_un As Font = New Font(fuente_regular, 8, Font.ITALIC)

        ' This is the layout-only pass, and it draws nothing. After it runs, Tterminacion is
        ' Tpiedepagina + 85 + 4 + 2 + 30 = Tpiedepagina + 121. That leaves room above the 85-point
        ' image band for the three 10-point total rows.
        If prueba = True Then
            Tterminacion = Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2 + 2 + maxSellos + 2 + 2 + 6 + 2 + 10 + 10 + 10
            Tterminacion = Tpiedepagina + 85 + 4 + 2 + 10 + 10 + 10
            Exit Sub
        End If
        Dim im As Image
        Try
            ' This is the lower-left picture, set 6.57 points above the footer band and scaled to
            ' 129.35 × 71.86. If it cannot be loaded, a warning is shown and the rest of the page
            ' is still drawn.
            im = Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_inferiorizq)))
            im.setAbsolutePosition(26, Tpiedepagina + 6.57)
            im.scaleAbsolute(129.35, 71.86)
            doc_var.add(im)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & ex.Message, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try


        Try
            ' This is the lower-right picture, starting at x = 423. Its 85-point height matches
            ' the band height used for Tterminacion and for the text boxes below.
            im = Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_inferiorder)))
            im.setAbsolutePosition(423, Tpiedepagina)
            im.scaleAbsolute(157, 85)
            doc_var.add(im)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & ex.Message, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try
        cb.closePathStroke()

        cb.resetRGBColorFill()
        cb.resetRGBColorStroke()
        cb.setLineWidth(0.6)

        cb.closePathStroke()

        cb.beginText()
        ' The CFDI_REC layout has six rows: SUB TOTAL 1, I.V.A, SUB TOTAL 2, ISR retention, IVA
        ' retention and TOTAL, at offsets -10 through -60.
        If empresa.tipo = "CFDI_REC" Then
            cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL 1:  " & "$")
            cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  " & "$")
            cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "SUB TOTAL 2:  " & "$")
            cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 40, 0, "Retención ISR:  " & "$")
            cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 50, 0, "Retención IVA:  " & "$")
            cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60, 0, "TOTAL:  " & "$")

            cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro.Item("subTotal").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro.Item("I_totalImpuestosTrasladados").ToString), " #,##0.00"))
            ' SUB TOTAL 2 is not stored. It is the sum of subTotal and
            ' I_totalImpuestosTrasladados, so 1,000.00 and 160.00 print as 1,160.00.
            cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro.Item("subTotal")) + CDec(registro.Item("I_totalImpuestosTrasladados")), " #,##0.00"))

            Dim importe_ret As Decimal
            Try
                ' This sums every ISR retention row for this invoice Id. If the query or the
                ' decimal conversion throws, for example when there are no matching rows, the
                ' amount printed is 0.
                importe_ret = CDec(ejecutarSQLregresar("Select SUM(importe) as suma_importe FROM retencion WHERE impuesto = 'ISR' AND idFactura = " & CLng(registro.Item("Id")).ToString))
            Catch ex As Exception
                importe_ret = 0
            End Try
            cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 40, 0, Format(importe_ret, " #,##0.00"))
            Try
                ' importe_ret is reused for the IVA retentions, with the same rule that any
                ' failure prints 0.
                importe_ret = CDec(ejecutarSQLregresar("Select SUM(importe) as suma_importe FROM retencion WHERE impuesto = 'IVA' AND idFactura = " & CLng(registro.Item("Id")).ToString))
            Catch ex As Exception
                importe_ret = 0
            End Try
            cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 50, 0, Format(importe_ret, " #,##0.00"))
            cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 60, 0, Format(CDec(registro.Item("total").ToString), " #,##0.00"))

        Else
            ' Other document types get the six-row layout only when local retentions or local
            ' transfers are nonzero. If both are 0, the shorter three-row layout below is used
            ' instead.
            If CDec(registro.Item("totalDeRetenciones")) <> 0 Or CDec(registro.Item("totalDeTraslados")) <> 0 Then
                cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL 1:  " & "$")
                cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  " & "$")
                cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "SUB TOTAL 2:  " & "$")
                cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 40, 0, "Impuestos locales retenidos:  " & "$")
                cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 50, 0, "Impuestos locales trasladados:  " & "$")
                cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60, 0, "TOTAL:  " & "$")

                cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro.Item("subTotal").ToString), " #,##0.00"))
                cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro.Item("I_totalImpuestosTrasladados").ToString), " #,##0.00"))
                cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro.Item("subTotal")) + CDec(registro.Item("I_totalImpuestosTrasladados")), " #,##0.00"))
                cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 40, 0, Format(CDec(registro.Item("totalDeRetenciones").ToString), " #,##0.00"))
                cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 50, 0, Format(CDec(registro.Item("totalDeTraslados").ToString), " #,##0.00"))
                cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 60, 0, Format(CDec(registro.Item("total").ToString), " #,##0.00"))

            Else
                ' In the three-row layout, TOTAL comes straight from the row's total field rather
                ' than from a sum computed here.
                cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL:  " & "$")
                cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  " & "$")
                cbtexto(cb, 83, 44, 69, fuente_Ioblique, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "TOTAL:  " & "$")
                cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro.Item("subTotal").ToString), " #,##0.00"))
                cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro.Item("I_totalImpuestosTrasladados").ToString), " #,##0.00"))
                cbtexto(cb, 0, 0, 0, fuente_regular, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro.Item("total").ToString), " #,##0.00"))
            End If
        End If

        ' The piece count is centred on the third column, at col1x + col2x + col3x/2, on the first
        ' totals row. Val reads the value as a number and the format drops unneeded decimals, so
        ' 1234.5 prints as "Pzas.: 1,234.5".
        If IsDBNull(registro.Item("addTcanfac")) = False Then
            cbtexto(cb, 0, 0, 0, fuente_regular, 7, "cen", 26 + col1x + col2x + col3x / 2, Tterminacion - 10, 0, "Pzas.: " & Format(Val(registro.Item("addTcanfac")), "#,##0.##"))
        End If
        cb.endText()

        ' This single ColumnText is passed to every cttexto call below, for both the address block
        ' and the currency and amount-in-words lines.
        Dim ct As New ColumnText(cb)

        ' With a consignee, only the first four branch lines are used, followed by up to four
        ' consignee lines, each added only when not null. They go in the narrower box from x = 248
        ' to 423, which ends where the right picture begins.
        If IsDBNull(registro.Item("addConsig1")) = False Then
            Dim txt As String = empresa.Sucursal.pdf_renglon1 & vbLf & empresa.Sucursal.pdf_renglon2 & vbLf
            txt = txt & empresa.Sucursal.pdf_renglon3 & vbLf
            txt = txt & empresa.Sucursal.pdf_renglon4 & vbLf
            txt = txt & registro.Item("addConsig1").ToString

            If IsDBNull(registro.Item("addConsig2")) = False Then
                txt = txt & vbLf & registro.Item("addConsig2").ToString
            End If
            If IsDBNull(registro.Item("addConsig3")) = False Then
                txt = txt & vbLf & registro.Item("addConsig3").ToString
            End If
            If IsDBNull(registro.Item("addConsig4")) = False Then
                txt = txt & vbLf & registro.Item("addConsig4").ToString
            End If
            cttexto(ct, 248, Tpiedepagina - 5, 423, Tpiedepagina + 85, 9, "izq", fuente_letras_10_normal, False, txt)
        Else
            ' Without a consignee, all nine configured branch lines are printed in a wider box
            ' from x = 161 to 510.
            Dim txt As String = empresa.Sucursal.pdf_renglon1 & vbLf & empresa.Sucursal.pdf_renglon2 & vbLf
            txt = txt & empresa.Sucursal.pdf_renglon3 & vbLf
            txt = txt & empresa.Sucursal.pdf_renglon4 & vbLf
            txt = txt & empresa.Sucursal.pdf_renglon5 & vbLf
            txt = txt & empresa.Sucursal.pdf_renglon6 & vbLf
            txt = txt & empresa.Sucursal.pdf_renglon7 & vbLf
            txt = txt & empresa.Sucursal.pdf_renglon8 & vbLf & empresa.Sucursal.pdf_renglon9
            cttexto(ct, 161, Tpiedepagina - 5, 510, Tpiedepagina + 85, 9, "izq", fuente_letras_10_normal, False, txt)
        End If


        ' Both branches print the same text: the currency in upper case and the exchange rate with
        ' two to five decimals. For example, 17.5 prints as "17.50" and 17.12345 prints as
        ' "17.12345".
        If IsDBNull(registro.Item("NumCtaPago")) = True Or Trim(registro.Item("NumCtaPago").ToString) = "" Then
            ' The box spans the first three columns, from x = 26 to their right edge, and its top
            ' is at Tterminacion, beside the totals.
            cttexto(ct, 26, 10, 26 + col1x + col2x + col3x, Tterminacion, 10, "izq", fuente_regular_normal, False, "Moneda: " & registro.Item("addcurrency").ToString.ToUpper & ".  Tipo de cambio: " & Format(registro.Item("addcurrencyFunction"), "#0.00###") & ".")
        Else
            cttexto(ct, 26, 10, 26 + col1x + col2x + col3x, Tterminacion, 10, "izq", fuente_regular_normal, False, "Moneda: " & registro.Item("addcurrency").ToString.ToUpper & ".  Tipo de cambio: " & Format(registro.Item("addcurrencyFunction"), "#0.00###") & ".")
        End If

        ' The amount in words goes 10 points lower than the currency line, in the 8-point italic
        ' font.
        cttexto(ct, 26, 10, 26 + col1x + col2x + col3x, Tterminacion - 10, 10, "izq", fuente_letras_10_noraml_un, False, registro.Item("totalLetra").ToString)
    End Sub
    Public Sub pie_pagina_base_CFDi_cotiza(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)
        ' A footer picture that is missing or cannot be read is skipped silently, with no warning.
        Try
            Dim im As Image = Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_piedepagina)))
            im.setAbsolutePosition(27, 23)
            im.scaleAbsolute(554, 30)
            doc_var.add(im)
        Catch ex As Exception

        End Try

        cb.beginText()
        Dim fuente_bold_std As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim fuente_std As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.setFontAndSize(fuente_std, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "ESTE DOCUMENTO NO TIENE VALIDEZ FISCAL.", 26, 58, 0)
        cb.setFontAndSize(fuente_bold_std, 6)
        ' The trailing spaces after "de" leave a gap. template_n is stamped into that gap at x =
        ' 570, on the same baseline of 58.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "Página: " & writer.getPageNumber.ToString & " de       ", 580, 58, 0)


        cb.endText()
        cb.addTemplate(template_n, 570, 58)

    End Sub
    ''' <summary>
    ''' The column widths come from the module fields col1x to col6x, not from rux. rux is used only
    ''' for the width of the header band.
    ''' </summary>
    Public Sub cuadro_base_CFDi_cotiza(ByRef cb As PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)

        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(255, 255, 255)
        cb.setLineWidth(0.5)
        ' Each of the six rectangles starts at llx and is a little wider than the one before.
        ' Their right edges become the vertical dividers between the six columns, and all six
        ' share the full height ruy - lly.
        cb.rectangle(llx, lly, col1x, ruy - lly)

        cb.rectangle(llx, lly, col1x + col2x, ruy - lly)

        cb.rectangle(llx, lly, col1x + col2x + col3x, ruy - lly)

        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x, ruy - lly)

        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x, ruy - lly)

        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x + col6x, ruy - lly)

        cb.closePathStroke()

        cb.setRGBColorFill(41, 73, 106)
        ' The header is a 23-point band, filled and stroked in dark blue, across the top of the
        ' table.
        cb.rectangle(llx, ruy - 23, rux - llx, 23)
        cb.fillStroke()
        cb.setRGBColorStroke(255, 255, 255)
        ' White outlines go around columns 2, 4 and 5 in the header. They start 1 point below the
        ' band and are 25 points tall, so they show as white separators over the blue.
        cb.rectangle(llx + col1x, ruy - 23 - 1, col2x, 25)
        cb.rectangle(llx + col1x + col2x + col3x, ruy - 23 - 1, col4x, 25)
        cb.rectangle(llx + col1x + col2x + col3x + col4x, ruy - 23 - 1, col5x, 25)
        cb.closePathStroke()

        ' The fill colour is set to white before text, because showTextAligned paints glyphs with
        ' the fill colour.
        cb.setRGBColorFill(255, 255, 255)
        cb.beginText()
        Dim fuente_bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim fuente_std As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.setFontAndSize(fuente_bold, 7)

        ' Each title is centred on its column's midpoint, which is the left edge plus half the
        ' width. For example, with col1x = 50 and col2x = 200, the description title is centred at
        ' llx + 150.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CÓDIGO", llx + col1x / 2, ruy - 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "D E S C R I P C I Ó N", llx + col1x + col2x / 2, CDec(ruy - 14), 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CANTIDAD", llx + col1x + col2x + col3x / 2, ruy - 14, 0)
        ' When col4x is 0, the unit column has no width, so its title is left out rather than
        ' drawn over the neighbouring columns.
        If col4x <> 0 Then
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "U.M.", llx + col1x + col2x + col3x + col4x / 2, ruy - 14, 0)

        End If

        ' This title is split over two lines, at ruy - 10 and ruy - 19, to fit the narrower price
        ' column.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "PRECIO", llx + col1x + col2x + col3x + col4x + col5x / 2, ruy - 10, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "UNITARIO", llx + col1x + col2x + col3x + col4x + col5x / 2, ruy - 19, 0)

        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "TOTAL", llx + col1x + col2x + col3x + col4x + col5x + col6x / 2, ruy - 14, 0)

        cb.endText()
        cb.resetRGBColorFill()

        cb.closePathStroke()

    End Sub
    Public Sub calculamaxy_base_CFDi_cotiza(ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal fuente As Font, ByVal interlineado As Integer)
        Dim ct As New ColumnText(cb)
        Dim txt As String
        Dim cad As String

        ' The measurement column is 546 points wide, from x = 30 to 576, with its top at y = 500.
        ' Passing true to go lays the text out without drawing it, so getYLine shows how far down
        ' the text reached.
        ct.setSimpleColumn(30, 10, 576, 500, interlineado, Element.ALIGN_LEFT)
        txt = "SAT:" & vbLf & registro.Item("selloSAT").ToString & vbLf
        txt = txt & "EMISOR:" & vbLf & registro.Item("sello").ToString
        ct.addText(New Phrase(0, txt, fuente))
        ct.go(True)
        ' The height is the distance from the column top (500) down to the last line laid out.
        maxSellos = 500 - ct.getYLine
        maxSellos = 0
        ' Calling setSimpleColumn again moves the column back to the top. The chain is then
        ' measured from y = 500 on its own, not below the seals.
        ct.setSimpleColumn(30, 10, 576, 500, interlineado, Element.ALIGN_LEFT)
        txt = registro.Item("cadenaOriginalTimbre").ToString
        ' Long chains are fed in pieces of 999 characters. For example, 2,500 characters become
        ' 999 + 999 inside the loop, and the last 502 are added after it. Each go call continues
        ' from the line where the previous piece stopped.
        While txt.Length > 1000
            cad = txt.Substring(0, 999)
            txt = txt.Substring(999)
            ct.addText(New Phrase(0, cad, fuente))
            ct.go(True)
        End While
        ct.addText(New Phrase(0, txt, fuente))
        ct.go(True)
        maxCadenas = 500 - ct.getYLine
        maxCadenas = 0
    End Sub
End Module
