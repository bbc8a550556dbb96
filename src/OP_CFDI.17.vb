' Lays out the fixed parts of a printed CFD invoice page with iTextSharp: the product table frame,
' the closing block with totals, seals and original string, and the page footer.
' calculamaxy_base_CFD measures how tall the seal and the original string will be and stores the
' heights in maxSellos and maxCadenas. terminacion_base_CFD sizes its boxes and Tterminacion from
' those shared values, so the measurement has to run before it. Called with prueba set,
' terminacion_base_CFD only recomputes Tterminacion and draws nothing. Column widths col1x to
' col6x, Tpiedepagina and template_n are module state read by these routines.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports System.Security.Cryptography
Imports ThoughtWorks.QRCode.Codec

Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop

Partial Module OP_CFDI
#Region "Esqueletos de CFD"
    ''' <summary>
    ''' Draws the closing block above Tpiedepagina: two side images, the original-string and seal
    ''' boxes, the totals, branch or consignment text, currency line and amount in words. Every
    ''' vertical position is an offset from Tpiedepagina or Tterminacion.
    ''' </summary>
    Public Sub terminacion_base_CFD(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal prueba As Boolean)
        Dim boldFont As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim normalFont As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim fontb_o As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim fontnb_o As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_OBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        Dim fuente5 As New Font(normalFont, 5, Font.NORMAL)
        Dim fuente6nb As New Font(boldFont, 8, Font.NORMAL)
        Dim fuente7 As New Font(normalFont, 7, Font.NORMAL)
        Dim fuente6 As New Font(boldFont, 6, Font.NORMAL)
        Dim fuente9nb As New Font(normalFont, 6, Font.NORMAL)
        Dim fuente11b As New Font(boldFont, 11, Font.ITALIC)
        Dim fuente10b As New Font(boldFont, 10, Font.ITALIC)
        Dim fuente10 As New Font(boldFont, 10, Font.NORMAL)
        Dim fuente12b As New Font(boldFont, 12, Font.ITALIC)
        Dim fuente9 As New Font(normalFont, 9, Font.NORMAL)
        Dim fuente9b As New Font(boldFont, 9, Font.ITALIC)
        Dim fuente8 As New Font(normalFont, 8, Font.NORMAL)
        Dim fuente8b As New Font(normalFont, 8, Font.ITALIC)


        If prueba = True Then
            ' Stacks the heights from the footer upward: 85 for the image band, the
            ' original-string box (maxCadenas plus 2 padding each side), a 6-unit label with gaps,
            ' the seal box, its label, then 30 units for three 10-unit total rows. With
            ' Tpiedepagina 100, maxCadenas 40 and maxSellos 20 this gives 100 + 147 + 60 = 307.
            Tterminacion = Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2 + 2 + maxSellos + 2 + 2 + 6 + 2 + 10 + 10 + 10
            Exit Sub
        End If

        'cuadros SELLOS
        Dim img_publicidad As Image
        Try
            ' A missing or unreadable image only raises a message box; drawing continues without
            ' it.
            img_publicidad = Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_inferiorizq)))
            img_publicidad.setAbsolutePosition(26, Tpiedepagina + 6.57)
            img_publicidad.scaleAbsolute(129.35, 71.86)
            doc_var.add(img_publicidad)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & ex.Message, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        Try
            img_publicidad = Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_inferiorder)))
            img_publicidad.setAbsolutePosition(423, Tpiedepagina)
            img_publicidad.scaleAbsolute(157, 85)
            doc_var.add(img_publicidad)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & ex.Message, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        cb.closePathStroke()
        cb.resetRGBColorFill()
        cb.resetRGBColorStroke()
        cb.setLineWidth(0.6)
        ' With the example numbers the original-string box spans y 189 to 233, and the seal box
        ' starts 10 units higher at 243 (gap for the label) and reaches 267.
        cb.rectangle(26, Tpiedepagina + 85 + 4, 554, 2 + maxCadenas + 2) 'cadena original
        cb.rectangle(26, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2, 554, 2 + maxSellos + 2) 'sello digital
        cb.closePathStroke()

        cb.beginText()
        ' Each label sits 2 units above the top edge of its box (269 and 235 in the example).
        cbtexto(cb, 0, 0, 0, boldFont, 6, "izq", 28, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2 + 2 + maxSellos + 2 + 2, 0, "SELLO DIGITAL")
        cbtexto(cb, 0, 0, 0, boldFont, 6, "izq", 28, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2, 0, "CADENA ORIGINAL.")


        'TOTALES 
        If empresa.tipo = "CFD_REC" Then
            ' Labels are right-aligned on the left edge of the sixth table column; the matching
            ' amounts are right-aligned 2 units inside its right edge.
            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL 1:  $")
            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "SUB TOTAL 2:  $")

            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 40, 0, "Retención ISR:  $")
            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 50, 0, "Retención IVA:  $")
            
            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60, 0, "TOTAL:  $")

            ' The document type goes 8 units under the last total row.
            cbtexto(cb, 0, 0, 0, boldFont, 6, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60 - 8, 0, "Tipo de comprobante: " & registro("tipoDeComprobante").ToString)

            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro("subTotal").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"))
            ' Subtotal 2 adds the transferred taxes to the subtotal, e.g. 1000 + 160 prints "
            ' 1,160.00". The leading space in the format is part of the output.
            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro("subTotal")) + CDec(registro("I_totalImpuestosTrasladados")), " #,##0.00"))

            Dim ret_isr As Decimal
            Try
                ' Retentions are summed from the retencion table for this invoice Id; any failure
                ' of the query or of the conversion leaves the amount at 0.
                ret_isr = CDec(ejecutarSQLregresar("Select SUM(importe) as suma_importe FROM retencion WHERE impuesto = 'ISR' AND idFactura = " & CLng(registro("Id")).ToString))
            Catch ex As Exception
                ret_isr = 0
            End Try

            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 40, 0, Format(ret_isr, " #,##0.00"))


            Dim ret_iva As Decimal
            Try
                ret_iva = CDec(ejecutarSQLregresar("Select SUM(importe) as suma_importe FROM retencion WHERE impuesto = 'IVA' AND idFactura = " & CLng(registro("Id")).ToString))
            Catch ex As Exception
                ret_iva = 0
            End Try

            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 50, 0, Format(ret_iva, " #,##0.00"))

            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 60, 0, Format(CDec(registro("total").ToString), " #,##0.00"))


        ElseIf CDec(registro("totalDeRetenciones")) <> 0 Or CDec(registro("totalDeTraslados")) <> 0 Then
            ' Used for rows that are not CFD_REC but carry local retained or transferred taxes.
            ' Both columns are converted, so each must hold a value CDec accepts.
            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL 1:  $")
            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "SUB TOTAL 2:  $")

            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 40, 0, "Impuestos locales retenidos:  $")
            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 50, 0, "Impuestos locales trasladados:  $")
            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60, 0, "TOTAL:  $")
            cbtexto(cb, 0, 0, 0, boldFont, 6, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60 - 8, 0, "Tipo de comprobante: " & registro("tipoDeComprobante").ToString)


            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro("subTotal").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro("subTotal")) + CDec(registro("I_totalImpuestosTrasladados")), " #,##0.00"))


            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 40, 0, Format(CDec(registro("totalDeRetenciones").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 50, 0, Format(CDec(registro("totalDeTraslados").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 60, 0, Format(CDec(registro("total").ToString), " #,##0.00"))
        Else
            ' Plain case: three rows, and the third shows the stored total instead of a computed
            ' sum.
            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL:  $")
            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
            cbtexto(cb, 83, 44, 69, fontnb_o, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "TOTAL:  $")
            cbtexto(cb, 0, 0, 0, boldFont, 6, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10 - 8, 0, "Tipo de comprobante: " & registro("tipoDeComprobante").ToString)

            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CDec(registro("subTotal").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, normalFont, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CDec(registro("total").ToString), " #,##0.00"))
        End If

        If Not IsDBNull(registro("addTcanfac")) Then
            ' The piece count is centred under the quantity column on the first total row; Val
            ' with "#,##0.##" prints 12 as "12" and 1500.5 as "1,500.5".
            cbtexto(cb, 0, 0, 0, normalFont, 7, "cen", 26 + col1x + col2x + col3x / 2, Tterminacion - 10, 0, "Pzas.: " & Format(Val(registro("addTcanfac")), "#,##0.##"))
        End If
        cb.endText()

        'sellos
        Dim texto1 As String
        Dim ColumnaTexto As ColumnText = New ColumnText(cb)

        'PONER DATOS de CONSIGNACION
        If Not IsDBNull(registro("addConsig1")) Then

            ' With consignment data, only the first four branch lines are kept and the column
            ' starts at x 248 so up to four consignment lines fit; otherwise all nine branch lines
            ' start at x 163. The right limit 423 is where the right-hand image begins.
            texto1 = empresa.Sucursal.pdf_renglon1 & vbLf & empresa.Sucursal.pdf_renglon2 & vbLf
            texto1 = texto1 & empresa.Sucursal.pdf_renglon3 & vbLf
            texto1 = texto1 & empresa.Sucursal.pdf_renglon4 & vbLf

            texto1 = texto1 & registro("addConsig1").ToString
            If Not IsDBNull(registro("addConsig2")) Then
                texto1 = texto1 & vbLf & registro("addConsig2").ToString
            End If

            If Not IsDBNull(registro("addConsig3")) Then
                texto1 = texto1 & vbLf & registro("addConsig3").ToString
            End If

            If Not IsDBNull(registro("addConsig4")) Then
                texto1 = texto1 & vbLf & registro("addConsig4").ToString
            End If
            cttexto(ColumnaTexto, 248, Tpiedepagina - 5, 423, Tpiedepagina + 85, 9, "izq", fuente8, False, texto1)
        Else
            texto1 = empresa.Sucursal.pdf_renglon1 & vbLf & empresa.Sucursal.pdf_renglon2 & vbLf
            texto1 = texto1 & empresa.Sucursal.pdf_renglon3 & vbLf
            texto1 = texto1 & empresa.Sucursal.pdf_renglon4 & vbLf
            texto1 = texto1 & empresa.Sucursal.pdf_renglon5 & vbLf
            texto1 = texto1 & empresa.Sucursal.pdf_renglon6 & vbLf
            texto1 = texto1 & empresa.Sucursal.pdf_renglon7 & vbLf
            texto1 = texto1 & empresa.Sucursal.pdf_renglon8 & vbLf & empresa.Sucursal.pdf_renglon9
            cttexto(ColumnaTexto, 163, Tpiedepagina - 5, 423, Tpiedepagina + 85, 9, "izq", fuente8, False, texto1)
        End If

        ' The column top is 2 units inside the top of the seal box, so the measured maxSellos
        ' height ends inside it.
        ColumnaTexto.setSimpleColumn(30, 10, 576, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2 + 2 + maxSellos, 5, Element.ALIGN_LEFT) 'sello digital
        Dim texto_sellos As String
        Dim texto_Sellos2 As String


        texto_sellos = "EMISOR:" & vbLf & registro("sello").ToString
        ColumnaTexto.addText(New Phrase(0, texto_sellos, fuente5))
        ColumnaTexto.go()

        '-----------
        ColumnaTexto.setSimpleColumn(30, 10, 576, Tpiedepagina + 85 + 4 + 2 + maxCadenas, 5, Element.ALIGN_LEFT) 'cadena original
        ' The same ColumnText is reused; each go() continues from where the previous text ended.
        texto_sellos = registro("cadenaOriginal").ToString
        'Si el valor es mayor a 1000 caracteres, hay que partirlo en dos o varios addtext para la cadena original.
        Do While texto_sellos.Length > 1000
            ' For a 2500-character string the loop emits 999 and 999 characters, then the final
            ' addText writes the remaining 502.
            texto_Sellos2 = texto_sellos.Substring(0, 999)
            texto_sellos = texto_sellos.Substring(999)
            ColumnaTexto.addText(New Phrase(0, texto_Sellos2, fuente5))
            ColumnaTexto.go()
        Loop
        ColumnaTexto.addText(New Phrase(0, texto_sellos, fuente5))
        ColumnaTexto.go()

        ' The account number is appended only when it is present and not blank.
        If IsDBNull(registro("NumCtaPago")) Or Trim(registro("NumCtaPago").ToString) = "" Then
            ' "#0.00###" keeps 2 to 5 decimals: 17.5 prints "17.50", 17.123456 prints "17.12346".
            cttexto(ColumnaTexto, 26, 10, 26 + col1x + col2x + col3x, Tterminacion, 10, "izq", fuente7, False, "Moneda: " & registro("addcurrency").ToString.ToUpper & ".  Tipo de cambio: " & Format(registro("addcurrencyFunction"), "#0.00###") & ".  Método de Pago: " & registro("metodoDepago").ToString & ".")
        Else
            cttexto(ColumnaTexto, 26, 10, 26 + col1x + col2x + col3x, Tterminacion, 10, "izq", fuente7, False, "Moneda: " & registro("addcurrency").ToString.ToUpper & ".  Tipo de cambio: " & Format(registro("addcurrencyFunction"), "#0.00###") & ".  Método de Pago: " & registro("metodoDepago").ToString & ".  Cta: " & registro("NumCtaPago").ToString & ".")
        End If
        ' The amount in words goes one 10-unit line below the currency line, within the first
        ' three table columns.
        cttexto(ColumnaTexto, 26, 10, 26 + col1x + col2x + col3x, Tterminacion - 10, 10, "izq", fuente8b, False, registro("totalLetra").ToString)

    End Sub

    ''' <summary>
    ''' Draws the page footer: a 554 x 30 image at the bottom, two fixed text lines at y 58, and the
    ''' page counter.
    ''' </summary>
    Public Sub pie_pagina_base_CFD(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)
        Dim img_pie_pagina As Image
        ' A missing footer image is ignored and the footer text is still
        ' drawn.
        Try
            img_pie_pagina = Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_piedepagina)))
            img_pie_pagina.setAbsolutePosition(27, 23)
            img_pie_pagina.scaleAbsolute(554, 30)
            doc_var.add(img_pie_pagina)
        Catch ex As Exception
        End Try


        cb.beginText()
        Dim boldFont As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim normalFont As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.setFontAndSize(normalFont, 6)

        ' Both text lines share the baseline y 58; the payment form is uppercased and followed by
        ' a fixed legend.
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "ESTE DOCUMENTO ES UNA REPRESENTACIÓN IMPRESA DE UN CFD.", 26, 58, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, registro("formaDePago").ToString.ToUpper & "               EFECTOS FISCALES AL PAGO", 260, 58, 0)
        cb.setFontAndSize(boldFont, 6)
        ' The trailing spaces after "de" leave room for template_n, placed at x 570 on the same
        ' baseline; a template's content can be completed after it is placed, which lets a later
        ' value appear in that gap.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "Página: " & writer.getPageNumber.ToString & " de       ", 580, 58, 0)
        cb.endText()

        cb.addTemplate(template_n, 570, 58)

    End Sub

    ''' <summary>
    ''' Draws the product table frame between lly and ruy with a dark header band and white column
    ''' titles; column x positions come from col1x to col6x.
    ''' </summary>
    Public Sub cuadro_base_CFD(ByRef cb As PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)
        '--- cuadro3
        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(255, 255, 255)
        cb.setLineWidth(0.5)
        ' Six rectangles share the left edge and grow by one column each, so their right edges
        ' draw the column separators.
        cb.rectangle(llx, lly, col1x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x + col6x, ruy - lly)
        cb.closePathStroke()

        cb.setRGBColorFill(41, 73, 106)
        ' The header band is 23 units tall at the top of the frame and spans llx to rux.
        cb.rectangle(llx, ruy - 23, rux - llx, 23)
        cb.fillStroke()

        cb.setRGBColorStroke(255, 255, 255)
        ' White outlines around columns 2, 4 and 5 extend 1 unit past the band on each side,
        ' separating header cells over the filled band.
        cb.rectangle(llx + col1x, ruy - 23 - 1, col2x, 25)
        cb.rectangle(llx + col1x + col2x + col3x, ruy - 23 - 1, col4x, 25)
        cb.rectangle(llx + col1x + col2x + col3x + col4x, ruy - 23 - 1, col5x, 25)
        cb.closePathStroke()

        cb.setRGBColorFill(255, 255, 255)
        cb.beginText()

        Dim fontboldoblique As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim normalFont As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(fontboldoblique, 7)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CÓDIGO", llx + col1x / 2, ruy - 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "D E S C R I P C I Ó N", llx + col1x + col2x / 2, CDec(ruy - 14), 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CANTIDAD", llx + col1x + col2x + col3x / 2, ruy - 14, 0)
        ' The unit column title is skipped when its width is 0.
        If col4x <> 0 Then
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "U.M.", llx + col1x + col2x + col3x + col4x / 2, ruy - 14, 0)
        End If

        ' The price title is split into two lines at 10 and 19 units below the top, both centred
        ' in column 5.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "PRECIO", llx + col1x + col2x + col3x + col4x + col5x / 2, ruy - 10, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "UNITARIO", llx + col1x + col2x + col3x + col4x + col5x / 2, ruy - 19, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "TOTAL", llx + col1x + col2x + col3x + col4x + col5x + col6x / 2, ruy - 14, 0)
        cb.endText()

        cb.resetRGBColorFill()
        cb.closePathStroke()
    End Sub

    ''' <summary>
    ''' Measures, without drawing, the heights of the seal text and the original string and stores
    ''' them in maxSellos and maxCadenas. They only match the boxes in terminacion_base_CFD when
    ''' fuente and interlineado equal the 5-point font and leading 5 used there.
    ''' </summary>
    Public Sub calculamaxy_base_CFD(ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal fuente As Font, ByVal interlineado As Integer)
        Dim texto_sellos As String
        Dim texto_Sellos2 As String
        'calcula la Y maxima las cadenas y los sellos
        Dim columna_texto As ColumnText = New ColumnText(cb)
        ' A column from y 500 down to 10 is used only as a measuring area; go(True) simulates the
        ' layout without output.
        columna_texto.setSimpleColumn(30, 10, 576, 500, interlineado, Element.ALIGN_LEFT)
        texto_sellos = "EMISOR:" & vbLf & registro("sello").ToString
        columna_texto.addText(New Phrase(0, texto_sellos, fuente))
        columna_texto.go(True)

        ' Height used is 500 minus where the text ended, e.g. ending at 470 gives maxSellos 30.
        maxSellos = 500 - columna_texto.getYLine

        ' Resetting the column starts the second measurement again at the top of 500.
        columna_texto.setSimpleColumn(30, 10, 576, 500, interlineado, Element.ALIGN_LEFT) 'cadena original
        texto_sellos = registro("cadenaOriginal").ToString
        'Si el valor es mayor a 1000 caracteres, hay que partirlo en dos o varios addtext para la cadena original.
        Do While texto_sellos.Length > 1000
            ' Same 999-character chunking as the drawing code, so the measured height matches what
            ' is later drawn.
            texto_Sellos2 = texto_sellos.Substring(0, 999)
            texto_sellos = texto_sellos.Substring(999)
            columna_texto.addText(New Phrase(0, texto_Sellos2, fuente))
            columna_texto.go(True)
        Loop
        columna_texto.addText(New Phrase(0, texto_sellos, fuente))
        columna_texto.go(True)

        ' Text past the column bottom of 10 is not counted, so maxCadenas is at most 490.
        maxCadenas = 500 - columna_texto.getYLine
    End Sub

#End Region


End Module
