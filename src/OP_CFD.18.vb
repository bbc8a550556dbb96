' Draws the fixed header and footer of a digital tax receipt PDF (an invoice, or a credit note
' when nCredito is not "0") with iTextSharp, reading every value from one DataRow and placing
' everything at absolute page coordinates. encabezado_mst draws the logo, the document-number box,
' a six-cell grid with place, date, order and payment data, and the client box, then optional
' consignee and notes boxes when the module flags consignatario and notas are set. It leaves the
' module field empiezaPartidas at the y coordinate just below its last drawn rule. terminacion_mst
' sizes its boxes from the shared values co_y, sd_y, col1x to col5x and maxy, and prints totals,
' the cadena original, the seal and the amount in words.
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports JaldaRel.factory.modelo
Imports System.Web.Services.Protocols

Partial Module OP_CFD

    ''' <summary>
    ''' Lays out the header from the top of the page downward, and each box's y is derived from the
    ''' previous one. Callers get empiezaPartidas back as the next free y.
    ''' </summary>
    Sub encabezado_mst(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)

        ' The six column widths sum to 554, the full frame width from x=26 to x=580. x_7 takes the
        ' remainder: 554-67-67-67-88-73-44 = 148. Cell left edges are therefore 26, 160, 227, 315,
        ' 388 and 432, and the last cell ends at 580.
        Dim x_1 As Decimal = 67
        Dim x_2 As Decimal = 67
        Dim x_3 As Decimal = 67
        Dim x_4 As Decimal = 88
        Dim x_5 As Decimal = 73
        Dim x_6 As Decimal = 44
        Dim x_7 As Decimal = 554 - x_1 - x_2 - x_3 - x_4 - x_5 - x_6

        ' Agregamos la imagen de logotipo del emisor
        '**************************************************************
        Dim logotipo As iTextSharp.text.Image

        Try
            ' The logo is scaled to 368.82 by 92 from (27,692), so it ends at x≈395.8, just left
            ' of the number box that starts at x=400.
            logotipo = iTextSharp.text.Image.GetInstance(logoEmpresa)
            logotipo.SetAbsolutePosition(27, 692)
            logotipo.ScaleAbsolute(368.82, 92)
            doc_var.Add(logotipo)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & logoEmpresa, MsgBoxStyle.Exclamation, nombrePrograma)
            ' If the logo cannot be loaded, the rest of the header is still drawn without it.
        End Try
        '**************************************************************


        ' RECTANGULO PARA COMPROBANTE FISCAL DIGITAL
        cb.SetLineWidth(2.0F)
        cb.SetRGBColorStroke(83, 44, 69)
        ' The box spans x 400 to 580 and y 738.98 to about 784.3. The three centered lines at
        ' x=489.7 (its midpoint) are printed inside it later.
        cb.Rectangle(400, 738.98, 180, 45.35)
        cb.ClosePathStroke()

        ' huecos para imprimir datos
        cb.SetRGBColorStroke(41, 73, 106)
        cb.SetRGBColorFill(41, 73, 106)

        ' First grid row is y 673.5 to 689.5 and is filled, so its labels are printed in white
        ' further down.
        Dim y As Decimal = 673.5
        Dim h As Decimal = 16

        cb.SetLineWidth(0.5F)
        cb.Rectangle(26, CSng(y), CSng(x_1 + x_2), CSng(h))
        cb.Rectangle(CSng(26 + x_1 + x_2), CSng(y), CSng(x_3), CSng(h))
        cb.Rectangle(CSng(26 + x_1 + x_2 + x_3), CSng(y), CSng(x_4), CSng(h))
        cb.Rectangle(CSng(26 + x_1 + x_2 + x_3 + x_4), CSng(y), CSng(x_5), CSng(h))
        cb.Rectangle(CSng(26 + x_1 + x_2 + x_3 + x_4 + x_5), CSng(y), CSng(x_6), CSng(h))
        cb.Rectangle(CSng(26 + x_1 + x_2 + x_3 + x_4 + x_5 + x_6), CSng(y), CSng(x_7), CSng(h))
        cb.FillStroke()

        h = 14.6
        ' Second row sits directly under the first (658.9 to 673.5) and is only outlined; the
        ' black data values go here.
        y = y - h

        cb.SetLineWidth(0.5F)
        cb.Rectangle(26, CSng(y), CSng(x_1 + x_2), CSng(h))
        cb.Rectangle(CSng(26 + x_1 + x_2), CSng(y), CSng(x_3), CSng(h))
        cb.Rectangle(CSng(26 + x_1 + x_2 + x_3), CSng(y), CSng(x_4), CSng(h))
        cb.Rectangle(CSng(26 + x_1 + x_2 + x_3 + x_4), CSng(y), CSng(x_5), CSng(h))
        cb.Rectangle(CSng(26 + x_1 + x_2 + x_3 + x_4 + x_5), CSng(y), CSng(x_6), CSng(h))
        cb.Rectangle(CSng(26 + x_1 + x_2 + x_3 + x_4 + x_5 + x_6), CSng(y), CSng(x_7), CSng(h))
        cb.ClosePathStroke()


        'huecos para info los conceptos e importes
        h = 12.5

        ' A 4pt gap, then a filled 12.5pt band (642.4 to 654.9) holding the white "CLIENTE:" line.
        ' Below it, a 24.6pt box (617.8 to 642.4) holds the client address column set up later.
        y = CDec(y - h - 4)
        cb.SetLineWidth(0.5F)
        cb.Rectangle(26, CSng(y), 554, CSng(h))
        cb.FillStroke()

        h = 24.6
        y = y - h
        cb.SetLineWidth(0.5F)
        cb.Rectangle(26, CSng(y), 554, CSng(h))
        cb.ClosePathStroke()

        ' Next free y when neither optional box is drawn. Each optional section below consumes
        ' space from this value.
        empiezaPartidas = 618

        'huecos para imprimir quien consignado
        If consignatario = True Then
            h = 12.5
            ' With a consignee, the band covers 601.5 to 614 and the box 555.5 to 601.5. CInt
            ' rounds 555.5 to even, giving 556.
            y = CDec(empiezaPartidas - h - 4)
            cb.SetLineWidth(0.5F)
            cb.Rectangle(26, CSng(y), 554, CSng(h))
            cb.FillStroke()

            h = 46
            y = y - h
            cb.SetLineWidth(0.5F)
            cb.Rectangle(26, CSng(y), 554, CSng(h))
            cb.ClosePathStroke()

            empiezaPartidas = CInt(y)
        End If

        'huecos para quin consignado y notas
        If notas = True Then

            h = 12.5
            ' The notes band starts 16.5pt below the current empiezaPartidas. The box under it is
            ' Xnotas+2 tall, so its bottom is empiezaPartidas-18.5-Xnotas, the value
            ' empiezaPartidas receives once the notes text is drawn.
            y = CDec(empiezaPartidas - h - 4)
            cb.SetLineWidth(0.5F)
            cb.Rectangle(26, CSng(y), 554, CSng(h))
            cb.FillStroke()

            h = Xnotas + 2
            y = y - h
            cb.SetLineWidth(0.5F)
            cb.Rectangle(26, CSng(y), 554, CSng(h))
            cb.ClosePathStroke()

        End If

        cb.ResetRGBColorFill()

        cb.BeginText()

        Dim bf_bol As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, False)
        Dim bf_norm As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, False)
        Dim bf_bol_ang As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, False)

        ' SIGUIENTE
        cb.SetFontAndSize(bf_bol, 7)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "COMPROBANTE FISCAL DIGITAL", 489.7, 772.2, 0)

        'FACTURA U NOTA DE CREDITO PEQUEÑA
        cb.SetRGBColorFill(41, 73, 106)
        cb.SetFontAndSize(bf_bol, 11)
        ' Any value other than the text "0" selects the credit-note heading. The same test at the
        ' certificate column switches the "Venta" line to "NC".
        If Not registro.Item("nCredito").ToString = "0" Then
            cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "NOTA DE CREDITO No.", 489.7, 759.7, 0)
        Else
            cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "FACTURA", 489.7, 759.7, 0)
        End If

        'No. FACTURA 
        cb.SetFontAndSize(bf_bol, 16)
        ' Serie "VACIO" prints only the folio, and "PRUEBA VACIO" prints "PRUEBA " plus the folio.
        ' Any other serie is joined to the folio with a space, e.g. serie A and folio 125 give "A
        ' 125".
        If Not (registro.Item("serie").ToString = "VACIO") And Not (registro.Item("serie").ToString = "PRUEBA VACIO") Then
            cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, registro.Item("serie").ToString & " " & registro.Item("folio").ToString, 489.7, 744.5, 0)
        ElseIf registro.Item("serie").ToString = "PRUEBA VACIO" Then
            cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "PRUEBA " & registro.Item("folio").ToString, 489.7, 744.5, 0)
        Else
            cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, registro.Item("folio").ToString, 489.7, 744.5, 0)
        End If

        cb.ResetRGBColorFill()


        ' LA REPRODUCCION NO AUTORIZADA DE ESTE COMPROBANTE CONSTITYUE UN DELITO EN LOS TÉRMINOS DE LAS DISPOSICIONES FISCALES.
        cb.SetFontAndSize(bf_norm, 4)
        ' Rotated 90 degrees, so the notice runs vertically up the right margin at x=587.
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "LA REPRODUCCIÓN NO AUTORIZADA DE ESTE COMPROBANTE CONTITUYE UN DELITO EN LOS TÉRMINOS DE LAS DISPOSICIONES FISCALES.", 587, 390, 90)

        'rectangulos
        cb.SetRGBColorFill(255, 255, 255)

        'rectangulos     
        'FILA DE ARRIBA 
        '************************************************************************************************************************        
        '*** NUEVA POSICION DE ENCABEZADOS
        cb.SetFontAndSize(bf_norm, 6)
        ' Labels are centered in each grid cell by adding half the cell width to its left edge.
        ' Two-line labels use y 682.5 and 676 instead of 679.
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "LUGAR", CSng(26 + x_1 / 2 + x_2 / 2), 679, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "FECHA", CSng(26 + x_1 + x_2 + x_3 / 2), 682.5, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "FACTURA", CSng(26 + x_1 + x_2 + x_3 / 2), 676, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "PEDIDO", CSng(26 + x_1 + x_2 + x_3 + x_4 / 2), 679, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "ORDEN DEL", CSng(26 + x_1 + x_2 + x_3 + x_4 + x_5 / 2), 682.5, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "CLIENTE", CSng(26 + x_1 + x_2 + x_3 + x_4 + x_5 / 2), 676, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "AGENTE", CSng(26 + x_1 + x_2 + x_3 + x_4 + x_5 + x_6 / 2), 679, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "CONDICIONES DE PAGO", CSng(26 + x_1 + x_2 + x_3 + x_4 + x_5 + x_6 + x_7 / 2), 679, 0)

        'fila 2
        cb.SetFontAndSize(bf_norm, 8)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "CLIENTE:  " & registro.Item("R_nombre").ToString.ToUpper & "  R.F.C.:" & registro.Item("R_rfc").ToString.ToUpper, 36, 645.5, 0)

        'quien embarca 
        If consignatario = True Then
            cb.SetFontAndSize(bf_norm, 8)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "EMBARCAR:", 36, 605, 0)
        End If

        'notas
        If notas = True Then
            cb.SetFontAndSize(bf_norm, 8)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "ANOTACIONES DE FACTURA:", 36, CSng(empiezaPartidas - 13.5), 0)
        End If

        cb.ResetRGBColorFill()


        'rectangulos
        'RECTANGULOS DE DATOS        
        cb.SetFontAndSize(bf_bol, 7)
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, registro.Item("E_UF_municipio").ToString & ", " & registro.Item("E_UF_estado").ToString, CSng(26 + x_1 / 2 + x_2 / 2), 663.5, 0)

        cb.SetFontAndSize(bf_bol, 7)
        ' The date is parsed from its string form and printed twice in the same cell: date on top
        ' (y 667), time below (y 660). A DBNull date leaves the cell empty.
        If Not IsDBNull(registro.Item("fecha")) Then cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, Format(CDate(registro.Item("fecha").ToString), "MMM.dd.yyyy").ToUpper, CSng(26 + x_1 + x_2 + x_3 / 2), 667, 0)
        If Not IsDBNull(registro.Item("fecha")) Then cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, Format(CDate(registro.Item("fecha").ToString), "HH:mm:ss").ToUpper, CSng(26 + x_1 + x_2 + x_3 / 2), 660, 0)

        cb.SetFontAndSize(bf_bol, 8)
        If Not IsDBNull(registro.Item("addNumped")) Then cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, registro.Item("addNumped").ToString, CSng(26 + x_1 + x_2 + x_3 + x_4 / 2), 663, 0)

        If Not IsDBNull(registro.Item("addOrdcli")) Then cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, registro.Item("addOrdcli").ToString, CSng(26 + x_1 + x_2 + x_3 + x_4 + x_5 / 2), 663, 0)

        If Not IsDBNull(registro.Item("addAgteVta")) Then cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, registro.Item("addAgteVta").ToString, CSng(26 + x_1 + x_2 + x_3 + x_4 + x_5 + x_6 / 2), 663, 0)

        If Not IsDBNull(registro.Item("condicionesDePago")) Then cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, registro.Item("condicionesDePago").ToString, CSng(26 + x_1 + x_2 + x_3 + x_4 + x_5 + x_6 + x_7 / 2), 663, 0)


        cb.EndText()


        Dim columna As New ColumnText(cb)
        Dim TituloTipoFont As New Font(bf_bol, 8.0F, Font.NORMAL)
        Dim TextoFont As New Font(bf_norm, 7.0F, Font.NORMAL)
        Dim TextoEfos As New Font(bf_bol, 6.0F, Font.NORMAL)
        Dim TextoEfos_normal As New Font(bf_norm, 6.0F, Font.NORMAL)
        Dim TituloVenta As New Font(bf_bol, 11.0F, Font.ITALIC)
        Dim TituloVentaFisica As New Font(bf_bol, 10.0F, Font.ITALIC)
        Dim datosFiscales As New Font(bf_bol, 10.0F, Font.NORMAL)
        Dim tituloDoc As New Font(bf_bol, 12.0F, Font.ITALIC)
        Dim RazonSocial As New Font(bf_norm, 9.0F, Font.NORMAL)
        Dim variable As New Font(bf_bol, 9.0F, Font.ITALIC)
        Dim variableTexto As New Font(bf_norm, 8.0F, Font.NORMAL)
        Dim variableTexto2 As New Font(bf_norm, 6.0F, Font.NORMAL)
        Dim texto As String = ""

        ' This column sits just under the number box (690 to 737.6). It gets certificate data,
        ' approval number and year, a blank line, then either the credit-note number or the
        ' original sale number, and finally the client number.
        columna.SetSimpleColumn(400, 690, 580, 737.6, 8, Element.ALIGN_CENTER)
        texto = "No. CERTIFICADO: " & registro.Item("noCertificado").ToString & ControlChars.Lf
        texto = texto & "No. APROBACIÓN: " & registro.Item("noAprobacion").ToString & "  AÑO: " & registro.Item("anoAprobacion").ToString & ControlChars.Lf & ControlChars.Lf
        If Not registro.Item("nCredito").ToString = "0" Then
            texto = texto & "NC: " & registro.Item("nCredito").ToString & ControlChars.Lf
        Else
            texto = texto & "Venta: " & registro.Item("ventaOriginal").ToString & ControlChars.Lf
        End If

        texto = texto & "Cliente: " & registro.Item("addNumcli").ToString

        columna.AddText(New Phrase(0, texto, TextoFont))
        columna.Go()

        cb.SetRGBColorFill(83, 44, 69)
        columna.SetSimpleColumn(26, 500, 580, 706, 10.5, Element.ALIGN_LEFT)
        texto = "AV. EJEMPLO No.100, COL. CENTRO. CIUDAD EJEMPLO, MEXICO. C.P. 00000. R.F.C.: XAXX010101000." & ControlChars.Lf
        columna.AddText(New Phrase(0, texto, TextoFont))
        columna.Go()
        cb.ResetRGBColorFill()

        'Cliente
        Dim direccion_V_A As String

        ' Column bounds match the 617.8 to 642.4 client box drawn above.
        columna.SetSimpleColumn(36, 617.8, 570, 643, 11, 0)
        ' The ", " before the colonia is added only when street or either house number is
        ' non-blank. For example, calle "Norte", noExterior "12", blank noInterior and colonia
        ' "Centro" give "Norte 12, Centro."
        If Trim(registro.Item("R_DM_calle").ToString) = "" And Trim(registro.Item("R_DM_noInterior").ToString) = "" And Trim(registro.Item("R_DM_noExterior").ToString) = "" Then
            direccion_V_A = ""
        Else
            direccion_V_A = ", "
        End If
        texto = Trim(Trim(registro.Item("R_DM_calle").ToString & " " & registro.Item("R_DM_noExterior").ToString & " " & registro.Item("R_DM_noInterior").ToString) & direccion_V_A & registro.Item("R_DM_colonia").ToString) & (".") & ControlChars.Lf
        ' The second address line follows the same rule: ", " only when localidad or municipio has
        ' text. Then estado, pais and the postal code follow.
        If Trim(registro.Item("R_DM_localidad").ToString) = "" And Trim(registro.Item("R_DM_municipio").ToString) = "" Then
            direccion_V_A = ""
        Else
            direccion_V_A = ", "
        End If
        texto = texto & Trim(registro.Item("R_DM_localidad").ToString & " " & registro.Item("R_DM_municipio").ToString) & direccion_V_A & Trim(registro.Item("R_DM_estado").ToString & ", " & registro.Item("R_DM_pais").ToString & ". C.P. " & registro.Item("R_DM_codigoPostal").ToString) & (".") & ControlChars.Lf
        columna.AddText(New Phrase(0, texto, RazonSocial))
        columna.Go()

        'Quien embarca
        If consignatario = True Then
            cb.ResetRGBColorFill()
            columna.SetSimpleColumn(36, 550, 580, 603.5, 11.5, Element.ALIGN_LEFT)
            ' Each of the four consignee lines becomes empty when its column is DBNull, but still
            ' ends with ".", so the column always prints four lines.
            If Not IsDBNull(registro.Item("addConsig1")) Then direccion_V_A = registro.Item("addConsig1").ToString Else direccion_V_A = ""
            texto = direccion_V_A & "." & ControlChars.Lf
            If Not IsDBNull(registro.Item("addConsig2")) Then direccion_V_A = registro.Item("addConsig2").ToString Else direccion_V_A = ""
            texto = texto & direccion_V_A & "." & ControlChars.Lf
            If Not IsDBNull(registro.Item("addConsig3")) Then direccion_V_A = registro.Item("addConsig3").ToString Else direccion_V_A = ""
            texto = texto & direccion_V_A & "." & ControlChars.Lf
            If Not IsDBNull(registro.Item("addConsig4")) Then direccion_V_A = registro.Item("addConsig4").ToString Else direccion_V_A = ""
            texto = texto & direccion_V_A & "."

            columna.AddText(New Phrase(0, texto, RazonSocial))
            columna.Go()
        End If

        'notas 
        If notas = True Then
            cb.ResetRGBColorFill()
            ' The column top is 16pt below the current empiezaPartidas, which is why
            ' empiezaPartidas is updated only after Go.
            columna.SetSimpleColumn(36, 10, 576, CSng(empiezaPartidas - 16), 9, Element.ALIGN_LEFT)

            If Not IsDBNull(registro.Item("addComDocCl")) Then
                columna.AddText(New Phrase(0, registro.Item("addComDocCl").ToString & ControlChars.Lf, variableTexto))
            End If

            If Not IsDBNull(registro.Item("addComDocZv")) Then
                columna.AddText(New Phrase(0, registro.Item("addComDocZv").ToString & ControlChars.Lf, variableTexto))
            End If

            If Not IsDBNull(registro.Item("addComDocUp")) Then
                columna.AddText(New Phrase(0, registro.Item("addComDocUp").ToString & ControlChars.Lf, variableTexto))
            End If

            columna.Go()

            empiezaPartidas = CInt(empiezaPartidas - 18.5 - Xnotas)

        End If

        'FILA 3
        'rectangulos
        cb.SetRGBColorStroke(41, 73, 106)
        ' A 1pt filled rule is drawn just under empiezaPartidas, and empiezaPartidas then drops
        ' 2pt below it.
        cb.SetRGBColorFill(41, 73, 106)
        y = 498.1 + Xconsignatario
        Dim h2 As Decimal = 1
        cb.SetLineWidth(0.5F)
        cb.Rectangle(26, CSng(empiezaPartidas - 1), 554, CSng(h2))
        cb.FillStroke()
        cb.ClosePathStroke()

        empiezaPartidas -= 2

    End Sub

    ''' <summary>
    ''' Footer layout is relative to the bottom margin and to the shared values co_y and sd_y (text
    ''' heights of the two boxes) and maxy (base y of the totals block). The column widths col1x to
    ''' col5x set horizontal positions.
    ''' </summary>
    Public Sub terminacion_mst(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)

        ' Agregamos la imagen extra a la terminación
        '**************************************************************
        Dim milogo As iTextSharp.text.Image
        Try
            ' If the image fails, the rest of the footer is still drawn without it.
            milogo = iTextSharp.text.Image.GetInstance(logoExtra)
            ' Scaled to 129.35 by 71.86 at y=33.5, the image tops out near y 105.4, under the
            ' boxes that begin at y=108.
            milogo.SetAbsolutePosition(26, 33.5)
            milogo.ScaleAbsolute(129.35, 71.86)
            doc_var.Add(milogo)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen extra en la ruta: " & logoExtra, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        cb.ClosePathStroke()
        cb.ResetRGBColorFill()
        cb.ResetRGBColorStroke()

        'rectangulos para cadena original y sello digital
        cb.SetLineWidth(0.6F)
        'CADENA ORIGINAL
        cb.Rectangle(26, 108, 554, co_y + 4)
        'SELLO
        cb.Rectangle(26, 117 + co_y + 4, 554, sd_y + 4)
        ' The cadena original box spans 108 up to 112+co_y. The seal box starts 9pt higher at
        ' 121+co_y and is sd_y+4 tall. For example, co_y=20 and sd_y=10 give boxes at 108 to 132
        ' and 141 to 155.
        cb.ClosePathStroke()

        cb.BeginText()

        Dim bf_bol As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, False)
        Dim bf_norm As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, False)
        Dim bf_bol_ang As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, False)
        Dim bf_ang As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA_OBLIQUE, BaseFont.CP1252, False)

        cb.SetFontAndSize(bf_bol, 6)
        'rectangulos tex sello digital y cadena original
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "SELLO DIGITAL.", 28, 108 + co_y + 4 + 9 + sd_y + 4 + 2, 0)
        ' Each label sits 2pt above the top of its box, in the 9pt gap or above the seal box. With
        ' co_y=20 and sd_y=10 the labels land at y 134 and 157.
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "CADENA ORIGINAL.", 28, 108 + co_y + 4 + 2, 0)

        'texto totales 
        cb.SetRGBColorFill(83, 44, 69)
        cb.SetFontAndSize(bf_ang, 9)
        ' Labels are right-aligned 15pt past the middle of column 4. Rows are stacked 10pt apart:
        ' subtotal at maxy+24, tax at maxy+14 and total at maxy+4.
        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "SUB TOTAL:  $", 26 + col1x + col2x + col3x + col4x / 2 + 15, maxy + 24, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "I.V.A.:  $", 26 + col1x + col2x + col3x + col4x / 2 + 15, maxy + 14, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "TOTAL:  $", 26 + col1x + col2x + col3x + col4x / 2 + 15, maxy + 4, 0)

        'totales
        cb.ResetRGBColorFill()
        cb.SetFontAndSize(bf_norm, 7)
        ' The piece count and its "PZS" caption are centered over column 3, above the money rows.
        If Not IsDBNull(registro.Item("addTcanfac")) Then cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "PZS", 26 + col1x + col2x + col3x / 2, maxy + 45, 0)
        If Not IsDBNull(registro.Item("addTcanfac")) Then cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, registro.Item("addTcanfac").ToString, 26 + col1x + col2x + col3x / 2, maxy + 39, 0)


        cb.SetFontAndSize(bf_norm, 9)
        ' Amounts are right-aligned 3pt inside the right edge of column 5 on the same rows as
        ' their labels. The format string's leading space is kept in the output.
        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("subTotal").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 24, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("I_totalImpuestosTrasladados").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 14, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(CDec(registro.Item("total").ToString), " #,##0.00"), 26 + col1x + col2x + col3x + col4x + col5x - 3, maxy + 4, 0)

        cb.EndText()

        '08
        Dim columna As New ColumnText(cb)

        Dim TituloTipoFont As New Font(bf_bol, 6.0F, Font.NORMAL)
        Dim TextoFont As New Font(bf_norm, 6.0F, Font.NORMAL)
        Dim TextoFont2 As New Font(bf_norm, 5.0F, Font.NORMAL)

        Dim tituloDoc As New Font(bf_bol, 7.0F, Font.NORMAL)
        Dim datosFiscales As New Font(bf_norm, 7.0F, Font.NORMAL)
        Dim Tdatos As New Font(bf_norm, 9.0F, Font.ITALIC)
        Dim variable As New Font(bf_norm, 8.0F, Font.ITALIC)
        Dim RazonSocial As New Font(bf_norm, 10.0F, Font.ITALIC)
        Dim datosAtraves As New Font(bf_norm, 11.0F, Font.NORMAL)
        Dim texto As String = ""

        ''COLUMNA 02

        columna.SetSimpleColumn(180, 10, 580, 103, 14, Element.ALIGN_LEFT)

        texto = "contacto@proveedor.example" & ControlChars.Lf
        texto = texto & "www.proveedor.example" & ControlChars.Lf
        texto = texto & "Oficina: (000) 000-0000." & ControlChars.Lf
        texto = texto & "Celular: (000) 000-0001." & ControlChars.Lf

        columna.AddText(New Phrase(0, texto, datosAtraves))
        columna.Go()

        'CADENA ORIGINAL 
        columna.SetSimpleColumn(30, 108, 576, 108 + co_y + 3, 6, Element.ALIGN_LEFT)
        Dim datos As String
        Dim datos2 As String
        datos = registro.Item("cadenaOriginal").ToString
        ' The cadena original is fed to one column in chunks. Each Go continues from where the
        ' previous chunk stopped. A 2500-character string goes out as 999, 999, then the remaining
        ' 502. A string of exactly 1000 characters is added in a single chunk.
        While datos.Length > 1000
            datos2 = datos.Substring(0, 999)
            datos = datos.Substring(999)
            columna.AddText(New Phrase(0, datos2, TextoFont2))
            columna.Go()
        End While
        columna.AddText(New Phrase(0, datos, TextoFont2))
        columna.Go()

        'SELLO DIGITAL
        columna.SetSimpleColumn(30, 108, 576, 108 + co_y + 4 + 9 + sd_y + 3, 5, Element.ALIGN_LEFT)
        columna.AddText(New Phrase(0, registro.Item("sello").ToString, TextoFont2))
        columna.Go()

        'COLUMNA 03
        cb.ResetRGBColorFill()

        ' The amount in words spans columns 1 to 5 with its top at maxy+34. The leading line feed
        ' pushes the first line down one line.
        columna.SetSimpleColumn(26, 108, 26 + col1x + col2x + col3x + col4x + col5x, maxy + 34, 9.5, Element.ALIGN_LEFT)
        texto = ControlChars.Lf
        ' Only MXN (compared in upper case) omits the exchange rate. Any other currency with a
        ' non-null rate adds a line formatted with two integer and five decimal digits, e.g. 17.5
        ' shows as "17.50000" and 5.25 as "05.25000".
        If registro.Item("addcurrency").ToString.ToUpper = "MXN" Then
            texto = texto & registro.Item("totalLetra").ToString
        ElseIf Not IsDBNull(registro.Item("addcurrencyFunction")) Then
            texto = texto & registro.Item("totalLetra").ToString & ControlChars.Lf & "TIPO DE CAMBIO: " & Format(registro.Item("addcurrencyFunction"), "#00.00000")
        Else
            texto = texto & registro.Item("totalLetra").ToString
        End If

        columna.AddText(New Phrase(0, texto, variable))
        columna.Go()

    End Sub



End Module
