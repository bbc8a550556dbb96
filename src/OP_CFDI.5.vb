' Lays out the header of a CFDI invoice page from one DataRow, drawing onto an iTextSharp document
' and its content byte layer. The receptor block (left, x 36–296) and the emisor block (right, x
' 320–580) are stacked downward field by field through cttexto: the y it returns becomes the top
' of the next field. The lower end of the two columns sets MAS, the bottom of both frames. With
' calcula True the method only derives the module's Tencabezado from MAS and returns. With calcula
' False it draws the logo, the title box, the optional client-number, order and payment-terms
' boxes, the certification column, the frames and the margin notes, using General.empresa.Sucursal
' settings for the logo and the optional boxes.
Option Explicit On
Option Strict On

Imports System
Imports System.Web.Services.Protocols
Imports Microsoft.Web.Services2
Imports Microsoft.Web.Services2.Security.Tokens
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Net.Mail

Partial Friend Module OP_CFDI

    ''' <summary>
    ''' Every column read below (R_*, E_*, serie, folio, fecha, UUID, fechaTimbrado and the rest)
    ''' must exist in registro's table, since indexing a DataRow by a missing column name throws.
    ''' </summary>
    Public Sub encabezado_base_CFDi(ByRef doc_var As iTextSharp.text.Document, ByRef cb As iTextSharp.text.pdf.PdfContentByte, ByVal registro As DataRow, ByVal calcula As Boolean)
        Dim textoTemp As String
        Dim x1 As Single
        Dim anchoq1 As Decimal = 67
        Dim anchoq2 As Decimal = 67
        Dim anchoq3 As Decimal = 67
        Dim anchoq4 As Decimal = 88
        Dim anchoq5 As Decimal = 73
        Dim anchoq6 As Decimal = 44


        ' With the six widths above, 554 minus 406 leaves 148.
        Dim isconsignacion As Decimal = Decimal.Subtract(Decimal.Subtract(Decimal.Subtract(Decimal.Subtract(Decimal.Subtract(Decimal.Subtract(554D, anchoq1), anchoq2), anchoq3), anchoq4), anchoq5), anchoq6) 'ancho quitando anchos de las preguntas

        Dim Falta_credito As Boolean = False
        Dim tiponetoVariable As Decimal


        Dim FONTbold As iTextSharp.text.pdf.BaseFont
        Dim FONT As iTextSharp.text.pdf.BaseFont
        Dim FONTBoldOblique As iTextSharp.text.pdf.BaseFont
        ' Standard Helvetica faces, not embedded, with CP1252 encoding so that accented labels
        ' such as "Dirección" and "País" can be shown.
        FONTbold = iTextSharp.text.pdf.BaseFont.createFont("Helvetica-Bold", iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
        FONT = iTextSharp.text.pdf.BaseFont.createFont("Helvetica", iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
        FONTBoldOblique = iTextSharp.text.pdf.BaseFont.createFont("Helvetica-BoldOblique", iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
        Dim fontBOLD8 As New iTextSharp.text.Font(FONTbold, 8, 0)
        Dim font7 As New iTextSharp.text.Font(FONT, 7, 0)
        Dim font6_5 As New iTextSharp.text.Font(FONT, 6.5, 0)
        Dim fontBOLD6 As New iTextSharp.text.Font(FONTbold, 6, 0)
        Dim font6 As New iTextSharp.text.Font(FONT, 6, 0)

        Dim NAME11 As New iTextSharp.text.Font(FONTbold, 11, iTextSharp.text.Font.ITALIC)
        Dim NAME10 As New iTextSharp.text.Font(FONTbold, 10, iTextSharp.text.Font.ITALIC)
        Dim normal10 As New iTextSharp.text.Font(FONTbold, 10, 0)
        Dim fontResalta As New iTextSharp.text.Font(FONTbold, 12, iTextSharp.text.Font.ITALIC)

        Dim prasetralado As New iTextSharp.text.Font(FONT, 9, 0)
        Dim prasetralados As New iTextSharp.text.Font(FONTbold, 9, iTextSharp.text.Font.ITALIC)

        Dim prasetra8 As New iTextSharp.text.Font(FONT, 8, 0)
        Dim ct As New iTextSharp.text.pdf.ColumnText(cb)

        Dim contador As Integer = 0
        ' yy is the top reference: both columns start 6 points below it (674), and the frames' top
        ' line is drawn at 680.
        Dim yy As Single = 680

        ' The receptor name is set in bold 10 with 12.5 leading, in a box from yy−6 down 70
        ' points. The returned y is kept in x1 and lowered 2 more to separate the name from the
        ' fields.
        x1 = cttexto(ct, 36, yy - 70, 296, yy - 6, 12.5, "izq", normal10, calcula, registro("R_nombre").ToString & vbLf)
        x1 = x1 - 2
        ' Each label goes at x 36 and its value at x 86 with the same top x1. The label's return
        ' value is dropped, so only the value, which may wrap to several lines, moves x1 down.
        cttexto(ct, 36, x1 - 70, 296, x1, 10, "izq", prasetra8, calcula, "R.F.C.:")
        x1 = cttexto(ct, 86, x1 - 70, 296, x1, 10, "izq", fontBOLD8, calcula, registro("R_rfc").ToString & vbLf)

        cttexto(ct, 36, x1 - 70, 296, x1, 10, "izq", prasetra8, calcula, "Dirección:")
        x1 = cttexto(ct, 86, x1 - 70, 296, x1, 10, "izq", fontBOLD8, calcula, registro("R_DM_calle").ToString & " " & registro("R_DM_noExterior").ToString & " " & registro("R_DM_noInterior").ToString & vbLf)
        cttexto(ct, 36, x1 - 70, 296, x1, 10, "izq", prasetra8, calcula, "Colonia:")
        x1 = cttexto(ct, 86, x1 - 70, 296, x1, 10, "izq", fontBOLD8, calcula, registro("R_DM_colonia").ToString & vbLf)

        cttexto(ct, 36, x1 - 70, 296, x1, 10, "izq", prasetra8, calcula, "Localidad:")
        x1 = cttexto(ct, 86, x1 - 70, 296, x1, 10, "izq", fontBOLD8, calcula, registro("R_DM_localidad").ToString & vbLf)

        cttexto(ct, 36, x1 - 70, 296, x1, 10, "izq", prasetra8, calcula, "Municipio:")
        x1 = cttexto(ct, 86, x1 - 70, 296, x1, 10, "izq", fontBOLD8, calcula, registro("R_DM_municipio").ToString & vbLf)

        cttexto(ct, 36, x1 - 70, 296, x1, 10, "izq", prasetra8, calcula, "Estado:")
        x1 = cttexto(ct, 86, x1 - 70, 296, x1, 10, "izq", fontBOLD8, calcula, registro("R_DM_estado").ToString & vbLf)
        cttexto(ct, 36, x1 - 70, 296, x1, 10, "izq", prasetra8, calcula, "C.P. / País:")
        x1 = cttexto(ct, 86, x1 - 70, 296, x1, 10, "izq", fontBOLD8, calcula, registro("R_DM_codigoPostal").ToString & " / " & registro("R_DM_pais").ToString & vbLf)

        ' MAS holds where the receptor column ended, so it can be compared with the emisor
        ' column's end.
        Dim MAS As Single = x1

        ' The emisor uses the same layout on the right, with labels at 320 and values at 370,
        ' restarting from yy.
        x1 = cttexto(ct, 320, yy - 70, 580, yy - 6, 12.5, "izq", normal10, calcula, registro("E_nombre").ToString & vbLf)
        x1 = x1 - 2
        cttexto(ct, 320, x1 - 70, 580, x1, 10, "izq", prasetra8, calcula, "R.F.C.:")
        x1 = cttexto(ct, 370, x1 - 70, 580, x1, 10, "izq", fontBOLD8, calcula, registro("E_rfc").ToString & vbLf)

        cttexto(ct, 320, x1 - 70, 580, x1, 10, "izq", prasetra8, calcula, "Dirección:")
        x1 = cttexto(ct, 370, x1 - 70, 580, x1, 10, "izq", fontBOLD8, calcula, registro("E_UF_calle").ToString & " " & registro("E_UF_noExterior").ToString & " " & registro("E_UF_noInterior").ToString & vbLf)

        cttexto(ct, 320, x1 - 70, 580, x1, 10, "izq", prasetra8, calcula, "Colonia:")
        x1 = cttexto(ct, 370, x1 - 70, 580, x1, 10, "izq", fontBOLD8, calcula, registro("E_UF_colonia").ToString & vbLf)

        cttexto(ct, 320, x1 - 70, 580, x1, 10, "izq", prasetra8, calcula, "Localidad:")
        x1 = cttexto(ct, 370, x1 - 70, 580, x1, 10, "izq", fontBOLD8, calcula, registro("E_UF_localidad").ToString & vbLf)

        cttexto(ct, 320, x1 - 70, 580, x1, 10, "izq", prasetra8, calcula, "Municipio:")
        x1 = cttexto(ct, 370, x1 - 70, 580, x1, 10, "izq", fontBOLD8, calcula, registro("E_UF_municipio").ToString & vbLf)

        cttexto(ct, 320, x1 - 70, 580, x1, 10, "izq", prasetra8, calcula, "Estado:")
        x1 = cttexto(ct, 370, x1 - 70, 580, x1, 10, "izq", fontBOLD8, calcula, registro("E_UF_estado").ToString & vbLf)

        cttexto(ct, 320, x1 - 70, 580, x1, 10, "izq", prasetra8, calcula, "C.P. / País:")
        x1 = cttexto(ct, 370, x1 - 70, 580, x1, 10, "izq", fontBOLD8, calcula, registro("E_UF_codigoPostal").ToString & " / " & registro("E_UF_pais").ToString & vbLf)

        ' MAS keeps the lower of the two ends (the smaller y in PDF space), minus 3 points of
        ' padding. For example, receptor ending at 600 and emisor at 590 gives 587.
        If x1 < MAS Then
            MAS = x1
        End If
        MAS = MAS - 3

        ' In the measuring pass Tencabezado is set 8 below MAS, and 24 lower still when any of the
        ' three optional boxes is enabled, leaving room for their two 11-point rows. For example,
        ' MAS 587 gives 579, or 555 with boxes.
        If calcula Then
            If General.empresa.Sucursal.add_numcli Or General.empresa.Sucursal.add_ordcli Or General.empresa.Sucursal.add_conpag Then
                Tencabezado = MAS - 8 - 24
            Else
                Tencabezado = MAS - 8
            End If

            Exit Sub
        End If


        Dim imagen As iTextSharp.text.Image


        ' A missing or unreadable logo only shows a warning; the rest of the header is still
        ' drawn, without the image.
        Try
            imagen = iTextSharp.text.Image.getInstance(imagenPNG(New Bitmap(General.empresa.Sucursal.pdf_logotipo)))
            ' The logo is placed at 27,692 and stretched to exactly 348.82 by 92 points, whatever
            ' its own aspect ratio.
            imagen.setAbsolutePosition(27, 692)
            imagen.scaleAbsolute(348.82, 92)
            doc_var.add(imagen)
        Catch ex As Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & General.empresa.Sucursal.logo_Empresa, MsgBoxStyle.Exclamation, General.nombrePrograma)
        End Try

        ' Frame of the title box, spanning 380 to 580 across and 738.98 up to about 784.3. The
        ' title lines below are centred at 479.7, near its middle.
        cb.setLineWidth(2)
        cb.setRGBColorStroke(83, 44, 69)
        cb.rectangle(380, 738.98, 200, 45.35)
        cb.closePathStroke()

        ' x is the left edge of the next optional box. Each enabled box adds its configured width,
        ' so enabled boxes sit side by side from 26 in the order client number, order, payment
        ' terms.
        Dim x As Integer = 26

        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(41, 73, 106)
        cb.setLineWidth(0.5)

        If General.empresa.Sucursal.add_numcli Then
            cb.setRGBColorStroke(41, 73, 106)
            cb.setRGBColorFill(41, 73, 106)
            cb.setLineWidth(0.5)
            ' Each optional box is two 11-point rows under MAS. A filled header row starting at
            ' MAS−16 holds the title in white, and an outlined row starting at MAS−27 holds the
            ' registro value in black, both centred on the box's midpoint.
            cb.rectangle(x, MAS - 2 - 14, General.empresa.Sucursal.add_numcli_ancho, 11)
            cb.fillStroke()
            cb.rectangle(x, MAS - 2 - 25, General.empresa.Sucursal.add_numcli_ancho, 11)
            cb.closePathStroke()

            cb.setRGBColorFill(255, 255, 255)

            cb.beginText()
            cb.setFontAndSize(FONTBoldOblique, 7)

            cb.showTextAligned(iTextSharp.text.pdf.PdfContentByte.ALIGN_CENTER, General.empresa.Sucursal.add_numcli_titulo, CSng(x + (General.empresa.Sucursal.add_numcli_ancho / 2)), MAS - 2 - 11, 0)
            cb.setRGBColorFill(0, 0, 0)
            cb.showTextAligned(iTextSharp.text.pdf.PdfContentByte.ALIGN_CENTER, registro("addNumcli").ToString, CSng(x + (General.empresa.Sucursal.add_numcli_ancho / 2)), MAS - 2 - 22, 0)

            x += General.empresa.Sucursal.add_numcli_ancho
            cb.endText()
        End If

        If General.empresa.Sucursal.add_ordcli Then
            cb.setRGBColorStroke(41, 73, 106)
            cb.setRGBColorFill(41, 73, 106)
            cb.setLineWidth(0.5)
            cb.rectangle(x, MAS - 2 - 14, General.empresa.Sucursal.add_ordcli_ancho, 11)
            cb.fillStroke()
            cb.rectangle(x, MAS - 2 - 25, General.empresa.Sucursal.add_ordcli_ancho, 11)
            cb.closePathStroke()

            cb.setRGBColorFill(255, 255, 255)
            cb.beginText()
            cb.setFontAndSize(FONTBoldOblique, 7)

            cb.showTextAligned(iTextSharp.text.pdf.PdfContentByte.ALIGN_CENTER, General.empresa.Sucursal.add_ordcli_titulo, CSng(x + (General.empresa.Sucursal.add_ordcli_ancho / 2)), MAS - 2 - 11, 0)
            cb.setRGBColorFill(0, 0, 0)
            cb.showTextAligned(iTextSharp.text.pdf.PdfContentByte.ALIGN_CENTER, registro("addOrdcli").ToString, CSng(x + (General.empresa.Sucursal.add_ordcli_ancho / 2)), MAS - 2 - 22, 0)

            x += General.empresa.Sucursal.add_ordcli_ancho
            cb.endText()
        End If

        If General.empresa.Sucursal.add_conpag Then
            cb.setRGBColorStroke(41, 73, 106)
            cb.setRGBColorFill(41, 73, 106)
            cb.setLineWidth(0.5)
            cb.rectangle(x, MAS - 2 - 14, General.empresa.Sucursal.add_conpag_ancho, 11)
            cb.fillStroke()
            cb.rectangle(x, MAS - 2 - 25, General.empresa.Sucursal.add_conpag_ancho, 11)
            cb.closePathStroke()

            cb.setRGBColorFill(255, 255, 255)
            cb.beginText()
            cb.setFontAndSize(FONTBoldOblique, 7)

            cb.showTextAligned(iTextSharp.text.pdf.PdfContentByte.ALIGN_CENTER, General.empresa.Sucursal.add_conpag_titulo, CSng(x + (General.empresa.Sucursal.add_conpag_ancho / 2)), MAS - 2 - 11, 0)
            cb.setRGBColorFill(0, 0, 0)
            cb.showTextAligned(iTextSharp.text.pdf.PdfContentByte.ALIGN_CENTER, registro("condicionesDePago").ToString, CSng(x + (General.empresa.Sucursal.add_conpag_ancho / 2)), MAS - 2 - 22, 0)

            x += General.empresa.Sucursal.add_conpag_ancho
            cb.endText()
        End If


        'Comprobante Fiscal Digital por Internet
        cb.beginText()
        cb.resetRGBColorFill()

        ' Title, serie plus folio, and issue date are centred ("cen") at x 479.7 in the blue used
        ' for the frames, stepping down in y from 773.2.
        cbtexto(cb, 41, 73, 106, FONTbold, 7, "cen", 479.7, 773.2, 0, "COMPROBANTE FISCAL DIGITAL POR INTERNET")
        cbtexto(cb, 41, 73, 106, FONTbold, 16, "cen", 479.7, 757, 0, registro("serie").ToString & " " & registro("folio").ToString)
        ' The date and time come from parsing the fecha text with CDate, so an unparsable value
        ' throws here. The month abbreviation follows the current culture and is upper-cased.
        cbtexto(cb, 41, 73, 106, FONTbold, 12, "cen", 479.7, 755 - 12.2, 0, "Fecha: " & Format(CDate(registro("fecha").ToString), "dd-MMM-yyyy").ToUpper & " " & Format(CDate(registro("fecha").ToString), "HH:mm:ss").ToUpper)

        cb.resetRGBColorFill()
        cb.endText()

        'llenar los datos del recuadro pdf
        ct.setSimpleColumn(380, 600, 580, 724.8 + 12, 7, iTextSharp.text.Element.ALIGN_CENTER)
        '          JUNTAR VARIABLES PARA MANDAR A PDF

        'preparar variables para pdf
        textoTemp = "Folio Fiscal: " & registro("UUID").ToString.ToUpper & vbLf
        ' fechaTimbrado follows the same parsing and formatting rules as the issue date.
        textoTemp = textoTemp & "Fecha de Certificación: " & Format(CDate(registro("fechaTimbrado").ToString), "dd-MMM-yyyy").ToUpper & " " & Format(CDate(registro("fechaTimbrado").ToString), "HH:mm:ss").ToUpper & vbLf
        textoTemp = textoTemp & "Certificado Emisor: " & registro("noCertificado").ToString & vbLf
        textoTemp = textoTemp & "Certificado SAT: " & registro("noCertificadoSAT").ToString & vbLf

        textoTemp = textoTemp & "Expedido en: " & registro("LugarExpedicion").ToString & vbLf
        ' RegimenFiscal is printed as the last line, without a label.
        textoTemp = textoTemp & registro("RegimenFiscal").ToString & vbLf

        ct.addText(New iTextSharp.text.Phrase(0, textoTemp, font6_5))
        ct.go()


        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(41, 73, 106)
        cb.setLineWidth(0.5)

        ' All frame pieces go into one path, which is then filled and stroked together in blue.
        ' The pieces are the 30-point stubs of the top line, the RECEPTOR (56–130) and EMISOR
        ' (340–396) label boxes centred on y 680, the sides from MAS up to 680, and the 270-point
        ' bottom lines at MAS.
        cb.rectangle(26, 680, 30, 0.5)
        cb.rectangle(310, 680, 30, 0.5)


        cb.rectangle(26 + 30, 680 - 7, 74, 14)

        cb.rectangle(340, 680 - 7, 56, 14)

        cb.rectangle(26, MAS, 0.5, 680 - MAS)

        cb.rectangle(310, MAS, 0.5, 680 - MAS)


        cb.rectangle(26, MAS, 270, 0.5)
        cb.rectangle(310, MAS, 270, 0.5)

        cb.fillStroke()
        cb.closePathStroke()

        cb.beginText()
        ' The labels are white over the filled label boxes, 6 points in from each box's left edge.
        cbtexto(cb, 255, 255, 255, FONTbold, 11, "izq", 26 + 36, 680 - 4, 0, "RECEPTOR")

        cbtexto(cb, 255, 255, 255, FONTbold, 11, "izq", 310 + 36, 680 - 4, 0, "EMISOR")
        cb.resetRGBColorFill()
        cb.endText()

        cb.beginText()
        ' Two 5-point notes rotated 90 degrees and centred at y 390 run along the page's right
        ' edge (x 587) and left edge (x 22).
        cbtexto(cb, 0, 0, 0, FONT, 5, "cen", 587, 390, 90, "DOCUMENTO GENERADO CON SOFTWARE DE PROVEEDOR EJEMPLO, S.A. DE C.V.  www.proveedor.example")
        cbtexto(cb, 0, 0, 0, FONT, 5, "cen", 22, 390, 90, "EL REGISTRO DE ESTE DOCUMENTO PUEDE SER VERIFICADO EN LA PÁGINA DE INTERNET DEL SAT HTTP://WWW.SAT.GOB.MX.")
        cb.endText()
    End Sub

End Module
