' Builds the printed PDF of an invoice or credit note with iTextSharp: a header, an item grid, a
' closing block with seal, chain and totals, and a page footer. Genera_PDF_selnovan drives the
' flow. It reads the invoice row and calls calculamaxy_selnovan to measure how tall the seal and
' chain text will be. It then flows each concept row down the page and, at every page break,
' decorates the page just filled with encabezado_selnovan, cuadro_selnovan and
' pie_pagina_selnovan. The last page also gets terminacion_selnovan, whose boxes sit below the
' grid bottom maxy. Module fields carry state between the steps: sd_y, co_y and maxy hold the
' measured heights, col1x to col5x the column widths, and template_n the total page count, which
' is written only after the last page.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Partial Module OP_CFD

    ''' <summary>
    ''' Measures the seal and chain heights for the covi layout and sets the consignee flag. It
    ''' must run before anything that reads maxy, sd_y or co_y.
    ''' </summary>
    Public Sub calculamaxy_covi(ByRef cb As PdfContentByte, ByVal registro As DataRow)
        Dim bf_bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim bf_normal As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        Dim frase As String, fraseparcial As String
        Dim ct As ColumnText

        Dim h4 As New Font(bf_bold, 6, Font.NORMAL)
        Dim h4B As New Font(bf_normal, 5, Font.NORMAL)

        ' Xconsignatario becomes 42 only when all four addConsig fields are DBNull; a single
        ' non-null field, even an empty string, counts as a consignee and gives 0.
        If IsDBNull(registro.Item("addConsig1")) And IsDBNull(registro.Item("addConsig2")) And _
            IsDBNull(registro.Item("addConsig3")) And IsDBNull(registro.Item("addConsig4")) Then
            consignatario = False
            Xconsignatario = 42
        Else
            consignatario = True
            Xconsignatario = 0
        End If

        ct = New ColumnText(cb)

        ct.setSimpleColumn(30, 10, 576, 500, 5, Element.ALIGN_LEFT)
        ct.addText(New Phrase(0, registro.Item("sello").ToString, h4B))
        ct.go(True)

        ' The column runs from y 500 down to 10, so 500 minus the line reached after a simulated
        ' go(True) is the height the seal text takes. Simulation places nothing on the page.
        sd_y = 500 - ct.getYLine()

        ct.setSimpleColumn(30, 10, 576, 500, 6, Element.ALIGN_LEFT)
        frase = registro.Item("cadenaOriginal").ToString
        ' Feeds the chain in pieces of 999 characters while more than 1000 remain. For example,
        ' 2500 characters go in as 999, 999 and a final 502. The pieces continue in the same
        ' column, so co_y below is the height of all of them together.
        While frase.Length > 1000
            fraseparcial = frase.Substring(0, 999)
            frase = frase.Substring(999)
            ct.addText(New Phrase(0, fraseparcial, h4B))
            ct.go(True)
        End While
        ct.addText(New Phrase(0, frase, h4B))
        ct.go(True)

        co_y = 500 - ct.getYLine()

        ' Same sum as in calculamaxy_selnovan, but the heights here come from 5-point text with
        ' leading 6 for the chain.
        maxy = sd_y + co_y + (27 * 4) + 4 + (2 * 9) + 4 + 1

    End Sub

    ''' <summary>
    ''' Draws the page header: the logo, the fiscal box with document type and series and folio, the
    ''' issuer data and the customer data. Genera_PDF_selnovan calls it before doc.newPage, so it
    ''' lands on the page whose rows are already drawn.
    ''' </summary>
    Public Sub encabezado_selnovan(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)

        'Logo de la empresa
        Try
            ' A missing or unreadable logo only shows a warning, and the page is still built
            ' without it.
            Dim logo As Image = Image.getInstance(logoEmpresa)
            logo.setAbsolutePosition(17, 681)
            logo.scaleAbsolute(141.73F, 99.211F)
            doc_var.add(logo)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " + logoEmpresa, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        ' Recuadro Fiscal
        cb.setLineWidth(2)
        ' The box spans x 400 to 580 and y 705 to 778.7. Centering the titles at x 489.7 puts them
        ' near its middle.
        cb.rectangle(400, 755 - 50, 180, 73.7F)
        cb.closePathStroke()

        'Textos fijos
        cb.beginText()
        Dim bf_bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim bf_normal As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(bf_bold, 7)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "COMPROBANTE FISCAL DIGITAL", 489.7F, 766, 0)
        cb.setFontAndSize(bf_bold, 11)
        ' Any nCredito other than the text "0" marks a credit note. The same test chooses the NC
        ' or VENTA label and which number is printed beside it.
        If registro.Item("nCredito").ToString <> "0" Then
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "NOTA DE CREDITO No.", 489.7F, 753.5F, 0)
        Else
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "FACTURA No.", 489.7F, 753.5F, 0)
        End If


        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, registro.Item("serie").ToString & " " & registro.Item("folio").ToString, 489.7F, 742, 0)
        cb.setFontAndSize(bf_normal, 4)
        cb.endText()

        'Textos variantes
        'Shapes the Address
        Dim ct As ColumnText
        ct = New ColumnText(cb)

        Dim h10B As New Font(bf_bold, 8, Font.NORMAL)
        Dim H9B As New Font(bf_normal, 7, Font.NORMAL)
        Dim H8B As New Font(bf_bold, 6, Font.NORMAL)
        Dim H8 As New Font(bf_normal, 6, Font.NORMAL)
        Dim frase As String


        'Datos Fiscales del emisor
        ct.setSimpleColumn(400, 705, 580, 743, 10.5, Element.ALIGN_CENTER)
        frase = "No. CERTIFICADO: " & registro.Item("noCertificado").ToString & "" & vbLf
        frase = frase & "No. APROBACIÓN: " & registro.Item("noAprobacion").ToString & "" & vbLf
        frase = frase & "AÑO DE APROBACIÓN: " & registro.Item("anoAprobacion").ToString
        ct.addText(New Phrase(0, frase, H9B))
        ct.go()

        'Razón Social
        ct.setSimpleColumn(181, 750, 393, 781.5, 10.5, Element.ALIGN_LEFT)
        ct.addText(New Phrase(0, registro.Item("E_nombre").ToString & vbLf, h10B))
        ct.go()

        'Domicilio Fiscal
        ct.setSimpleColumn(181, 587, 393, 760, 10.5, Element.ALIGN_LEFT)
        frase = "R.F.C.: " & registro.Item("E_rfc").ToString & vbLf
        frase = frase & "Domicilio Fiscal: " & vbLf
        frase = frase & registro.Item("E_UF_calle").ToString & " " & registro.Item("E_UF_noExterior").ToString & " " & registro.Item("E_UF_noInterior").ToString & ", " & registro.Item("E_UF_colonia").ToString & vbLf
        frase = frase & registro.Item("E_UF_localidad").ToString & ", " & registro.Item("E_UF_municipio").ToString & "." & vbLf
        frase = frase & registro.Item("E_UF_estado").ToString & ", " & registro.Item("E_UF_pais").ToString & ", C.P.: " & registro.Item("E_UF_codigoPostal").ToString
        ct.addText(New Phrase(0, frase, H9B))
        ct.go()

        'Datos del cliente
        'cliente
        ct.setSimpleColumn(26, 617, 62, 680, 10.5, Element.ALIGN_LEFT)
        frase = "FECHA:" & vbLf
        frase = frase & "NOMBRE: " & vbLf
        frase = frase & "R.F.C.: " & vbLf
        frase = frase & "DIRECCIÓN: " & vbLf
        ct.addText(New Phrase(0, frase, H8B))
        ct.go()

        ct.setSimpleColumn(66, 617, 329, 680, 10.5, Element.ALIGN_LEFT)
        ' CDate parses fecha with the current culture, so the month name follows that culture's
        ' language and is then uppercased. A value that cannot be parsed raises an exception that
        ' the Try in Genera_PDF_selnovan catches.
        frase = ": " & Format(CDate(registro.Item("fecha").ToString), "dd-MMMM-yyyy HH:mm:ss").ToUpper & vbLf
        frase = frase & ": " & registro.Item("R_nombre").ToString & vbLf
        frase = frase & ": " & registro.Item("R_rfc").ToString & vbLf
        ct.addText(New Phrase(0, frase, H8))
        ct.go()

        ' The tighter leading of 8 and the top of 646.5 put the first address baseline near 638.5.
        ' That matches the DIRECCIÓN label, which is the fourth 10.5-point line below 680, at 638.
        ct.setSimpleColumn(66, 600, 329, 646.5, 8, Element.ALIGN_LEFT)
        frase = ": " & Trim(registro.Item("R_DM_calle").ToString & " " & registro.Item("R_DM_noExterior").ToString & " " & registro.Item("R_DM_noInterior").ToString & ", " & registro.Item("R_DM_colonia").ToString) & vbLf
        frase = frase & ": " & Trim(registro.Item("R_DM_localidad").ToString & " " & registro.Item("R_DM_municipio").ToString) & vbLf
        frase = frase & ": " & Trim(registro.Item("R_DM_estado").ToString & " " & registro.Item("R_DM_pais").ToString & " " & registro.Item("R_DM_codigoPostal").ToString) & vbLf
        ct.addText(New Phrase(0, frase, H8))
        ct.go()

        ct.setSimpleColumn(340, 617, 376, 680, 10.5, Element.ALIGN_LEFT)
        If registro.Item("nCredito").ToString <> "0" Then
            frase = "NC:" & vbLf
        Else
            frase = "VENTA:" & vbLf
        End If
        frase = frase & "OBRA:" & vbLf
        ct.addText(New Phrase(0, frase, H8B))
        ct.go()

        ct.setSimpleColumn(380, 617, 587, 680, 10.5, Element.ALIGN_LEFT)

        If registro.Item("nCredito").ToString <> "0" Then
            ' Splits the 10-character number as 2, 6 and 2. For example, AB123456CD prints as
            ' AB-123456-CD. followed by a dot. A value shorter than 10 characters makes Substring
            ' throw, and that ends generation of the file.
            frase = registro.Item("nCredito").ToString.Substring(0, 2) & "-" & registro.Item("nCredito").ToString.Substring(2, 6) & "-" & registro.Item("nCredito").ToString.Substring(8, 2) & "." & vbLf
        Else
            frase = registro.Item("ventaOriginal").ToString.Substring(0, 2) & "-" & registro.Item("ventaOriginal").ToString.Substring(2, 6) & "-" & registro.Item("ventaOriginal").ToString.Substring(8, 2) & "." & vbLf
        End If
        frase = frase & registro.Item("addAgteVta").ToString & "." & vbLf
        ct.addText(New Phrase(0, frase, H8))
        ct.go()

    End Sub


    ''' <summary>
    ''' Draws the last-page block: extra image, authorization box, seal and chain boxes, totals and
    ''' amount in words. It depends on sd_y, co_y and maxy from calculamaxy_selnovan for the same
    ''' record.
    ''' </summary>
    Public Sub terminacion_selnovan(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)

        'Imágen extra
        Try
            ' As with the logo, a missing image only shows a warning.
            Dim xtra As Image = Image.getInstance(logoExtra)
            xtra.setAbsolutePosition(24, 33.5F)
            xtra.scaleAbsolute(129.35F, 71.86F)
            doc_var.add(xtra)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " + logoExtra, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        'Atentamente
        cb.setLineWidth(1.6)
        ' The authorization box spans x 198 to 354 and y 33.5 to 105.36. The signature box spans x
        ' 411 to 580 and y 64 to 105.36, so both boxes share a top edge.
        cb.rectangle(198, 33.5, 156, 71.86F)
        cb.rectangle(411, 33.5 + 30.5, 169, 41.36F)
        cb.closePathStroke()

        cb.setLineWidth(0.6)
        ' The chain box runs up from y 108 with height co_y + 4. The seal box starts 9 points
        ' higher than the chain box ends, and its label goes in that gap.
        cb.rectangle(26, 108, 554, co_y + 4)
        cb.rectangle(26, 117 + co_y + 4, 554, sd_y + 4)

        cb.closePathStroke()

        'Textos fijos
        cb.beginText()
        Dim bf_bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim bf_normal As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(bf_bold, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "AUTORIZACIONES", 276, 96, 0)

        'Manda los textos, sello y cad. orig.
        cb.setFontAndSize(bf_bold, 6)
        ' Each label sits 2 points above its box's top edge. With sd_y 10 and co_y 30, the chain
        ' label is at 144 and the seal label at 167. The seal box top is 165, and the grid bottom
        ' maxy is 175.
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "SELLO DIGITAL.", 28, 108 + co_y + 4 + 9 + sd_y + 4 + 2, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "CADENA ORIGINAL.", 28, 108 + co_y + 4 + 2, 0)

        'Datos numéricos de la factura y textos asociados
        'subtotal, desc, etc
        cb.setFontAndSize(bf_bold, 7)
        ' The three totals rows sit at maxy + 4, 14 and 24, inside the bottom of the grid. The
        ' labels start 3 points into the fourth column, and the amounts end 3 points before the
        ' right edge of the fifth.
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "SUB TOTAL:", 26 + col1x + col2x + col3x + 3, maxy + 24, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "I.V.A.:", 26 + col1x + col2x + col3x + 3, maxy + 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "TOTAL:", 26 + col1x + col2x + col3x + 3, maxy + 4, 0)

        'Textos variantes números
        cb.setFontAndSize(bf_normal, 7)
        ' CDec parses each amount in the current culture. The format pattern starts with a space,
        ' which is part of the printed text.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("subTotal").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 24, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("I_totalImpuestosTrasladados").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("total").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 4, 0)

        cb.endText()

        Dim ct As ColumnText
        ct = New ColumnText(cb)

        Dim h10B As New Font(bf_bold, 6, Font.NORMAL)
        Dim h10 As New Font(bf_normal, 6, Font.NORMAL)
        Dim h8 As New Font(bf_normal, 4, Font.NORMAL)
        Dim h14b As New Font(bf_bold, 7, Font.NORMAL)
        Dim frase As String


        'Nombre firma autorizada
        ct.setSimpleColumn(427, 62, 461, 103, 10.5, Element.ALIGN_LEFT)
        frase = "NOMBRE: " & vbLf
        frase = frase & "FECHA: " & vbLf
        frase = frase & "FIRMA: "
        ct.addText(New Phrase(0, frase, h10))
        ct.go()

        ct.setSimpleColumn(478, 62, 575, 103, 10.5, Element.ALIGN_LEFT)
        frase = "_________________________" & vbLf
        frase = frase & "_________________________" & vbLf
        frase = frase & "_________________________"
        ct.addText(New Phrase(0, frase, h10))
        ct.go()

        'sello y cad orig
        ct.setSimpleColumn(30, 108, 576, 108 + co_y + 3, 5, Element.ALIGN_LEFT)
        ' Font 4, leading 5 and x 30 to 576 must match calculamaxy_selnovan. Otherwise the measured
        ' heights no longer fit the text and it spills out of its box.
        ct.addText(New Phrase(0, registro.Item("cadenaOriginal").ToString, h8))
        ct.go()

        ' The top is 1 point under the seal box's top edge. The bottom of 108 is only a limit,
        ' because text that measured sd_y high stops above the chain box.
        ct.setSimpleColumn(30, 108, 576, 108 + co_y + 4 + 9 + sd_y + 3, 5, Element.ALIGN_LEFT)
        ct.addText(New Phrase(0, registro.Item("sello").ToString, h8))
        ct.go()


        'Importe con letra
        ct.setSimpleColumn(26 + col1x + col2x + 30, 108, 26 + col1x + col2x + col3x - 30, maxy + 34, 10.5, Element.ALIGN_CENTER)
        ' For MXN only the words are printed. For any other currency the exchange rate is added
        ' when present, for example 17.5 prints as 17.50000.
        If registro.Item("addcurrency").ToString.ToUpper = "MXN" Then
            ct.addText(New Phrase(0, registro.Item("totalLetra").ToString, h14b))
        Else
            If Not IsDBNull(registro.Item("addcurrencyFunction")) Then
                frase = registro.Item("totalLetra").ToString & vbLf & "Tipo de cambio: " & Format(registro.Item("addcurrencyFunction"), "#00.00000")
            Else
                frase = registro.Item("totalLetra").ToString
            End If
            ct.addText(New Phrase(0, frase, h14b))
        End If
        ct.go()

    End Sub

    ''' <summary>
    ''' Draws the item grid between the lower left corner (llx, lly) and the upper right corner
    ''' (rux, ruy), with a 22.5-point title strip across the top. The fifth column has no rectangle
    ''' of its own; it is the space between the fourth column and the outer box's right edge.
    ''' </summary>
    Sub cuadro_selnovan(ByRef cb As PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)
        Dim bf_bold As BaseFont
        Dim altofranja As Single = 22.5

        ' Columnas de la tabla
        cb.setLineWidth(1)
        cb.rectangle(llx, lly, rux - llx, ruy - lly)
        cb.rectangle(llx, lly, col1x, ruy - lly)
        cb.rectangle(llx + col1x, lly, col2x, ruy - lly)
        cb.rectangle(llx + col1x + col2x, lly, col3x, ruy - lly)
        cb.rectangle(llx + col1x + col2x + col3x, lly, col4x, ruy - lly)

        'Título franja centrales
        cb.rectangle(llx, ruy - altofranja, rux - llx, altofranja)
        cb.closePathStroke()

        'Grafica los textos del encabezado de la cuadrícula
        cb.beginText()
        bf_bold = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.setFontAndSize(bf_bold, 8)
        ' Baselines sit (22.5 - 9) / 2 = 6.75 points above the strip's bottom, which centers the
        ' 8-point titles. With ruy 610 the baseline is 594.25.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CANTIDAD", llx + (col1x / 2), ((altofranja - 9) / 2) + ruy - altofranja, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "UNIDAD", llx + col1x + (col2x / 2), ((altofranja - 9) / 2) + ruy - altofranja, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "DESCRIPCION", llx + col1x + col2x + (col3x / 2), ((altofranja - 9) / 2) + ruy - altofranja, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "P. UNITARIO", llx + col1x + col2x + col3x + (col4x / 2), ((altofranja - 9) / 2) + ruy - altofranja, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "TOTAL", llx + col1x + col2x + col3x + col4x + (col5x / 2), ((altofranja - 9) / 2) + ruy - altofranja, 0)
        cb.endText()
        cb.closePathStroke()

    End Sub
    ''' <summary>
    ''' Writes the footer line with the legal note, the payment method and the page number. The
    ''' total page count comes from template_n, placed at 570, 23.
    ''' </summary>
    Public Sub pie_pagina_selnovan(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)

        'Sección inferior de la pagina
        cb.beginText()
        Dim bf_bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim bf_normal As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        'Da formato
        cb.setFontAndSize(bf_normal, 6)
        'Comentario legal: Si es una representación impresa 
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "Este documento es una representación impresa de un CFD.", 26, 23, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, registro.Item("formaDePago").ToString, 260, 23, 0)
        cb.setFontAndSize(bf_bold, 6)
        ' The spaces after "de" leave room for template_n. Every page shows the same template, so
        ' all pages display the count written once at the end.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "Página: " & writer.getPageNumber().ToString & " de       ", 580, 23, 0)
        cb.endText()
        cb.addTemplate(template_n, 570, 23)
    End Sub

    ''' <summary>
    ''' Same as calculamaxy_covi, but with 4-point text and no chunking, to match what
    ''' terminacion_selnovan draws.
    ''' </summary>
    Public Sub calculamaxy_selnovan(ByRef cb As PdfContentByte, ByVal registro As DataRow)
        Dim bf_bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim bf_normal As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        Dim ct As ColumnText

        Dim h4 As New Font(bf_bold, 6, Font.NORMAL)
        Dim h4B As New Font(bf_normal, 4, Font.NORMAL)

        ct = New ColumnText(cb)

        ct.setSimpleColumn(30, 10, 576, 500, 5, Element.ALIGN_LEFT)
        ct.addText(New Phrase(0, registro.Item("sello").ToString, h4B))
        ct.go(True)

        sd_y = 500 - ct.getYLine()

        ct.setSimpleColumn(30, 10, 576, 500, 5, Element.ALIGN_LEFT)
        ct.addText(New Phrase(0, registro.Item("cadenaOriginal").ToString, h4B))
        ct.go(True)

        co_y = 500 - ct.getYLine()

        ' The 108 in the sum is the y where terminacion_selnovan starts the chain box. With sd_y
        ' 10 and co_y 30, maxy = 40 + 108 + 4 + 18 + 4 + 1 = 175. That leaves the seal box top at
        ' 165 and 10 points for its label below the grid.
        maxy = sd_y + co_y + (27 * 4) + 4 + (2 * 9) + 4 + 1

    End Sub

    ''' <summary>
    ''' Builds one PDF per invoice row with the given Id. It returns the row's serie through the
    ''' ByRef argument and records the file name in the table.
    ''' </summary>
    Public Sub Genera_PDF_selnovan(ByVal par_Id As Long, ByRef serie As String)
        Dim archivo As String = ""
        Dim bf_bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim tbl1 As DataTable
        Dim reg1 As DataRow

        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        tbl1 = crearTablaDatos(SQLtext)

        For Each reg1 In tbl1.Rows
            ' serie is cleared for each row and set only after the writer is created, so an error
            ' before that point leaves it empty.
            serie = ""
            Dim doc As New Document(PageSize.LETTER)
            Dim writer As PdfWriter

            Dim pdfGenerado As Boolean = False
            Try
                ' The name is the uppercased RFC and the folio, joined by underscores, with serie
                ' between them only when serie is not blank. For example, RFC X, serie A and folio
                ' 7 give X_A_7.pdf.
                If Trim(reg1.Item("serie").ToString) = "" Then
                    archivo = reg1.Item("E_rfc").ToString.ToUpper & "_" & reg1.Item("folio").ToString
                Else
                    archivo = reg1.Item("E_rfc").ToString.ToUpper & "_" & reg1.Item("serie").ToString & "_" & reg1.Item("folio").ToString
                End If

                ' FileMode.Create replaces any existing file with the same name.
                writer = escritorPDF(doc, New FileStream(empresa.Sucursal.salida_PDF & archivo & ".pdf", FileMode.Create))

                Dim cb As PdfContentByte

                doc.addTitle("Comprobante Fiscal Digital - CFD.")

                serie = reg1.Item("serie").ToString

                doc.addSubject("Folio: " & reg1.Item("serie").ToString & " " & reg1.Item("folio").ToString)
                doc.addCreator("ipCFD. Soluciones Ejemplo, S.A. de C.V.")
                doc.addAuthor(dbRazonSocial)
                doc.open()
                cb = writer.DirectContent ' ahora en dc asignamos un administrador de contenido 

                'Para calcular MAXY
                template_n = cb.createTemplate(50, 50)

                ' Must run before the rows are placed, because the final fit test and the grid
                ' bottom both use maxy.
                calculamaxy_selnovan(cb, reg1)

                Dim tbl2 As DataTable
                Dim reg2 As DataRow

                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & reg1.Item("Id").ToString
                tbl2 = crearTablaDatos(SQLtext)

                Dim ct As ColumnText
                Dim frase As String
                Dim bf_normal As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
                Dim h5 As New Font(bf_normal, 8, Font.NORMAL)
                Dim ya As Single

                ct = New ColumnText(cb)
                ' 580 is 7.5 points below the grid's title strip, whose bottom is 610 - 22.5 =
                ' 587.5.
                ya = 580

                For Each reg2 In tbl2.Rows

                    ' The description is measured first with go(True), because it is the only cell
                    ' that wraps and so decides how tall the row is.
                    ct.setSimpleColumn(26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, ya, 10.5, Element.ALIGN_LEFT)
                    frase = reg2.Item("descripcion").ToString

                    'Información aduanera
                    Dim tblAd As DataTable
                    Dim regAd As DataRow
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & reg2.Item("Id").ToString
                    tblAd = crearTablaDatos(SQLtext)

                    For Each regAd In tblAd.Rows
                        frase = frase & vbLf & "Número: " & regAd.Item("numero").ToString & ", Fecha: " & Format(CDate(regAd.Item("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & regAd.Item("aduana").ToString & "."
                    Next
                    ct.addText(New Phrase(0, frase, h5))
                    ct.go(True)

                    ' If the measured description would end below y 31, the grid's bottom on a
                    ' full page, this page is decorated with a full-height grid. The row then
                    ' starts again at 580 on a new page.
                    If ct.getYLine() - 2 < 31 Then
                        encabezado_selnovan(doc, cb, reg1)
                        cuadro_selnovan(cb, 26, 31, 612 - 32, 610)
                        pie_pagina_selnovan(doc, cb, reg1, writer)
                        doc.newPage()
                        ya = 580
                    End If

                    ' Quantity, unit, unit price and amount are drawn from the same top ya as the
                    ' description, so each row's cells line up.
                    ct.setSimpleColumn(26 + 3, 10, 26 + col1x - 3, ya, 10.5, Element.ALIGN_CENTER)
                    ' Quantity is shown without decimals, so 1234.6 prints as 1,235. Unit price
                    ' keeps three decimals and the amount keeps two.
                    frase = Format(CDec(reg2.Item("cantidad").ToString), "#,##0")
                    ct.addText(New Phrase(0, frase, h5))
                    ct.go()

                    ct.setSimpleColumn(26 + col1x + 3, 10, 26 + col1x + col2x - 3, ya, 10.5, Element.ALIGN_CENTER)
                    frase = reg2.Item("unidad").ToString
                    ct.addText(New Phrase(0, frase, h5))
                    ct.go()

                    ct.setSimpleColumn(26 + col1x + col2x + col3x + 3, 10, 26 + col1x + col2x + col3x + col4x - 3, ya, 10.5, Element.ALIGN_RIGHT)
                    frase = Format(CDec(reg2.Item("valorUnitario").ToString), "#,##0.000")
                    ct.addText(New Phrase(0, frase, h5))
                    ct.go()

                    ct.setSimpleColumn(26 + col1x + col2x + col3x + col4x + 3, 10, 26 + col1x + col2x + col3x + col4x + col5x - 3, ya, 10.5, Element.ALIGN_RIGHT)
                    frase = Format(CDec(reg2.Item("importe").ToString), "#,##0.00")
                    ct.addText(New Phrase(0, frase, h5))
                    ct.go()

                    '<---INICIO de Descripcion extra
                    ct.setSimpleColumn(26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, ya, 10.5, Element.ALIGN_LEFT)
                    frase = reg2.Item("descripcion").ToString

                    'Información aduanera
                    Dim tblAd2 As DataTable
                    Dim regAd2 As DataRow
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & reg2.Item("Id").ToString
                    tblAd2 = crearTablaDatos(SQLtext)

                    For Each regAd2 In tblAd2.Rows
                        frase = frase & vbLf & "Número: " & regAd2.Item("numero").ToString & ", Fecha: " & Format(CDate(regAd2.Item("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & regAd2.Item("aduana").ToString & "."
                    Next
                    ct.addText(New Phrase(0, frase, h5))
                    ct.go()
                    '<---FIN de descripcion extra
                    ya = ct.getYLine() - 2

                Next

                ' If the closing block cannot fit below the last row, the current page keeps a
                ' full grid. The totals block then goes on a new page whose grid ends at maxy.
                If ct.getYLine() - 2 < (maxy + 40) Then
                    encabezado_selnovan(doc, cb, reg1)
                    cuadro_selnovan(cb, 26, 31, 612 - 32, 610)
                    pie_pagina_selnovan(doc, cb, reg1, writer)
                    doc.newPage()

                    encabezado_selnovan(doc, cb, reg1)
                    cuadro_selnovan(cb, 26, maxy, 612 - 32, 610)
                    terminacion_selnovan(doc, cb, reg1)
                    pie_pagina_selnovan(doc, cb, reg1, writer)
                Else
                    encabezado_selnovan(doc, cb, reg1)
                    cuadro_selnovan(cb, 26, maxy, 612 - 32, 610)
                    terminacion_selnovan(doc, cb, reg1)
                    pie_pagina_selnovan(doc, cb, reg1, writer)
                End If

                'Indica el número de pagina total 
                template_n.beginText()
                template_n.setFontAndSize(bf_bold, 6)
                template_n.showText(writer.getPageNumber().ToString)
                template_n.endText()
                pdfGenerado = True
            Catch ex As Exception
                errorGeneral("Error al generar el archivo PDF", ex)
            End Try

            ' The file name is stored, and the file opened, only when generation raised no error.
            SQLtext = "UPDATE facturas SET pdf = " & textoDB(archivo & ".pdf") & " WHERE Id = " & par_Id
            If pdfGenerado Then ejecutarSQL(SQLtext)

            ' cerrarPDF runs whether or not generation raised an error.
            cerrarPDF(doc)
            archivo_pdf = empresa.Sucursal.salida_PDF & archivo & ".pdf"

            ' The file opens only when the station setting mostrarPDF equals TRUE, compared
            ' without regard to case.
            If pdfGenerado AndAlso obtenervalorsistema(nom_estacion, "mostrarPDF").ToUpper = "TRUE" Then
                System.Diagnostics.Process.Start(archivo_pdf)
            End If

        Next

        tbl1.Dispose()
        reg1 = Nothing
    End Sub


End Module
