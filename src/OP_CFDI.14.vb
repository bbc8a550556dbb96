' Draws the closing section of a CFDI invoice page with iTextSharp: the QR code, framed boxes for
' the SAT and issuer seals and for the original certification string, the totals block, branch or
' addenda text, currency and payment details, and two tables of payments made for the client and
' an account balance. With prueba True the routine only stores in the shared Tterminacion the
' height where the section's top edge falls, then returns. Otherwise it draws, reading
' Tterminacion, Tpiedepagina, maxCadenas, maxSellos and the col1x–col6x widths as layout state
' shared with the rest of the module. Invoice values come from the DataRow passed in. Retentions,
' extra charges and balances are queried by the row's Id.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography.X509Certificates
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ThoughtWorks.QRCode.Codec
Imports System.Web
Partial Module OP_CFDI

    ''' <summary>
    ''' doc_var receives the QR image, and cb receives the vector boxes and positioned text. The
    ''' drawing pass does not recompute Tterminacion, so it must already hold the section top, as a
    ''' call with prueba True leaves it.
    ''' </summary>
    Public Sub terminacion_altefen_CFDi(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal prueba As Boolean) 'Nota: El proceso de cantellado debe empezar debajo de la tercera linea de salto
        ' G_BaseCurier actually holds Helvetica Bold and G_BaseArial plain Helvetica. All these
        ' base fonts use CP1252 and are not embedded, so the viewer supplies the standard faces.
        Dim G_BaseCurier As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED) 'Coumer
        Dim G_BaseArial As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim BAbAr_10 As BaseFont
        BAbAr_10 = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim BArcv_09 As BaseFont
        BArcv_09 = BaseFont.createFont(BaseFont.HELVETICA_OBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        '
        Dim fontTerminosCondiciones As New Font(G_BaseArial, 5, Font.NORMAL)
        Dim fontTituloSellos As New Font(G_BaseCurier, 8, Font.NORMAL) 'Tipo de Fuente en Negritas y Tamaño 8 para los nombres de los remitente, destinatario y datos generales
        Dim fontTextoNormal As New Font(G_BaseArial, 7, Font.NORMAL) 'Tipo de Fuente normal con tamaño 7 para el detalle de los productos
        Dim fontTituloNotaImportante As New Font(G_BaseCurier, 6, Font.NORMAL) 'Tipo de fuente en negritas con tamaño de 6 para la nota importante
        Dim fontTEXTONotaImportante As New Font(G_BaseArial, 6, Font.NORMAL)  'Tipo de fuente Normal con tamaño de 6 para las notas (Comentarios del comprobante)
        Dim fontTituloTotales As New Font(G_BaseCurier, 11, Font.ITALIC)
        Dim fontTexTotales As New Font(G_BaseCurier, 10, Font.ITALIC)
        Dim fonttextnormal As New Font(G_BaseCurier, 10, Font.NORMAL)
        Dim fontTituloTextoMontoLetras As New Font(G_BaseCurier, 12, Font.ITALIC)
        Dim fontMontoLetras As New Font(G_BaseArial, 9, Font.NORMAL)
        '
        Dim fontCadenasTitulos As Font
        Dim fontCadenasSellos As Font
        fontCadenasTitulos = New Font(G_BaseCurier, 9, Font.ITALIC)
        fontCadenasSellos = New Font(G_BaseArial, 8, Font.NORMAL)
        '
        Dim fontDatosGeneralesValores As Font
        fontDatosGeneralesValores = New Font(G_BaseArial, 8, Font.ITALIC) 'Cambie size de 9 a 8       
        If prueba = True Then
            ' Adds up heights from the page-foot line upward: 85 for the QR, a 4-point gap, the
            ' original-string box (2 + maxCadenas + 2), a 2 + 6 + 2 title strip, the seals box (2
            ' + maxSellos + 2), its 2 + 6 + 2 title strip and 30 for three 10-point total rows.
            ' Example with Tpiedepagina 100, maxCadenas 40 and maxSellos 30: the result is 317.
            Tterminacion = (Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2 + 2 + maxSellos + 2 + 2 + 6 + 2 + 10 + 10 + 10)
            Exit Sub
        End If
        '
        Dim QRcodigo As New QRcode
        Dim impagen As Image
        'Generacion de QR de ISR SNOR
        Dim codigoQR As String = "?re=" + registro("E_rfc").ToString.ToUpper + _
            "&rr=" + registro("R_rfc").ToString.ToUpper + _
            "&tt=" + Format(registro("total"), "0000000000.000000") + _
            "&id=" + registro("UUID").ToString
        ' With 13-character RFCs and a 36-character UUID, the string is exactly 95 characters
        ' (4+13+4+13+4+17+4+36). The total is padded to 10 integer and 6 decimal digits, so 1234.5
        ' becomes 0000001234.500000. A longer string skips the QR and the rest of the section is
        ' still drawn.
        If codigoQR.Length <= 95 Then
            ' A failed generar only warns, and the image load below is still attempted.
            If QRcodigo.generar(codigoQR) = False Then
                MsgBox(QRcodigo.cadError, MsgBoxStyle.Exclamation, nombrePrograma)
            End If
            Try
                impagen = iTextSharp.text.Image.getInstance(imagenPNG(QRcodigo.QR_imagen))
                ' The 85-point square has its bottom edge on Tpiedepagina at x 443. That is the
                ' same 85 that every vertical offset above adds first.
                impagen.setAbsolutePosition(443, Tpiedepagina)
                impagen.scaleAbsolute(85, 85)
                doc_var.add(impagen)
            Catch ex As Exception
                ' Exiting here means none of the boxes, totals, texts or tables below are drawn
                ' for this page.
                MsgBox("Se ha generado un error al procesar el código bidimensional del CFDI, revise la información de documento.", MsgBoxStyle.Exclamation, nombrePrograma)
                Exit Sub
            End Try
        End If
        '****************************
        'IMPRESION DE CADENAS
        '****************************
        cb.closePathStroke()
        cb.resetRGBColorFill()
        cb.resetRGBColorStroke()
        cb.setLineWidth(0.6)
        ' The original-string box starts 4 points above the QR top, with 2 points of padding
        ' around maxCadenas. The seals box sits above it after a 2 + 6 + 2 strip that holds the
        ' string's 6-point title.
        cb.rectangle(26.0F, Tpiedepagina + 85 + 4, 554, 2 + maxCadenas + 2)
        cb.rectangle(26.0F, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2, 554, 2 + maxSellos + 2) 'Recuadro de los sellos
        cb.closePathStroke()
        ' The cbtexto calls up to endText are written inside this text block.
        cb.beginText() 'Iniciamos el control de texto para comenzar a escribir los textos
        'Imprimiendo titulo de los sellos digitales
        cbtexto(cb, 0, 0, 0, G_BaseCurier, 6, "izq", 26 + 2, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2 + 2 + maxSellos + 2 + 2, 0, "SELLOS DIGITALES")
        '********************************************************
        'Imprimiendo titulo de cadena original del SAT
        cbtexto(cb, 0, 0, 0, G_BaseCurier, 6, "izq", 26 + 2, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2, 0, "CADENA ORIGINAL DEL COMPLEMENTO DE CERTIFICACIÓN DIGITAL DEL SAT.")
        '                                     NEGRITAS/CURSIVAS/SUBRAYADO/FUENTE/TAMAÑOFUENTE/ALINEACION/POSICION-X/POSICION-Y/angulo/texto
        If empresa.tipo = "CFDI_REC" Then 'Si es de tipo REC entonces no manda más que la cantidad con letra, el total y una nota que diga que es comprobante de recepción
            ' Labels are right-aligned at the end of the fifth column. Values are right-aligned 2
            ' points before the end of the sixth. Rows step 10 points down from Tterminacion - 10.
            ' Labels pass 83, 44, 69 in the first three arguments, where values pass zeros.
            cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL 1:  $")
            cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
            cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "SUB TOTAL 2:  $")
            cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 40, 0, "Retención ISR:  $")
            cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 50, 0, "Retención IVA:  $")
            cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60, 0, "TOTAL:  $")
            cbtexto(cb, 0, 0, 0, G_BaseCurier, 6, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60 - 8, 0, "Tipo de comprobante: " & registro("tipoDeComprobante").ToString)

            cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CType(registro("subTotal").ToString, Decimal), " #,##0.00"))
            cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CType(registro("I_totalImpuestosTrasladados").ToString, Decimal), " #,##0.00"))
            ' Sub total 2 is computed here rather than read: subTotal 1000 plus transferred taxes
            ' 160 prints " 1,160.00", keeping the format's leading space.
            cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CType(registro("subTotal"), Decimal) + CType(registro("I_totalImpuestosTrasladados"), Decimal), " #,##0.00"))
            'Retenciones

            Dim ret As Decimal
            ' Any exception from the query, or from converting its result to Decimal, prints 0.00
            ' instead of stopping the page.
            Try
                ret = ejecutarSQLregresar("Select SUM(importe) as suma_importe FROM retencion WHERE impuesto = 'ISR' AND idFactura = " & registro("Id").ToString)
            Catch ex As Exception
                ret = 0
            End Try
            cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 40, 0, Format(ret, " #,##0.00"))
            Try
                ' Same query as above for IVA retentions. It falls back to 0 in the same way.
                ret = ejecutarSQLregresar("Select SUM(importe) as suma_importe FROM retencion WHERE impuesto = 'IVA' AND idFactura = " & registro("Id").ToString)
            Catch ex As Exception
                ret = 0
            End Try
            cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 50, 0, Format(ret, " #,##0.00"))

            cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 60, 0, Format(CType(registro("total").ToString, Decimal), " #,##0.00"))
        Else
            ' Or evaluates both conversions. If either total is nonzero, the six-row layout with
            ' local taxes is used. Otherwise the three-row layout puts TOTAL on the third row and
            ' the document type 8 points below it.
            If CType(registro("totalDeRetenciones"), Decimal) <> 0 Or CType(registro("totalDeTraslados"), Decimal) <> 0 Then 'Si tienen retenciones e impuestos locales se imprimen aquí
                cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL 1:  $")
                cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
                cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "SUB TOTAL 2:  $")
                cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 40, 0, "Impuestos locales retenidos:  $")
                cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 50, 0, "Impuestos locales trasladados:  $")
                cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60, 0, "TOTAL:  $")
                cbtexto(cb, 0, 0, 0, G_BaseCurier, 6, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 60 - 8, 0, "Tipo de comprobante: " & registro("tipoDeComprobante").ToString)

                cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CType(registro("subTotal").ToString, Decimal), " #,##0.00"))
                cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CType(registro("I_totalImpuestosTrasladados").ToString, Decimal), " #,##0.00"))
                cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CType(registro("subTotal"), Decimal) + CType(registro("I_totalImpuestosTrasladados"), Decimal), " #,##0.00"))

                ' Unlike the CFDI_REC branch, the local tax amounts come straight from the row,
                ' not from the retencion table.
                cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 40, 0, Format(CType(registro("totalDeRetenciones").ToString, Decimal), " #,##0.00"))
                cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 50, 0, Format(CType(registro("totalDeTraslados").ToString, Decimal), " #,##0.00"))

                cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 60, 0, Format(CType(registro("total").ToString, Decimal), " #,##0.00"))
            Else
                cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10, 0, "SUB TOTAL:  $")
                cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10, 0, "I.V.A:  $")
                cbtexto(cb, 83, 44, 69, BArcv_09, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10, 0, "TOTAL:  $")
                ' 8 points below the TOTAL row at Tterminacion - 30, so this label lands at
                ' Tterminacion - 38.
                cbtexto(cb, 0, 0, 0, G_BaseCurier, 6, "der", 26 + col1x + col2x + col3x + col4x + col5x, Tterminacion - 10 - 10 - 10 - 8, 0, "Tipo de comprobante: " & registro("tipoDeComprobante").ToString)

                cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10, 0, Format(CType(registro("subTotal").ToString, Decimal), " #,##0.00"))

                cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10, 0, Format(CType(registro("I_totalImpuestosTrasladados").ToString, Decimal), " #,##0.00"))

                cbtexto(cb, 0, 0, 0, G_BaseArial, 9, "der", 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, Tterminacion - 10 - 10 - 10, 0, Format(CType(registro("total").ToString, Decimal), " #,##0.00"))
            End If
        End If
        '**************************************************************************************************************************************************************
        '**************************************************************************************************************************************************************
        If IsDBNull(registro("addTcanfac")) = False Then
            ' Centered on the middle of the third column, on the same baseline as the first total
            ' row. Val takes the numeric start of the value, so 1250.5 prints 1,250.5.
            cbtexto(cb, 0, 0, 0, G_BaseArial, 7, "cen", 26 + col1x + col2x + col3x / 2, Tterminacion - 10, 0, "Pzas.: " & Format(Val(registro("addTcanfac")), "#,##0.##"))
        End If
        '**************************************************************************************************************************************************************
        '**************************************************************************************************************************************************************
        cb.endText() 'Terminamos el control de texto para escribir en el PDF
        '****************************
        'IMPRESION DE TEXTOS
        '****************************
        Dim ctLinea As ColumnText
        ' One ColumnText is reused for the branch block, the seals, the original string and the
        ' payment lines. Each setSimpleColumn or cttexto call moves it to a new rectangle.
        ctLinea = New ColumnText(cb)
        Dim renglon As String
        Dim cadenas As String
        ' When addenda are present, only the first four branch lines are used and the consignment
        ' lines follow, each added only if its field is not null. Otherwise all nine branch lines
        ' fill the block.
        If IsDBNull(registro("addConsig1")) = False Then 'Existe addenda
            renglon = empresa.Sucursal.pdf_renglon1 & vbLf & empresa.Sucursal.pdf_renglon2 & vbLf
            renglon = renglon & empresa.Sucursal.pdf_renglon3 & vbLf
            renglon = renglon & empresa.Sucursal.pdf_renglon4 & vbLf
            renglon = renglon & registro("addConsig1").ToString
            If IsDBNull(registro("addConsig2")) = False Then
                renglon = renglon & vbLf & registro("addConsig2").ToString
            End If
            If IsDBNull(registro("addConsig3")) = False Then
                renglon = renglon & vbLf & registro("addConsig3").ToString
            End If
            If IsDBNull(registro("addConsig4")) = False Then
                renglon = renglon & vbLf & registro("addConsig4").ToString
            End If
            ' The column spans x 248 to 423, left of the QR at 443. Vertically it runs from 5
            ' points below Tpiedepagina up to the QR top at Tpiedepagina + 85, with 9-point
            ' leading.
            cttexto(ctLinea, 26 + 3 + 109 + (55 * 2), Tpiedepagina - 5.0, 26 + (55 * 4) + (24 * 2) + 109 + 20, Tpiedepagina + 85, 9, "izq", fontCadenasSellos, False, renglon)
        Else
            renglon = empresa.Sucursal.pdf_renglon1 & vbLf & empresa.Sucursal.pdf_renglon2 & vbLf
            renglon = renglon & empresa.Sucursal.pdf_renglon3 & vbLf
            renglon = renglon & empresa.Sucursal.pdf_renglon4 & vbLf
            renglon = renglon & empresa.Sucursal.pdf_renglon5 & vbLf
            renglon = renglon & empresa.Sucursal.pdf_renglon6 & vbLf
            renglon = renglon & empresa.Sucursal.pdf_renglon7 & vbLf
            renglon = renglon & empresa.Sucursal.pdf_renglon8 & vbLf & empresa.Sucursal.pdf_renglon9
            cttexto(ctLinea, 26 + 3 + 109 + (55 * 2), Tpiedepagina - 5.0, 26 + (55 * 4) + (24 * 2) + 109 + 20.0, Tpiedepagina + 85, 9, "izq", fontCadenasSellos, False, renglon)
        End If
        '*************************************************************************************************
        'Sellos
        ctLinea.setSimpleColumn(30, 10, 576, Tpiedepagina + 85 + 4 + 2 + maxCadenas + 2 + 2 + 6 + 2 + 2 + maxSellos, 5, Element.ALIGN_LEFT)
        ' The seals column tops out 2 points below the top of the seals box and reaches down to y
        ' 10. The SAT seal and then the issuer seal are written in 5-point text, each after its
        ' own label line.
        cadenas = "SAT:" & vbLf
        cadenas = cadenas & registro("selloSAT").ToString & vbLf
        cadenas = cadenas & "EMISOR:" & vbLf
        cadenas = cadenas & registro("sello").ToString
        ctLinea.addText(New Phrase(0, cadenas, fontTerminosCondiciones))
        ctLinea.go()
        ' The column is reset to start 2 points below the top of the original-string box, keeping
        ' the same x range and 5-point leading.
        ctLinea.setSimpleColumn(30, 10, 576, Tpiedepagina + 85 + 4 + 2 + maxCadenas, 5, Element.ALIGN_LEFT)
        cadenas = registro("cadenaOriginalTimbre").ToString
        ' While more than 1000 characters remain, the string is fed in 999-character pieces, each
        ' rendered with go before the next. A 2500-character string goes out as 999, 999 and a
        ' final 502. Anything of 1000 or fewer goes out in one piece.
        While cadenas.Length > 1000
            renglon = cadenas.Substring(0, 999)
            cadenas = cadenas.Substring(999)
            ctLinea.addText(New Phrase(0, renglon, fontTerminosCondiciones))
            ctLinea.go()
        End While
        ctLinea.addText(New Phrase(0, cadenas, fontTerminosCondiciones))
        ctLinea.go()
        '*************************************************************************************************

        If IsDBNull(registro("NumCtaPago")) = True Or Trim(registro("NumCtaPago").ToString) = "" Then
            ' A blank or null account number drops the Cta part. The exchange rate keeps 2 to 5
            ' decimals, so 17.123456 prints 17.12346 and 1 prints 1.00. The column runs from x 26
            ' to the end of the third column, topping at Tterminacion beside the totals block.
            cttexto(ctLinea, 26, 10, 26 + col1x + col2x + col3x, Tterminacion, 10, "izq", fontTextoNormal, False, "Moneda: " & registro("addcurrency").ToString.ToUpper & _
                ".  Tipo de cambio: " & Format(registro("addcurrencyFunction"), "#0.00###") & ".  Método de Pago: " + registro("metodoDepago").ToString + ".")
        Else
            cttexto(ctLinea, 26, 10, 26 + col1x + col2x + col3x, Tterminacion, 10, "izq", fontTextoNormal, False, "Moneda: " & registro("addcurrency").ToString.ToUpper & _
                ".  Tipo de cambio: " & Format(registro("addcurrencyFunction"), "#0.00###") & ".  Método de Pago: " & registro("metodoDepago").ToString + ".  Cta: " & registro("NumCtaPago").ToString + ".")
        End If
        ' The amount in words goes in the same column, 10 points lower, so it falls under the
        ' currency line.
        cttexto(ctLinea, 26, 10, 26 + col1x + col2x + col3x, Tterminacion - 10, 10, "izq", fontDatosGeneralesValores, False, registro("totalLetra").ToString)
        '
        Dim tablaPartida As Single = 228
        Dim tablaAlto As Single = 40
        Dim tablaMedio As Single = 170
        Dim tablaMedio_2 As Single = 65
        Dim tablaMedio_3 As Single = 130
        Dim tablaMedio_campo1 As Single = 120
        Dim tablaMedio_campo2 As Single = 60
        Dim tablaSeparacion As Single = 9
        Dim tablaInicio As Single = 26
        Dim tablaTermino As Single = 580
        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(255, 255, 255)
        cb.setLineWidth(0.5F)
        'Recuadros de pagos por cuenta del cliente
        cb.rectangle(tablaInicio, tablaAlto, tablaMedio, tablaPartida - tablaAlto - 18)
        ' The three frames share the left edge at x 26 and have widths 170, 235 and 365, so their
        ' right sides draw the column dividers. Their height, 228 - 40 - 18 = 170, ends them at y
        ' 210.
        cb.rectangle(tablaInicio, tablaAlto, tablaMedio + tablaMedio_2, tablaPartida - tablaAlto - 18)
        cb.rectangle(tablaInicio, tablaAlto, tablaMedio + tablaMedio_2 + tablaMedio_3, tablaPartida - tablaAlto - 18)
        'divisiones
        cb.rectangle(tablaInicio + tablaMedio, tablaAlto, tablaMedio_2, 16)

        cb.closePathStroke()
        'relleno azul
        cb.setRGBColorFill(41, 73, 106)
        ' Blue header bar from y 198 to 212 across the full 365-point width. Its white dividers
        ' follow once the stroke color changes.
        cb.rectangle(tablaInicio, tablaPartida - 30, tablaMedio + tablaMedio_2 + tablaMedio_3, 14)
        cb.fillStroke()
        'divisiones
        cb.setRGBColorStroke(255, 255, 255)
        cb.rectangle(tablaInicio + tablaMedio, tablaPartida - 30 - 1, tablaMedio_2, 14)

        ' The zero-height rectangle at y 211 strokes as a white horizontal rule across the bar.
        cb.rectangle(tablaInicio, tablaPartida - 17, tablaMedio + tablaMedio_2 + tablaMedio_3, 0)

        cb.closePathStroke()
        cb.setRGBColorFill(255, 255, 255)

        cb.beginText()
        'Cuadro de Pagos por cuenta del cliente
        Dim font_T As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim font_Titulo As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.setFontAndSize(font_T, 9) ', 1 largo | 2 ancho
        cb.setRGBColorFill(41, 73, 106)
        ' For showTextAligned, alignment 1 centers, 0 left-aligns and 2 right-aligns at the given
        ' x. The title is centered at x 208.5, y 216, above the bar.
        cb.showTextAligned(1, "PAGOS EFECTUADOS POR CUENTA DEL CLIENTE", tablaInicio + (tablaMedio + tablaMedio_2 + tablaMedio_3) / 2, tablaPartida - 12, 0)
        '
        cb.setRGBColorFill(255, 255, 255)
        cb.setFontAndSize(font_T, 7) ', 1 largo | 2 ancho
        ' Headers are centered over each column at y 201, inside the blue bar: x 111, 228.5 and
        ' 326.
        cb.showTextAligned(1, "CONCEPTO", tablaInicio + (tablaMedio / 2), tablaPartida - 27, 0)
        cb.showTextAligned(1, "IMPORTE", tablaInicio + tablaMedio + tablaMedio_2 / 2, tablaPartida - 27, 0)
        cb.showTextAligned(1, "NOTAS", tablaInicio + tablaMedio + tablaMedio_2 + tablaMedio_3 / 2, tablaPartida - 27, 0)
        '
        cb.setRGBColorFill(0, 0, 0)
        'Impresion de detalles
        Dim cfdiValor As Decimal = 0
        Dim extraValor As Decimal = 0
        Dim totalValor As Decimal = 0
        Dim anticipoValor As Decimal = 0
        Dim saldoValor As Decimal = 0
        Dim tabla As DataTable
        Dim fila As DataRow
        ' Each saldo row for this invoice overwrites all five values, so the last row returned
        ' wins. With no rows, every value stays 0 and the tables print $ 0.00.
        tabla = crearTablaDatos("SELECT * FROM saldo WHERE facturaId = " & registro("Id").ToString)
        For Each fila In tabla.Rows
            cfdiValor = CType(fila("cfdi"), Decimal)
            extraValor = CType(fila("extras"), Decimal)
            totalValor = CType(fila("total"), Decimal)
            anticipoValor = CType(fila("anticipo"), Decimal)
            saldoValor = CType(fila("saldo"), Decimal)
        Next
        'Extras
        tabla = crearTablaDatos("SELECT * FROM extras WHERE facturaId = " & registro("Id").ToString)
        ' Extra rows start at y 185 and step down 13 points. The tenth row lands at 68, just above
        ' the 16-point total strip that ends at y 56.
        Dim idx As Integer = 1
        For Each fila In tabla.Rows
            cb.showTextAligned(0, fila("descripcion").ToString, tablaInicio + 3, tablaPartida - 30 - (idx * 13), 0)
            ' The amount is right-aligned 3 points inside the amount column. Description and note
            ' are left-aligned 3 points inside their columns.
            cb.showTextAligned(2, Format(fila("importe"), "#,##0.00"), tablaInicio + tablaMedio + tablaMedio_2 - 3, tablaPartida - 30 - (idx * 13), 0)
            cb.showTextAligned(0, fila("nota").ToString, tablaInicio + tablaMedio + tablaMedio_2 + 3, tablaPartida - 30 - (idx * 13), 0)
            idx = idx + 1
        Next
        cb.setFontAndSize(font_T, 9) ', 1 largo | 2 ancho
        cb.setRGBColorFill(41, 73, 106)
        cb.showTextAligned(2, "TOTAL:  ", tablaInicio + tablaMedio, tablaAlto + 4, 0)
        cb.setRGBColorFill(0, 0, 0)
        ' The table total comes from the saldo row's extras column, not from summing the rows
        ' listed above.
        cb.showTextAligned(2, Format(extraValor, "$ #,##0.00"), tablaInicio + tablaMedio + tablaMedio_2 - 3, tablaAlto + 4, 0)

        '
        cb.endText()
        cb.resetRGBColorFill()

        cb.closePathStroke()
        'Tablita2
        tablaPartida = 138
        ' The balance table starts 9 points right of the payments table, at 26 + 170 + 65 + 130 +
        ' 9 = 400. Its 120- and 60-point columns reach x 580.
        tablaInicio = 26 + tablaMedio + tablaMedio_2 + tablaMedio_3 + tablaSeparacion
        tablaTermino = 580
        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(255, 255, 255)
        cb.setLineWidth(0.5F)
        'Recuadros del estado de cuenta
        cb.rectangle(tablaInicio, tablaAlto, tablaMedio_campo1, tablaPartida - tablaAlto)
        cb.rectangle(tablaInicio, tablaAlto, tablaMedio_campo1 + tablaMedio_campo2, tablaPartida - tablaAlto)
        'divisiones
        cb.rectangle(tablaInicio + tablaMedio_campo1, tablaAlto, tablaMedio_campo2, 16)
        cb.closePathStroke()
        'relleno azul
        cb.setRGBColorFill(41, 73, 106)
        ' Blue header strip from y 122 to 138 across the 180-point width. The white title is
        ' centered in it at y 126.
        cb.rectangle(tablaInicio, tablaPartida - 16, tablaMedio_campo1 + tablaMedio_campo2, 16)
        cb.fillStroke()

        cb.closePathStroke()
        cb.setRGBColorFill(255, 255, 255)
        cb.beginText()
        'Cuadro de Estado de Cuenta
        cb.setFontAndSize(font_T, 9) ', 1 largo | 2 ancho
        cb.showTextAligned(1, "ESTADO DE CUENTA", tablaInicio + (tablaMedio_campo1 + tablaMedio_campo2) / 2, tablaPartida - 12, 0)
        cb.setRGBColorFill(41, 73, 106)
        cb.setFontAndSize(font_T, 7) ', 1 largo | 2 ancho
        ' Label rows sit at y 108, 93, 78 and 63, 15 points apart, right-aligned against the end
        ' of the 120-point label column. Their values are right-aligned at x 577.
        cb.showTextAligned(2, "CFDI (+):  ", tablaInicio + tablaMedio_campo1, tablaAlto + 3 + 60 + 5, 0)
        cb.showTextAligned(2, "PAGOS CUENTA CLIENTE (+):  ", tablaInicio + tablaMedio_campo1, tablaAlto + 3 + 45 + 5, 0)
        cb.showTextAligned(2, "TOTAL:  ", tablaInicio + tablaMedio_campo1, tablaAlto + 3 + 30 + 5, 0)
        cb.showTextAligned(2, "ANTICIPO (-):  ", tablaInicio + tablaMedio_campo1, tablaAlto + 3 + 15 + 5, 0)
        cb.setRGBColorFill(0, 0, 0)
        cb.showTextAligned(2, Format(cfdiValor, "$ #,##0.00"), tablaInicio + tablaMedio_campo1 + tablaMedio_campo2 - 3, tablaAlto + 3 + 60 + 5, 0)
        cb.showTextAligned(2, Format(extraValor, "$ #,##0.00"), tablaInicio + tablaMedio_campo1 + tablaMedio_campo2 - 3, tablaAlto + 3 + 45 + 5, 0)
        cb.showTextAligned(2, Format(totalValor, "$ #,##0.00"), tablaInicio + tablaMedio_campo1 + tablaMedio_campo2 - 3, tablaAlto + 3 + 30 + 5, 0)
        cb.showTextAligned(2, Format(anticipoValor, "$ #,##0.00"), tablaInicio + tablaMedio_campo1 + tablaMedio_campo2 - 3, tablaAlto + 3 + 15 + 5, 0)
        cb.setFontAndSize(font_T, 9) ', 1 largo | 2 ancho
        ' SALDO is drawn in 9-point type on the bottom row at y 45, inside the 16-point strip
        ' framed above.
        cb.showTextAligned(2, "SALDO:  ", tablaInicio + tablaMedio_campo1, tablaAlto + 5, 0)
        cb.setRGBColorFill(0, 0, 0)
        ' A negative balance prints its absolute value inside literal parentheses, so -250.5 shows
        ' ($ 250.50).
        If saldoValor < 0 Then
            cb.showTextAligned(2, Format(-saldoValor, "($ #,##0.00)"), tablaInicio + tablaMedio_campo1 + tablaMedio_campo2 - 3, tablaAlto + 5, 0)
        Else
            cb.showTextAligned(2, Format(saldoValor, "$ #,##0.00"), tablaInicio + tablaMedio_campo1 + tablaMedio_campo2 - 3, tablaAlto + 5, 0)
        End If
        cb.endText()
        cb.resetRGBColorFill()

        cb.closePathStroke()
        'Div de Terminación
        tabla.Dispose()
        fila = Nothing

    End Sub

End Module
