' Draws the header of a quote or order PDF page with iTextSharp, from one DataRow that holds both
' parties' fiscal data, the series, folio, date and optional customer fields. One routine runs in
' two modes chosen by calcula. In both modes it lays out the two address blocks through cttexto to
' find how far down they reach. With calcula set it stops there and stores the header's bottom
' edge in Tencabezado. Otherwise it also paints the logo, the title frame, the optional field
' boxes, the labelled band and the side notes, all at absolute PDF points measured from the
' bottom-left corner.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.Windows.Forms.OpenFileDialog
Imports opensslkey
Imports System.Net.Mail
Imports System.Text.Encoding
Imports System.Math

Partial Module OP_CFDI

    ''' <summary>
    ''' registro must carry every column read on the path taken (R_*, E_*, serie, folio, fecha,
    ''' sello, LugarExpedicion and, when their boxes are enabled, addNumcli, addOrdcli and
    ''' condicionesDePago), since indexing a DataRow by an absent column name throws. doc_var only
    ''' receives the logo; every other mark goes through cb.
    ''' </summary>
    Sub encabezado_base_CFDi_cotiza(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal calcula As Boolean)
        Dim tY As Single
        Dim tX As Single


        ' Column widths for item rows; with these values tamano_dest works out to 554 −
        ' (67+67+67+88+73+44) = 554 − 406 = 148 points.
        Dim largo_cantidad As Decimal = 67
        Dim largo_unidad As Decimal = 67
        Dim largo_servicio As Decimal = 67
        Dim largo_descripcion As Decimal = 88
        Dim largo_precio_unitario As Decimal = 73
        Dim largo_Importe As Decimal = 44

        Dim tamano_dest As Decimal = _
        554 - largo_cantidad - largo_unidad - largo_servicio - largo_descripcion - largo_precio_unitario - largo_Importe

        Dim FUENTE, FUENTE_R, FUENTE_OBLI As BaseFont
        Dim uso_BD As Boolean

        uso_BD = False


        ' Built-in Helvetica faces in the CP1252 encoding, not embedded, so accented labels such
        ' as Dirección are shown with the viewer's standard fonts.
        FUENTE = BaseFont.createFont("Helvetica-Bold", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        FUENTE_R = BaseFont.createFont("Helvetica", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        FUENTE_OBLI = BaseFont.createFont("Helvetica-BoldOblique", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        '************************** T E X T O ****************************************************

        Dim texto_8_N As New Font(FUENTE, 8, Font.NORMAL)
        Dim texto_7_N As New Font(FUENTE_R, 7, Font.NORMAL)
        Dim texto_6_5_N As New Font(FUENTE_R, 6.5, Font.NORMAL)
        Dim texto_6_B As New Font(FUENTE, 6, Font.NORMAL)
        Dim texto_6_N As New Font(FUENTE_R, 6, Font.NORMAL)

        Dim texto_11_B_U As New Font(FUENTE, 11, Font.ITALIC)
        Dim texto_10_B_U As New Font(FUENTE, 10, Font.ITALIC)

        '---------------------------------------------------------------
        Dim texto_10_N As New Font(FUENTE, 10, Font.NORMAL)
        Dim texto_12_B_U As New Font(FUENTE, 12, Font.ITALIC)


        Dim texto_9_N As New Font(FUENTE_R, 9, Font.NORMAL)
        Dim texto_9_B As New Font(FUENTE, 9, Font.ITALIC)
        Dim texto_8_N_cot As New Font(FUENTE_R, 8, Font.NORMAL)


        Dim Tcolumna As ColumnText
        Dim textoExpedido As String
        Dim saltos_renglones As Integer

        Dim unImage As Image


        '#TituloEncabezado#'
        tY = 680

        '#DatosFiscalesEmisor_receptor#'

        Tcolumna = New ColumnText(cb)

        saltos_renglones = 0

        ' First left-block line is the recipient name at 10pt with 12.5 leading, boxed between x
        ' 36 and 296 and starting 6 points below the band top at 680; cttexto receives calcula and
        ' the value it returns becomes the next line's top, so every field stacks under the
        ' previous one whatever its wrapped height.
        tY = cttexto(Tcolumna, 36, tY - 70, 296, tY - 6, 12.5, "izq", texto_10_N, calcula, registro("R_nombre").ToString & vbLf)
        ' A 2-point gap separates the name from the detail lines.
        tY = tY - 2

        ' Each field is a pair: the label at x 36 with its return value discarded, then the value
        ' at x 86 on the same top, whose return advances tY, so a value that wraps pushes the next
        ' pair down.
        cttexto(Tcolumna, 36, tY - 70, 296, tY, 10, "izq", texto_8_N_cot, calcula, "R.F.C.:")
        tY = cttexto(Tcolumna, 86, tY - 70, 296, tY, 10, "izq", texto_8_N, calcula, registro("R_rfc").ToString & vbLf)

        cttexto(Tcolumna, 36, tY - 70, 296, tY, 10, "izq", texto_8_N_cot, calcula, "Dirección:")
        tY = cttexto(Tcolumna, 86, tY - 70, 296, tY, 10, "izq", texto_8_N, calcula, registro("R_DM_calle").ToString & " " & registro("R_DM_noExterior").ToString & " " & registro("R_DM_noInterior").ToString & vbLf)

        cttexto(Tcolumna, 36, tY - 70, 296, tY, 10, "izq", texto_8_N_cot, calcula, "Colonia:")
        tY = cttexto(Tcolumna, 86, tY - 70, 296, tY, 10, "izq", texto_8_N, calcula, registro("R_DM_colonia").ToString & vbLf)

        cttexto(Tcolumna, 36, tY - 70, 296, tY, 10, "izq", texto_8_N_cot, calcula, "Localidad:")
        tY = cttexto(Tcolumna, 86, tY - 70, 296, tY, 10, "izq", texto_8_N, calcula, registro("R_DM_localidad").ToString & vbLf)

        cttexto(Tcolumna, 36, tY - 70, 296, tY, 10, "izq", texto_8_N_cot, calcula, "Municipio:")
        tY = cttexto(Tcolumna, 86, tY - 70, 296, tY, 10, "izq", texto_8_N, calcula, registro("R_DM_municipio").ToString & vbLf)

        cttexto(Tcolumna, 36, tY - 70, 296, tY, 10, "izq", texto_8_N_cot, calcula, "Estado:")
        tY = cttexto(Tcolumna, 86, tY - 70, 296, tY, 10, "izq", texto_8_N, calcula, registro("R_DM_estado").ToString & vbLf)

        cttexto(Tcolumna, 36, tY - 70, 296, tY, 10, "izq", texto_8_N_cot, calcula, "C.P. / País:")
        tY = cttexto(Tcolumna, 86, tY - 70, 296, tY, 10, "izq", texto_8_N, calcula, registro("R_DM_codigoPostal").ToString & " / " & registro("R_DM_pais").ToString & vbLf)
        ' tX keeps the left block's lowest point before tY is reused for the right block.
        tX = tY

        ' The issuer block starts again from the fixed top 680 rather than from tY, so both blocks
        ' align at the top; its labels sit at x 320 and values at x 370.
        tY = cttexto(Tcolumna, 320, 680 - 70, 580, 680 - 6, 12.5, "izq", texto_10_N, calcula, registro("E_nombre").ToString & vbLf)
        tY = tY - 2

        cttexto(Tcolumna, 320, tY - 70, 580, tY, 10, "izq", texto_8_N_cot, calcula, "R.F.C.:")
        tY = cttexto(Tcolumna, 370, tY - 70, 580, tY, 10, "izq", texto_8_N, calcula, registro("E_rfc").ToString & vbLf)

        cttexto(Tcolumna, 320, tY - 70, 580, tY, 10, "izq", texto_8_N_cot, calcula, "Dirección:")
        tY = cttexto(Tcolumna, _
        370, tY - 70, 580, tY, 10, "izq", texto_8_N, calcula, _
        registro("E_UF_calle").ToString & " " & registro("E_UF_noExterior").ToString & _
         " " & registro("E_UF_noInterior").ToString & vbLf)

        cttexto(Tcolumna, 320, tY - 70, 580, tY, 10, "izq", texto_8_N_cot, calcula, "Colonia:")
        tY = cttexto(Tcolumna, 370, tY - 70, 580, tY, 10, "izq", texto_8_N, calcula, registro("E_UF_colonia").ToString & vbLf)

        cttexto(Tcolumna, 320, tY - 70, 580, tY, 10, "izq", texto_8_N_cot, calcula, "Localidad:")
        tY = cttexto(Tcolumna, 370, tY - 70, 580, tY, 10, "izq", texto_8_N, calcula, registro("E_UF_localidad").ToString & vbLf)

        cttexto(Tcolumna, 320, tY - 70, 580, tY, 10, "izq", texto_8_N_cot, calcula, "Municipio:")
        tY = cttexto(Tcolumna, 370, tY - 70, 580, tY, 10, "izq", texto_8_N, calcula, registro("E_UF_municipio").ToString & vbLf)

        cttexto(Tcolumna, 320, tY - 70, 580, tY, 10, "izq", texto_8_N_cot, calcula, "Estado:")
        tY = cttexto(Tcolumna, 370, tY - 70, 580, tY, 10, "izq", texto_8_N, calcula, registro("E_UF_estado").ToString & vbLf)

        cttexto(Tcolumna, 320, tY - 70, 580, tY, 10, "izq", texto_8_N_cot, calcula, "C.P. / País:")
        tY = cttexto(Tcolumna, 370, tY - 70, 580, tY, 10, "izq", texto_8_N, calcula, registro("E_UF_codigoPostal").ToString & " / " & registro("E_UF_pais").ToString & vbLf)

        ' tX becomes the lower of the two block bottoms less 3 points, e.g. left ending at 590 and
        ' right at 584 gives 581; the frame rules and optional boxes below all hang from this
        ' value.
        If tY < tX Then
            tX = tY
        End If
        tX = tX - 3

        ' In the measuring mode nothing is drawn; Tencabezado gets the header's bottom edge, with
        ' 24 more points reserved when any optional box is enabled because those boxes reach down
        ' to tX − 27. With tX = 581 that is 549 with boxes or 573 without.
        If calcula = True Then
            If General.empresa.Sucursal.add_numcli _
            Or General.empresa.Sucursal.add_ordcli _
            Or General.empresa.Sucursal.add_conpag Then
                Tencabezado = tX - 8 - 24
            Else
                Tencabezado = tX - 8
            End If
        Else
            ' LOGOTIPO DE LA EMPRESA
            Try
                ' The logo file named by pdf_logotipo is loaded as a Bitmap, passed through
                ' imagenPNG and stretched to a fixed 348.82 × 92 box whose lower-left corner is at
                ' (27, 692); any failure only shows a warning and the rest of the header is still
                ' drawn.
                unImage = iTextSharp.text.Image.getInstance(imagenPNG(New Bitmap(General.empresa.Sucursal.pdf_logotipo))) 'pdf_logotipo
                unImage.setAbsolutePosition(27, 692) 'izquierda, abajo
                unImage.scaleAbsolute(348.82, 92)
                doc_var.add(unImage)
            Catch ex As Exception
                MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & General.empresa.Sucursal.logo_Empresa, MsgBoxStyle.Exclamation, General.nombrePrograma)
            End Try


            ' A 2-point frame 200 wide from x 380, reaching up to about 784.3, encloses the
            ' document title, series/folio and date.
            cb.setLineWidth(2.0F) ' dimension de borde
            cb.setRGBColorStroke(83, 44, 69)
            cb.rectangle(380, 738.98, 200, 45.35) 'izquierda, abajo, ancho, alto
            cb.closePathStroke()

            '------------------ T I T U L O ------------------------------------

            Dim izquierda As Integer
            ' izquierda is the running left edge for the optional boxes; each enabled box advances
            ' it by its configured width, so the boxes sit side by side from x 26 in the order
            ' customer number, order, payment conditions.
            izquierda = 26
            cb.setRGBColorStroke(41, 73, 106) 'de trazo
            cb.setRGBColorFill(41, 73, 106) 'de relleno
            cb.setLineWidth(0.5)


            If General.empresa.Sucursal.add_numcli Then
                cb.setRGBColorStroke(41, 73, 106) 'de trazo
                cb.setRGBColorFill(41, 73, 106) 'de relleno
                cb.setLineWidth(0.5)
                ' Each box is two 11-point rows: a filled title row from tX − 16 to tX − 5 with
                ' white text at tX − 13, and an outlined value row from tX − 27 to tX − 16 with
                ' black text at tX − 24, both centred (alignment 1) on the box's midpoint.
                cb.rectangle(izquierda, tX - 2 - 14, General.empresa.Sucursal.add_numcli_ancho, 11)
                cb.fillStroke() 'dibuja rectangulo relleno

                cb.rectangle(izquierda, tX - 2 - 25, General.empresa.Sucursal.add_numcli_ancho, 11)
                cb.closePathStroke()

                cb.setRGBColorFill(255, 255, 255) 'blanco
                cb.beginText()
                cb.setFontAndSize(FUENTE_OBLI, 7)
                cb.showTextAligned(1, General.empresa.Sucursal.add_numcli_titulo, izquierda + General.empresa.Sucursal.add_numcli_ancho / 2.0, tX - 2 - 11, 0)

                cb.setRGBColorFill(0, 0, 0) 'negro
                cb.showTextAligned(1, registro("addNumcli").ToString, izquierda + General.empresa.Sucursal.add_numcli_ancho / 2.0, tX - 2 - 22, 0)
                izquierda = izquierda + General.empresa.Sucursal.add_numcli_ancho
                cb.endText()

            End If


            ' Same layout as the customer-number box, fed by the order settings and the addOrdcli
            ' column.
            If General.empresa.Sucursal.add_ordcli Then
                cb.setRGBColorStroke(41, 73, 106) 'de trazo
                cb.setRGBColorFill(41, 73, 106) 'de relleno
                cb.setLineWidth(0.5)
                cb.rectangle(izquierda, tX - 2 - 14, General.empresa.Sucursal.add_ordcli_ancho, 11)
                cb.fillStroke() 'dibuja rectangulo relleno

                cb.rectangle(izquierda, tX - 2 - 25, General.empresa.Sucursal.add_ordcli_ancho, 11)
                cb.closePathStroke()

                cb.setRGBColorFill(255, 255, 255) 'blanco
                cb.beginText()
                cb.setFontAndSize(FUENTE_OBLI, 7)
                cb.showTextAligned(1, General.empresa.Sucursal.add_ordcli_titulo, izquierda + General.empresa.Sucursal.add_ordcli_ancho / 2.0, tX - 2 - 11, 0)

                cb.setRGBColorFill(0, 0, 0) 'negro
                cb.showTextAligned(1, registro("addOrdcli").ToString, izquierda + General.empresa.Sucursal.add_ordcli_ancho / 2.0, tX - 2 - 22, 0)
                izquierda = izquierda + General.empresa.Sucursal.add_ordcli_ancho
                cb.endText()

            End If


            ' Same layout again, fed by the payment-condition settings and the condicionesDePago
            ' column.
            If General.empresa.Sucursal.add_conpag Then
                cb.setRGBColorStroke(41, 73, 106) 'de trazo
                cb.setRGBColorFill(41, 73, 106) 'de relleno
                cb.setLineWidth(0.5)
                cb.rectangle(izquierda, tX - 2 - 14, General.empresa.Sucursal.add_conpag_ancho, 11)
                cb.fillStroke() 'dibuja rectangulo relleno

                cb.rectangle(izquierda, tX - 2 - 25, General.empresa.Sucursal.add_conpag_ancho, 11)
                cb.closePathStroke()

                cb.setRGBColorFill(255, 255, 255) 'blanco
                cb.beginText()
                cb.setFontAndSize(FUENTE_OBLI, 7)
                cb.showTextAligned(1, General.empresa.Sucursal.add_conpag_titulo, izquierda + General.empresa.Sucursal.add_conpag_ancho / 2.0, tX - 2 - 11, 0)

                cb.setRGBColorFill(0, 0, 0) 'negro
                cb.showTextAligned(1, registro("condicionesDePago").ToString, izquierda + General.empresa.Sucursal.add_conpag_ancho / 2.0, tX - 2 - 22, 0)

                izquierda = izquierda + General.empresa.Sucursal.add_conpag_ancho
                cb.endText()

            End If

            cb.beginText()
            cb.resetRGBColorFill()
            ' Any sello value other than exactly COTIZACIÓN is titled as an order; the same test
            ' later picks the band label and the tab width.
            If registro("sello").ToString = "COTIZACIÓN" Then
                cbtexto(cb, 41, 73, 106, FUENTE, 7, "cen", 479.7, 773.2, 0, "COTIZACIÓN DIGITAL")
            Else
                cbtexto(cb, 41, 73, 106, FUENTE, 7, "cen", 479.7, 773.2, 0, "PEDIDO DIGITAL")
            End If
            ' Series and folio, then the date, are centred at x 479.7, close to the frame's middle
            ' (380 + 200/2 = 480).
            cbtexto(cb, 41, 73, 106, FUENTE, 16, "cen", 479.7, 757, 0, registro("serie").ToString & " " & registro("folio").ToString)
            ' CDate parses the stored text with the current culture, and MMM gives that culture's
            ' month abbreviation, upper-cased; text that does not parse as a date raises an
            ' exception here.
            cbtexto(cb, 41, 73, 106, FUENTE, 12, "cen", 479.7, 742.8, 0, "Fecha: " & Format(CDate(registro("fecha").ToString), "dd-MMM-yyyy").ToUpper & _
            " " & _
            Format(CDate(registro("fecha").ToString), "HH:mm:ss").ToUpper)

            cb.resetRGBColorFill()
            cb.endText()

            ' The place of issue goes in a centred column just below the frame, which ends at
            ' 738.98; the leading vbLf puts a blank line before it.
            Tcolumna.setSimpleColumn(380, 600, 580, 736.8, 7, Element.ALIGN_CENTER)
            textoExpedido = vbLf & "Expedido en: " & registro("LugarExpedicion").ToString & vbLf
            Tcolumna.addText(New Phrase(0, textoExpedido, texto_6_5_N))
            Tcolumna.go()


            cb.setRGBColorStroke(41, 73, 106) 'de trazo
            cb.setRGBColorFill(41, 73, 106) 'de relleno
            cb.setLineWidth(0.5)

            'TOP DE LA FRANJA DE TITULO
            cb.rectangle(26, 680, 30, 0.5)
            cb.rectangle(310, 680, 30, 0.5)

            ' Tabs are filled 14-point rectangles from y 673 to 687, joined to the short 30-point
            ' rules at y 680 that start at x 26 and 310.
            cb.rectangle(56, 673, 100, 14)
            ' The right tab is 101 wide for COTIZACIÓN DE and 74 for the shorter PEDIDO DE.
            If registro("sello").ToString = "COTIZACIÓN" Then
                cb.rectangle(340, 673, 101, 14)
            Else
                cb.rectangle(340, 673, 74, 14)
            End If

            ' Side and bottom rules run from the band down to tX, so each block's frame stretches
            ' to the taller of the two blocks; every rectangle added since the colours were set is
            ' filled and stroked together by the one fillStroke.
            cb.rectangle(26, tX, 0.5, 680 - tX) 'izquierdo primer bloque
            cb.rectangle(310, tX, 0.5, 680 - tX) 'izquierdo segundo bloque

            cb.rectangle(26, tX, 270, 0.5) 'inferior primer bloque
            cb.rectangle(310, tX, 270, 0.5) 'inferior segundo bloque
            cb.fillStroke() 'dibuja rectangulo relleno

            '#EnAtencionA#
            cb.closePathStroke()
            cb.beginText()

            ' White labels at y 676 land inside the tabs drawn above.
            cbtexto(cb, 255, 255, 255, FUENTE, 11, "izq", 62, 676, 0, "EN ATENCIÓN A")


            If registro("sello").ToString = "COTIZACIÓN" Then
                cbtexto(cb, 255, 255, 255, FUENTE, 11, "izq", 346, 676, 0, "COTIZACIÓN DE")
            Else
                cbtexto(cb, 255, 255, 255, FUENTE, 11, "izq", 346, 676, 0, "PEDIDO DE")
            End If

            cb.resetRGBColorFill()

            cb.endText()

            cb.beginText()
            ' Two 5-point notes are placed near the right and left page edges at x 587 and 22,
            ' mid-height at y 390, with 90 passed where the other cbtexto calls pass 0.
            cbtexto(cb, 0, 0, 0, FUENTE_R, 5, "cen", 587, 390, 90, "DOCUMENTO GENERADO CON SOFTWARE DE INCORPORACION TECNOLÓGICA BELROREL, S.A. DE C.V.  www.belrorel.example")
            cbtexto(cb, 0, 0, 0, FUENTE_R, 5, "cen", 22, 390, 90, "PUEDE SOLICITAR EL ENVIO POR CORREO ELECTRÓNICO DEL PRESENTE DOCUMENTO.")
            cb.endText()


        End If

    End Sub

End Module
