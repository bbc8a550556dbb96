' Draws the fixed artwork of a printed tax receipt page with iTextSharp: the header, the closing
' block with the original-string and seal boxes and the totals, the item-table column titles, and
' the footer page counter. Each routine writes to a shared PdfContentByte and reads one receipt
' DataRow. It also uses layout values held at module level (Xconsignatario, co_y, sd_y, col1x to
' col5x, maxy, template_n), so those must be set before these routines are called. Coordinates are
' PDF points measured from the bottom-left corner. Fill colour and font persist on the content
' byte, so each text run sets them first and usually resets the fill to black afterwards.
Imports System.Security.Cryptography
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Partial Module OP_CFD

#Region "ZALREREX"

    ''' <summary>
    ''' Draws the header in a fixed order: the logo, the folio box and the six-column data grid,
    ''' then the texts placed over them. If the logo cannot be loaded, a message is shown and the
    ''' rest of the header is still drawn.
    ''' </summary>
    Public Sub encabezado_covi(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)
        Dim logo As Image
        Try
            logo = Image.getInstance(logoEmpresa)
            logo.setAbsolutePosition(28, 681)
            logo.scaleAbsolute(530.24, 99.211)
            doc_var.add(logo)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & logoEmpresa, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        'caja de folio
        cb.setLineWidth(2.0)
        ' Folio box outline: x 400 to 580, y 738.98 to about 784.3. The folio texts below are
        ' centred on x 489.7, close to the box's midpoint of 490.
        cb.setRGBColorStroke(83, 44, 69)
        cb.rectangle(400, 738.98, 180, 45.35)
        cb.closePathStroke()

        'fondo y contorno para tabla inferior
        cb.setRGBColorStroke(41, 73, 106)
        ' Fill and stroke use the same blue, so the fillStroke calls give solid label bars with no
        ' visible border, while closePathStroke calls give outline-only value cells.
        cb.setRGBColorFill(41, 73, 106)
        Dim maximo As Decimal
        Dim alto As Decimal

        'fondo
        maximo = 542.3D + Xconsignatario
        alto = 12.5
        cb.setLineWidth(0.5)
        ' The six cells span x 26 to 580 with 3.8-point gaps. For example, the first cell ends at
        ' 26+82.1=108.1 and the next starts at 111.9, and the last cell ends at 461.4+118.6=580.
        cb.rectangle(26, maximo, 82.1, alto)
        cb.rectangle(111.9, maximo, 82.1, alto)
        cb.rectangle(197.8, maximo, 82.1, alto)
        cb.rectangle(283.7, maximo, 82.1, alto)
        cb.rectangle(369.6, maximo, 88, alto)
        cb.rectangle(461.4, maximo, 118.6, alto)
        ' fillStroke paints all six rectangles added to the current path in one operation.
        cb.fillStroke()

        maximo = 527.7D + Xconsignatario
        alto = 14.6


        'contorno
        cb.setLineWidth(0.5)
        cb.rectangle(26, maximo, 82.1, alto)
        cb.rectangle(111.9, maximo, 82.1, alto)
        cb.rectangle(197.8, maximo, 82.1, alto)
        cb.rectangle(283.7, maximo, 82.1, alto)
        cb.rectangle(369.6, maximo, 88, alto)
        cb.rectangle(461.4, maximo, 118.6, alto)
        cb.closePathStroke()

        maximo = 515.2D + Xconsignatario
        alto = 12.5


        'fondo
        cb.setLineWidth(0.5)
        cb.rectangle(26, maximo, 82.1, alto)
        cb.rectangle(111.9, maximo, 82.1, alto)
        ' In the second label row, the third cell is 382.2 wide (197.8+382.2=580), so it covers
        ' the last four columns for the shipping-method field.
        cb.rectangle(197.8, maximo, 382.2, alto)
        cb.fillStroke()

        maximo = 500.6D + Xconsignatario
        alto = 14.6

        'contorno
        cb.setLineWidth(0.5)
        cb.rectangle(26, maximo, 82.1, alto)
        cb.rectangle(111.9, maximo, 82.1, alto)
        cb.rectangle(197.8, maximo, 382.2, alto)
        cb.closePathStroke()

        maximo = 498.1D + Xconsignatario
        alto = 2.5


        'fondo
        cb.setLineWidth(0.5)
        ' A 2.5-point full-width band (26 to 580) closes the grid along its bottom edge.
        cb.rectangle(26, maximo, 554, alto)
        cb.fillStroke()
        cb.closePathStroke()

        cb.resetRGBColorFill()

        'texto del encabezado
        cb.beginText()
        Dim bf As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, "Cp1252", False)
        Dim bf_normal As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, "Cp1252", False)
        Dim bf_time As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, "Cp1252", False)

        cb.setFontAndSize(bf, 7)
        ' In showTextAligned, alignment 1 means centred, 0 means left and 2 means right, and the x
        ' value is the anchor point for that alignment.
        cb.showTextAligned(1, "COMPROBANTE FISCAL DIGITAL", 489.7, 772.2, 0)
        cb.setRGBColorFill(41, 73, 106)
        cb.setFontAndSize(bf, 11)
        ' Any nCredito text other than "0" gives the credit-note title; "0" gives the invoice
        ' title.
        If registro("nCredito").ToString <> "0" Then
            cb.showTextAligned(1, "NOTA DE CREDITO No.", 489.7, 759.7, 0)
        Else
            cb.showTextAligned(1, "FACTURA No.", 489.7, 759.7, 0)
        End If
        cb.setFontAndSize(bf, 16)
        cb.showTextAligned(1, registro("serie").ToString & " " & registro("folio").ToString, 489.7, 744.5, 0)


        cb.resetRGBColorFill()

        cb.setRGBColorFill(255, 255, 255)
        cb.setFontAndSize(bf_time, 9)
        ' The labels are white over the blue bars. Each coordinate is converted to Single because
        ' showTextAligned takes Single values.
        cb.showTextAligned(1, "orden de compra", 66, CSng(CDec(545.5 + Xconsignatario)), 0)
        cb.showTextAligned(1, "fecha / o.c.", 151.9, CSng(CDec(545.5 + Xconsignatario)), 0)
        cb.showTextAligned(1, "no. de cliente", 237.8, CSng(CDec(545.5 + Xconsignatario)), 0)
        cb.showTextAligned(1, "pedido", 323.7, CSng(CDec(545.5 + Xconsignatario)), 0)
        cb.showTextAligned(1, "fecha de pedido", 412.6, CSng(CDec(545.5 + Xconsignatario)), 0)
        cb.showTextAligned(1, "condiciones de pago", 519.7, CSng(CDec(545.5 + Xconsignatario)), 0)

        cb.showTextAligned(1, "vencimiento", 66, CSng(CDec(518.4 + Xconsignatario)), 0)
        cb.showTextAligned(1, "días de revisión", 151.9, CSng(CDec(518.4 + Xconsignatario)), 0)
        cb.showTextAligned(1, "v í a   d e   e m b a r q u e", 387.9, CSng(CDec(518.4 + Xconsignatario)), 0)

        cb.resetRGBColorFill()
        cb.setFontAndSize(bf, 10)

        ' Each value is printed only when its column is not DBNull, so empty fields leave the cell
        ' blank.
        If Not IsDBNull(registro("addOrdcli")) Then
            cb.showTextAligned(1, registro("addOrdcli").ToString, 66, CSng(CDec(531.9 + Xconsignatario)), 0)
        End If

        If Not IsDBNull(registro("addNumcli")) Then
            cb.showTextAligned(1, registro("addNumcli").ToString, 237.8, CSng(CDec(531.9 + Xconsignatario)), 0)
            ' The client number is also copied into the module-level numCliente as a side effect,
            ' for use elsewhere in the module.
            numCliente = registro("addNumcli").ToString
        End If

        If Not IsDBNull(registro("addNumped")) Then
            cb.showTextAligned(1, registro("addNumped").ToString, 323.7, CSng(CDec(531.9 + Xconsignatario)), 0)
        End If

        If Not IsDBNull(registro("addFechped")) Then
            ' The month abbreviation comes from the current culture and is then uppercased.
            cb.showTextAligned(1, Format(CDate(registro("addFechped")), "dd.MMM.yyyy").ToUpper, 412.6, CSng(CDec(531.9 + Xconsignatario)), 0)
        End If

        If Not IsDBNull(registro("condicionesDePago")) Then
            cb.showTextAligned(1, registro("condicionesDePago").ToString, 519.7, CSng(CDec(531.9 + Xconsignatario)), 0)
        End If

        cb.setFontAndSize(bf, 11)
        If Not IsDBNull(registro("addFechVencimiento")) Then
            cb.showTextAligned(1, Format(CDate(registro("addFechVencimiento")), "dd.MMM.yyyy").ToUpper, 66, CSng(CDec(503.8 + Xconsignatario)), 0)
        End If

        cb.setFontAndSize(bf, 10)

        If Not IsDBNull(registro("addViaEmbarque")) Then
            cb.showTextAligned(1, registro("addViaEmbarque").ToString, 387.9, CSng(CDec(503.8 + Xconsignatario)), 0)
        End If

        cb.endText()

        'texto de los datos del CFD
        Dim columnText As New ColumnText(cb)
        Dim fuente_1 As New Font(bf, 8, Font.NORMAL)
        Dim fuente_1_1 As New Font(bf_normal, 7, Font.NORMAL)
        Dim fuente_1_2 As New Font(bf, 6, Font.NORMAL)
        Dim fuente_1_3 As New Font(bf_normal, 6, Font.NORMAL)

        'texto rfc, y lugar de expedicion
        Dim fuente_2 As New Font(bf, 11, Font.NORMAL + Font.ITALIC)
        Dim fuente_2_1 As New Font(bf, 10, Font.NORMAL + Font.ITALIC)
        Dim fuente_2_2 As New Font(bf, 10, Font.NORMAL)
        Dim fuente_2_3 As New Font(bf, 12, Font.NORMAL + Font.ITALIC)
        Dim fuente_2_4 As New Font(bf_normal, 9, Font.NORMAL)

        Dim fuente_titulos As New Font(bf, 9, Font.NORMAL + Font.ITALIC)


        'texto folio
        columnText.setSimpleColumn(400, 701.2, 580, 737.6, 8, Element.ALIGN_CENTER)
        Dim phrase As String = "No. CERTIFICADO: " & registro("noCertificado").ToString & vbLf
        phrase += "No. APROBACIÓN: " & registro("noAprobacion").ToString & "  AÑO: " & registro("anoAprobacion").ToString & vbLf
        If registro("nCredito").ToString() <> "0" Then
            ' The value is split into parts of 2, 6 and 2 characters, so it needs at least ten
            ' characters. For example, "0112345678" prints as "01-123456-78". The ventaOriginal
            ' branch follows the same rule.
            phrase += "NC: " & registro("nCredito").ToString.Substring(0, 2) & "-" & registro("nCredito").ToString.Substring(2, 6) & "-" & registro("nCredito").ToString.Substring(8, 2)
        Else
            phrase += "Venta: " & registro("ventaOriginal").ToString.Substring(0, 2) & "-" & registro("ventaOriginal").ToString.Substring(2, 6) & "-" & registro("ventaOriginal").ToString.Substring(8, 2)
        End If

        columnText.addText(New Phrase(0, phrase, fuente_1_1))
        columnText.go()

        'texto rfc, y lugar de expedicion
        cb.setRGBColorFill(83, 44, 69)
        ' The RFC is right-aligned within x 100 to 396, so it ends just left of the folio box.
        columnText.setSimpleColumn(100, 700, 396, 784, 10.5, Element.ALIGN_RIGHT)
        phrase = "R.F.C.: " & dbRFC & vbLf
        columnText.addText(New Phrase(0, phrase, fuente_2))
        columnText.go()

        columnText.setSimpleColumn(249, 614.8, 580, 677.8, 10.5, Element.ALIGN_LEFT)
        phrase = "Lugar y fecha de expedición:"
        columnText.addText(New Phrase(0, phrase, fuente_2_1))
        columnText.go()

        cb.resetRGBColorFill()

        ' This uses the same rectangle as the label above but right alignment, so the label and
        ' the date share a line at opposite edges.
        columnText.setSimpleColumn(249, 614.8, 580, 677.8, 10.5, Element.ALIGN_RIGHT)
        ' fecha is turned into text and then parsed back with CDate, so the parse follows the
        ' current culture.
        phrase = "MEXICO, D.F. A " & Format(CDate(registro("fecha").ToString()), "dd.MMM.yyyy HH:mm:ss").ToUpper & "."
        columnText.addText(New Phrase(0, phrase, fuente_2_2))
        columnText.go()


        'texto de destinatario
        cb.setRGBColorFill(83, 44, 69)
        ' The labels use a column starting at x 26, and the values use a column starting at x 91
        ' with the same top and leading of 12.4, so each value line lines up with its label.
        ' "Domicilio" is followed by a blank line because the address takes two lines.
        columnText.setSimpleColumn(26, 599, 326, 662, 12.4, Element.ALIGN_LEFT)
        phrase = "Cliente:" & vbLf
        phrase += "Domicilio: " & vbLf & vbLf
        phrase += "R.F.C.: " & vbLf
        columnText.addText(New Phrase(0, phrase, fuente_2_1))
        columnText.go()

        cb.resetRGBColorFill()

        columnText.setSimpleColumn(91, 599, 580, 662, 12.4, Element.ALIGN_LEFT)
        phrase = registro("R_nombre").ToString & "." & vbLf
        Dim coma As String
        ' The comma before the colonia is added only when a street, exterior or interior number
        ' exists. For example, "Reforma", "10" and "" trim to "Reforma 10", giving "Reforma 10,
        ' Centro."; with all three empty, only "Centro." is printed.
        If Trim(registro("R_DM_calle").ToString) = "" And Trim(registro("R_DM_noInterior").ToString) = "" And Trim(registro("R_DM_noExterior").ToString) = "" Then
            coma = ""
        Else
            coma = ", "
        End If
        phrase += Trim(Trim(registro("R_DM_calle").ToString & " " & registro("R_DM_noExterior").ToString & " " & registro("R_DM_noInterior").ToString) & coma & registro("R_DM_colonia").ToString) & "." & vbLf
        ' The same rule applies to locality and municipality. The state, country and "C.P." part
        ' is always printed, even when those fields are empty.
        If Trim(registro("R_DM_localidad").ToString) = "" And Trim(registro("R_DM_municipio").ToString) = "" Then
            coma = ""
        Else
            coma = ", "
        End If
        phrase += Trim(registro("R_DM_localidad").ToString & " " & registro("R_DM_municipio").ToString) & coma & Trim(registro("R_DM_estado").ToString & " " & registro("R_DM_pais").ToString & ". C.P. " & registro("R_DM_codigoPostal").ToString) & "." & vbLf
        phrase += registro("R_rfc").ToString & "." & vbLf
        columnText.addText(New Phrase(0, phrase, fuente_2_1))
        columnText.go()

        'texto de consignatario
        If consignatario = True Then
            cb.setRGBColorFill(83, 44, 69)
            columnText.setSimpleColumn(26, 542.7, 326, 605.7, 11.5, Element.ALIGN_LEFT)
            phrase = "Consignatario:" & vbLf
            columnText.addText(New Phrase(0, phrase, fuente_2_3))
            columnText.go()

            cb.resetRGBColorFill()

            columnText.setSimpleColumn(122, 542.7, 580, 605.7, 11.5, Element.ALIGN_LEFT)
            Dim cs As String
            If Not IsDBNull(registro("addConsig1")) Then
                cs = registro("addConsig1").ToString()
            Else
                cs = ""
            End If

            phrase = cs & "." & vbLf
            If Not IsDBNull(registro("addConsig2")) Then
                cs = registro("addConsig2").ToString()
            Else
                cs = ""
            End If
            phrase += cs & "." & vbLf
            If Not IsDBNull(registro("addConsig3")) Then
                cs = registro("addConsig3").ToString()
            Else
                cs = ""
            End If
            phrase += cs & "." & vbLf
            If Not IsDBNull(registro("addConsig4")) Then
                cs = registro("addConsig4").ToString()
            Else
                cs = ""
            End If

            phrase += cs & "."
            columnText.addText(New Phrase(0, phrase, fuente_2_4))
            columnText.go()
        End If

    End Sub

    ''' <summary>
    ''' Draws the lower part of the page: the extra image, the bank-table grid, the boxes for the
    ''' original string and the seal, the totals, the issuer block, the bank table, the amount in
    ''' words and the flowed certificate texts. The box sizes come from co_y and sd_y, and the
    ''' totals position comes from maxy.
    ''' </summary>
    Public Sub terminacion_covi(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)
        Dim logo As Image
        Try
            logo = Image.getInstance(logoExtra)
            logo.setAbsolutePosition(26, 33.5)
            logo.scaleAbsolute(129.35, 71.86)
            doc_var.add(logo)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estaciónd e trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & logoExtra, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        cb.closePathStroke()

        cb.setLineWidth(0.6)
        'cuadros en el borde de abajo
        cb.rectangle(157, 33.5, 187, 71.86)
        cb.rectangle(157, 33.5, 59.7, 71.86)
        cb.rectangle(157, 33.5, 101.8, 71.86)
        cb.rectangle(157, 33.5, 168.1, 71.86)

        'rectangulo de cadena original
        cb.rectangle(26, 108, 554, co_y + 4)

        'rectangulo de sello digital
        cb.rectangle(26, 117 + co_y + 4, 554, sd_y + 4)
        cb.closePathStroke()

        'texto del sello digital
        cb.beginText()
        Dim bf As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, "Cp1252", False)
        Dim bf_normal As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, "Cp1252", False)
        Dim bf_time As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, "Cp1252", False)
        Dim bf_oblique As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_OBLIQUE, "Cp1252", False)
        cb.setFontAndSize(bf, 6)
        ' Each caption sits 2 points above its box's top edge; with the numbers above, that is y
        ' 157 and y 134.
        cb.showTextAligned(0, "SELLO DIGITAL.", 28, CSng(108 + co_y + 4 + 9 + sd_y + 4 + 2), 0)
        cb.showTextAligned(0, "CADENA ORIGINAL.", 28, CSng(108 + co_y + 4 + 2), 0)

        cb.setRGBColorFill(83, 44, 69)

        cb.setFontAndSize(bf_oblique, 9)
        ' Summing col1x to col4x from x 26 gives the left edge of the amount column. The captions
        ' are right-aligned 3 points past that edge, the values are right-aligned 3 points inside
        ' the column's right edge, and the three lines are 10 points apart above maxy.
        cb.showTextAligned(2, "SUB TOTAL:  $", 26 + col1x + col2x + col3x + col4x + 3, maxy + 24, 0)
        cb.showTextAligned(2, "I.V.A. 16%:  $", 26 + col1x + col2x + col3x + col4x + 3, maxy + 14, 0)
        cb.showTextAligned(2, "TOTAL:  $", 26 + col1x + col2x + col3x + col4x + 3, maxy + 4, 0)


        cb.resetRGBColorFill()

        cb.setFontAndSize(bf_normal, 9)
        ' The format " #,##0.00" adds a leading space, group separators and two decimals, so
        ' 1234.5 prints as " 1,234.50" under separators like the ones shown.
        cb.showTextAligned(2, Format(CDec(registro("subTotal").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 24, 0)
        cb.showTextAligned(2, Format(CDec(registro("I_totalImpuestosTrasladados").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 14, 0)
        cb.showTextAligned(2, Format(CDec(registro("total").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 4, 0)

        cb.setRGBColorFill(83, 44, 69)
        cb.setFontAndSize(bf_time, 17)
        cb.showTextAligned(2, "Corporación Ejemplo", 580, 90, 0)
        cb.setFontAndSize(bf_time, 12)
        cb.showTextAligned(2, "S.A. de C.V.", 580, 78.5, 0)
        cb.setFontAndSize(bf_time, 8)
        cb.showTextAligned(2, "Calle Ejemplo #100, Col. Centro", 580, 67.5, 0)
        cb.setFontAndSize(bf_time, 9)
        cb.showTextAligned(2, "México, D.F.,  C.P. 00000", 580, 56.8, 0)
        cb.showTextAligned(2, "Tel/Fax (55) 5555 0000", 580, 45.8, 0)
        cb.showTextAligned(2, "e mail: contacto@empresa.example", 580, 34.8, 0)

        cb.resetRGBColorFill()
        cb.endText()

        Dim columnText As New ColumnText(cb)
        Dim fuente_1 As New Font(bf, 6, Font.NORMAL)
        Dim fuente_1_1 As New Font(bf_normal, 6, Font.NORMAL)
        Dim fuente_5 As New Font(bf_normal, 5, Font.NORMAL)

        Dim fuente_2_2 As New Font(bf, 7, Font.NORMAL)
        Dim fuente_2_3 As New Font(bf_normal, 7, Font.NORMAL)
        Dim fuente_2_4 As New Font(bf_normal, 9, Font.NORMAL + Font.ITALIC)
        Dim fuente_2_5 As New Font(bf_normal, 10, Font.NORMAL + Font.ITALIC)

        ' The heading row starts at a top of 103. The data columns start at 93, so their first row
        ' falls below the heading.
        columnText.setSimpleColumn(160.35, 10, 580, 103, 7, Element.ALIGN_LEFT)
        Dim phrase As String = "    SUCURSAL         CUENTA                CLABE          TIPO" & vbLf
        columnText.addText(New Phrase(0, phrase, fuente_2_3))
        columnText.go()

        ' The bank table is built column by column with the same left edge. Every column after the
        ' first is right-aligned to a right edge 2.5 to 3.7 points inside one of the dividers
        ' drawn above, so its figures end against that divider.
        columnText.setSimpleColumn(159.35, 10, 580, 93, 7, Element.ALIGN_LEFT)
        phrase = "HSBC" & vbLf
        phrase += "HSBC" & vbLf
        phrase += "BANAMEX" & vbLf
        phrase += "BANAMEX" & vbLf
        phrase += "SANTANDER" & vbLf
        phrase += "SANTANDER" & vbLf
        phrase += "BANORTE" & vbLf
        phrase += "BANORTE" & vbLf
        columnText.addText(New Phrase(0, phrase, fuente_1_1))
        columnText.go()

        columnText.setSimpleColumn(159.35, 10, 213, 93, 7, Element.ALIGN_RIGHT)
        phrase = "11" & vbLf
        phrase += "11" & vbLf
        phrase += "346" & vbLf
        phrase += "346" & vbLf
        phrase += "0016" & vbLf
        phrase += "0016" & vbLf
        phrase += "2340" & vbLf
        phrase += "2340" & vbLf
        columnText.addText(New Phrase(0, phrase, fuente_1_1))
        columnText.go()

        columnText.setSimpleColumn(159.35, 10, 256, 93, 7, Element.ALIGN_RIGHT)
        phrase = "4000000001" & vbLf
        phrase += "7000000002" & vbLf

        phrase += "3460000003" & vbLf
        phrase += "3460000004" & vbLf

        phrase += "65500000005" & vbLf
        phrase += "82500000006" & vbLf

        phrase += "0640000007" & vbLf
        phrase += "0600000008" & vbLf
        columnText.addText(New Phrase(0, phrase, fuente_1_1))
        columnText.go()

        columnText.setSimpleColumn(159.35, 10, 322, 93, 7, Element.ALIGN_RIGHT)
        phrase = "021180040000000010" & vbLf
        phrase += "021180070000000020" & vbLf

        phrase += "002180034600000030" & vbLf
        phrase += "002180034600000040" & vbLf

        phrase += "014180655000000050" & vbLf
        phrase += "014180825000000060" & vbLf

        phrase += "072180006400000070" & vbLf
        phrase += "072180006000000080" & vbLf
        columnText.addText(New Phrase(0, phrase, fuente_1_1))
        columnText.go()

        columnText.setSimpleColumn(159.35, 10, 341.5, 93, 7, Element.ALIGN_RIGHT)
        phrase = "MXN" & vbLf
        phrase += "USD" & vbLf

        phrase += "MXN" & vbLf
        phrase += "USD" & vbLf

        phrase += "MXN" & vbLf
        phrase += "USD" & vbLf

        phrase += "MXN" & vbLf
        phrase += "USD" & vbLf
        columnText.addText(New Phrase(0, phrase, fuente_1_1))
        columnText.go()

        'definir las coordenadas del bloque de texto de la cadena  original
        columnText.setSimpleColumn(30, 108, 576, 108 + co_y + 3, 6, Element.ALIGN_LEFT)
        'vaciar el contenido de la cadena original 
        Dim c_len As String = registro("cadenaOriginal").ToString
        Dim c_sub As String
        While c_len.Length > 1000
            c_sub = c_len.Substring(0, 999)
            c_len = c_len.Substring(999)
            columnText.addText(New Phrase(0, c_sub, fuente_5))
            columnText.go()
        End While
        columnText.addText(New Phrase(0, c_len, fuente_5))
        columnText.go()

        'definir las coordenadas del bloque de texto del sello
        columnText.setSimpleColumn(30, 108, 576, 108 + co_y + 4 + 9 + sd_y + 3, 5, Element.ALIGN_LEFT)
        columnText.addText(New Phrase(0, registro("sello").ToString, fuente_5))
        columnText.go()

        cb.setRGBColorFill(83, 44, 69)
        ' The "importe con letra" caption is placed in a column ending 30 points before the end of
        ' the third item column, with its top 34 points above maxy.
        columnText.setSimpleColumn(26, 108, 26 + col1x + col2x + col3x - 30, maxy + 34, 10.5, Element.ALIGN_LEFT)
        phrase = "importe con letra:"
        columnText.addText(New Phrase(0, phrase, fuente_2_5))
        columnText.go()

        cb.resetRGBColorFill()
        ' The currency test ignores case. For MXN, only the amount in words is printed with a
        ' leading of 10.5. Other currencies use a leading of 10 and add an exchange-rate line when
        ' one exists. The format "#00.00000" gives at least two integer digits, so 9.5 prints as
        ' "09.50000".
        If registro("addcurrency").ToString.ToUpper = "MXN" Then
            columnText.setSimpleColumn(106, 108, 26 + col1x + col2x + col3x + 15, maxy + 34, 10.5, Element.ALIGN_LEFT)

            columnText.addText(New Phrase(0, registro("totalLetra").ToString, fuente_2_4))
        Else
            columnText.setSimpleColumn(106, 108, 26 + col1x + col2x + col3x + 15, maxy + 34, 10, Element.ALIGN_LEFT)
            If Not IsDBNull(registro("addcurrencyFunction")) Then
                phrase = registro("totalLetra").ToString & vbLf & "Tipo de cambio: " & Format(registro("addcurrencyFunction"), "#00.00000")
            Else
                phrase = registro("totalLetra").ToString
            End If
            columnText.addText(New Phrase(0, phrase, fuente_2_4))
        End If

        ' A single go() writes whichever text the currency branch added.
        columnText.go()

    End Sub


    ''' <summary>
    ''' Centres the five item-table titles over their columns. Each x value is llx plus the widths
    ''' of the earlier columns plus half of the column's own width. The baseline works out to
    ''' ruy-15.75 because (22.5-9)/2 is 6.75, and 6.75-22.5 is -15.75. ruy is shifted by
    ''' Xconsignatario so the titles stay aligned with the moved header grid.
    ''' </summary>
    Public Sub cuadro_covi(ByRef cb As PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)
        Dim posy As Single = 22.5
        ruy += Xconsignatario
        cb.setRGBColorFill(83, 44, 69)

        cb.beginText()
        Dim bf_time As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, "Cp1252", False)

        cb.setFontAndSize(bf_time, 12)
        cb.showTextAligned(1, "Código", llx + (col1x / 2), (posy - 9) / 2 + ruy - posy, 0)
        cb.showTextAligned(1, "Cantidad", llx + col1x + (col2x / 2), (posy - 9) / 2 + ruy - posy, 0)
        cb.showTextAligned(1, "Concepto", llx + col1x + col2x + (col3x / 2), (posy - 9) / 2 + ruy - posy, 0)
        cb.showTextAligned(1, "P. unit", llx + col1x + col2x + col3x + (col4x / 2), (posy - 9) / 2 + ruy - posy, 0)
        cb.showTextAligned(1, "Importe", llx + col1x + col2x + col3x + col4x + (col5x / 2), (posy - 9) / 2 + ruy - posy, 0)
        cb.endText()
        cb.resetRGBColorFill()

        cb.closePathStroke()
    End Sub

    ''' <summary>
    ''' Writes the footer line at y 23: a printed-representation notice, the form of payment, and
    ''' "Página: N de" right-aligned at 580.
    ''' </summary>
    Public Sub pie_pagina_covi(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)

        cb.beginText()

        Dim bf As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, "Cp1252", False)
        Dim bf_normal As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, "Cp1252", False)

        cb.setFontAndSize(bf_normal, 6)
        cb.showTextAligned(0, "Este documento es una representación impresa de un CFD.", 26, 23, 0)
        cb.showTextAligned(0, registro("formaDePago").ToString & "               EFECTOS FISCALES AL PAGO", 260, 23, 0)
        cb.setFontAndSize(bf, 6)
        ' The trailing spaces after "de" keep blank room at the right end of the line.
        cb.showTextAligned(2, "Página: " & writer.getPageNumber().ToString & " de       ", 580, 23, 0)
        cb.endText()
        ' template_n is placed at x 570, inside the blank space left by those trailing spaces, so
        ' whatever it holds appears right after "de".
        cb.addTemplate(template_n, 570, 23)

    End Sub

#End Region

End Module
