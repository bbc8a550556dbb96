' Draws the shared bottom parts of a CFDI PDF with iTextSharp: the totals block with its seals and
' QR code, the page footer and the framed item table, plus a routine that measures the seal texts.
' The routines share module-level state rather than return values. calculamaxy_base_CFDi stores
' the heights of the seal text and of the certification string in maxSellos and maxCadenas.
' terminacion_base_CFDi, called with prueba True, adds those heights to Tpiedepagina to get
' Tterminacion, and its drawing call with prueba False places the boxes and total rows relative to
' these values. Column widths col1x to col6x position both the table frame and the totals, and
' pie_pagina_base_CFDi places the shared template_n beside the page number.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Partial Module OP_CFDI

#Region "formatos de pdf comunes"

    ''' <summary>
    ''' Draws the block above the footer: side images, QR code, boxed certification string and
    ''' seals, right-hand totals, central free text, and the currency and amount-in-words lines.
    ''' With prueba True it only computes Tterminacion, so that call must come after maxCadenas and
    ''' maxSellos are set and before the drawing call, with the same Tpiedepagina. registro must
    ''' carry every column read below, because a missing column makes the DataRow indexer throw.
    ''' </summary>
    Public Sub terminacion_base_CFDi(ByRef doc_var As iTextSharp.text.Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal prueba As Boolean)

        Dim bf_helBold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)                     'Definimos del tipo de Helvética Negrita
        Dim bf_helBoldObl As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)                     'Definimos del tipo de Helvética Negrita Cursiva
        Dim bf_contenido As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)                     'Definimos del tipo de Helvética
        Dim bf_helOb As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_OBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)                     'Definimos del tipo de Helvética Cursiva
        Dim encabeza_cu_sellos, consig_imagen As String
        Dim ct As ColumnText


        Dim fuenteCadenasFE As Font = New Font(bf_contenido, 5, Font.NORMAL)
        Dim fuenteCadenasFO As Font = New Font(bf_helBold, 8, Font.NORMAL)
        Dim fuenteoblique As Font = New Font(bf_contenido, 7, Font.NORMAL)
        Dim fuenteencab As Font = New Font(bf_helBold, 6, Font.NORMAL)
        Dim fuenteencab1 As Font = New Font(bf_contenido, 6, Font.NORMAL)

        Dim fuentechica As Font = New Font(bf_helBold, 11, Font.ITALIC)
        Dim fuenterec As Font = New Font(bf_helBold, 10, Font.ITALIC)
        Dim fuenterec1 As Font = New Font(bf_helBold, 10, Font.NORMAL)
        Dim fuenteunidh As Font = New Font(bf_helBold, 12, Font.ITALIC)  '12 Helvética negrita cursiva para las unidades de importe
        Dim fuenteletra As Font = New Font(bf_contenido, 9, Font.NORMAL)
        Dim fuenterecletra As Font = New Font(bf_helBold, 9, Font.ITALIC)

        Dim fuentepeque As Font = New Font(bf_contenido, 8, Font.NORMAL)
        Dim fuentepequena As Font = New Font(bf_contenido, 8, Font.ITALIC)

        ' The sum simplifies to Tpiedepagina + maxCadenas + maxSellos + 147, so Tpiedepagina 60,
        ' maxCadenas 20 and maxSellos 30 give 257. The drawing offsets below reuse the same terms;
        ' for example, the seal label lands at Tterminacion - 38.
        If prueba Then
            'calculamos la medida Tterminacion
            Tterminacion = Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2 + 2 + maxSellos + 2 + 2 + 6 + 2 + 10 + 10 + 10
            Exit Sub
        End If

        'LOGOS 

        Try
            ' The lower-left image sits right of the QR code, from x 113 to about 242. A failed
            ' load only shows a warning and drawing goes on.
            Dim imaextra As iTextSharp.text.Image = iTextSharp.text.Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_inferiorizq)))
            imaextra.setAbsolutePosition(113, Tpiedepagina + 6.57)
            imaextra.scaleAbsolute(129.35, 71.86)
            doc_var.add(imaextra)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & empresa.Sucursal.logo_Extra, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        Try
            ' The lower-right image spans x 423 to 580, level with the QR code. As with the left
            ' image, a failure warns and continues.
            Dim imapubli As iTextSharp.text.Image = iTextSharp.text.Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_inferiorder)))
            imapubli.setAbsolutePosition(423, Tpiedepagina)
            imapubli.scaleAbsolute(157, 85)
            doc_var.add(imapubli)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & empresa.Sucursal.logo_Publicidad, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try


        Dim qr As New QRcode
        ' The QR payload joins both upper-cased RFC columns, the UUID, and the total padded to ten
        ' integer and six decimal digits, so 1160.5 becomes 0000001160.500000.
        Dim cadenax As String = "?re=" & registro("E_rfc").ToString.ToUpper & "&rr=" & registro("R_rfc").ToString.ToUpper & "&tt=" & Format(registro("total"), "0000000000.000000") & "&id=" & registro("UUID").ToString
        ' A payload longer than 95 characters skips the QR code without any message, and the rest
        ' of the block is still drawn.
        If cadenax.Length <= 95 Then
            ' A failed generation only shows qr.cadError; the image is still fetched below.
            If Not qr.generar(cadenax) Then MsgBox(qr.cadError, MsgBoxStyle.Exclamation, nombrePrograma)

            ' If turning the QR image into a PDF image throws, the method warns and exits, so the
            ' boxes, totals, seals and text lines below are not drawn.
            Try
                Dim imaQR As iTextSharp.text.Image = iTextSharp.text.Image.getInstance(imagenPNG(qr.QR_imagen))
                imaQR.setAbsolutePosition(26, Tpiedepagina)
                imaQR.scaleAbsolute(85, 85)
                doc_var.add(imaQR)
            Catch ex As Exception
                MsgBox("Se ha generado un error al procesar el código bidimensional del CFDI, revise la información de documento.", MsgBoxStyle.Exclamation, nombrePrograma)
                Exit Sub
            End Try
        End If

        ' dibujo cajita de la cadena original y los sellos


        cb.closePathStroke()
        ' cuadro_base_CFDi leaves the stroke colour white, so both colours are reset here before
        ' the boxes are outlined.
        cb.resetRGBColorFill()
        cb.resetRGBColorStroke()
        cb.setLineWidth(0.6)

        ' The certification-string box starts 4 points above the image tops, at Tpiedepagina + 89.
        ' It is maxCadenas + 4 high, leaving 2 points of padding above and below its text.
        cb.rectangle(26, Tpiedepagina + 85 + 4, 554, 2 + maxCadenas + 2)
        ' The seal box starts at Tpiedepagina + maxCadenas + 103, 10 points above the
        ' certification box to leave room for that box's 6-point label, and is maxSellos + 4 high.
        ' Both boxes span x 26 to 580.
        cb.rectangle(26, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2, 554, 2 + maxSellos + 2)
        cb.closePathStroke()

        '==============================================bloque de textos de estado de cuenta, 
        cb.beginText()
        ' Each label sits 2 points above the top of its box: the seal label at Tpiedepagina +
        ' maxCadenas + maxSellos + 109, the certification label at Tpiedepagina + maxCadenas + 95.
        cbtexto(cb, 0, 0, 0, bf_helBold, 6, "izq", 28, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2 + 2 + maxSellos + 2 + 2, 0, "SELLOS DIGITALES")
        cbtexto(cb, 0, 0, 0, bf_helBold, 6, "izq", 28, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2, 0, "CADENA ORIGINAL DEL COMPLEMENTO DE CERTIFICACIÓN DIGITAL DEL SAT.")


        ' The three totals layouts are tried in order: CFDI_REC adds retained ISR and IVA from the
        ' retencion table, nonzero local retained or transferred totals add those two rows, and
        ' otherwise only subtotal, IVA and total appear. Labels are right-aligned on the right
        ' edge of column 5 and amounts 2 points inside the right edge of column 6. Rows step down
        ' 10 points from Tterminacion - 10.
        If empresa.tipo = "CFDI_REC" Then
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL 1:  $")
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "SUB TOTAL 2:  $")
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 40, 0, "Retención ISR:  $")
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 50, 0, "Retención IVA:  $")
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60, 0, "TOTAL:  $")
            cbtexto(cb, 0, 0, 0, bf_helBold, 6, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60 - 8, 0, "Tipo de comprobante: " & registro("tipoDeComprobante").ToString)

            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro("subTotal").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"))
            ' SUB TOTAL 2 is computed rather than read, so subTotal 1000 plus
            ' I_totalImpuestosTrasladados 160 prints " 1,160.00".
            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro("subTotal")) + CDec(registro("I_totalImpuestosTrasladados")), " #,##0.00"))

            'ISR
            Dim retenciones As Decimal
            Try
                ' Any exception here, including one raised while converting the query result to
                ' Decimal, prints the retention as 0.00.
                retenciones = ejecutarSQLregresar("Select SUM(importe) as suma_importe FROM retencion WHERE impuesto = 'ISR' AND idFactura = " & registro("Id").ToString)
            Catch ex As Exception
                retenciones = 0
            End Try
            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 40, 0, Format(retenciones, " #,##0.00"))

            'IVA
            Try
                retenciones = ejecutarSQLregresar("Select SUM(importe) as suma_importe FROM retencion WHERE impuesto = 'IVA' AND idFactura = " & registro("Id").ToString)
            Catch ex As Exception
                retenciones = 0
            End Try
            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 50, 0, Format(retenciones, " #,##0.00"))

            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 60, 0, Format(CDec(registro("total").ToString), " #,##0.00"))


        ElseIf Not CDec(registro("totalDeRetenciones")) = 0 Or Not CDec(registro("totalDeTraslados")) = 0 Then
            ' The condition above converts both totals even when the first is nonzero, because Or
            ' does not short-circuit, so each must hold a convertible value.
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL 1:  $")
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "SUB TOTAL 2:  $")
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 40, 0, "Impuestos locales retenidos:  $")
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 50, 0, "Impuestos locales trasladados:  $")
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60, 0, "TOTAL:  $")
            cbtexto(cb, 0, 0, 0, bf_helBold, 6, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60 - 8, 0, "Tipo de comprobante: " & registro("tipoDeComprobante").ToString)

            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro("subTotal").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro("subTotal")) + CDec(registro("I_totalImpuestosTrasladados")), " #,##0.00"))

            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 40, 0, Format(CDec(registro("totalDeRetenciones").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 50, 0, Format(CDec(registro("totalDeTraslados").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 60, 0, Format(CDec(registro("total").ToString), " #,##0.00"))

        Else
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL:  $")
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
            cbtexto(cb, 83, 44, 69, bf_helOb, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "TOTAL:  $")
            ' With only three rows, the comprobante type line moves up to Tterminacion - 38
            ' instead of Tterminacion - 68.
            cbtexto(cb, 0, 0, 0, bf_helBold, 6, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10 - 8, 0, "Tipo de comprobante: " & registro("tipoDeComprobante").ToString)

            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro("subTotal").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, bf_contenido, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro("total").ToString), " #,##0.00"))
        End If

        'esta variable se usa para los conceptos tipo Y.
        If Not IsDBNull(registro("addTcanfac")) Then cbtexto(cb, 0, 0, 0, bf_contenido, 7, "cen", 26 + col1x + col2x + col3x / 2, Tterminacion - 10, 0, "Pzas.: " & Format(Val(registro("addTcanfac")), "#,##0.##"))
        ' Text mode closes only after the optional pieces count, which is centred in column 3 on
        ' the first totals row; "#,##0.##" prints 1234.5 as 1,234.5.
        cb.endText()

        '----------------------------------------------------------columna de texto libre final
        ct = New ColumnText(cb)
        If Not IsDBNull(registro("addConsig1")) Then 'variable addConsig1 se usa en la facturación de recibos
            consig_imagen = empresa.Sucursal.pdf_renglon1 + vbLf + empresa.Sucursal.pdf_renglon2 + vbLf
            consig_imagen = consig_imagen + empresa.Sucursal.pdf_renglon3 + vbLf
            consig_imagen = consig_imagen + empresa.Sucursal.pdf_renglon4 + vbLf
            consig_imagen = consig_imagen + registro("addConsig1").ToString
            If Not IsDBNull(registro("addConsig2")) Then consig_imagen = consig_imagen + vbLf + registro("addConsig2").ToString
            If Not IsDBNull(registro("addConsig3")) Then consig_imagen = consig_imagen + vbLf + registro("addConsig3").ToString
            If Not IsDBNull(registro("addConsig4")) Then consig_imagen = consig_imagen + vbLf + registro("addConsig4").ToString
            cttexto(ct, 248, Tpiedepagina - 5, 423, Tpiedepagina + 85, 9, "izq", fuentepeque, False, consig_imagen)
        Else
            ' Without addConsig1, all nine Sucursal lines are joined with line feeds.
            consig_imagen = empresa.Sucursal.pdf_renglon1 + vbLf + empresa.Sucursal.pdf_renglon2 + vbLf
            consig_imagen = consig_imagen + empresa.Sucursal.pdf_renglon3 + vbLf
            consig_imagen = consig_imagen + empresa.Sucursal.pdf_renglon4 + vbLf
            consig_imagen = consig_imagen + empresa.Sucursal.pdf_renglon5 + vbLf
            consig_imagen = consig_imagen + empresa.Sucursal.pdf_renglon6 + vbLf
            consig_imagen = consig_imagen + empresa.Sucursal.pdf_renglon7 + vbLf
            consig_imagen = consig_imagen + empresa.Sucursal.pdf_renglon8 + vbLf + empresa.Sucursal.pdf_renglon9


            cttexto(ct, 248, Tpiedepagina - 5, 423, Tpiedepagina + 85, 9, "izq", fuentepeque, False, consig_imagen)
        End If

        'Mandar todos los sellos aquí y NO ANTES!
        ct.setSimpleColumn(30, 10, 576, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2 + 2 + maxSellos, 5, Element.ALIGN_LEFT)
        ' The column set above starts at Tpiedepagina + maxCadenas + maxSellos + 105, 2 points
        ' under the seal box top. Its leading of 5 with the 5-point font matches what
        ' calculamaxy_base_CFDi measures with.
        encabeza_cu_sellos = "SAT:" & vbLf & registro("selloSAT").ToString & vbLf
        encabeza_cu_sellos = encabeza_cu_sellos & "EMISOR:" & vbLf & registro("sello").ToString
        ct.addText(New Phrase(0, encabeza_cu_sellos, fuenteCadenasFE))


        ' ct is reused, and each setSimpleColumn call moves it to a new area before go writes
        ' downward from that area's top.
        ct.go()

        'CADENA ORIGINAL ************************

        ct.setSimpleColumn(30, 10, 576, Tpiedepagina + 85 + 4 + 2 + maxCadenas, 5, Element.ALIGN_LEFT)
        ' The certification column set above starts 2 points under its box top, at Tpiedepagina +
        ' maxCadenas + 91.
        Dim codbid1 As String = registro("cadenaOriginalTimbre").ToString
        Dim parte1 As String
        ' Long strings are fed in 999-character pieces, each flushed with go before the next, so
        ' 2500 characters go in as 999, 999 and 502. A string of exactly 1000 is not split.
        ' calculamaxy_base_CFDi splits the same way, so its measured height agrees.
        While codbid1.Length > 1000
            parte1 = codbid1.Substring(0, 999)
            codbid1 = codbid1.Substring(999)
            ct.addText(New Phrase(0, parte1, fuenteCadenasFE))
            ct.go()
        End While
        ct.addText(New Phrase(0, codbid1, fuenteCadenasFE))
        ct.go()


        'dato para el ct 29, se suma la altura para indicar la siguiente linea
        '2 bloque de imagen y "texto libre faltante"
        '2 bloque de "sello digital"
        '6 tamaño del Helvetica
        '2 bloque de la "cadena original"
        '6 tamaño del Helvetica
        '2 hueco nuevo
        '6 tamaño del Helvetica
        '2 bloque de encabezados

        If IsDBNull(registro("NumCtaPago")) Or Trim(registro("NumCtaPago").ToString) = "" Then
            ' The payment line runs from x 26 to the right edge of column 3, at Tterminacion.
            ' "#0.00###" shows 2 to 5 decimals, so 17.123456 prints 17.12346 and 1 prints 1.00.
            ' The account part is added only when NumCtaPago is non-null and not blank.
            cttexto(ct, 26, 10, 26 + col1x + col2x + col3x, Tterminacion, 10, "izq", fuenteoblique, False, "Moneda: " + registro("addcurrency").ToString.ToUpper & ".  Tipo de cambio: " & Format(registro("addcurrencyFunction"), "#0.00###") & ".  Método de Pago: " & registro("metodoDepago").ToString & ".")
        Else
            cttexto(ct, 26, 10, 26 + col1x + col2x + col3x, Tterminacion, 10, "izq", fuenteoblique, False, "Moneda: " + registro("addcurrency").ToString.ToUpper & ".  Tipo de cambio: " & Format(registro("addcurrencyFunction"), "#0.00###") & ".  Método de Pago: " & registro("metodoDepago").ToString & ".  Cta: " & registro("NumCtaPago").ToString & ".")
        End If


        ' The amount in words goes on the next row, 10 points lower, in the italic 8-point font.
        cttexto(ct, 26, 10, 26 + col1x + col2x + col3x, Tterminacion - 10, 10, "izq", fuentepequena, False, registro("totalLetra").ToString)
    End Sub

    ''' <summary>
    ''' Draws the page footer: an optional footer image, the printed-representation legend, the
    ''' payment form, and the current page number taken from writer.
    ''' </summary>
    Public Sub pie_pagina_base_CFDi(ByRef doc_var As iTextSharp.text.Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)

        Try
            ' A missing footer image is ignored and the page continues.
            Dim piex As iTextSharp.text.Image = iTextSharp.text.Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_piedepagina)))
            piex.setAbsolutePosition(27, 23)
            piex.scaleAbsolute(554, 30)
            doc_var.add(piex)
        Catch ex As Exception
        End Try

        '----------------------------------------------------------------------Numeración de las paginas, revisar el footer.jpg
        cb.beginText()
        Dim bf_helBold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)                     'Definimos del tipo de Helvética Negrita
        Dim bf_helvetica As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)                     'Definimos del tipo de Helvética
        ' Both legends and the page number share baseline y 58, just above the footer image, which
        ' covers y 23 to 53.
        cb.setFontAndSize(bf_helvetica, 6)
        cb.showTextAligned(0, "ESTE DOCUMENTO ES UNA REPRESENTACIÓN IMPRESA DE UN CFDI.", 26, 58, 0)
        cb.showTextAligned(0, registro("formaDePago").ToString.ToUpper & "               EFECTOS FISCALES AL PAGO", 260, 58, 0)
        'helvetica bold paginas de hojas
        cb.setFontAndSize(bf_helBold, 6)
        ' Right-aligned at 580, so the spaces after "de" leave the gap where template_n is placed
        ' at (570, 58).
        cb.showTextAligned(iTextSharp.text.Element.ALIGN_RIGHT, "Página: " + writer.getPageNumber().ToString() + " de       ", 580, 58, 0)
        cb.endText()
        cb.addTemplate(template_n, 570, 58)

    End Sub

    ''' <summary>
    ''' Draws the item-table frame: column dividers from lly up to ruy, a filled header band 23
    ''' points tall, and centred white headings. It leaves the stroke colour white.
    ''' </summary>
    Public Sub cuadro_base_CFDi(ByRef cb As PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)

        '--------------
        'definimos los color font y grosor del cuadro
        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(255, 255, 255)
        cb.setLineWidth(0.5)

        ' All six rectangles start at llx with growing widths, so their right edges form the
        ' column dividers and the last one forms the right border. rux only sets the header band
        ' width.
        cb.rectangle(llx, lly, col1x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x + col6x, ruy - lly)

        cb.closePathStroke()


        'recuadro de encabezado
        cb.setRGBColorFill(41, 73, 106)
        ' The header band covers the top 23 points from llx to rux and is filled and stroked in
        ' the same blue.
        cb.rectangle(llx, ruy - 23, rux - llx, 23)
        cb.fillStroke()

        cb.setRGBColorStroke(255, 255, 255)

        ' White outlines around the header cells of columns 2, 4 and 5 reach 1 point beyond the
        ' band at top and bottom, setting those cells apart.
        cb.rectangle(llx + col1x, ruy - 23 - 1, col2x, 25)
        cb.rectangle(llx + col1x + col2x + col3x, ruy - 23 - 1, col4x, 25)
        cb.rectangle(llx + col1x + col2x + col3x + col4x, ruy - 23 - 1, col5x, 25)
        cb.closePathStroke()

        ' The white fill colours the heading text drawn next.
        cb.setRGBColorFill(255, 255, 255)

        cb.beginText()
        Dim bf_helBoldObl As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)                     'Definimos del tipo de Helvética Negrita Cursiva
        Dim bf_helvetica As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)                     'Definimos del tipo de Helvética

        cb.setFontAndSize(bf_helBoldObl, 7)
        ' Alignment 1 centres each heading on its column midpoint, at ruy - 14.
        cb.showTextAligned(1, "CÓDIGO", llx + col1x / 2, ruy - 14, 0)
        cb.showTextAligned(1, "D E S C R I P C I Ó N", llx + col1x + col2x / 2, CDec(ruy - 14), 0)
        cb.showTextAligned(1, "CANTIDAD", llx + col1x + col2x + col3x / 2, ruy - 14, 0)
        ' When col4x is 0, the unit column has no width and its heading is skipped.
        If col4x <> 0 Then cb.showTextAligned(1, "U.M.", llx + col1x + col2x + col3x + col4x / 2, ruy - 14, 0)
        ' PRECIO UNITARIO is split over two lines, at ruy - 10 and ruy - 19, around the
        ' single-line baseline of ruy - 14.
        cb.showTextAligned(1, "PRECIO", llx + col1x + col2x + col3x + col4x + col5x / 2, ruy - 10, 0)
        cb.showTextAligned(1, "UNITARIO", llx + col1x + col2x + col3x + col4x + col5x / 2, ruy - 19, 0)
        cb.showTextAligned(1, "TOTAL", llx + col1x + col2x + col3x + col4x + col5x + col6x / 2, ruy - 14, 0)

        cb.endText()

        cb.resetRGBColorFill()

        cb.closePathStroke()

    End Sub

    ''' <summary>
    ''' Measures without drawing how tall the seal text and the certification string will be, and
    ''' stores the heights in maxSellos and maxCadenas for the Tterminacion sum. The heights match
    ''' the drawing only when fuente and interlineado equal the Helvetica 5 and leading 5 used by
    ''' terminacion_base_CFDi.
    ''' </summary>
    Public Sub calculamaxy_base_CFDi(ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal fuente As Font, ByVal interlineado As Integer)

        Dim ct_sello_base As New ColumnText(cb)
        Dim encabeza_cu_sellos, parte As String
        ' The trial column has the drawn width, x 30 to 576, and starts at y 500, so the height
        ' used is 500 minus the final y line. It is capped at 490 because the column bottom is 10.
        ct_sello_base.setSimpleColumn(30, 10, 576, 500, interlineado, Element.ALIGN_LEFT)
        encabeza_cu_sellos = "SAT:" & vbLf & registro("selloSAT").ToString & vbLf
        encabeza_cu_sellos = encabeza_cu_sellos & "EMISOR:" & vbLf & registro("sello").ToString
        ct_sello_base.addText(New Phrase(0, encabeza_cu_sellos, fuente))

        ' go(True) simulates the layout, moving the y line without writing to cb.
        ct_sello_base.go(True)
        ' For example, a final y line of 452 gives maxSellos 48.
        maxSellos = 500 - ct_sello_base.getYLine() 'Para 130 caracteres en Arial 5.5
        ' Resetting the column restarts the second measurement at y 500, independent of the seal
        ' text.
        ct_sello_base.setSimpleColumn(30, 10, 576, 500, interlineado, Element.ALIGN_LEFT)
        encabeza_cu_sellos = registro("cadenaOriginalTimbre").ToString
        While encabeza_cu_sellos.Length > 1000
            parte = encabeza_cu_sellos.Substring(0, 999)
            encabeza_cu_sellos = encabeza_cu_sellos.Substring(999)
            ct_sello_base.addText(New Phrase(0, parte, fuente))
            ct_sello_base.go(True)
        End While
        ct_sello_base.addText(New Phrase(0, encabeza_cu_sellos, fuente))

        ct_sello_base.go(True)
        maxCadenas = 500 - ct_sello_base.getYLine() 'Para 130 caracteres en Arial 5.5

    End Sub

#End Region

End Module
