' Draws the header of a fiscal invoice or credit note onto an iTextSharp page from a single
' DataRow. It places a logo, a framed series-and-folio box, a six-cell reference table, customer
' and delivery-address bands, and optional consignee and annotation bands. Work runs in three
' passes over the same content byte: rectangles first, then one-line labels and values inside one
' beginText/endText block, then wrapped paragraphs through a ColumnText. It reads consignatario,
' notas and Xnotas, and leaves empiezaPartidas at the y coordinate just under the header.
' Coordinates are PDF points measured up from the bottom edge, so moving down the page subtracts.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module OP_CFD

    ' *******************************************
    ' *** Encabezado de facturas Formato Brinetro ***
    ' *******************************************
    Sub encabezado_brinetro(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)

        ' Crear rectangulo para encabezado
        Dim anchoLugar As Decimal = 67
        Dim anchoFecha As Decimal = 67
        Dim anchoRemision As Decimal = 67
        Dim anchoNumSerie As Decimal = 88
        Dim anchoSuPedido As Decimal = 73
        Dim anchoAgente As Decimal = 44
        ' The last cell takes whatever remains so the six cells fill the 554 points from x=26 to
        ' x=580: 554 - (67+67+67+88+73+44) = 554 - 406 = 148.
        Dim anchoCondPago As Decimal = (554 - anchoLugar - anchoFecha - anchoRemision - anchoNumSerie - anchoSuPedido - anchoAgente)
        Dim posVert As Decimal
        Dim posHorz As Decimal
        Dim altura As Decimal
        Dim ancho As Decimal

        Dim fuenteTitulo As BaseFont
        Dim fuenteDatos As BaseFont
        Dim fuenteDatosOblic As BaseFont
        Dim coma As String
        Dim columnas As ColumnText
        Dim texto As String

        ' Imágen (logotipo)
        Dim img As iTextSharp.text.Image
        Try
            img = iTextSharp.text.Image.getInstance(General.logoEmpresa)
            ' Sets the logo's lower-left corner at (28, 681) and forces it to 141.73 x 99.211
            ' points whatever the file's own aspect ratio, so its top reaches about y=780.
            img.setAbsolutePosition(28, 681)
            img.scaleAbsolute(141.73, 99.211)
            doc_var.add(img)
        Catch ex As System.Exception
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & General.logoEmpresa, MsgBoxStyle.Exclamation, General.nombrePrograma)
            ' The rest of the header is still drawn without the logo.
        End Try

        ' ************************************
        ' *** Marco de serie y núm. factura ***
        ' ************************************
        cb.setLineWidth(2)
        cb.setRGBColorStroke(83, 44, 69)
        ' The frame spans x 400 to 580 and y 738.98 to 784.33; the title, document type and
        ' series/folio drawn later are centered at x=489.7 inside it, and the certificate column
        ' starts at y=737.6 just below it.
        cb.rectangle(400, 738.98, 180, 45.35)
        cb.closePathStroke()

        ' *************
        ' *** Datos ***
        ' *************

        ' Encabezados (1ra fila):
        cb.setRGBColorStroke(41, 73, 106)
        ' Both colors are set because fillStroke paints every rectangle on the path solid, which
        ' is why the captions of this row are later written in white.
        cb.setRGBColorFill(41, 73, 106)
        ' Rows chain downward from here: 673.5 for captions, 658.9 for values, 642.4 for the
        ' customer band after a 4-point gap, and 617.8 for the delivery band, matching the
        ' delivery-address column bounds used later.
        posVert = 673.5
        altura = 16
        cb.setLineWidth(0.5)
        ' The first cell merges anchoLugar and anchoFecha (134), and each later cell uses the
        ' width named for the following column, so the drawn widths in order are 134, 67, 88, 73,
        ' 44 and 148; captions and values below center on the same offsets.
        cb.rectangle(26, posVert, anchoLugar + anchoFecha, altura)
        cb.rectangle(26 + anchoLugar + anchoFecha, posVert, anchoRemision, altura)
        cb.rectangle(26 + anchoLugar + anchoFecha + anchoRemision, posVert, anchoNumSerie, altura)
        cb.rectangle(26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie, posVert, anchoSuPedido, altura)
        cb.rectangle(26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie + anchoSuPedido, posVert, anchoAgente, altura)
        cb.rectangle(26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie + anchoSuPedido + anchoAgente, posVert, anchoCondPago, altura)
        cb.fillStroke()

        ' Datos (2da fila):
        altura = 14.6
        posVert -= altura
        cb.setLineWidth(0.5)
        cb.rectangle(26, posVert, anchoLugar + anchoFecha, altura)
        cb.rectangle(26 + anchoLugar + anchoFecha, posVert, anchoRemision, altura)
        cb.rectangle(26 + anchoLugar + anchoFecha + anchoRemision, posVert, anchoNumSerie, altura)
        cb.rectangle(26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie, posVert, anchoSuPedido, altura)
        cb.rectangle(26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie + anchoSuPedido, posVert, anchoAgente, altura)
        cb.rectangle(26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie + anchoSuPedido + anchoAgente, posVert, anchoCondPago, altura)
        ' closePathStroke only outlines these cells, so the value row stays unfilled.
        cb.closePathStroke()

        ' Cliente
        altura = 12.5
        posVert = posVert - altura - 4
        cb.setLineWidth(0.5)
        cb.rectangle(26, posVert, 554, altura)
        cb.fillStroke()

        ' Embarcar a
        altura = 24.6
        posVert = posVert - altura
        cb.setLineWidth(0.5)
        cb.rectangle(26, posVert, 554, altura)
        cb.closePathStroke()

        ' ******************
        ' *** Consignada ***
        ' ******************
        empiezaPartidas = 618   ' Renglón en el que inicia las Partidas. Si hay alguna de las secciones de consignatario o notas, indica en donde comienza ésta.
        If consignatario Then
            ' Cliente
            altura = 12.5
            ' Starting from 618, the consignee caption strip spans 601.5 to 614 and its 46-point
            ' body ends at 555.5, which becomes the new empiezaPartidas.
            posVert = empiezaPartidas - altura - 4
            cb.setLineWidth(0.5)
            cb.rectangle(26, posVert, 554, altura)
            cb.fillStroke()

            ' Embarcar a
            altura = 46
            posVert = posVert - altura
            cb.setLineWidth(0.5)
            cb.rectangle(26, posVert, 554, altura)
            cb.closePathStroke()
            empiezaPartidas = posVert
        End If

        ' ************
        ' *** Nota ***
        ' ************
        If notas Then
            ' Encabezados (1ra fila):
            altura = 12.5
            ' Unlike the consignee block, empiezaPartidas is not moved here; the note caption and
            ' column below are still positioned from its current value, and the subtraction
            ' happens after the note text is written.
            posVert = empiezaPartidas - altura - 4
            cb.setLineWidth(0.5)
            cb.rectangle(26, posVert, 554, altura)
            cb.fillStroke()

            ' Datos
            altura = CDec(Xnotas) + 2
            posVert = posVert - altura
            cb.setLineWidth(0.5)
            cb.rectangle(26, posVert, 554, altura)
            cb.closePathStroke()
        End If

        ' **********************************************
        ' *** Fórmato: Serie y número de comprobante ***
        ' **********************************************
        cb.resetRGBColorFill()
        ' Every showTextAligned call below must stay between this beginText and the matching
        ' endText; ColumnText output starts only after endText.
        cb.beginText()

        ' Crea la fuente bckgrnd
        fuenteTitulo = BaseFont.createFont("Helvetica-Bold", "Cp1252", BaseFont.NOT_EMBEDDED)
        fuenteDatos = BaseFont.createFont("Helvetica", "Cp1252", BaseFont.NOT_EMBEDDED)
        fuenteDatosOblic = BaseFont.createFont("Helvetica-BoldOblique", "Cp1252", BaseFont.NOT_EMBEDDED)

        ' Título:
        cb.setFontAndSize(fuenteTitulo, 7)
        ' Alignment 1 centers the string on x, 0 left-aligns it at x, and the last argument is the
        ' rotation in degrees.
        cb.showTextAligned(1, "COMPROBANTE FISCAL DIGITAL", 489.7, 772.2, 0)

        cb.setRGBColorFill(41, 73, 106)
        cb.setFontAndSize(fuenteTitulo, 11)
        ' Any nCredito whose text is not "0" selects the credit-note heading; the same test picks
        ' the NC or sale reference in the certificate block.
        If Not registro("nCredito").ToString = "0" Then
            cb.showTextAligned(1, "NOTA DE CREDITO No.", 489.7, 759.7, 0)
        Else
            cb.showTextAligned(1, "FACTURA / INVOICE", 489.7, 759.7, 0)
        End If
        cb.setFontAndSize(fuenteTitulo, 16)
        cb.showTextAligned(1, registro("serie").ToString + " " + registro("folio").ToString, 489.7, 744.5, 0)

        ' Gira la leyenda vertical:
        cb.resetRGBColorFill()
        cb.setFontAndSize(fuenteDatos, 4)
        ' The 90-degree rotation runs the legend up the page at x=587, right of the 580-point
        ' border of the boxes, centered on y=390.
        cb.showTextAligned(1, "LA REPRODUCCIÓN NO AUTORIZADA DE ESTE COMPROBANTE CONTITUYE UN DELITO EN LOS TÉRMINOS DE LAS DISPOSICIONES FISCALES.", 587, 390, 90)

        ' Encabezados:
        cb.setRGBColorFill(255, 255, 255)
        cb.setFontAndSize(fuenteDatos, 6)
        ' The place caption centers on the merged first cell (26 + 134/2 = 93); the date caption
        ' lands at 26 + 134 + 33.5 = 193.5. Pairs at y 682.5 and 676 stack Spanish over English
        ' inside the 673.5 to 689.5 row.
        cb.showTextAligned(1, "LUGAR / PLACE", 26 + (anchoLugar / 2) + (anchoFecha / 2), 682.5, 0)
        cb.showTextAligned(1, "FECHA FACTURA", 26 + anchoLugar + anchoFecha + (anchoRemision / 2), 682.5, 0)
        cb.showTextAligned(1, "INVOICE DATE", 26 + anchoLugar + anchoFecha + (anchoRemision / 2), 676.0, 0)
        cb.showTextAligned(1, "REMISION", 26 + anchoLugar + anchoFecha + anchoRemision + (anchoNumSerie / 2), 682.5, 0)
        cb.showTextAligned(1, "REMISSION", 26 + anchoLugar + anchoFecha + anchoRemision + (anchoNumSerie / 2), 676.0, 0)
        cb.showTextAligned(1, "SU PEDIDO", 26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie + (anchoSuPedido / 2), 682.5, 0)
        cb.showTextAligned(1, "YOUR ORDER", 26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie + (anchoSuPedido / 2), 676.0, 0)
        cb.showTextAligned(1, "AGENTE", 26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie + anchoSuPedido + (anchoAgente / 2), 682.5, 0)
        cb.showTextAligned(1, "SALES MAN", 26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie + anchoSuPedido + (anchoAgente / 2), 676.0, 0)
        cb.showTextAligned(1, "CONDICIONES DE PAGO", 26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie + anchoSuPedido + anchoAgente + (anchoCondPago / 2), 682.5, 0)
        cb.showTextAligned(1, "TERMS OF PAYMENT", 26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie + anchoSuPedido + anchoAgente + (anchoCondPago / 2), 676.0, 0)

        ' Datos de cliente:
        cb.setFontAndSize(fuenteDatos, 9)
        cb.showTextAligned(0, "CLIENTE / CUSTOMER:  " + registro("R_nombre").ToString.ToUpper + "  R.F.C. / ID:" + registro("R_rfc").ToString.ToUpper, 36.0, 645.5, 0)

        ' Indicaciones de dentro de las secciones:
        If consignatario Then
            cb.setFontAndSize(fuenteDatos, 8)
            ' y=605 falls inside the consignee caption strip (601.5 to 614), which holds only
            ' because empiezaPartidas started at 618.
            cb.showTextAligned(0, "EMBARCAR / SHIP TO:", 36.0, 605.0, 0)
        End If
        If notas Then
            cb.setFontAndSize(fuenteDatos, 8)
            ' Placed 13.5 below empiezaPartidas, still the top of the notes section here, inside
            ' the caption strip from empiezaPartidas - 16.5 to empiezaPartidas - 4.
            cb.showTextAligned(0, "ANOTACIONES DE FACTURA / INVOICE ANNOTATIONS:", 36.0, CDec(empiezaPartidas - 13.5), 0)
        End If

        ' Datos:
        cb.resetRGBColorFill()

        cb.setFontAndSize(fuenteTitulo, 7)
        cb.showTextAligned(1, registro("E_UF_municipio").ToString + ", " + registro("E_UF_estado").ToString, 26 + (anchoLugar / 2) + (anchoFecha / 2), 663.5, 0)

        cb.setFontAndSize(fuenteTitulo, 7)
        ' The date goes through its string form with CDate and prints as an upper-cased
        ' MMM.dd.yyyy line with the time beneath; month abbreviations follow the current culture,
        ' and DBNull leaves the cell empty.
        If Not IsDBNull(registro("fecha")) Then cb.showTextAligned(1, Format(CDate(registro("fecha").ToString), "MMM.dd.yyyy").ToUpper, 26 + anchoLugar + anchoFecha + (anchoRemision / 2), 667.0, 0)
        If Not IsDBNull(registro("fecha")) Then cb.showTextAligned(1, Format(CDate(registro("fecha").ToString), "HH:mm:ss").ToUpper, 26 + anchoLugar + anchoFecha + (anchoRemision / 2), 660.0, 0)

        cb.setFontAndSize(fuenteTitulo, 8)
        ' Each value is skipped when DBNull and otherwise drawn on one line without wrapping or
        ' clipping to its cell.
        If Not IsDBNull(registro("addNumped")) Then cb.showTextAligned(1, registro("addNumped").ToString, 26 + anchoLugar + anchoFecha + anchoRemision + (anchoNumSerie / 2), 663.0, 0)
        If Not IsDBNull(registro("addOrdcli")) Then cb.showTextAligned(1, registro("addOrdcli").ToString, 26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie + (anchoSuPedido / 2), 663.0, 0)
        If Not IsDBNull(registro("addAgteVta")) Then cb.showTextAligned(1, registro("addAgteVta").ToString, 26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie + anchoSuPedido + (anchoAgente / 2), 663.0, 0)
        If Not IsDBNull(registro("condicionesDePago")) Then cb.showTextAligned(1, registro("condicionesDePago").ToString, 26 + anchoLugar + anchoFecha + anchoRemision + anchoNumSerie + anchoSuPedido + anchoAgente + (anchoCondPago / 2), 663.0, 0)

        cb.endText()

        ' Prepara las columnas de texto en bloque
        columnas = New ColumnText(cb)
        Dim fuenteDatosTituloPeque As Font = New Font(fuenteTitulo, 8, Font.NORMAL)
        Dim fuenteDatosPeque As Font = New Font(fuenteDatos, 7, Font.NORMAL)
        Dim fuenteDatosChicas As Font = New Font(fuenteTitulo, 6, Font.NORMAL)
        Dim fuenteDatosChicasInterno As Font = New Font(fuenteDatos, 6, Font.NORMAL)
        Dim fuenteDatosTituloGrande As Font = New Font(fuenteTitulo, 11, Font.ITALIC)
        Dim fuenteDatosTituloMedio As Font = New Font(fuenteTitulo, 10, Font.ITALIC)
        Dim fuenteDatosMedio As Font = New Font(fuenteTitulo, 10, Font.NORMAL)
        Dim fuenteDatosTituloGrande2 As Font = New Font(fuenteTitulo, 12, Font.ITALIC)
        Dim fuenteDatosGrande As Font = New Font(fuenteDatos, 9, Font.NORMAL)
        Dim fuenteDatosTituloPequeYnegrita As Font = New Font(fuenteTitulo, 9, Font.ITALIC)
        Dim fuenteDatosPequeYnegrita As Font = New Font(fuenteDatos, 8, Font.NORMAL)

        ' Tabla de Certificado:
        columnas.setSimpleColumn(400, 690, 580, 737.6, 8, Element.ALIGN_CENTER)
        ' Cuerpo del texto a imprimir:
        texto = "No. CERTIFICADO: " & registro("noCertificado").ToString & vbLf
        texto = texto & "No. APROBACIÓN: " & registro("noAprobacion").ToString & "  AÑO: " &
            registro("anoAprobacion").ToString & vbLf &
            vbLf
        If Not registro("nCredito").ToString = "0" Then
            ' The reference is cut into 2-6-2 characters, so it needs at least 10 characters for
            ' Substring to succeed; 0112345603 prints as 01-123456-03.
            texto = texto & "NC: " & registro("nCredito").ToString.Substring(0, 2) & "-" & registro("nCredito").ToString.Substring(2, 6) & "-" & registro("nCredito").ToString.Substring(8, 2) & vbLf
        Else
            texto = texto & "Venta / Sale: " & registro("ventaOriginal").ToString.Substring(0, 2) & "-" & registro("ventaOriginal").ToString.Substring(2, 6) & "-" & registro("ventaOriginal").ToString.Substring(8, 2) & vbLf
        End If
        texto = texto & "Cliente / Customer: " & registro("addNumcli").ToString
        ' Agrega el texto
        columnas.addText(New Phrase(0, texto, fuenteDatosPeque))
        columnas.go()

        ' The Font objects carry no color, so column text takes the current fill; this color marks
        ' the issuer name, is reset for the address, then set again for the RFC line.
        cb.setRGBColorFill(83, 44, 69)

        ' Tabla del Emisor:
        columnas.setSimpleColumn(173, 700, 396, 784, 10.5, Element.ALIGN_CENTER)
        ' Cuerpo del texto a imprimir:
        texto = registro("E_nombre").ToString
        ' Agrega el texto
        columnas.addText(New Phrase(0, texto, fuenteDatosMedio))
        columnas.go()

        cb.resetRGBColorFill()

        ' Tabla de la Dirección y RFC del Emisor:
        columnas.setSimpleColumn(173, 650, 396, columnas.getYLine(), 9, Element.ALIGN_CENTER)
        ' Cuerpo del texto a imprimir:
        texto = registro("E_UF_calle").ToString + " " + registro("E_UF_noExterior").ToString + " " + registro("E_UF_noInterior").ToString + vbLf
        texto = texto + "COL. " + registro("E_UF_colonia").ToString + vbLf
        texto = texto + registro("E_UF_municipio").ToString + ", " + registro("E_UF_estado").ToString + ", C.P. " + registro("E_UF_codigoPostal").ToString + vbLf
        ' Only three specific RFC values append contact lines; any other value adds nothing after
        ' the postal-code line.
        Select Case General.dbRFC.ToUpper
            Case "IKI741217NE1"
                texto = texto + "TEL. (01555) 555 01 00  FAX. 555 0101  CONMUTADOR 555 01 02" + vbLf
                texto = texto + "www.empresa.example"
            Case "TCS0606273J9"
                texto = texto + "TEL. (01555) 555 01 00  FAX. 555 0101  CONMUTADOR 555 01 02" + vbLf
            Case "M&G950307QK6"
                texto = texto + "TELS.: 55-55-01-10, 55-55-01-11, 55-55-01-12," & vbLf
                texto = texto + "55-55-01-13, 55-55-01-14 FAX: 55-55-01-15."
        End Select
        ' Agrega el texto
        columnas.addText(New Phrase(0, texto, fuenteDatosPeque))
        columnas.go()

        cb.setRGBColorFill(83, 44, 69)

        ' Tabla del RFC del Emisor:
        columnas.setSimpleColumn(173, 650, 396, columnas.getYLine - 1.5, 10.5, Element.ALIGN_CENTER)
        ' Cuerpo del texto a imprimir:
        texto = "R.F.C. / ID: " + General.dbRFC + vbLf
        ' Agrega el texto
        columnas.addText(New Phrase(0, texto, fuenteDatosTituloPequeYnegrita))
        columnas.go()

        cb.resetRGBColorFill()

        ' Tabla del Domicilio de Entrega del Receptor:
        columnas.setSimpleColumn(36, 617.8, 570, 643, 11, Element.ALIGN_LEFT)
        ' The comma before the colonia is dropped only when street and both numbers are blank, so
        ' an address with only colonia Centro prints as "Centro." rather than ", Centro."; the
        ' outer Trim removes spaces left by empty parts.
        If Trim(registro("R_DM_calle").ToString) = "" And Trim(registro("R_DM_noInterior").ToString) = "" And Trim(registro("R_DM_noExterior").ToString) = "" Then
            coma = ""
        Else
            coma = ", "
        End If
        texto = Trim(Trim(registro("R_DM_calle").ToString & " " & registro("R_DM_noExterior").ToString & " " & registro("R_DM_noInterior").ToString) & coma & registro("R_DM_colonia").ToString) & "." & vbLf
        ' Same rule for the second line: no comma before the state when both locality and
        ' municipality are blank.
        If Trim(registro("R_DM_localidad").ToString) = "" And Trim(registro("R_DM_municipio").ToString) = "" Then
            coma = ""
        Else
            coma = ", "
        End If
        texto = texto & Trim(registro("R_DM_localidad").ToString & " " & registro("R_DM_municipio").ToString) & coma & Trim(registro("R_DM_estado").ToString & ", " & registro("R_DM_pais").ToString & ". C.P. " & registro("R_DM_codigoPostal").ToString) & "." & vbLf
        ' Agrega el texto
        columnas.addText(New Phrase(0, texto, fuenteDatosGrande))
        columnas.go()


        ' Tabla de la Dirección del Consignatario:
        If consignatario Then
            cb.resetRGBColorFill()
            columnas.setSimpleColumn(36, 550, 580, 603.5, 11.5, Element.ALIGN_LEFT)
            ' coma serves as a scratch string here; every consignee line ends with a period and a
            ' DBNull line prints as a lone period, so the block always has four lines.
            If Not IsDBNull(registro("addConsig1")) Then coma = registro("addConsig1").ToString Else coma = ""
            texto = coma & "." & vbLf
            If Not IsDBNull(registro("addConsig2")) Then coma = registro("addConsig2").ToString Else coma = ""
            texto = texto & coma & "." & vbLf
            If Not IsDBNull(registro("addConsig3")) Then coma = registro("addConsig3").ToString Else coma = ""
            texto = texto & coma & "." & vbLf
            If Not IsDBNull(registro("addConsig4")) Then coma = registro("addConsig4").ToString Else coma = ""
            texto = texto & coma & "."
            ' Agrega el texto
            columnas.addText(New Phrase(0, texto, fuenteDatosGrande))
            columnas.go()
        End If

        ' Tabla de Nota:
        If notas Then
            cb.resetRGBColorFill()
            ' The column runs from just under the note caption down to y=10, so the text is not
            ' limited to the Xnotas box height.
            columnas.setSimpleColumn(36, 10, 576, empiezaPartidas - 16, 9, Element.ALIGN_LEFT)
            ' Cuerpo del texto a imprimir:
            If Not IsDBNull(registro("addComDocCl")) Then columnas.addText(New Phrase(0, registro("addComDocCl").ToString & vbLf, fuenteDatosPequeYnegrita))
            If Not IsDBNull(registro("addComDocZv")) Then columnas.addText(New Phrase(0, registro("addComDocZv").ToString & vbLf, fuenteDatosPequeYnegrita))
            If Not IsDBNull(registro("addComDocUp")) Then columnas.addText(New Phrase(0, registro("addComDocUp").ToString & vbLf, fuenteDatosPequeYnegrita))
            columnas.go()
            ' Moves empiezaPartidas to the bottom of the notes box: 16.5 above its body plus
            ' Xnotas + 2 of body. With 618 and Xnotas = 20 that gives 618 - 38.5 = 579.5.
            empiezaPartidas = empiezaPartidas - 18.5 - Xnotas
        End If

        ' ***************
        ' *** Headers ***
        ' ***************
        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(41, 73, 106)
        posVert = 498.1D + Xconsignatario
        altura = 1
        cb.setLineWidth(0.5)
        ' A 1-point filled rule spans empiezaPartidas - 1 to empiezaPartidas, then empiezaPartidas
        ' drops 2 more, so with no optional sections the routine ends with it at 616.
        cb.rectangle(26, empiezaPartidas - 1D, 554, altura)
        cb.fillStroke()
        cb.closePathStroke()
        empiezaPartidas = empiezaPartidas - 2
    End Sub

End Module
