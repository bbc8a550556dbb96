' Draws the header of a CFDI invoice page onto an iTextSharp document from one data row, in one of
' two modes chosen by calcula. With calcula True it runs the receptor and emisor address layout to
' learn how far down the columns reach. It then stores the header height in Tencabezado and
' returns before the logo, boxes or frames are drawn. With calcula False it goes on to place the
' logo, the invoice number and date box, and the fiscal certification block. It also draws the
' optional addenda boxes set by the branch settings, the frames around both address columns and
' two rotated margin legends. The bottom of the address columns, kept in Y0, fixes every later
' vertical position below the addresses.
Option Strict Off
Imports System.Web

Imports mx.gob.sat.timbrado

Imports Microsoft.Web.Services2.Security.Tokens

Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

Imports iTextSharp.text
Imports iTextSharp.text.html
Imports iTextSharp.text.pdf

Imports mx.gob.sat.SAT.www_sat_gob_mx.sitio_internet.cfd


Imports System.Drawing.Imaging

Imports System.Web.Services.Protocols

Imports System.Reflection

Imports JaldaRel.com.belrorel.portal

Partial Module OP_CFDI
#Region "Variables Globales"
#End Region

#Region "CFDi"
    Public Sub encabezado_altefen_CFDi(ByRef doc_var As Document, ByRef cb As PdfContentByte, registro As System.Data.DataRow, calcula As Boolean)
        Dim mt, my, ms As Decimal
        mt = 67
        my = 67
        ms = 67
        ' Worked value: 554 - 3×67 - 88 - 73 - 44 = 148.
        Dim mn As Decimal = (554 - mt - my - ms - 88 - 73 - 44)
        'Constantes
        Dim base As BaseFont
        Dim oblicua As BaseFont
        Dim baseR As BaseFont
        Dim adobe As Boolean = False

        ' These are standard Helvetica faces, not embedded. CP1252 gives single-byte codes for the
        ' accented Spanish text such as "Dirección" and "NÚMERO".
        base = BaseFont.createFont("Helvetica-Bold", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        baseR = BaseFont.createFont("Helvetica", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        oblicua = BaseFont.createFont("Helvetica-BoldOblique", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        Dim Accent As Font = New Font(base, 8, Font.NORMAL)
        Dim Acc_n7_norm As Font = New Font(baseR, 6.5, Font.NORMAL)
        Dim Acc_n7_rojo As Font = New Font(baseR, 7, Font.NORMAL)
        Dim Acc_n7 As Font = New Font(base, 6, Font.NORMAL)
        Dim Acc_n7_nor As Font = New Font(baseR, 6, Font.NORMAL)
        Dim Acc_nII_n As Font = New Font(base, 11, Font.ITALIC)
        Dim Acc_I_n As Font = New Font(base, 10, Font.ITALIC)
        Dim Acc_I_SN As Font = New Font(base, 10, Font.NORMAL)
        Dim Acc_nI_nor As Font = New Font(base, 12, Font.ITALIC)
        Dim Acc_n6 As Font = New Font(baseR, 9, Font.NORMAL)
        Dim Acc_n6_nor As Font = New Font(base, 9, Font.ITALIC)
        Dim Acc_n7_baseR As Font = New Font(baseR, 8, Font.NORMAL)
        Dim posx As Single
        Dim textoCR As ColumnText

        textoCR = New ColumnText(cb)
        Dim iti As Integer = 0
        ' Y_ini is the top rule of both address frames. The names start 6 points below it, and the
        ' RECEPTOR and EMISOR tabs are centred on it.
        Dim Y_ini As Single = 680

        Dim Y0 As Single

        ' Each value's cttexto result becomes the top of the next row, so a value that wraps
        ' pushes every later row down. A label shares its value's top but is not assigned back, so
        ' the value alone sets the step. In this column labels sit at x 36, values at 86, and the
        ' right edge is 296.
        posx = cttexto(textoCR, 36, Y_ini - 70, 296, Y_ini - 6, 12.5, "izq", Acc_I_SN, calcula, registro("R_nombre").ToString & vbLf)
        posx = posx - 2
        cttexto(textoCR, 36, posx - 70, 296, posx, 10, "izq", Acc_n7_baseR, calcula, "R.F.C.:")
        posx = cttexto(textoCR, 86, posx - 70, 296, posx, 10, "izq", Accent, calcula, registro("R_rfc").ToString & vbLf)
        cttexto(textoCR, 36, posx - 70, 296, posx, 10, "izq", Acc_n7_baseR, calcula, "Dirección:")
        posx = cttexto(textoCR, 86, posx - 70, 296, posx, 10, "izq", Accent, calcula, registro("R_DM_calle").ToString & " " & registro("R_DM_noExterior").ToString & " " & registro("R_DM_noInterior").ToString & vbLf)
        cttexto(textoCR, 36, posx - 70, 296, posx, 10, "izq", Acc_n7_baseR, calcula, "Colonia:")
        posx = cttexto(textoCR, 86, posx - 70, 296, posx, 10, "izq", Accent, calcula, registro("R_DM_colonia").ToString & vbLf)
        cttexto(textoCR, 36, posx - 70, 296, posx, 10, "izq", Acc_n7_baseR, calcula, "Localidad:")
        posx = cttexto(textoCR, 86, posx - 70, 296, posx, 10, "izq", Accent, calcula, registro("R_DM_localidad").ToString & vbLf)
        cttexto(textoCR, 36, posx - 70, 296, posx, 10, "izq", Acc_n7_baseR, calcula, "Municipio:")
        posx = cttexto(textoCR, 86, posx - 70, 296, posx, 10, "izq", Accent, calcula, registro("R_DM_municipio").ToString & vbLf)
        cttexto(textoCR, 36, posx - 70, 296, posx, 10, "izq", Acc_n7_baseR, calcula, "Estado:")
        posx = cttexto(textoCR, 86, posx - 70, 296, posx, 10, "izq", Accent, calcula, registro("R_DM_estado").ToString & vbLf)
        cttexto(textoCR, 36, posx - 70, 296, posx, 10, "izq", Acc_n7_baseR, calcula, "C.P. / País:")
        posx = cttexto(textoCR, 86, posx - 70, 296, posx, 10, "izq", Accent, calcula, registro("R_DM_codigoPostal").ToString & " / " & registro("R_DM_pais").ToString & vbLf)


        ' Saves the bottom of the receptor column before posx is reused for the emisor column.
        Y0 = posx


        '///////////////////////////////EXPEDIDO EN /////////////////////////////////////////////////

        posx = cttexto(textoCR, 320, Y_ini - 70, 580, Y_ini - 6, 12.5, "izq", Acc_I_SN, calcula, registro("E_nombre").ToString & vbLf)
        ' Same layout as the receptor column, shifted 284 points right: labels at 320, values at
        ' 370, right edge at 580.
        posx = posx - 2
        cttexto(textoCR, 320, posx - 70, 580, posx, 10, "izq", Acc_n7_baseR, calcula, "R.F.C.:")
        posx = cttexto(textoCR, 370, posx - 70, 580, posx, 10, "izq", Accent, calcula, registro("E_rfc").ToString + vbLf)
        cttexto(textoCR, 320, posx - 70, 580, posx, 10, "izq", Acc_n7_baseR, calcula, "Dirección:")
        posx = cttexto(textoCR, 370, posx - 70, 580, posx, 10, "izq", Accent, calcula, registro("E_UF_calle").ToString + " " + registro("E_UF_noExterior").ToString + " " + registro("E_UF_noInterior").ToString + vbLf)
        cttexto(textoCR, 320, posx - 70, 580, posx, 10, "izq", Acc_n7_baseR, calcula, "Colonia:")
        posx = cttexto(textoCR, 370, posx - 70, 580, posx, 10, "izq", Accent, calcula, registro("E_UF_colonia").ToString & vbLf)
        cttexto(textoCR, 320, posx - 70, 580, posx, 10, "izq", Acc_n7_baseR, calcula, "Localidad:")
        posx = cttexto(textoCR, 370, posx - 70, 580, posx, 10, "izq", Accent, calcula, registro("E_UF_localidad").ToString & vbLf)
        cttexto(textoCR, 320, posx - 70, 580, posx, 10, "izq", Acc_n7_baseR, calcula, "Municipio:")
        posx = cttexto(textoCR, 370, posx - 70, 580, posx, 10, "izq", Accent, calcula, registro("E_UF_municipio").ToString & vbLf)
        cttexto(textoCR, 320, posx - 70, 580, posx, 10, "izq", Acc_n7_baseR, calcula, "Estado:")
        posx = cttexto(textoCR, 370, posx - 70, 580, posx, 10, "izq", Accent, calcula, registro("E_UF_estado").ToString & vbLf)
        cttexto(textoCR, 320, posx - 70, 580, posx, 10, "izq", Acc_n7_baseR, calcula, "C.P. / País:")
        posx = cttexto(textoCR, 370, posx - 70, 580, posx, 10, "izq", Accent, calcula, registro("E_UF_codigoPostal").ToString & " / " & registro("E_UF_pais").ToString & vbLf)
        ' PDF y grows upward, so the smaller value belongs to the longer column. For example,
        ' receptor ending at 552 and emisor at 540 leaves Y0 = 540, and both frames are drawn down
        ' to it.
        If posx < Y0 Then
            Y0 = posx
        End If

        Y0 = Y0 - 3 'linea de Fecha debajo de la empresa
        'Folio y Fecha de la Factura
        If calcula = True Then
            'ficha de addendas
            If General.empresa.Sucursal.add_numcli Or _
                    General.empresa.Sucursal.add_ordcli Or _
                        General.empresa.Sucursal.add_conpag Then
                ' The extra 24 points cover the two 11-point addenda rows drawn from Y0-27 up to
                ' Y0-5. This keeps Tencabezado (Y0-32) below them; without addenda it sits 8
                ' points under the frames.
                Tencabezado = Y0 - 8 - 24
            Else
                Tencabezado = Y0 - 8
            End If

            ' The measuring pass ends here, so nothing below is drawn when calcula is True.
            Exit Sub
        End If


        'Encabezados

        Dim pic As Image
        Try

            ' A missing or unreadable logo file only raises a warning box, and the rest of the
            ' header is still drawn without it.
            pic = Image.getInstance(imagenPNG(New System.Drawing.Bitmap(General.empresa.Sucursal.pdf_logotipo)))


            ' With a height of 92 placed at y 692, the logo's top edge lands at 784. That matches
            ' the top of the folio box (738.98 + 45.35 = 784.33).
            pic.setAbsolutePosition(27, 692)
            pic.scaleAbsolute(348.82, 92)
            doc_var.add(pic)

        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & General.empresa.Sucursal.logo_Empresa, MsgBoxStyle.Exclamation, General.nombrePrograma)
        End Try

        cb.setLineWidth(2)
        cb.setRGBColorStroke(83, 44, 69)

        ' The folio box spans x 380 to 580, the same width as the certification text column laid
        ' out below it.
        cb.rectangle(380, 738.98, 200, 45.35)

        cb.closePathStroke()
        ' iti is the running left x of the addenda boxes, starting at the frame edge 26.
        iti = CInt(26)

        'rectangulo para el texto
        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(41, 73, 106)
        cb.setLineWidth(0.5)

        If General.empresa.Sucursal.add_numcli Then
            cb.setRGBColorStroke(41, 73, 106)
            cb.setRGBColorFill(41, 73, 106)
            cb.setLineWidth(0.5)
            ' Each enabled box is two stacked 11-point cells. The filled title cell runs from
            ' Y0-16 to Y0-5 and the outlined value cell from Y0-27 to Y0-16. The white title is
            ' centred at baseline Y0-13 and the black value at Y0-24.
            cb.rectangle(iti, Y0 - 2 - 14, General.empresa.Sucursal.add_numcli_ancho, 11)
            cb.fillStroke()
            cb.rectangle(iti, Y0 - 2 - 25, General.empresa.Sucursal.add_numcli_ancho, 11)
            cb.closePathStroke()


            cb.setRGBColorFill(255, 255, 255)
            cb.beginText()
            cb.setFontAndSize(oblicua, 7)
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, _
                               General.empresa.Sucursal.add_numcli_titulo, _
                               iti + (General.empresa.Sucursal.add_numcli_ancho / 2), Y0 - 2 - 11, 0)
            cb.setRGBColorFill(0, 0, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, _
                               registro("addNumcli").ToString, _
                               iti + (General.empresa.Sucursal.add_numcli_ancho / 2), Y0 - 2 - 22, 0)

            ' Advancing iti places the next enabled box directly to the right, and a disabled box
            ' takes no space. For example, widths 100 and 80 put the order box at 126 and the
            ' payment-conditions box at 206.
            iti = iti + General.empresa.Sucursal.add_numcli_ancho

            cb.endText()
        End If

        If General.empresa.Sucursal.add_ordcli Then
            cb.setRGBColorStroke(41, 73, 106)
            cb.setRGBColorFill(41, 73, 106)
            cb.setLineWidth(0.5)
            cb.rectangle(iti, Y0 - 2 - 14, General.empresa.Sucursal.add_ordcli_ancho, 11)
            cb.fillStroke()
            cb.rectangle(iti, Y0 - 2 - 25, General.empresa.Sucursal.add_ordcli_ancho, 11)
            cb.closePathStroke()


            cb.setRGBColorFill(255, 255, 255)
            cb.beginText()
            cb.setFontAndSize(oblicua, 7)
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, _
                               General.empresa.Sucursal.add_ordcli_titulo, _
                               iti + (General.empresa.Sucursal.add_ordcli_ancho / 2), Y0 - 2 - 11, 0)
            cb.setRGBColorFill(0, 0, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, _
                               registro("addOrdcli").ToString, _
                               iti + (General.empresa.Sucursal.add_ordcli_ancho / 2), Y0 - 2 - 22, 0)

            iti = iti + General.empresa.Sucursal.add_ordcli_ancho
            cb.endText()
        End If

        If General.empresa.Sucursal.add_conpag Then
            cb.setRGBColorStroke(41, 73, 106)
            cb.setRGBColorFill(41, 73, 106)
            cb.setLineWidth(0.5)
            cb.rectangle(iti, Y0 - 2 - 14, General.empresa.Sucursal.add_conpag_ancho, 11)
            cb.fillStroke()
            cb.rectangle(iti, Y0 - 2 - 25, General.empresa.Sucursal.add_conpag_ancho, 11)
            cb.closePathStroke()


            cb.setRGBColorFill(255, 255, 255)
            cb.beginText()
            cb.setFontAndSize(oblicua, 7)
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, _
                               General.empresa.Sucursal.add_conpag_titulo, _
                               iti + (General.empresa.Sucursal.add_conpag_ancho / 2), Y0 - 2 - 11, 0)
            cb.setRGBColorFill(0, 0, 0)
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, _
                               registro("condicionesDePago").ToString, _
                               iti + (General.empresa.Sucursal.add_conpag_ancho / 2), Y0 - 2 - 22, 0)

            iti = iti + General.empresa.Sucursal.add_conpag_ancho
            cb.endText()
        End If

        cb.beginText()
        cb.resetRGBColorFill()
        ' Centred at x 479.7, about the middle of the 380–580 box. The lines step down 16.2 and
        ' then 14.2 for the 16- and 12-point text.
        cbtexto(cb, 41, 73, 106, base, 7, "cen", 479.7, 773.2, 0, "FACTURA NÚMERO")
        cbtexto(cb, 41, 73, 106, base, 16, "cen", 479.7, 773.2 - 16.2, 0, registro("serie").ToString & " " & registro("folio").ToString)
        ' CDate parses the stored text using the current culture. The month abbreviation is
        ' upper-cased, for example 05-ENE-2020 under a Spanish culture.
        cbtexto(cb, 41, 73, 106, base, 12, "cen", 479.7, 773.2 - 16.2 - 14.2, 0, "Fecha: " & Format(CDate(registro("fecha").ToString), "dd-MMM-yyyy").ToUpper + " " + Format(CDate(registro("fecha").ToString), "HH:mm:ss").ToUpper)

        cb.resetRGBColorFill()

        cb.endText()

        ' The column starts just below the folio box's bottom edge at 738.98 and uses 8-point
        ' leading with centred lines. go() lays out all six lines in one call.
        textoCR.setSimpleColumn(380, 600, 580, 736.8, 8, Element.ALIGN_CENTER)

        Dim Texto As String
        ' The fiscal folio (UUID), both certificate numbers and the certification date come
        ' straight from the row, and each is followed by a line feed so it gets its own centred
        ' line.
        Texto = "Folio Fiscal: " & registro("UUID").ToString.ToUpper & vbLf
        Texto &= "Fecha de Certificación: " & Format(CDate(registro("fechaTimbrado").ToString), "dd-MMM-yyyy").ToUpper & " " & Format(CDate(registro("fechaTimbrado").ToString), "HH:mm:ss").ToUpper & vbLf

        Texto &= "Certificado Emisor: " & registro("noCertificado").ToString & vbLf
        Texto &= "Certificado SAT: " & registro("noCertificadoSAT").ToString & vbLf
        Texto &= "Expedido en: " & registro("LugarExpedicion").ToString & vbLf
        Texto &= registro("RegimenFiscal").ToString & vbLf

        textoCR.addText(New Phrase(0, Texto, Acc_n7_norm))
        textoCR.go()

        'RECTANGULOS DE RECEPTOR Y EMISOR
        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(41, 73, 106)
        cb.setLineWidth(0.5)

        ' Rectangles 0.5 points thick act as rules, and all of them are filled together by the
        ' fillStroke call below. The set draws a short rule before each tab and 14-point tabs
        ' centred on Y_ini. It also draws left edges from Y0 up to Y_ini and 270-point bottom
        ' rules at Y0.
        cb.rectangle(26, Y_ini, 30, 0.5)
        cb.rectangle(310, Y_ini, 30, 0.5)
        cb.rectangle(56, Y_ini - 7, 74, 14)
        cb.rectangle(340, Y_ini - 7, 56, 14)

        cb.rectangle(26, Y0, 0.5, Y_ini - Y0)
        cb.rectangle(310, Y0, 0.5, Y_ini - Y0)

        cb.rectangle(26, Y0, 270, 0.5)
        cb.rectangle(310, Y0, 270, 0.5)

        cb.fillStroke()
        cb.closePathStroke()

        cb.beginText()
        ' The white titles sit 4 points below Y_ini, which centres them vertically inside the
        ' filled tabs.
        cbtexto(cb, 255, 255, 255, base, 11, "izq", 62, Y_ini - 4, 0, "RECEPTOR")
        cbtexto(cb, 255, 255, 255, base, 11, "izq", 346, Y_ini - 4, 0, "EMISOR")
        cb.resetRGBColorFill()

        cb.endText()

        'Información General del Documento
        cb.beginText()
        ' Both legends are rotated 90 degrees and centred at y 390, running along the right margin
        ' (x 587) and the left margin (x 22).
        cbtexto(cb, 0, 0, 0, baseR, 5, "cen", 587, 390, 90, "Documento generado con software de Soluciones Ejemplo, S.A. DE C.V.  www.proveedor.example")
        cbtexto(cb, 0, 0, 0, baseR, 5, "cen", 22, 390, 90, "EL REGISTRO DE ESTE DOCUMENTO PUEDE SER VERIFICADO EN LA PÁGINA DE INTERNET DEL SAT HTTP://WWW.SAT.GOB.MX.")
        cb.endText()

    End Sub

#End Region
End Module
