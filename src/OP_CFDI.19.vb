' Draws the header of a quote or order PDF page and can also run as a measuring pass. Client (R_)
' and issuer (E_) address blocks are laid out side by side with cttexto, and the lower of the two
' column ends, Ym2, sets where everything below is placed. When calcula is True, the routine only
' derives Tencabezado, the y where the detail section may start, and returns. Otherwise it goes on
' to draw the logo, the document-number box, the optional extra-field boxes, the column frames and
' the vertical side notes on the shared PdfContentByte.
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module OP_CFDI


    ''' <summary>
    ''' Coordinates are PDF points measured up from the bottom of the page, so a smaller Y is lower.
    ''' Ym2 must be computed the same way in both passes for Tencabezado to match what is drawn.
    ''' </summary>
    Public Sub encabezado_base_CFD_cotiza(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal calcula As Boolean)
        Dim Y As Single
        'obtener las anchuras de saltos de renglón
        Dim salto1 As Decimal = 67
        Dim salto2 As Decimal = 67
        Dim salto3 As Decimal = 67
        Dim salto4 As Decimal = 88
        Dim salto5 As Decimal = 73
        Dim salto6 As Decimal = 44
        'calcular la parte fija restante
        Dim parteFija As Decimal = ((((((554 - salto1) - salto2) - salto3) - salto4) - salto5) - salto6)
        Dim EnLinea As Boolean = False
        Dim bf As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, False)
        Dim bf_n As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, False)
        Dim bf_b As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, False)
        ' Fonts are created on every call. Helvetica bold, regular and bold-oblique are encoded as
        ' CP1252, so accented labels such as "Dirección" and "COTIZACIÓN" render.
        Dim ft As New Font(bf, 8, Font.NORMAL)
        Dim ft_n As New Font(bf_n, 7, Font.NORMAL)
        Dim ft_n_2 As New Font(bf_n, 6.5, Font.NORMAL)
        Dim ft_b_2 As New Font(bf, 6, Font.NORMAL)
        Dim ft_n_3 As New Font(bf_n, 6, Font.NORMAL)
        Dim ft_titulo As New Font(bf, 11, Font.NORMAL Or Font.ITALIC)
        Dim ft_titulo_doc As New Font(bf, 10, Font.NORMAL Or Font.ITALIC)
        Dim ft_titulo_2 As New Font(bf, 10, Font.NORMAL)
        Dim ft_titulo_grande As New Font(bf, 12, Font.NORMAL Or Font.ITALIC)
        Dim ft_txt As New Font(bf_n, 9, Font.NORMAL)
        Dim ft_txt_titulo As New Font(bf, 9, Font.NORMAL Or Font.ITALIC)
        Dim ft_txt_titulo_2 As New Font(bf_n, 8, Font.NORMAL)
        'iniciamos el objeto de la clase columntext
        Dim ct_var As New ColumnText(cb)
        '----
        'se crean las cajas de texto de la tabla de datos del Receptor y Emisor
        Dim Ym As Single = 680

        ' Each value call returns the y used as the top of the next row. Label calls discard that
        ' result, so label and value share a row: labels go at x 36, values at x 86, wrapping
        ' before 296.
        Y = cttexto(ct_var, 36, Ym - 70, 296, Ym - 6, 12.5, "izq", ft_titulo_2, calcula, registro("R_nombre").ToString + vbLf)
        Y = Y - 2
        cttexto(ct_var, 36, Y - 70, 296, Y, 10, "izq", ft_txt_titulo_2, calcula, "R.F.C.:")
        Y = cttexto(ct_var, 86, Y - 70, 296, Y, 10, "izq", ft, calcula, registro("R_rfc").ToString + vbLf)
        cttexto(ct_var, 36, Y - 70, 296, Y, 10, "izq", ft_txt_titulo_2, calcula, "Dirección:")
        Y = cttexto(ct_var, 86, Y - 70, 296, Y, 10, "izq", ft, calcula, registro("R_DM_calle").ToString + " " + registro("R_DM_noExterior").ToString + " " + registro("R_DM_noInterior").ToString + vbLf)
        cttexto(ct_var, 36, Y - 70, 296, Y, 10, "izq", ft_txt_titulo_2, calcula, "Colonia:")
        Y = cttexto(ct_var, 86, Y - 70, 296, Y, 10, "izq", ft, calcula, registro("R_DM_colonia").ToString + vbLf)
        cttexto(ct_var, 36, Y - 70, 296, Y, 10, "izq", ft_txt_titulo_2, calcula, "Localidad:")
        Y = cttexto(ct_var, 86, Y - 70, 296, Y, 10, "izq", ft, calcula, registro("R_DM_localidad").ToString + vbLf)
        cttexto(ct_var, 36, Y - 70, 296, Y, 10, "izq", ft_txt_titulo_2, calcula, "Municipio:")
        Y = cttexto(ct_var, 86, Y - 70, 296, Y, 10, "izq", ft, calcula, registro("R_DM_municipio").ToString + vbLf)
        cttexto(ct_var, 36, Y - 70, 296, Y, 10, "izq", ft_txt_titulo_2, calcula, "Estado:")
        Y = cttexto(ct_var, 86, Y - 70, 296, Y, 10, "izq", ft, calcula, registro("R_DM_estado").ToString + vbLf)
        cttexto(ct_var, 36, Y - 70, 296, Y, 10, "izq", ft_txt_titulo_2, calcula, "C.P. / País:")
        Y = cttexto(ct_var, 86, Y - 70, 296, Y, 10, "izq", ft, calcula, registro("R_DM_codigoPostal").ToString + " / " + registro("R_DM_pais").ToString + vbLf)
        ' Keeps where the client column ended before Y is reused for the issuer column.
        Dim Ym2 As Single = Y
        ' The issuer column mirrors the client one, 284 points to the right: labels at x 320,
        ' values at x 370, wrapping before 580.
        Y = cttexto(ct_var, 320, Ym - 70, 580, Ym - 6, 12.5, "izq", ft_titulo_2, calcula, registro("E_nombre").ToString + vbLf)
        Y = Y - 2
        cttexto(ct_var, 320, Y - 70, 580, Y, 10, "izq", ft_txt_titulo_2, calcula, "R.F.C.:")
        Y = cttexto(ct_var, 370, Y - 70, 580, Y, 10, "izq", ft, calcula, registro("E_rfc").ToString + vbLf)
        cttexto(ct_var, 320, Y - 70, 580, Y, 10, "izq", ft_txt_titulo_2, calcula, "Dirección:")
        Y = cttexto(ct_var, 370, Y - 70, 580, Y, 10, "izq", ft, calcula, registro("E_UF_calle").ToString + " " + registro("E_UF_noExterior").ToString + " " + registro("E_UF_noInterior").ToString + vbLf)
        cttexto(ct_var, 320, Y - 70, 580, Y, 10, "izq", ft_txt_titulo_2, calcula, "Colonia:")
        Y = cttexto(ct_var, 370, Y - 70, 580, Y, 10, "izq", ft, calcula, registro("E_UF_colonia").ToString + vbLf)
        cttexto(ct_var, 320, Y - 70, 580, Y, 10, "izq", ft_txt_titulo_2, calcula, "Localidad:")
        Y = cttexto(ct_var, 370, Y - 70, 580, Y, 10, "izq", ft, calcula, registro("E_UF_localidad").ToString + vbLf)
        cttexto(ct_var, 320, Y - 70, 580, Y, 10, "izq", ft_txt_titulo_2, calcula, "Municipio:")
        Y = cttexto(ct_var, 370, Y - 70, 580, Y, 10, "izq", ft, calcula, registro("E_UF_municipio").ToString + vbLf)
        cttexto(ct_var, 320, Y - 70, 580, Y, 10, "izq", ft_txt_titulo_2, calcula, "Estado:")
        Y = cttexto(ct_var, 370, Y - 70, 580, Y, 10, "izq", ft, calcula, registro("E_UF_estado").ToString + vbLf)
        cttexto(ct_var, 320, Y - 70, 580, Y, 10, "izq", ft_txt_titulo_2, calcula, "C.P. / País:")
        Y = cttexto(ct_var, 370, Y - 70, 580, Y, 10, "izq", ft, calcula, registro("E_UF_codigoPostal").ToString + " / " + registro("E_UF_pais").ToString + vbLf)

        'verificamos cual de los cuadros de texto es menor
        If Y < Ym2 Then
            Ym2 = Y
        End If

        Ym2 = Ym2 - 3
        '---encabezado---
        If calcula Then
            'aqui obtener el valor que tendra el encabezado para capturarlo en General
            'y poder calcular donde empieza el detalle
            If empresa.Sucursal.add_numcli = True Or empresa.Sucursal.add_ordcli = True Or empresa.Sucursal.add_conpag = True Then
                Tencabezado = Ym2 - 8 - 24
            Else
                Tencabezado = Ym2 - 8
            End If
            ' Leaving here means the measuring pass draws no logo, boxes or frames.
            Exit Sub
        Else
            'se debe de colocar esto para que no lo ponga al final del documento
            Try
                ' The logo is placed at an absolute position and scaled to 348.82 x 92, so it
                ' covers y 692 to 784 in the top-left corner. If it fails to load, only a warning
                ' is shown and the rest of the header is still drawn.
                Dim logotipo As Image = Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_logotipo)))
                logotipo.setAbsolutePosition(27, 692)
                logotipo.scaleAbsolute(348.82, 92)
                doc_var.add(logotipo)
            Catch ex As Exception
                MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & empresa.Sucursal.logo_Empresa, MsgBoxStyle.Exclamation, nombrePrograma)
            End Try
        End If
        '------------------------------------------------------------
        'se crean 3 cuadros de titulos CLIENTE | CODIGO DE MARKETING| CONDICIONES DE PAGO 
        Dim añale As Integer = 0
        'rectangulo
        cb.setLineWidth(2)
        cb.setRGBColorStroke(83, 44, 69)
        cb.rectangle(380, 738.98, 200, 45.35)
        cb.closePathStroke()
        ' añale is the running x cursor for the optional boxes. Each enabled box starts where the
        ' previous one ended, in the order numcli, ordcli, conpag. With widths 80 and 100, the
        ' second box starts at 106 and the third at 206.
        añale = 26
        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(41, 73, 106)
        cb.setLineWidth(0.5)
        If empresa.Sucursal.add_numcli Then
            cb.setRGBColorStroke(41, 73, 106)
            cb.setRGBColorFill(41, 73, 106)
            cb.setLineWidth(0.5)

            ' Each optional box is two 11-point cells. The upper one is filled and holds the white
            ' title, the lower one is outlined and holds the black value. Alignment 1 centres both
            ' texts horizontally in the cell.
            cb.rectangle(añale, Ym2 - 2 - 14, empresa.Sucursal.add_numcli_ancho, 11)
            cb.fillStroke()
            cb.rectangle(añale, Ym2 - 2 - 25, empresa.Sucursal.add_numcli_ancho, 11)
            cb.closePathStroke()

            cb.setRGBColorFill(255, 255, 255)
            cb.beginText()
            cb.setFontAndSize(bf_b, 7)
            cb.showTextAligned(1, empresa.Sucursal.add_numcli_titulo, añale + (empresa.Sucursal.add_numcli_ancho / 2), Ym2 - 2 - 11, 0)

            cb.setRGBColorFill(0, 0, 0)
            cb.showTextAligned(1, registro("addNumcli").ToString, añale + (empresa.Sucursal.add_numcli_ancho / 2), Ym2 - 2 - 22, 0)

            añale = añale + empresa.Sucursal.add_numcli_ancho
            cb.endText()
        End If
        ' Same layout as the box above, for the addOrdcli column.
        If empresa.Sucursal.add_ordcli Then
            cb.setRGBColorStroke(41, 73, 106)
            cb.setRGBColorFill(41, 73, 106)
            cb.setLineWidth(0.5)

            cb.rectangle(añale, Ym2 - 2 - 14, empresa.Sucursal.add_ordcli_ancho, 11)
            cb.fillStroke()
            cb.rectangle(añale, Ym2 - 2 - 25, empresa.Sucursal.add_ordcli_ancho, 11)
            cb.closePathStroke()

            cb.setRGBColorFill(255, 255, 255)
            cb.beginText()
            cb.setFontAndSize(bf_b, 7)
            cb.showTextAligned(1, empresa.Sucursal.add_ordcli_titulo, añale + (empresa.Sucursal.add_ordcli_ancho / 2), Ym2 - 2 - 11, 0)

            cb.setRGBColorFill(0, 0, 0)
            cb.showTextAligned(1, registro("addOrdcli").ToString, añale + (empresa.Sucursal.add_ordcli_ancho / 2), Ym2 - 2 - 22, 0)

            añale = añale + empresa.Sucursal.add_ordcli_ancho
            cb.endText()
        End If
        ' Same layout again, showing the condicionesDePago column.
        If empresa.Sucursal.add_conpag Then
            cb.setRGBColorStroke(41, 73, 106)
            cb.setRGBColorFill(41, 73, 106)
            cb.setLineWidth(0.5)

            cb.rectangle(añale, Ym2 - 2 - 14, empresa.Sucursal.add_conpag_ancho, 11)
            cb.fillStroke()
            cb.rectangle(añale, Ym2 - 2 - 25, empresa.Sucursal.add_conpag_ancho, 11)
            cb.closePathStroke()

            cb.setRGBColorFill(255, 255, 255)
            cb.beginText()
            cb.setFontAndSize(bf_b, 7)
            cb.showTextAligned(1, empresa.Sucursal.add_conpag_titulo, añale + (empresa.Sucursal.add_conpag_ancho / 2), Ym2 - 2 - 11, 0)

            cb.setRGBColorFill(0, 0, 0)
            cb.showTextAligned(1, registro("condicionesDePago").ToString, añale + (empresa.Sucursal.add_conpag_ancho / 2), Ym2 - 2 - 22, 0)

            añale = añale + empresa.Sucursal.add_conpag_ancho
            cb.endText()
        End If
        '-------
        'se crea el tipo de comprobante, la serie y folio, y la fecha
        cb.beginText()
        cb.resetRGBColorFill()
        ' Only a sello of exactly "COTIZACIÓN" selects the quote wording. Any other value,
        ' including empty, gets the order wording.
        If registro("sello").ToString = "COTIZACIÓN" Then
            cbtexto(cb, 41, 73, 106, bf, 7, "cen", 479.7, 773.2, 0, "COTIZACIÓN DIGITAL")
        Else
            cbtexto(cb, 41, 73, 106, bf, 7, "cen", 479.7, 773.2, 0, "PEDIDO DIGITAL")
        End If
        cbtexto(cb, 41, 73, 106, bf, 16, "cen", 479.7, 757, 0, registro("serie").ToString + " " + registro("folio").ToString)
        ' The date string must parse with CDate, or this line throws. The month abbreviation
        ' follows the current culture and is then upper-cased.
        cbtexto(cb, 41, 73, 106, bf, 12, "cen", 479.7, 742.8, 0, "Fecha: " & Format(CDate(registro("fecha").ToString), "dd-MMM-yyyy").ToUpper & " " & Format(CDate(registro("fecha").ToString), "HH:mm:ss").ToUpper)
        cb.resetRGBColorFill()
        cb.endText()

        ' Starts the column just under the number frame. Because the text begins with a line feed,
        ' its first line is left blank before "Expedido en".
        ct_var.setSimpleColumn(380, 600, 580, 736.8, 7, Element.ALIGN_CENTER)
        Dim p As String = vbLf & "Expedido en: " & registro("LugarExpedicion").ToString & vbLf
        ct_var.addText(New Phrase(0, p, ft_n_2))
        ct_var.go()

        '---columna titulo
        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(41, 73, 106)
        cb.setLineWidth(0.5)
        ' Short 30-point rules at the top-left corner of each column frame.
        cb.rectangle(26, Ym, 30, 0.5)
        cb.rectangle(310, Ym, 30, 0.5)

        ' Title tabs span Ym - 7 to Ym + 7. The right tab is 101 wide for "COTIZACIÓN DE" and 74
        ' wide for the shorter "PEDIDO DE".
        cb.rectangle(56, Ym - 7, 100, 14)
        If registro("sello").ToString = "COTIZACIÓN" Then
            cb.rectangle(340, Ym - 7, 101, 14)
        Else
            cb.rectangle(340, Ym - 7, 74, 14)
        End If
        ' Left edges and bottom lines of both frames run from Ym down to Ym2, so each frame closes
        ' under the longer column.
        cb.rectangle(26, Ym2, 0.5, Ym - Ym2)
        cb.rectangle(310, Ym2, 0.5, Ym - Ym2)
        cb.rectangle(26, Ym2, 270, 0.5)
        cb.rectangle(310, Ym2, 270, 0.5)
        ' All frame pieces are queued as one path and filled together in the dark blue set above.
        cb.fillStroke()
        cb.closePathStroke()
        cb.beginText()

        ' White text baselines at Ym - 4 sit inside the 14-point tabs.
        cbtexto(cb, 255, 255, 255, bf, 11, "izq", 62, Ym - 4, 0, "EN ATENCIÓN A")
        If registro("sello").ToString = "COTIZACIÓN" Then
            cbtexto(cb, 255, 255, 255, bf, 11, "izq", 346, Ym - 4, 0, "COTIZACIÓN DE")
        Else
            cbtexto(cb, 255, 255, 255, bf, 11, "izq", 346, Ym - 4, 0, "PEDIDO DE")
        End If
        cb.resetRGBColorFill()
        cb.endText()
        '-------
        'se crea el mensaje de pie de documento
        cb.beginText()
        ' Both notes get 90 as the angle argument and are placed at x 587 and x 22, so they run
        ' vertically along the right and left page edges, centred at y 390.
        cbtexto(cb, 0, 0, 0, bf_n, 5, "cen", 587, 390, 90, "DOCUMENTO GENERADO CON SOFTWARE DE EMPRESA EJEMPLO, S.A. DE C.V.  www.softejemplo.example")
        cbtexto(cb, 0, 0, 0, bf_n, 5, "cen", 22, 390, 90, "PUEDE SOLICITAR EL ENVIO POR CORREO ELECTRÓNICO DEL PRESENTE DOCUMENTO.")
        cb.endText()
        '------------------------------------------------------------
    End Sub

End Module
