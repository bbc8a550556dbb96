' Draws the fixed header of a fiscal digital voucher page onto an iTextSharp document and its
' direct content layer: the logo, the document-type box, the dark header bar with column labels
' and its value row, the issuer and receiver blocks, and an optional notes box. Shapes go through
' `cb` as paths, single-line labels between `beginText`/`endText`, and wrapped blocks through one
' `ColumnText` that is re-aimed with `setSimpleColumn` before each `go`. It reads the module-level
' `notas` and `Xnotas` and writes `empiezaPartidas`, leaving there the Y coordinate below the
' header for what is drawn next.
Partial Module OP_CFD

    ''' <summary>
    ''' Armado del encabezado
    ''' </summary>
    Public Sub encabezado_bal(ByRef doc_var As iTextSharp.text.Document, ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal registro As System.Data.DataRow)
        ' The seven column widths add up to 554, so the row runs from x=26 to x=580, the same span
        ' as the full-width 554 rectangles below.
        Dim ancho1 As Decimal = 64
        Dim ancho2 As Decimal = 87
        Dim ancho3 As Decimal = 64
        Dim ancho4 As Decimal = 93
        Dim ancho5 As Decimal = 64
        Dim ancho6 As Decimal = 91
        Dim ancho7 As Decimal = 91

        Dim bf_helvetica_Bold As iTextSharp.text.pdf.BaseFont
        Dim bf_helvetica As iTextSharp.text.pdf.BaseFont
        Dim bf_helveticaBI As iTextSharp.text.pdf.BaseFont

        Dim nota_2 As String
        Dim nota_3 As String

        Dim ct As iTextSharp.text.pdf.ColumnText

        ' Moves the bottom of the customer box, and with it `empiezaPartidas`, 50 points lower.
        Dim ajusPagina As Integer = 50

        ' If the logo cannot be loaded, only a message box is shown; the rest of the header is
        ' still drawn.
        Try
            'Logo----------------------------------
            Dim logo As iTextSharp.text.Image = iTextSharp.text.Image.getInstance(General.logoEmpresa)
            logo.setAbsolutePosition(27, 692)
            logo.scaleAbsolute(368.82, 92)
            doc_var.add(logo)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & General.logoEmpresa, MsgBoxStyle.Exclamation, General.nombrePrograma)
        End Try
        '--------------------------------------
        cb.setLineWidth(2)
        ' The box spans x 400–580 and y 738.98–784.33; the title lines at x=489.7 are centered
        ' near its middle, which is at 490.
        cb.setRGBColorStroke(83, 44, 69)
        cb.rectangle(400, 738.98, 180, 45.35)
        cb.closePathStroke()

        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(41, 73, 106)

        ' Heights are traced from the top down: this bar covers y 673.5–689.5. Fill and stroke
        ' share one colour, so the bar shows as a solid band and the merged first cell does not
        ' show.
        Dim altura As Decimal = 673.5
        Dim alto As Decimal = 16
        cb.setLineWidth(0.5)
        cb.rectangle(26, altura, ancho1 + ancho2, alto)
        cb.rectangle(26 + ancho1 + ancho2, altura, ancho3, alto)
        cb.rectangle(26 + ancho1 + ancho2 + ancho3, altura, ancho4, alto)
        cb.rectangle(26 + ancho1 + ancho2 + ancho3 + ancho4, altura, ancho5, alto)
        cb.rectangle(26 + ancho1 + ancho2 + ancho3 + ancho4 + ancho5, altura, ancho6, alto)
        cb.rectangle(26 + ancho1 + ancho2 + ancho3 + ancho4 + ancho5 + ancho6, altura, ancho7, alto)
        cb.fillStroke()

        '---cuadros de contenido
        alto = 14.6
        ' Value row: 673.5 − 14.6 = 658.9, so the row covers y 658.9–673.5, where the values at
        ' y≈663 sit.
        altura = altura - alto
        cb.setLineWidth(0.5)
        cb.rectangle(26, altura, ancho1, alto)
        cb.rectangle(26 + ancho1, altura, ancho2, alto)
        cb.rectangle(26 + ancho1 + ancho2, altura, ancho3, alto)
        cb.rectangle(26 + ancho1 + ancho2 + ancho3, altura, ancho4, alto)
        cb.rectangle(26 + ancho1 + ancho2 + ancho3 + ancho4, altura, ancho5, alto)
        cb.rectangle(26 + ancho1 + ancho2 + ancho3 + ancho4 + ancho5, altura, ancho6, alto)
        cb.rectangle(26 + ancho1 + ancho2 + ancho3 + ancho4 + ancho5 + ancho6, altura, ancho7, alto)
        cb.closePathStroke()

        alto = 12.5
        ' The 4-point gap gives 658.9 − 12.5 − 4 = 642.4 for the customer title bar.
        altura = altura - alto - 4
        cb.setLineWidth(0.5)
        cb.rectangle(26, altura, 554, alto)
        cb.fillStroke()

        alto = 24.6
        ' 642.4 − 24.6 = 617.8; lowering the bottom by `ajusPagina` and adding it to the height
        ' keeps the top at 642.4 with the bottom at 567.8.
        altura = altura - alto
        cb.setLineWidth(0.5)
        cb.rectangle(26, altura - ajusPagina, 554, alto + ajusPagina)
        cb.closePathStroke()
        empiezaPartidas = 618 - ajusPagina

        If notas = True Then
            alto = 12.5
            ' With notes, the bar sits below 568: 568 − 12.5 − 4 = 551.5. The box under it is
            ' `Xnotas` + 2 tall.
            altura = empiezaPartidas - alto - 4
            cb.setLineWidth(0.5)
            cb.rectangle(26, altura, 554, alto)
            cb.fillStroke()

            alto = Xnotas + 2
            altura = altura - alto
            cb.setLineWidth(0.5)
            cb.rectangle(26, altura, 554, alto)
            cb.closePathStroke()
        End If


        cb.resetRGBColorFill()
        cb.beginText()

        ' Standard Helvetica faces, not embedded, with Cp1252 encoding so accented capitals such
        ' as Ó and É print.
        bf_helvetica_Bold = iTextSharp.text.pdf.BaseFont.createFont(iTextSharp.text.pdf.BaseFont.HELVETICA_BOLD, "Cp1252", False)
        bf_helvetica = iTextSharp.text.pdf.BaseFont.createFont(iTextSharp.text.pdf.BaseFont.HELVETICA, "Cp1252", False)
        bf_helveticaBI = iTextSharp.text.pdf.BaseFont.createFont(iTextSharp.text.pdf.BaseFont.HELVETICA_BOLDOBLIQUE, "Cp1252", False)

        'tipo de factura
        cb.setFontAndSize(bf_helvetica_Bold, 7)
        ' Alignment codes in `showTextAligned`: 0 = left, 1 = centre, 2 = right. The last argument
        ' is the rotation in degrees.
        cb.showTextAligned(1, "COMPROBANTE FISCAL DIGITAL", 489.7, 772.2, 0)
        cb.setRGBColorFill(41, 73, 106)
        cb.setFontAndSize(bf_helvetica_Bold, 11)
        ' The comparison is on text. Any `nCredito` other than exactly "0", including an empty
        ' value, gives the credit-note title.
        If registro.Item("nCredito").ToString <> "0" Then
            cb.showTextAligned(1, "NOTA DE CREDITO No.", 489.7, 759.7, 0)
        Else
            cb.showTextAligned(1, "FACTURA", 489.7, 759.7, 0)
        End If
        cb.setFontAndSize(bf_helvetica_Bold, 16)
        cb.showTextAligned(1, registro.Item("serie").ToString & " " & registro.Item("folio").ToString, 489.7, 744.5, 0)
        cb.resetRGBColorFill()

        'nota
        cb.setFontAndSize(bf_helvetica, 4)
        ' Rotated 90 degrees, it runs up the right margin at x=587.
        cb.showTextAligned(1, "LA REPRODUCCIÓN NO AUTORIZADA DE ESTE COMPROBANTE CONTITUYE UN DELITO EN LOS TÉRMINOS DE LAS DISPOSICIONES FISCALES.", 587, 390, 90)
        ' White fill so the labels show on the dark bars; it is reset after the labels.
        cb.setRGBColorFill(255, 255, 255)

        cb.setFontAndSize(bf_helvetica, 6)
        ' Each label is centred on its column's midpoint. Two-line labels use y 682.5 and 676,
        ' single ones use 679.
        cb.showTextAligned(1, "No. DE CLIENTE", 26 + (ancho1 / 2), 679, 0)
        cb.showTextAligned(1, "DOCUMENTO", 26 + ancho1 + (ancho2 / 2), 679, 0)
        cb.showTextAligned(1, "AGENTE", 26 + ancho1 + ancho2 + (ancho3 / 2), 679, 0)
        cb.showTextAligned(1, "ORDEN DEL", 26 + ancho1 + ancho2 + ancho3 + (ancho4 / 2), 682.5, 0)
        cb.showTextAligned(1, "CLIENTE", 26 + ancho1 + ancho2 + ancho3 + (ancho4 / 2), 676, 0)
        cb.showTextAligned(1, "HORA", 26 + ancho1 + ancho2 + ancho3 + ancho4 + (ancho5 / 2), 679, 0)
        cb.showTextAligned(1, "FECHA DE", 26 + ancho1 + ancho2 + ancho3 + ancho4 + ancho5 + (ancho6 / 2), 682.5, 0)
        cb.showTextAligned(1, "DOCUMENTO", 26 + ancho1 + ancho2 + ancho3 + ancho4 + ancho5 + (ancho6 / 2), 676, 0)
        cb.showTextAligned(1, "VENCIMIENTO", 26 + ancho1 + ancho2 + ancho3 + ancho4 + ancho5 + ancho6 + (ancho7 / 2), 679, 0)

        'partidas
        cb.setFontAndSize(bf_helvetica, 8)
        cb.showTextAligned(0, "CLIENTE:  ", 36, 645.5, 0)
        If notas = True Then
            cb.setFontAndSize(bf_helvetica, 8)
            cb.showTextAligned(0, "INSTRUCCIONES ADICIONALES:", 36, empiezaPartidas - 13.5, 0)
        End If
        cb.resetRGBColorFill()

        'campos----------------------------------------------------------
        cb.setFontAndSize(bf_helvetica_Bold, 7)

        ' `ventaOriginal` must have at least 10 characters or `Substring` throws. It is split
        ' 2-6-2, e.g. "AB123456CD" becomes "AB-123456-CD".
        cb.showTextAligned(1, registro.Item("addNumcli").ToString, 26 + (ancho1 / 2), 663.5, 0)
        cb.showTextAligned(1, registro.Item("ventaOriginal").ToString.Substring(0, 2) & "-" & registro.Item("ventaOriginal").ToString.Substring(2, 6) & "-" & registro.Item("ventaOriginal").ToString.Substring(8, 2), 26 + ancho1 + (ancho2 / 2), 663.5, 0)
        If IsDBNull(registro.Item("addAgteVta")) = False Then cb.showTextAligned(1, registro.Item("addAgteVta").ToString, 26 + ancho1 + ancho2 + (ancho3 / 2), 663, 0)
        If IsDBNull(registro.Item("addOrdcli")) = False Then cb.showTextAligned(1, registro.Item("addOrdcli").ToString, 26 + ancho1 + ancho2 + ancho3 + (ancho4 / 2), 663, 0)
        ' `CDate` parses the text with the current culture. The month abbreviation in the date
        ' below also follows that culture before it is upper-cased.
        If IsDBNull(registro.Item("fecha")) = False Then cb.showTextAligned(1, Format(CDate(registro.Item("fecha").ToString), "HH:mm:ss").ToUpper, 26 + ancho1 + ancho2 + ancho3 + ancho4 + (ancho5 / 2), 663, 0)
        If IsDBNull(registro.Item("fecha")) = False Then cb.showTextAligned(1, Format(CDate(registro.Item("fecha").ToString), "dd.MMM.yyyy").ToUpper, 26 + ancho1 + ancho2 + ancho3 + ancho4 + ancho5 + (ancho6 / 2), 663, 0)
        ' The due date is printed only for invoices, never for credit notes.
        If registro.Item("nCredito").ToString = "0" Then
            If IsDBNull(registro.Item("addFechVencimiento")) = False Then cb.showTextAligned(1, Format(CDate(registro.Item("addFechVencimiento").ToString), "dd.MMM.yyyy").ToUpper, 26 + ancho1 + ancho2 + ancho3 + ancho4 + ancho5 + ancho6 + (ancho7 / 2), 663, 0)
        End If
        '-----------------------------------------------------------------
        cb.setFontAndSize(bf_helvetica_Bold, 11)
        ' Right-aligned at 580 − 10 = 570, inside the customer box.
        If IsDBNull(registro.Item("condicionesDePago")) = False Then cb.showTextAligned(2, Trim(registro.Item("condicionesDePago").ToString), 26 + ancho1 + ancho2 + ancho3 + ancho4 + ancho5 + ancho6 + ancho7 - 10, 598, 0)
        cb.endText()

        'nota
        ct = New iTextSharp.text.pdf.ColumnText(cb)
        Dim fuente_8B As New iTextSharp.text.Font(bf_helvetica_Bold, 8, iTextSharp.text.Font.NORMAL)
        Dim fuente_7 As New iTextSharp.text.Font(bf_helvetica, 7, iTextSharp.text.Font.NORMAL)
        Dim fuente_6B As New iTextSharp.text.Font(bf_helvetica_Bold, 6, iTextSharp.text.Font.NORMAL)
        Dim fuente_6 As New iTextSharp.text.Font(bf_helvetica, 6, iTextSharp.text.Font.NORMAL)
        Dim fuente_11BI As New iTextSharp.text.Font(bf_helvetica_Bold, 11, iTextSharp.text.Font.ITALIC)
        Dim fuente_10BI As New iTextSharp.text.Font(bf_helvetica_Bold, 10, iTextSharp.text.Font.ITALIC)
        Dim fuente_10B As New iTextSharp.text.Font(bf_helvetica_Bold, 10, iTextSharp.text.Font.NORMAL)
        Dim fuente_12BI As New iTextSharp.text.Font(bf_helvetica_Bold, 12, iTextSharp.text.Font.ITALIC)
        Dim fuente_9 As New iTextSharp.text.Font(bf_helvetica, 9, iTextSharp.text.Font.NORMAL)
        Dim fuente_9B As New iTextSharp.text.Font(bf_helvetica_Bold, 9, iTextSharp.text.Font.ITALIC)
        Dim fuente_8 As New iTextSharp.text.Font(bf_helvetica, 8, iTextSharp.text.Font.NORMAL)
        Dim fuente_6N As New iTextSharp.text.Font(bf_helvetica, 6, iTextSharp.text.Font.NORMAL)

        ' Narrow centred column at the left, with 7-point leading. The leading line feeds push the
        ' text down inside the column.
        ct.setSimpleColumn(26, 500, 103, 735, 7, iTextSharp.text.Element.ALIGN_CENTER)
        nota_2 = ""

        ' The text depends on the configured issuer RFC. Any other RFC keeps the empty text from
        ' the line above, so nothing is printed.
        Select Case General.dbRFC.ToUpper
            Case "BAL620129Q59"
                nota_2 = vbLf & vbLf & vbLf & "www.empresa-uno.example"
            Case "DMT900611799"
                nota_2 = vbLf & vbLf & "www.marca-socio.example" & vbLf & "www.empresa-dos.example"
        End Select

        ct.addText(New iTextSharp.text.Phrase(0, nota_2, fuente_6N))

        ' Every `go` renders the pending text. The next block first resets the column rectangle
        ' and then adds new text.
        ct.go()

        'Domicilio fiscal
        ct.setSimpleColumn(113, 500, 395, 730, 10, iTextSharp.text.Element.ALIGN_CENTER)
        ' A whole-number exterior number is printed as an integer; any other text, such as "12-A",
        ' is printed as it is.
        nota_2 = registro.Item("E_UF_calle").ToString & " " & textoNoExterior(registro.Item("E_UF_noExterior").ToString) & ", " & registro.Item("E_UF_colonia").ToString & vbLf & registro.Item("E_UF_municipio").ToString & ", " & registro.Item("E_UF_estado").ToString & ". C.P. " & registro.Item("E_UF_codigoPostal").ToString & "."
        ct.addText(New iTextSharp.text.Phrase(0, nota_2, fuente_8B))
        ct.go()

        ' Just below the document-type box, which starts at y 738.98.
        ct.setSimpleColumn(400, 690, 580, 737.6, 8, iTextSharp.text.Element.ALIGN_CENTER)
        nota_2 = "No. CERTIFICADO: " & registro.Item("noCertificado").ToString & vbLf
        nota_2 += "No. APROBACIÓN: " & registro.Item("noAprobacion").ToString & "  AÑO: " & registro.Item("anoAprobacion").ToString & vbLf & vbLf

        ct.addText(New iTextSharp.text.Phrase(0, nota_2, fuente_7))
        ct.go()

        ct.setSimpleColumn(100, 690, 580, 737.6, 8, iTextSharp.text.Element.ALIGN_RIGHT)
        ' Four line feeds move the place of issue below the certificate lines drawn in the same
        ' area.
        nota_2 = vbLf & vbLf & vbLf
        nota_2 += vbLf & "Lugar de expedición: " & registro.Item("E_UF_municipio").ToString & ", " & registro.Item("E_UF_estado").ToString & "."
        ct.addText(New iTextSharp.text.Phrase(0, nota_2, fuente_7))
        ct.go()

        '-----------------------------------------------------------------
        cb.setRGBColorFill(83, 44, 69)
        ct.setSimpleColumn(113, 500, 395, 708, 10.5, iTextSharp.text.Element.ALIGN_CENTER)
        nota_2 = "R.F.C.: " & General.dbRFC & vbLf
        ct.addText(New iTextSharp.text.Phrase(0, nota_2, fuente_8B))
        ct.go()
        cb.resetRGBColorFill()

        ' The column lies inside the customer box, whose bottom is 617.8 − 50, and starts under
        ' the "CLIENTE:" bar.
        ct.setSimpleColumn(36, 617.8 - ajusPagina, 570, 643, 11, iTextSharp.text.Element.ALIGN_LEFT)
        nota_2 = "R.F.C.: " & registro.Item("R_rfc").ToString.ToUpper & vbLf
        nota_2 += General.GetSubStr(registro.Item("R_nombre").ToString.ToUpper, ":", 1) & vbLf
        ' The name is split on ":"; a second line is added only when the second part is not empty.
        If General.GetSubStr(registro.Item("R_nombre").ToString.ToUpper, ":", 2) <> "" Then nota_2 += General.GetSubStr(registro.Item("R_nombre").ToString.ToUpper, ":", 2) & vbLf

        If Trim(registro.Item("R_DM_calle").ToString) = "" Then
            nota_3 = ""
        Else
            nota_3 = ", "
        End If
        ' VB `Trim` removes spaces only, so the line feed stays; an empty street still leaves a
        ' blank line.
        nota_2 += Trim(registro.Item("R_DM_calle").ToString & vbLf)
        nota_2 += registro.Item("R_DM_colonia").ToString & vbLf
        nota_2 += Trim(registro.Item("R_DM_codigoPostal").ToString & ". " & registro.Item("R_DM_municipio").ToString & ", " & registro.Item("R_DM_pais").ToString) & "." & vbLf
        ct.addText(New iTextSharp.text.Phrase(0, nota_2, fuente_9))
        ct.go()

        '- NOTAS ---------------------------
        If notas = True Then
            cb.resetRGBColorFill()
            ' The notes text starts 16 points under `empiezaPartidas`, below the "INSTRUCCIONES
            ' ADICIONALES" bar. Each comment that is not null goes on its own line.
            ct.setSimpleColumn(36, 10, 576, empiezaPartidas - 16, 9, iTextSharp.text.Element.ALIGN_LEFT)
            If IsDBNull(registro.Item("addComDocCl")) = False Then ct.addText(New iTextSharp.text.Phrase(0, registro.Item("addComDocCl").ToString & vbLf, fuente_8))
            If IsDBNull(registro.Item("addComDocZv")) = False Then ct.addText(New iTextSharp.text.Phrase(0, registro.Item("addComDocZv").ToString & vbLf, fuente_8))
            If IsDBNull(registro.Item("addComDocUp")) = False Then ct.addText(New iTextSharp.text.Phrase(0, registro.Item("addComDocUp").ToString & vbLf, fuente_8))
            ct.go()
            ' 568 − 18.5 − `Xnotas`, rounded by `CInt`. For example, `Xnotas` = 30 gives 519.5,
            ' which becomes 520, just under the box bottom of 551.5 − 32 = 519.5.
            empiezaPartidas = CInt(empiezaPartidas - 18.5 - Xnotas)
        End If
        '------------------------------------
        empiezaPartidas = empiezaPartidas - 2
        empiezaPartidas -= ajusPagina
    End Sub

    ''' <summary>
    ''' `Integer.TryParse` accepts surrounding spaces and leading zeros, so " 007 " becomes "7".
    ''' Values outside the Int32 range or non-numeric text are returned unchanged.
    ''' </summary>
    Private Function textoNoExterior(ByVal valor As String) As String
        Dim numero As Integer
        If Integer.TryParse(valor, numero) Then Return numero.ToString
        Return valor
    End Function
End Module
