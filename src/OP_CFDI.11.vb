' Draws the closing part of a CFDI invoice page with iTextSharp: the block above the page footer
' (totals, QR code, company text, original-string and digital-seal boxes), the page footer, and
' the framed item table with its header. calculamaxy_ruedas_CFDi must run before
' terminacion_ruedas_CFDi, because it measures the seal and original-string text and stores the
' heights in maxSellos and maxCadenas. terminacion_ruedas_CFDi builds its vertical layout from
' those heights and from Tpiedepagina, and in test mode it only computes Tterminacion. The col1x
' to col6x column widths are shared by the table frame and by the horizontal placement of the
' totals.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module OP_CFDI

    ''' <summary>
    ''' Works upward from Tpiedepagina: footer images and QR code, then the original-string box,
    ''' then the seal box, then the totals. All y values are offsets from Tpiedepagina plus the
    ''' measured maxCadenas and maxSellos, so those values must already be set.
    ''' </summary>
    Public Sub terminacion_ruedas_CFDi(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal prueba As Boolean)
        ' esta es la rutina que imprime los digitos de control, importes y todo antes del pie de pagina
        'para calcular en donde inicia es necesario correr la función calculamaxY_ruedas_CFDi() 1er parámetro restar un cm antes del pie de pagina, luego 3 renglones (a 10 puntos) arriba para totales y cantidad.
        ' Fuente, color y tamaño de fuente a utilizar
        Dim f7 As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED) ' tamaño 9 con Color Azul_terra (color original 07 32 77)
        Dim f6 As BaseFont ' tamaño 9
        Dim f5 As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED) ' tamaño 9
        Dim f7cor_Bold As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED) ' tamaño 9
        Dim f6cor As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_OBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED) ' tamaño 9
        Dim varstring As String, varstring2 As String
        ' Line feed used to break the company text and the seal text into separate lines inside
        ' ColumnText.
        Const salto As String = vbLf
        'fuentes
        Dim fuente0 As New Font(f5, 5, Font.NORMAL)
        Dim fuente01 As New Font(f7, 8, Font.NORMAL)
        Dim fuente02 As New Font(f5, 7, Font.NORMAL)
        Dim fuente1 As New Font(f7, 6, Font.NORMAL)
        Dim fuente2 As New Font(f5, 6, Font.NORMAL)
        Dim fuente3 As New Font(f7, 11, Font.ITALIC)
        Dim fuente4 As New Font(f7, 10, Font.ITALIC)
        Dim fuente9 As New Font(f7, 10, Font.NORMAL)
        Dim fuente8 As New Font(f7, 12, Font.ITALIC)
        Dim fuente5 As New Font(f5, 9, Font.NORMAL)
        Dim fuente5N As New Font(f7, 9, Font.ITALIC)
        Dim fuente6 As New Font(f5, 8, Font.NORMAL)
        Dim fuente6N As New Font(f5, 8, Font.ITALIC)

        'variables para posición final de la cadena y sellos
        If prueba = True Then
            ' tmaxcadenas tbase tmaxsellos circulorx
            Tterminacion = Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2 + 2 + maxSellos + 2 + 2 + 6 + 2 + 10 + 10 + 10

            Exit Sub
        End If

        Try
            ' The left footer image covers x 113 to about 242, from 6.57 points above
            ' Tpiedepagina. If the image fails to load, a message is shown and drawing continues.
            Dim jpg1 As Image = Image.GetInstance(imagenPNG(New Bitmap(empresa.Sucursal.pdf_inferiorizq)))
            jpg1.SetAbsolutePosition(113, Tpiedepagina + 6.57)
            jpg1.ScaleAbsolute(129.35, 71.86)
            doc_var.Add(jpg1)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " + empresa.Sucursal.logo_Extra, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        Try
            ' The right image starts at x 423, which is the right edge of the company-text column
            ' drawn later.
            Dim jpg1 As Image = Image.GetInstance(imagenPNG(New Bitmap(empresa.Sucursal.pdf_inferiorder)))
            jpg1.SetAbsolutePosition(423, Tpiedepagina)
            jpg1.ScaleAbsolute(157#, 85#)
            doc_var.Add(jpg1)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " + empresa.Sucursal.logo_Publicidad, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        ''''''''''''''''''''''''''''''''
        'CBB   ( codigo bidimensional )
        ''''''''''''''''''''''''''''''''
        Dim CBB As New QRcode()
        Dim cadenabid As String
        ' The total is padded to 10 integer digits and 6 decimals, so 1234.5 becomes
        ' "0000001234.500000". The RFCs are upper-cased.
        cadenabid = "?re=" & registro("E_rfc").ToString.ToUpper & "&rr=" & registro("R_rfc").ToString.ToUpper & "&tt=" & Format(registro("total"), "0000000000.000000") & "&id=" & registro("UUID").ToString()
        ' A payload longer than 95 characters skips the QR code with no message, and the rest of
        ' the block is still drawn.
        If cadenabid.Length <= 95 Then
            ' A failed generar only shows cadError. The image step below still runs, and if it
            ' throws, the whole method exits before the boxes and totals are drawn.
            If CBB.generar(cadenabid) = False Then
                MsgBox(CBB.cadError, MsgBoxStyle.Exclamation, nombrePrograma)
            End If

            Try
                Dim jpg1 As Image = Image.GetInstance(imagenPNG(CBB.QR_imagen))
                jpg1.SetAbsolutePosition(26, Tpiedepagina)
                jpg1.ScaleAbsolute(85.0F, 85.0F) '1 pixel = aprox. 0.6 mm
                doc_var.Add(jpg1)
            Catch ex As Exception
                MsgBox("Se ha generado un error al procesar el código bidimensional del CFDI, revise la información de documento.", MsgBoxStyle.Exclamation, nombrePrograma)
                Exit Sub
            End Try
        End If

        'cajas de sellos en pie impresión
        cb.ClosePathStroke()

        cb.ResetRGBColorFill()
        cb.ResetRGBColorStroke()
        cb.SetLineWidth(0.6)
        ' The original-string box starts 4 points above the 85-point footer image band, and its
        ' height is the measured text height plus 2 points of padding on each side.
        cb.Rectangle(26, Tpiedepagina + 85 + 4, 554, 2 + maxCadenas + 2) 'rectangulo de fondo cadena original
        ' The seal box sits 12 points above the top of the original-string box (2 + 2 + 6 + 2),
        ' which leaves room for the original-string title drawn at +95+maxCadenas.
        cb.Rectangle(26, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2, 554, 2 + maxSellos + 2) 'rectangulo de fondo sellos digitales
        cb.ClosePathStroke()

        'título de sellos
        cb.BeginText() 'cb.BeginText and iText elements don't interact well, therefore a ct used
        ' The seal title baseline is Tpiedepagina+109+maxCadenas+maxSellos, 2 points above the top
        ' of the seal box.
        cbtexto(cb, 0, 0, 0, f7, 6, "izq", 28, Tpiedepagina + 85 + 4 + 2 + (maxCadenas) + 2 + 2 + 6 + 2 + 2 + maxSellos + 2 + 2, 0, "SELLOS DIGITALES")
        cbtexto(cb, 0, 0, 0, f7, 6, "izq", 28, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2, 0, "CADENA ORIGINAL DEL COMPLEMENTO DE CERTIFICACIÓN DIGITAL DEL SAT.")

        ' The labels are right-aligned at the right edge of column 5, one per 10-point line going
        ' down from Tterminacion-10. The lowest label, at Tterminacion-30, still stays 8 points
        ' above the seal title.
        cbtexto(cb, 83, 44, 69, f6cor, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUBTOTAL:  $")
        cbtexto(cb, 83, 44, 69, f6cor, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
        cbtexto(cb, 83, 44, 69, f6cor, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "TOTAL:  $")
        ' "Tipo de comprobante" shares the seal title baseline (Tterminacion-38), but it is
        ' right-aligned, so it ends at the opposite side.
        cbtexto(cb, 0, 0, 0, f7, 6, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10 - 8, 0, "Tipo de comprobante: " & registro("tipoDeComprobante").ToString())

        ' The amounts are right-aligned 2 points inside the right edge of column 6. CDec raises an
        ' exception on an empty or non-numeric field, and this method does not catch it.
        cbtexto(cb, 0, 0, 0, f5, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro("subTotal").ToString()), " #,##0.00")) 'valore numéricos subtotal iva y total
        cbtexto(cb, 0, 0, 0, f5, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro("I_totalImpuestosTrasladados").ToString()), " #,##0.00")) 'valore numéricos subtotal iva y total
        cbtexto(cb, 0, 0, 0, f5, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro("total").ToString()), " #,##0.00")) 'valore numéricos subtotal iva y total
        ''''''''''''''''''''''''''''''''''''''''''''''
        'Impresión del 1er addenda TCANFAC
        ''''''''''''''''''''''''''''''''''''''''''''''
        If Not IsDBNull(registro("addTcanfac")) Then
            ' The piece count is centered in column 3 on the subtotal line. Val turns non-numeric
            ' text into 0, and the format prints 1234.5 as "1,234.5".
            cbtexto(cb, 0, 0, 0, f5, 7, "cen", 26 + col1x + col2x + (col3x / 2), Tterminacion - 10, 0, "Pzas.: " & Format(Val(registro("addTcanfac")), "#,##0.##"))
        End If
        cb.EndText() 'cb.BeginText and iText elements don't interact well,therefore a ct used

        ' A single ColumnText is reused for every flowing block below. Each SetSimpleColumn or
        ' cttexto call gives it a new rectangle.
        Dim ct As New ColumnText(cb) 'use column text for flowing layout
        varstring = empresa.Sucursal.pdf_renglon1 & salto & empresa.Sucursal.pdf_renglon2 & salto
        varstring += empresa.Sucursal.pdf_renglon3 & salto
        varstring += empresa.Sucursal.pdf_renglon4 & salto
        varstring += empresa.Sucursal.pdf_renglon5 & salto
        varstring += empresa.Sucursal.pdf_renglon6 & salto
        varstring += empresa.Sucursal.pdf_renglon7 & salto
        varstring += empresa.Sucursal.pdf_renglon8 & salto & empresa.Sucursal.pdf_renglon9
        ' The nine company lines go into the gap between the two footer images (x 248 to 423), up
        ' to the top of the 85-point image band.
        cttexto(ct, 248, CSng(Tpiedepagina - (5)), 423, CSng(Tpiedepagina + 85), 9, "izq", fuente6, False, varstring)

        ' The column top equals the top of the seal box (Tpiedepagina+107+maxCadenas+maxSellos)
        ' with a 5-point leading. This leading must match the one given to
        ' calculamaxy_ruedas_CFDi, or the text will not fit the box measured for it.
        ct.SetSimpleColumn(30, 10, 576, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2 + 2 + maxSellos, 5, Element.ALIGN_LEFT) 'Para impresión completa 
        varstring = "SAT:" & salto & registro("selloSAT").ToString & salto
        varstring += "EMISOR:" & salto & registro("sello").ToString
        ct.AddText(New Phrase(0, varstring, fuente0))
        ct.Go()

        ' The column top is 4 points below the top of the original-string box.
        ct.SetSimpleColumn(30, 10, 576, Tpiedepagina + 85 + 4 + 2 + maxCadenas, 5, Element.ALIGN_LEFT) 'Para impresión completa
        varstring = registro("cadenaOriginal").ToString
        ' Long strings are added in 999-character pieces, and each piece continues from where the
        ' previous Go stopped. For example, a 2500-character string goes out as 999 + 999 + 502
        ' characters.
        While varstring.Length > 1000 'statement loops that terminate upon a condition evaluation
            varstring2 = varstring.Substring(0, 999)
            varstring = varstring.Substring(999)
            ct.AddText(New Phrase(0, varstring2, fuente0))
            ct.Go()
        End While
        ct.AddText(New Phrase(0, varstring, fuente0))
        ct.Go()

        'divisa y letra del total con mismo tipo de letra
        If Not IsDBNull(registro("addcurrency")) Then
            ' The exchange rate keeps 2 to 5 decimals, so 17.5 prints as "17.50" and 17.123456 as
            ' "17.12346".
            cttexto(ct, 26 + col1x, 10, 26 + col1x + col2x + col3x, Tterminacion, 10, "izq", fuente02, False, "Divisa: " & registro("addcurrency").ToString.ToUpper & ".  TIPO DE CAMBIO: " & Format(registro("addcurrencyFunction"), "#0.00###"))
        End If
        ' The amount in words goes one line below the currency line and uses the italic 8-point
        ' font.
        cttexto(ct, 26, 10, 26 + col1x + col2x + col3x, Tterminacion - 10, 10, "izq", fuente6N, False, registro("totalLetra").ToString)

    End Sub

    ''' <summary>
    ''' Draws the fixed page footer. Its texts sit on the y = 58 baseline, above the decorative
    ''' strip at y 23 to 53.
    ''' </summary>
    Public Sub pie_pagina_ruedas_CFDi(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   PIE DE PAGINA
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'figuras decorativas en marco
        Try
            ' A missing or unreadable strip image is ignored without any message.
            Dim jpg01 As Image = Image.GetInstance(imagenPNG(New Bitmap(empresa.Sucursal.pdf_piedepagina)))
            jpg01.SetAbsolutePosition(27, 23)
            jpg01.ScaleAbsolute(554.0F, 30.0F) 'original 687 ancho
            doc_var.Add(jpg01)
        Catch ex As Exception
        End Try
        'pie de página
        cb.BeginText()
        Dim f7 As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED) ' tamaño 9 con Color Azul_terra (color original 07 32 77)
        Dim f6cor As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED) ' tamaño 9

        cb.SetFontAndSize(f6cor, 6)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "ESTE DOCUMENTO ES UNA REPRESENTACIÓN IMPRESA DE UN CFDI.", 26, 58, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, registro("formaDePago").ToString.ToUpper + "               EFECTOS FISCALES AL PAGO", 260, 58, 0)
        cb.SetFontAndSize(f7, 6)
        ' The page text is right-aligned to end at x 580. The trailing spaces leave room for
        ' template_n, which is placed at x 570 right after this.
        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "Página: " + writer.getPageNumber().ToString + " de       ", 580, 58, 0)
        cb.EndText()
        cb.AddTemplate(template_n, 570, 58)
    End Sub

    ''' <summary>
    ''' Draws the item table frame. Every rectangle starts at llx and is wider than the last by one
    ''' more column, so their right edges form the column dividers. rux is used only for the width
    ''' of the filled header band.
    ''' </summary>
    Public Sub cuadro_ruedas_CFDi(ByRef cb As PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)
        cb.SetRGBColorStroke(41, 73, 106)
        cb.SetRGBColorFill(255, 255, 255)

        cb.SetLineWidth(0.5)
        'el cuadro general 0.5 de alto

        'columnas visibles
        cb.Rectangle(llx, lly, col1x, ruy - lly)
        cb.Rectangle(llx, lly, col1x + col2x, ruy - lly)
        cb.Rectangle(llx, lly, col1x + col2x + col3x, ruy - lly)
        cb.Rectangle(llx, lly, col1x + col2x + col3x + col4x, ruy - lly)
        cb.Rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x, ruy - lly)
        cb.Rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x + col6x, ruy - lly)
        cb.ClosePathStroke()

        ' A 23-point header band is filled with the stroke color across the full width rux - llx.
        cb.SetRGBColorFill(41, 73, 106)
        cb.Rectangle(llx, ruy - 23, rux - llx, 23)
        cb.FillStroke()

        'columnas invisibles
        cb.SetRGBColorStroke(255, 255, 255)
        cb.Rectangle(llx + col1x, ruy - 23 - 1, col2x, 25) 'white line dividers - descripcion()
        cb.Rectangle(llx + col1x + col2x + col3x, ruy - 23 - 1, col4x, 25) '' white line dividers - umedida()
        cb.Rectangle(llx + col1x + col2x + col3x + col4x, ruy - 23 - 1, col5x, 25) '' white line dividers - precioUnitario()
        cb.ClosePathStroke()

        ' The white fill set before BeginText becomes the text color, so the labels show white on
        ' the dark band.
        cb.SetRGBColorFill(255, 255, 255)
        ' TEXTO 
        cb.BeginText()
        Dim f7 As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED) ' tamaño 9 con Color Azul_terra (color original 07 32 77)
        Dim f6 As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED) ' tamaño 9
        cb.SetFontAndSize(f7, 7)

        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "CÓDIGO", llx + (col1x / 2), ruy - 14, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "D E S C R I P C I Ó N", llx + col1x + (col2x / 2), CDec(ruy - 14), 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "CANTIDAD", llx + col1x + col2x + (col3x / 2), ruy - 14, 0)
        ' When col4x is 0, the unit column has no width and its label is left out.
        If col4x <> 0 Then cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "U.M.", llx + col1x + col2x + col3x + (col4x / 2), ruy - 14, 0)
        ' "PRECIO UNITARIO" is split into two lines, at 10 and 19 points below the top, to fit
        ' inside the column width.
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "PRECIO", llx + col1x + col2x + col3x + col4x + (col5x / 2), ruy - 10, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "UNITARIO", llx + col1x + col2x + col3x + col4x + (col5x / 2), ruy - 19, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "TOTAL", llx + col1x + col2x + col3x + col4x + col5x + (col6x / 2), ruy - 14, 0)
        cb.EndText()
        cb.ResetRGBColorFill()
        cb.ClosePathStroke()
    End Sub

    ''' <summary>
    ''' Measures, without drawing, how tall the seal text and the original-string text will be when
    ''' flowed 546 points wide with the given font and leading. Go(True) only simulates the layout,
    ''' and the distance the y line has dropped from 500 is stored as the height.
    ''' </summary>
    Public Sub calculamaxy_ruedas_CFDi(ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal fuente As Font, ByVal interlineado As Integer)
        Dim varstring As String, varstring2 As String
        Dim ct As New ColumnText(cb) 'use column text for flowing layout
        ct.SetSimpleColumn(30, 10, 576, 500, interlineado, Element.ALIGN_LEFT) 'Para impresión completa 
        varstring = "SAT:" & vbLf & registro("selloSAT").ToString & vbLf
        varstring = varstring + "EMISOR:" & vbLf & registro("sello").ToString
        ct.AddText(New Phrase(0, varstring, fuente))
        ct.Go(True)
        ' The height is the distance the text dropped from 500. For example, if the y line ends at
        ' 462, maxSellos is 38.
        maxSellos = 500 - ct.GetYLine() 'verifica cuanto mide el tronco de sellos digitales (cuadro inferior)

        ' Calling SetSimpleColumn again restarts the column at y = 500, so the original string is
        ' measured on its own.
        ct.SetSimpleColumn(30, 10, 576, 500, interlineado, Element.ALIGN_LEFT) 'Para impresión completa
        varstring = registro("cadenaOriginal").ToString
        ' Splits the text into the same 999-character pieces as terminacion_ruedas_CFDi, so the
        ' measured height matches the drawn one.
        While varstring.Length > 1000 'statement loops that terminate upon a condition evaluation
            varstring2 = varstring.Substring(0, 999)
            varstring = varstring.Substring(999)
            ct.AddText(New Phrase(0, varstring2, fuente))
            ct.Go(True)
        End While
        ct.AddText(New Phrase(0, varstring, fuente))
        ct.Go(True)
        maxCadenas = 500 - ct.GetYLine() 'verifica cuanto mide el tronco de cadenas digitales (cuadro inferior)
    End Sub

End Module
