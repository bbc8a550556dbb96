' Draws the header block of a fiscal invoice page into an iTextSharp document from a single
' DataRow, as part of the partial module OP_CFDI. The receiver and issuer address columns are laid
' out side by side through cttexto, and each call's returned y becomes the top of the next row, so
' the block's height follows the data. The method is meant for two passes. With calcula True it
' stores the header's bottom edge in Tencabezado. Only with calcula False does it draw the logo,
' the title block, the optional customer fields, the frames, the section tabs and the side
' captions around the text. Layout options and sizes come from empresa.Sucursal.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing.Color
Imports iTextSharp.text.xml
Imports System
Imports opensslkey
Imports System.Data.OleDb
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports MySql.Data.MySqlClient
Imports ThoughtWorks.QRCode

Partial Module OP_CFDI

    ''' <summary>
    ''' registro must hold every column read below, from R_nombre to RegimenFiscal; a missing column
    ''' raises an error from the DataRow indexer. calcula is passed unchanged to every cttexto call
    ''' and also picks between measuring Tencabezado and drawing the decorations.
    ''' </summary>
    Public Sub encabezado_base_CFD(ByRef doc_var As iTextSharp.text.Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal calcula As Boolean)
        Dim tamcol_cant As Decimal = 67
        Dim tamcol_clave As Decimal = 67
        Dim tamcol_umedida As Decimal = 67
        Dim tamcol_pre_unit As Decimal = 88
        Dim tamcol_importe As Decimal = 73
        Dim tamcol_descuento As Decimal = 44
        ' The description width is whatever remains of 554 points after the fixed columns: 554 -
        ' 67 - 67 - 67 - 88 - 73 - 44 = 148.
        Dim tamcol_descripcion As Decimal = 554 - tamcol_cant - tamcol_clave - tamcol_umedida - tamcol_pre_unit - tamcol_importe - tamcol_descuento

        Dim negrita_derecha As iTextSharp.text.pdf.BaseFont
        Dim negrita_derecha_cursiva As iTextSharp.text.pdf.BaseFont
        Dim segoe As iTextSharp.text.pdf.BaseFont
        Dim fuente8Negrita_Izq As iTextSharp.text.Font
        Dim fuente7 As Font
        Dim fuente65 As Font
        Dim fuente6Normal_Negrita_Izq As iTextSharp.text.Font
        Dim fuente6Normal_izq As iTextSharp.text.Font
        Dim fuente13Normal_Cen As Font
        Dim fuente12Normal_Cen As Font
        Dim fuente9 As iTextSharp.text.Font
        Dim fuente10Normal_izq As Font
        Dim fuente10Normal_Izq_Italica As Font
        Dim fuente_emisor As Font
        Dim fuente15 As Font
        Dim ct As iTextSharp.text.pdf.ColumnText

        Dim tamy_inicial As Single
        Dim salta As Boolean = False

        negrita_derecha = BaseFont.createFont("Helvetica-Bold", "Cp1252", False)
        segoe = BaseFont.createFont("Helvetica", "Cp1252", False)
        negrita_derecha_cursiva = BaseFont.createFont("Helvetica-BoldOblique", "Cp1252", False)

        ' Font names do not match their sizes: fuente15 is 7 pt, fuente7 is 9 pt and fuente9 is 8
        ' pt, so choose fonts by the size given here.
        fuente8Negrita_Izq = New Font(negrita_derecha, 8, Font.NORMAL)
        fuente15 = New Font(segoe, 7, Font.NORMAL)
        fuente65 = New Font(segoe, 6.5, Font.NORMAL)
        fuente6Normal_Negrita_Izq = New Font(negrita_derecha, 6, Font.NORMAL)
        fuente6Normal_izq = New Font(segoe, 6, Font.NORMAL)
        fuente13Normal_Cen = New Font(negrita_derecha, 11, Font.ITALIC)
        fuente12Normal_Cen = New Font(negrita_derecha, 10, Font.ITALIC)
        fuente10Normal_izq = New Font(negrita_derecha, 10, Font.NORMAL)
        fuente_emisor = New Font(negrita_derecha, 12, Font.ITALIC)
        fuente7 = New Font(segoe, 9, Font.NORMAL)
        fuente10Normal_Izq_Italica = New Font(negrita_derecha, 9, Font.ITALIC)
        fuente9 = New Font(segoe, 8, Font.NORMAL)
        ct = New ColumnText(cb)

        'Columna 1-2 Dirección  del Receptor:
        Dim i As Integer = 0
        Dim tamy_Columna_Receptor As Single
        Dim tamy_Columna_Emisor As Single

        ' PDF y grows upward, so every later row is placed at a smaller y than this top line of
        ' the two address sections.
        tamy_inicial = 680.0F

        ' The receiver column spans x 36 to 296, with labels at x 36 and values at x 86. The name
        ' uses a 12.5 leading and gets a box up to 70 points tall, and its returned y is moved
        ' down 2 points before the first labelled row.
        tamy_Columna_Receptor = cttexto(ct, 36, tamy_inicial - 70, 296, tamy_inicial - 6, 12.5, "izq", fuente10Normal_izq, calcula, registro("R_nombre").ToString() + vbLf)  'Nombre
        tamy_Columna_Receptor = tamy_Columna_Receptor - 2
        ' The return value of each label call is discarded, so the y of the next row comes only
        ' from the value beside it. A value that wraps onto several lines therefore pushes every
        ' following row down.
        cttexto(ct, 36, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente9, calcula, "R.F.C.:")
        tamy_Columna_Receptor = cttexto(ct, 86, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente8Negrita_Izq, calcula, registro("R_rfc").ToString() + vbLf) 'rfc

        cttexto(ct, 36, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente9, calcula, "Dirección:")
        ' Street, exterior and interior numbers are joined with single spaces, so an empty
        ' interior number leaves a trailing space.
        tamy_Columna_Receptor = cttexto(ct, 86, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente8Negrita_Izq, calcula, registro("R_DM_calle").ToString() + " " + registro("R_DM_noExterior").ToString() + " " + registro("R_DM_noInterior").ToString() + vbLf) 'Direccion

        cttexto(ct, 36, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente9, calcula, "Colonia:")
        tamy_Columna_Receptor = cttexto(ct, 86, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente8Negrita_Izq, calcula, registro("R_DM_colonia").ToString() + vbLf) 'colonia

        cttexto(ct, 36, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente9, calcula, "Localidad:")
        tamy_Columna_Receptor = cttexto(ct, 86, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente8Negrita_Izq, calcula, registro("R_DM_localidad").ToString() + vbLf) 'localidad

        cttexto(ct, 36, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente9, calcula, "Municipio:")
        tamy_Columna_Receptor = cttexto(ct, 86, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente8Negrita_Izq, calcula, registro("R_DM_municipio").ToString() + vbLf) 'municipio

        cttexto(ct, 36, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente9, calcula, "Estado:")
        tamy_Columna_Receptor = cttexto(ct, 86, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente8Negrita_Izq, calcula, registro("R_DM_estado").ToString() + vbLf) 'estado

        cttexto(ct, 36, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente9, calcula, "C.P. / País:")
        tamy_Columna_Receptor = cttexto(ct, 86, tamy_Columna_Receptor - 70, 296, tamy_Columna_Receptor, 10, "izq", fuente8Negrita_Izq, calcula, registro("R_DM_codigoPostal").ToString() + " / " + registro("R_DM_pais").ToString() + vbLf) 'Codigo postal

        'Columna 2-2 Dirección  del Emisor:
        tamy_Columna_Emisor = cttexto(ct, 320, tamy_inicial - 70, 580, tamy_inicial - 6, 12.5, "izq", fuente10Normal_izq, calcula, registro("E_nombre").ToString() + vbLf)  'Nombre
        tamy_Columna_Emisor = tamy_Columna_Emisor - 2
        cttexto(ct, 320, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente9, calcula, "R.F.C.:")
        tamy_Columna_Emisor = cttexto(ct, 370, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente8Negrita_Izq, calcula, registro("E_rfc").ToString() + vbLf) 'rfc

        cttexto(ct, 320, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente9, calcula, "Dirección:")
        tamy_Columna_Emisor = cttexto(ct, 370, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente8Negrita_Izq, calcula, registro("E_UF_calle").ToString() + " " + registro("E_UF_noExterior").ToString() + " " + registro("E_UF_noInterior").ToString() + vbLf) 'Direccion

        cttexto(ct, 320, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente9, calcula, "Colonia:")
        tamy_Columna_Emisor = cttexto(ct, 370, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente8Negrita_Izq, calcula, registro("E_UF_colonia").ToString() + vbLf) 'colonia

        cttexto(ct, 320, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente9, calcula, "Localidad:")
        tamy_Columna_Emisor = cttexto(ct, 370, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente8Negrita_Izq, calcula, registro("E_UF_localidad").ToString() + vbLf) 'localidad

        cttexto(ct, 320, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente9, calcula, "Municipio:")
        tamy_Columna_Emisor = cttexto(ct, 370, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente8Negrita_Izq, calcula, registro("E_UF_municipio").ToString() + vbLf) 'municipio

        cttexto(ct, 320, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente9, calcula, "Estado:")
        tamy_Columna_Emisor = cttexto(ct, 370, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente8Negrita_Izq, calcula, registro("E_UF_estado").ToString() + vbLf) 'estado

        cttexto(ct, 320, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente9, calcula, "C.P. / País:")
        tamy_Columna_Emisor = cttexto(ct, 370, tamy_Columna_Emisor - 70, 580, tamy_Columna_Emisor, 10, "izq", fuente8Negrita_Izq, calcula, registro("E_UF_codigoPostal").ToString() + " / " + registro("E_UF_pais").ToString() + vbLf) 'Codigo postal

        ' The lower of the two column bottoms (the smaller y) becomes the shared bottom, so both
        ' frames end on the same line; 3 more points are then taken off as padding.
        If tamy_Columna_Emisor < tamy_Columna_Receptor Then
            tamy_Columna_Receptor = tamy_Columna_Emisor
        End If
        tamy_Columna_Receptor = tamy_Columna_Receptor - 3

        ' Tencabezado is set only on the measuring pass. The 24 extra points make room for the two
        ' 11-point rows of the optional customer boxes, drawn below whenever any of them is
        ' enabled. For example, a shared bottom of 560 gives 528 with boxes and 552 without.
        If calcula Then
            If empresa.Sucursal.add_numcli Or empresa.Sucursal.add_ordcli Or empresa.Sucursal.add_conpag Then
                Tencabezado = tamy_Columna_Receptor - 8 - 24
            Else
                Tencabezado = tamy_Columna_Receptor - 8
            End If
        End If

        If Not calcula Then
            'Pone logo de la empresa emisora
            Try
                Dim png As Image

                ' The logo is loaded from the path in pdf_logotipo and converted through
                ' imagenPNG. It is then placed at (27, 692) and stretched to 348.82 by 92 points
                ' whatever its aspect ratio.
                png = Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_logotipo)))

                png.setAbsolutePosition(27, 692)
                png.scaleAbsolute(348.82, 92)
                doc_var.add(png)
            Catch ex As Exception
                MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & empresa.Sucursal.logo_Empresa, MsgBoxStyle.Exclamation, nombrePrograma)
            End Try

            'Linea de color Vino
            cb.setLineWidth(2)
            cb.setRGBColorStroke(83, 44, 69)
            ' This frame spans x 380 to 580 and y 738.98 to 784.33; its centre near x 480 matches
            ' the 479.7 used for the title text below.
            cb.rectangle(380, 738.98, 200, 45.35)
            cb.closePathStroke()
            '---------------------------------------------------------------------------------------------------------------

            i = 26

            cb.setRGBColorStroke(41, 73, 106)
            cb.setRGBColorFill(41, 73, 106)
            cb.setLineWidth(0.5)


            If empresa.Sucursal.add_numcli Then
                cb.setRGBColorStroke(41, 73, 106)
                cb.setRGBColorFill(41, 73, 106)
                cb.setLineWidth(0.5)

                ' Each box has a filled title band from 16 to 5 points below the shared bottom,
                ' and an outlined value cell from 27 to 16 points below it. With a bottom of 560,
                ' the band covers 544 to 555 and the cell 533 to 544.
                cb.rectangle(i, tamy_Columna_Receptor - 2 - 14, empresa.Sucursal.add_numcli_ancho, 11)
                cb.fillStroke()
                cb.rectangle(i, tamy_Columna_Receptor - 2 - 25, empresa.Sucursal.add_numcli_ancho, 11)

                cb.closePathStroke()
                ' The fill is switched to white so the title reads on the coloured band, then to
                ' black before the value is written in the cell.
                cb.setRGBColorFill(255, 255, 255)


                cb.beginText()
                cb.setFontAndSize(negrita_derecha_cursiva, 7)
                cb.showTextAligned(PdfContentByte.ALIGN_CENTER, empresa.Sucursal.add_numcli_titulo, (i + empresa.Sucursal.add_numcli_ancho / 2), tamy_Columna_Receptor - 2 - 11, 0)
                cb.setRGBColorFill(0, 0, 0)
                cb.showTextAligned(PdfContentByte.ALIGN_CENTER, registro("addNumcli").ToString, (i + empresa.Sucursal.add_numcli_ancho / 2), tamy_Columna_Receptor - 2 - 22, 0)
                i += empresa.Sucursal.add_numcli_ancho
                cb.endText()
            End If

            If (empresa.Sucursal.add_ordcli) Then
                cb.setRGBColorStroke(41, 73, 106)
                cb.setRGBColorFill(41, 73, 106)
                cb.setLineWidth(0.5)
                cb.rectangle(i, tamy_Columna_Receptor - 2 - 14, empresa.Sucursal.add_ordcli_ancho, 11)
                cb.fillStroke()
                cb.rectangle(i, tamy_Columna_Receptor - 2 - 25, empresa.Sucursal.add_ordcli_ancho, 11)
                cb.closePathStroke()
                cb.setRGBColorFill(255, 255, 255)

                cb.beginText()
                cb.setFontAndSize(negrita_derecha_cursiva, 7)
                cb.showTextAligned(PdfContentByte.ALIGN_CENTER, empresa.Sucursal.add_ordcli_titulo, (i + empresa.Sucursal.add_ordcli_ancho / 2), tamy_Columna_Receptor - 2 - 11, 0)
                cb.setRGBColorFill(0, 0, 0)
                cb.showTextAligned(PdfContentByte.ALIGN_CENTER, registro("addOrdcli").ToString, (i + empresa.Sucursal.add_ordcli_ancho / 2), tamy_Columna_Receptor - 2 - 22, 0)
                i = i + empresa.Sucursal.add_ordcli_ancho
                cb.endText()
            End If

            If empresa.Sucursal.add_conpag Then
                cb.setRGBColorStroke(41, 73, 106)
                cb.setRGBColorFill(41, 73, 106)
                cb.setLineWidth(0.5)
                cb.rectangle(i, tamy_Columna_Receptor - 2 - 14, empresa.Sucursal.add_conpag_ancho, 11)
                cb.fillStroke()
                cb.rectangle(i, tamy_Columna_Receptor - 2 - 25, empresa.Sucursal.add_conpag_ancho, 11)
                cb.closePathStroke()
                cb.setRGBColorFill(255, 255, 255)

                cb.beginText()
                cb.setFontAndSize(negrita_derecha_cursiva, 7)
                cb.showTextAligned(PdfContentByte.ALIGN_CENTER, empresa.Sucursal.add_conpag_titulo, (i + empresa.Sucursal.add_conpag_ancho / 2), tamy_Columna_Receptor - 2 - 11, 0)
                cb.setRGBColorFill(0, 0, 0)
                cb.showTextAligned(PdfContentByte.ALIGN_CENTER, registro("condicionesDePago").ToString, (i + empresa.Sucursal.add_conpag_ancho / 2), tamy_Columna_Receptor - 2 - 22, 0)
                i = i + empresa.Sucursal.add_conpag_ancho
                cb.endText()
            End If

            'Aquí se presenta el comprobante fiscal digital
            cb.beginText()
            cb.resetRGBColorFill()
            ' The title, the serie and folio, and the date are centred on x 479.7 inside the frame
            ' drawn above, in the same blue as the frames.
            cbtexto(cb, 41, 73, 106, negrita_derecha, 7, "cen", 479.7, 773.2, 0, "COMPROBANTE FISCAL DIGITAL")

            cbtexto(cb, 41, 73, 106, negrita_derecha, 16, "cen", 479.7, 757, 0, registro("serie").ToString + " " +
                    registro("folio").ToString)
            ' The fecha text is parsed with CDate and formatted twice, for the date and the time.
            ' Both parsing and the month abbreviation follow the current culture, and text CDate
            ' cannot read raises an error.
            cbtexto(cb, 41, 73, 106, negrita_derecha, 12, "cen", 479.7, 742.8, 0, "Fecha: " +
                    Microsoft.VisualBasic.Format(CDate(registro("fecha").ToString), "dd-MMM-yyyy").ToUpper + " " +
                    Microsoft.VisualBasic.Format(CDate(registro("fecha").ToString), "HH:mm:ss").ToUpper)

            cb.resetRGBColorFill()
            cb.endText()

            ' The certificate details are set as centred text with a 7-point leading, in a column
            ' from y 736.8 down to 600 just below the title frame, and ct.go renders them.
            ct.setSimpleColumn(380, 600, 580, 736.8, 7, PdfPCell.ALIGN_CENTER)

            Dim texto_cert As String = "Número de Certificado: " & registro("noCertificado").ToString.ToUpper & vbLf
            texto_cert = texto_cert & "Número de Aprobación: " & registro("noAprobacion").ToString.ToUpper & vbLf
            texto_cert = texto_cert & "Año de Aprobación: " & registro("anoAprobacion").ToString & vbLf
            texto_cert = texto_cert & "Expedido en: " & registro("LugarExpedicion").ToString & vbLf
            texto_cert = texto_cert & registro("RegimenFiscal").ToString & vbLf

            ct.addText(New Phrase(0, texto_cert, fuente65))
            ct.go()

            cb.setRGBColorStroke(41, 73, 106)
            cb.setRGBColorFill(41, 73, 106)
            cb.setLineWidth(0.5)

            ' All the pieces are thin filled rectangles painted together by the single fillStroke
            ' below. Short top rules and 14-point tabs centred on tamy_inicial hold the section
            ' names. Left rules run down to the shared bottom, and 270-point bottom rules close
            ' each column.
            cb.rectangle(26.0F, tamy_inicial, 30.0F, 0.5)
            cb.rectangle(310.0F, tamy_inicial, 30.0F, 0.5)
            cb.rectangle(56.0F, tamy_inicial - 7, 74, 14)
            cb.rectangle(340.0F, tamy_inicial - 7, 56, 14)


            cb.rectangle(26.0F, tamy_Columna_Receptor, 0.5, tamy_inicial - tamy_Columna_Receptor)
            cb.rectangle(310.0F, tamy_Columna_Receptor, 0.5, tamy_inicial - tamy_Columna_Receptor)

            cb.rectangle(26.0F, tamy_Columna_Receptor, 270, 0.5)
            cb.rectangle(310.0F, tamy_Columna_Receptor, 270, 0.5)

            cb.fillStroke()
            cb.closePathStroke()


            cb.beginText()
            ' The section names are written in white at tamy_inicial - 4, inside the tabs that
            ' span tamy_inicial ± 7.
            cbtexto(cb, 255, 255, 255, negrita_derecha, 11, "izq", 62, tamy_inicial - 4, 0, "RECEPTOR")
            cbtexto(cb, 255, 255, 255, negrita_derecha, 11, "izq", 346, tamy_inicial - 4, 0, "EMISOR")
            cb.resetRGBColorFill()
            cb.endText()


            cb.beginText()
            ' Both captions are rotated 90 degrees and centred at y 390, along the right edge at x
            ' 587 and the left edge at x 22.
            cbtexto(cb, 0, 0, 0, segoe, 5, "cen", 587, 390, 90, "DOCUMENTO GENERADO CON SOFTWARE DE INCORPORACION TECNOLÓGICA BELROREL, S.A. DE C.V.  www.belrorel.mx")
            cbtexto(cb, 0, 0, 0, segoe, 5, "cen", 22, 390, 90, "EL REGISTRO DE ESTE DOCUMENTO PUEDE SER VERIFICADO EN LA PÁGINA DE INTERNET DEL SAT HTTP://WWW.SAT.GOB.MX.")
            cb.endText()


        End If
    End Sub

End Module
