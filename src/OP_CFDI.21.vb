' Builds the printed PDF of an invoice issued under the CBB scheme. Genera_PDF_base_CBB loads the
' invoice row, lays out its concept rows page by page, and calls encabezado_base_CBB and the other
' _base_CBB helpers to draw the header, frame, closing block and footer. The helpers are called in
' two modes: first with the calcula flag True to measure, which for the header fills the
' module-level Tencabezado, then with False to draw. The row loop reads Tencabezado, Tpiedepagina
' and Tterminacion to decide page breaks, so the measuring calls must come before it. Column
' widths are kept in the shared fields col1x to col6x, which are set at the start of each
' generation.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Security
Imports System.Web.Services.Protocols
Imports Microsoft.Web.Services2.Security
Imports Excel = Microsoft.Office.Interop.Excel

Partial Module OP_CFDI

    ''' <summary>
    ''' Generates one PDF for each facturas row whose Id equals par_Id and saves it in the branch's
    ''' PDF output folder. After a successful run it records the file name in that row and may open
    ''' the file. If no row matches, nothing is written and archivo_pdf keeps its previous value.
    ''' </summary>
    Public Sub Genera_PDF_base_CBB(par_Id As Long, ByRef serie As String)
        Dim bf_fb, bf_f As BaseFont
        Dim Registros, RegistrosC, RegistrosInfoAduanera As DataTable
        Dim Registro, RegistroC, RegistroInfoAduanera As DataRow
        Dim font8, font10 As Font
        Dim nombre_archivo As String = ""
        Dim texto As String
        Dim xpos, temporal_x As Single
        Dim xfinal_pdf As Single
        Dim pdfc As PdfContentByte
        Dim columna As ColumnText

        bf_fb = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, False) '  Create a new Helvetica base font in code page 1252 
        bf_f = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, False)       '  Create a new Helvetica base font in code page 1252 
        ' Despite its name, font8 is 5 pt, and here it is only passed to calculamaxy_base_CBB.
        font8 = New Font(bf_f, 5, Font.NORMAL)
        font10 = New Font(bf_f, 10, Font.NORMAL)

        ' Widths in points of the six concept columns: identification, description, quantity,
        ' unit, unit value and amount. Starting from the left margin at 26, the columns end at
        ' 115, 360, 405, 430, 500 and 580, which matches the 580 passed to cuadro_base_CBB.
        col1x = 89
        col2x = 245
        col3x = 45
        col4x = 25
        col5x = 70
        col6x = 80

        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        Registros = General.crearTablaDatos(SQLtext)
        For Each Registro In Registros.Rows
            'nombre del archivo que se creará con la información del pdf
            'nomemclatura del archivo R.F.C._S(erie)_F(folio)
            Dim doc As New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER)
            ' Stays False if anything inside the Try fails, which skips the database update and
            ' the automatic opening below.
            Dim pdfGenerado As Boolean = False
            Try
                ' A blank or VACIO serie is left out of the name. For RFC ABC123, serie A and
                ' folio 15 the name is ABC123_A_15; with serie VACIO it is ABC123_15. The subject
                ' line set below still shows the serie as stored.
                If Trim(Registro("serie").ToString) = "" Or Registro("serie").ToString = "VACIO" Then
                    nombre_archivo = Registro("E_rfc").ToString.ToUpper & "_" & Registro("folio").ToString
                Else
                    nombre_archivo = Registro("E_rfc").ToString.ToUpper & "_" & Registro("serie").ToString & "_" & Registro("folio").ToString
                End If
                ' FileMode.Create overwrites any earlier PDF with the same name.
                Dim writer As PdfWriter = escritorPDF(doc, New FileStream(General.empresa.Sucursal.salida_PDF & nombre_archivo & ".pdf", FileMode.Create))
                doc.addTitle("Comprobante Fiscal.")
                doc.addSubject("Folio: " & Registro("serie").ToString & " " & Registro("folio").ToString)
                doc.addCreator("evroTo. Incorporación Tecnológica BelroRel, S.A. de C.V.")
                doc.addAuthor(General.dbRazonSocial)
                doc.open()
                pdfc = writer.DirectContent
                ' Page-number template, filled only after the last page is laid out. iText writes
                ' a template's content when the document closes, so every place it was added shows
                ' the value written at the end.
                template_n = pdfc.createTemplate(50, 50)

                ' Measuring pass: with calcula True the header only sets Tencabezado, the lower
                ' edge of the address blocks, which the concept rows start from.
                encabezado_base_CBB(doc, pdfc, Registro, True)

                Tpiedepagina = 63
                calculamaxy_base_CBB(pdfc, Registro, font8, 5)

                ' Also a measuring call, made before any row is placed; the checks after the row
                ' loop compare against Tterminacion.
                terminacion_base_CBB(doc, pdfc, Registro, True)

                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & Registro("Id").ToString
                RegistrosC = General.crearTablaDatos(SQLtext)
                columna = New ColumnText(pdfc)
                xpos = Tencabezado - 23 - 7 ' 23 altura cuadro del nombre del receptor y RFC. ; 7 espacio interior

                pdfc.resetRGBColorFill()
                pdfc.resetRGBColorStroke()

                ' Estado 0 marks a cancelled invoice. A 68 pt bold watermark rotated 30 degrees is
                ' stamped once, centred at (313, 390), on the page that is current here, which is
                ' the first page.
                If Registro("Estado").ToString = "0" Then
                    pdfc.beginText()
                    pdfc.setFontAndSize(bf_fb, 68)
                    pdfc.showTextAligned(PdfContentByte.ALIGN_CENTER, "C A N C E L A D A", 313, 390, 30)
                    pdfc.endText()
                End If


                ' Each concept is handled twice with the same text: first measured with calcula
                ' True to see where it would end, then drawn with False once the page is known to
                ' have room.
                For Each RegistroC In RegistrosC.Rows
                    texto = RegistroC("descripcion").ToString

                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & RegistroC("Id").ToString
                    RegistrosInfoAduanera = General.crearTablaDatos(SQLtext)

                    ' Each customs record adds one line to the description, with the date in
                    ' dd-MMMM-yyyy form, that is, the full month name in the current culture.
                    For Each RegistroInfoAduanera In RegistrosInfoAduanera.Rows
                        texto = texto & vbLf & "Número: " & RegistroInfoAduanera("numero").ToString & ", Fecha: " & Format(CDate(RegistroInfoAduanera("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & RegistroInfoAduanera("aduana").ToString & "."

                    Next

                    ' cttexto returns a y value despite the x in these variable names. The
                    ' description spans x 118 to 357 and the identification x 29 to 114.
                    xfinal_pdf = cttexto(columna, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, xpos, 10, "izq", font10, True, texto)
                    If Not IsDBNull(RegistroC("noIdentificacion")) Then
                        texto = RegistroC("noIdentificacion").ToString
                    Else
                        texto = ""
                    End If
                    temporal_x = cttexto(columna, 26 + 3, 10, 26 + col1x - 1, xpos, 10, "izq", font10, True, texto)

                    ' If either measured column would end below y 75 (the 2-point gap plus 10
                    ' above the footer line at 63), the current page is closed with its header,
                    ' frame and footer. A new page then starts, and the row restarts just under
                    ' the header.
                    If xfinal_pdf - 2 < Tpiedepagina + 10 Or temporal_x - 2 < Tpiedepagina + 10 Then
                        encabezado_base_CBB(doc, pdfc, Registro, False)
                        ' Frame for a full page of rows, from the footer line up to the bottom of
                        ' the header.
                        cuadro_base_CBB(pdfc, 26, Tpiedepagina, 580, Tencabezado)
                        pie_pagina_base_CBB(doc, pdfc, Registro, writer)

                        doc.newPage()
                        'cambio de pagina
                        xpos = Tencabezado - 23 - 7
                    End If

                    ' The measuring pass left texto holding the description, so both texts are
                    ' rebuilt before drawing.
                    If Not IsDBNull(RegistroC("noIdentificacion")) Then
                        texto = RegistroC("noIdentificacion").ToString
                    Else
                        texto = ""
                    End If
                    temporal_x = cttexto(columna, 26 + 3, 10, 26 + col1x - 1, xpos, 10, "izq", font10, False, texto)

                    texto = RegistroC("descripcion").ToString

                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & RegistroC("Id").ToString
                    RegistrosInfoAduanera = General.crearTablaDatos(SQLtext)

                    For Each RegistroInfoAduanera In RegistrosInfoAduanera.Rows
                        texto = texto & vbLf & "Número: " & RegistroInfoAduanera("numero").ToString & ", Fecha: " & Format(CDate(RegistroInfoAduanera("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & RegistroInfoAduanera("aduana").ToString & "."
                    Next

                    xfinal_pdf = cttexto(columna, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, xpos, 10, "izq", font10, False, texto)

                    'cantidad
                    texto = Format(CDec(RegistroC("cantidad").ToString), "#,##0")
                    ' The quantity is formatted without decimals, so 1500.75 shows as 1,501, and
                    ' it is centred in x 363 to 402. This column, the unit column and the value
                    ' columns do not affect where the next row starts.
                    cttexto(columna, 26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, xpos, 10, "cen", font10, False, texto)

                    ' A zero col4x skips the unit column. The value columns keep their offsets, so
                    ' that space stays blank.
                    If col4x <> 0 Then
                        'Unidad de medida
                        If Not IsDBNull(RegistroC("unidad")) Then
                            texto = RegistroC("unidad").ToString
                        Else
                            texto = ""
                        End If
                        cttexto(columna, 26 + col1x + col2x + col3x + 1, 10, 26 + col1x + col2x + col3x + col4x - 1, xpos, 10, "cen", font10, False, texto)
                    End If

                    'valor unitario
                    texto = Format(CDec(RegistroC("valorUnitario").ToString), "#,##0.00")
                    ' Unit value with two decimals and thousands separators, right-aligned in x
                    ' 431 to 498.
                    cttexto(columna, 26 + col1x + col2x + col3x + col4x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x - 2, xpos, 10, "der", font10, False, texto)

                    'importe 
                    texto = Format(CDec(RegistroC("importe").ToString), "#,##0.00")
                    ' Amount, right-aligned in x 501 to 578, ending just inside the frame's right
                    ' edge.
                    cttexto(columna, 26 + col1x + col2x + col3x + col4x + col5x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, xpos, 10, "der", font10, False, texto)

                    ' The next row starts 2 points below whichever of the description or
                    ' identification ended lower. For example, bottoms of 500 and 520 give 498.
                    If xfinal_pdf < temporal_x Then
                        xpos = xfinal_pdf - 2
                    Else
                        xpos = temporal_x - 2
                    End If

                Next

                ' xpos is 2 points below the lower end of the last row's description or
                ' identification, and getYLine the end of its amount column. If the closing block
                ' would not fit below them, the current page is finished and the closing block goes
                ' on a new one.
                If xpos < Tterminacion Or columna.getYLine - 2 < Tterminacion Then

                    encabezado_base_CBB(doc, pdfc, Registro, False)
                    cuadro_base_CBB(pdfc, 26, Tpiedepagina, 580, Tencabezado)
                    pie_pagina_base_CBB(doc, pdfc, Registro, writer)

                    doc.newPage()
                End If

                ' Last page: a header, then a frame that stops at Tterminacion, leaving room below
                ' the rows for the closing block.
                encabezado_base_CBB(doc, pdfc, Registro, False)
                cuadro_base_CBB(pdfc, 26, Tterminacion, 580, Tencabezado)
                terminacion_base_CBB(doc, pdfc, Registro, False)

                pie_pagina_base_CBB(doc, pdfc, Registro, writer)

                'para la paginación
                'se pinta un template que es donde se reemplaza el número de página
                template_n.beginText()
                template_n.setFontAndSize(bf_fb, 6)
                ' getPageNumber is read while the last page is still open, so it gives the total
                ' page count, which then appears wherever the template was placed.
                template_n.showText(writer.getPageNumber.ToString)
                template_n.endText()
                pdfGenerado = True

            Catch ex As Exception
                ' Only the message is kept, in pasarela_error; the exception itself is not.
                pasarela_error = "Error al generar el archivo PDF"
            End Try

            ' The file name is stored in the invoice only after a successful run.
            SQLtext = "UPDATE facturas SET pdf = " & textoDB(nombre_archivo & ".pdf") & " WHERE Id = " & par_Id
            If pdfGenerado Then General.ejecutarSQL(SQLtext)

            ' Called whether or not generation succeeded.
            cerrarPDF(doc)

            ' Set whether or not generation succeeded.
            archivo_pdf = General.empresa.Sucursal.salida_PDF & nombre_archivo & ".pdf"

            If pdfGenerado AndAlso General.empresa.Sucursal.pdf_mostrarPDF Then
                System.Diagnostics.Process.Start(archivo_pdf)
            End If
        Next
        Registros.Dispose()
        Registro = Nothing

    End Sub

    ''' <summary>
    ''' Measures or draws the receptor and emisor address blocks side by side, from y 680 downward.
    ''' With calcula True it only records Tencabezado, which is 8 points below the lower block's
    ''' bottom minus 3. With False it also draws the logo, the folio box, the approval text, the
    ''' block frames and the two vertical legal notices. Both modes run the same cttexto sequence,
    ''' so for the same row the drawn header ends where the measured one did.
    ''' </summary>
    Public Sub encabezado_base_CBB(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal calcula As Boolean)
        Dim ALTO_TOTAL As Decimal = New Decimal(554)
        Dim CANTIDAD As Decimal = New Decimal(67)
        Dim UNIDAD As Decimal = New Decimal(67)
        Dim NoIdentificacion As Decimal = New Decimal(67)
        Dim PRODUCTO_CONCEPTO As Decimal = New Decimal(88)
        Dim VALOR_UNITARIO As Decimal = New Decimal(73)
        Dim IMPORTE As Decimal = New Decimal(44)
        Dim PRODUCTO_CONCEPTO_ANCHO As Decimal
        PRODUCTO_CONCEPTO_ANCHO = ALTO_TOTAL - CANTIDAD - UNIDAD - NoIdentificacion - PRODUCTO_CONCEPTO - VALOR_UNITARIO - IMPORTE

        Dim bf_fb, bf_fb_curvo, bf_f As BaseFont
        Dim img As iTextSharp.text.Image
        Dim columna As ColumnText
        Dim xpos, temporal_x As Single
        Dim yEncabezado As Single

        Dim fuente_encabezado As Font
        Dim font6_b, font6, font7, font6B_oblic, font9, font9B, font7_normal, font11_bold As Font
        Dim fuente_serie_folio As Font
        Dim tieneCBB As Boolean = False

        bf_fb = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, False) '  Create a new Helvetica base font in code page 1252 
        bf_f = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, False) '  Create a new Helvetica base font in code page 1252 
        bf_fb_curvo = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, False)

        ' Font names do not match their sizes: font6_b is 8 pt bold, font7 is 10 pt bold italic
        ' and font11_bold is 10 pt bold.
        font6_b = New Font(bf_fb, 8, Font.NORMAL)
        font7 = New Font(bf_fb, 10, Font.ITALIC)
        font6 = New Font(bf_fb, 6, Font.NORMAL)
        font6B_oblic = New Font(bf_f, 6, Font.NORMAL)
        font9 = New Font(bf_f, 9, Font.NORMAL)
        font9B = New Font(bf_fb, 9, Font.ITALIC)
        font7_normal = New Font(bf_f, 7, Font.NORMAL)
        fuente_serie_folio = New Font(bf_fb, 11, Font.ITALIC)
        font11_bold = New Font(bf_fb, 10, Font.NORMAL)
        fuente_encabezado = New Font(bf_fb, 12, Font.ITALIC)
        Dim font8 As New Font(bf_f, 8, Font.NORMAL)

        columna = New ColumnText(cb)

        ' Top of both address blocks, and also the y of the RECEPTOR and EMISOR title bars drawn
        ' later.
        xpos = 680

        ' Each label is placed at the current top, but its return value is ignored, so only the
        ' value text moves temporal_x down. A value that wraps pushes the next label lower. Labels
        ' sit at x 36 and values run from 86 to 296.
        temporal_x = cttexto(columna, 36, xpos - 70, 296, xpos - 6, 12.5, "izq", font11_bold, calcula, registro("R_nombre").ToString & vbLf)
        temporal_x = temporal_x - 2
        cttexto(columna, 36, temporal_x - 70, 296, temporal_x, 10, "izq", font8, calcula, "R.F.C.:")
        temporal_x = cttexto(columna, 86, temporal_x - 70, 296, temporal_x, 10, "izq", font6_b, calcula, registro("R_rfc").ToString & vbLf)
        cttexto(columna, 36, temporal_x - 70, 296, temporal_x, 10, "izq", font8, calcula, "Dirección:")
        temporal_x = cttexto(columna, 86, temporal_x - 70, 296, temporal_x, 10, "izq", font6_b, calcula, registro("R_DM_calle").ToString & " " & registro("R_DM_noExterior").ToString & " " & registro("R_DM_noInterior").ToString & vbLf)
        cttexto(columna, 36, temporal_x - 70, 296, temporal_x, 10, "izq", font8, calcula, "Colonia:")
        temporal_x = cttexto(columna, 86, temporal_x - 70, 296, temporal_x, 10, "izq", font6_b, calcula, registro("R_DM_colonia").ToString & vbLf)
        cttexto(columna, 36, temporal_x - 70, 296, temporal_x, 10, "izq", font8, calcula, "Localidad:")
        temporal_x = cttexto(columna, 86, temporal_x - 70, 296, temporal_x, 10, "izq", font6_b, calcula, registro("R_DM_localidad").ToString & vbLf)
        cttexto(columna, 36, temporal_x - 70, 296, temporal_x, 10, "izq", font8, calcula, "Municipio:")
        temporal_x = cttexto(columna, 86, temporal_x - 70, 296, temporal_x, 10, "izq", font6_b, calcula, registro("R_DM_municipio").ToString & vbLf)
        cttexto(columna, 36, temporal_x - 70, 296, temporal_x, 10, "izq", font8, calcula, "Estado:")
        temporal_x = cttexto(columna, 86, temporal_x - 70, 296, temporal_x, 10, "izq", font6_b, calcula, registro("R_DM_estado").ToString & vbLf)
        cttexto(columna, 36, temporal_x - 70, 296, temporal_x, 10, "izq", font8, calcula, "C.P. / País:")
        temporal_x = cttexto(columna, 86, temporal_x - 70, 296, temporal_x, 10, "izq", font6_b, calcula, registro("R_DM_codigoPostal").ToString & " / " & registro("R_DM_pais").ToString & vbLf)

        ' Bottom of the receptor block.
        yEncabezado = temporal_x

        ' The emisor block repeats the same layout on the right, with labels at x 320 and values
        ' from 370 to 580.
        temporal_x = cttexto(columna, 320, xpos - 70, 580, xpos - 6, 12.5, "izq", font11_bold, calcula, registro("E_nombre").ToString & vbLf)
        temporal_x = temporal_x - 2

        cttexto(columna, 320, temporal_x - 70, 580, temporal_x, 10, "izq", font8, calcula, "R.F.C.:")
        ' The emisor RFC comes from the current licence, not from the invoice row.
        temporal_x = cttexto(columna, 370, temporal_x - 70, 580, temporal_x, 10, "izq", font6_b, calcula, General.licenciaActual.RFC.ToUpper & vbLf)
        cttexto(columna, 320, temporal_x - 70, 580, temporal_x, 10, "izq", font8, calcula, "Dirección:")
        temporal_x = cttexto(columna, 370, temporal_x - 70, 580, temporal_x, 10, "izq", font6_b, calcula, registro("E_EE_calle").ToString & " " & registro("E_EE_noExterior").ToString & " " & registro("E_EE_noInterior").ToString & vbLf)
        cttexto(columna, 320, temporal_x - 70, 580, temporal_x, 10, "izq", font8, calcula, "Colonia:")
        temporal_x = cttexto(columna, 370, temporal_x - 70, 580, temporal_x, 10, "izq", font6_b, calcula, registro("E_EE_colonia").ToString & vbLf)
        cttexto(columna, 320, temporal_x - 70, 580, temporal_x, 10, "izq", font8, calcula, "Localidad:")
        temporal_x = cttexto(columna, 370, temporal_x - 70, 580, temporal_x, 10, "izq", font6_b, calcula, registro("E_EE_localidad").ToString & vbLf)
        cttexto(columna, 320, temporal_x - 70, 580, temporal_x, 10, "izq", font8, calcula, "Municipio:")
        temporal_x = cttexto(columna, 370, temporal_x - 70, 580, temporal_x, 10, "izq", font6_b, calcula, registro("E_EE_municipio").ToString & vbLf)
        cttexto(columna, 320, temporal_x - 70, 580, temporal_x, 10, "izq", font8, calcula, "Estado:")
        temporal_x = cttexto(columna, 370, temporal_x - 70, 580, temporal_x, 10, "izq", font6_b, calcula, registro("E_EE_estado").ToString & vbLf)
        cttexto(columna, 320, temporal_x - 70, 580, temporal_x, 10, "izq", font8, calcula, "C.P. / País:")
        temporal_x = cttexto(columna, 370, temporal_x - 70, 580, temporal_x, 10, "izq", font6_b, calcula, registro("E_EE_codigoPostal").ToString & " / " & registro("E_EE_pais").ToString & vbLf)

        ' The lower of the two blocks sets the limit. For example, bottoms of 600 and 590 leave
        ' 590, then 587 after the gap, and Tencabezado becomes 579.
        If temporal_x < yEncabezado Then
            yEncabezado = temporal_x
        End If

        yEncabezado = yEncabezado - 3

        If calcula Then
            Tencabezado = yEncabezado - 8
        Else
            Try
                ' The logo is scaled to 348.82 by 92 points from (27, 692), so its top reaches
                ' 784. If loading fails, a message is shown and the rest of the header is still
                ' drawn.
                img = iTextSharp.text.Image.getInstance(imagenPNG(New System.Drawing.Bitmap(General.empresa.Sucursal.pdf_logotipo)))
                img.setAbsolutePosition(27, 692)
                img.scaleAbsolute(348.82, 92)
                doc_var.add(img)
            Catch ex As Exception
                MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & General.empresa.Sucursal.logo_Empresa, MsgBoxStyle.Exclamation, nombrePrograma)
            End Try

            cb.setLineWidth(2)
            cb.setRGBColorStroke(83, 44, 69)
            ' Folio box, 200 points wide from x 380. The texts below are centred at 479.7, near
            ' its middle.
            cb.rectangle(380, 738.98, 200, 45.35)
            cb.closePathStroke()

            cb.beginText()

            cb.resetRGBColorFill()

            cbtexto(cb, 41, 73, 106, bf_fb, 14, "cen", 479.7, 770.2, 0, "FACTURA")
            ' For serie P the serie is left out of the folio line.
            If (registro("serie").ToString = "P") Then
                cbtexto(cb, 41, 73, 106, bf_fb, 16, "cen", 479.7, 756, 0, registro("folio").ToString)
            Else
                cbtexto(cb, 41, 73, 106, bf_fb, 16, "cen", 479.7, 756, 0, registro("serie").ToString & " " & registro("folio").ToString)
            End If
            ' The date in upper case as dd-MMM-yyyy, followed by the 24-hour time.
            cbtexto(cb, 41, 73, 106, bf_fb, 12, "cen", 479.7, 742.8, 0, "Fecha: " & Format(CDate(registro("fecha").ToString), "dd-MMM-yyyy").ToUpper & " " & Format(CDate(registro("fecha").ToString), "HH:mm:ss").ToUpper)
            cb.resetRGBColorFill()

            cb.endText()


            ' The approval notice fills the space under the folio box: x 380 to 580 between y 690
            ' and 736.8, centred with 8-point leading.
            columna.setSimpleColumn(380, 690, 580, 736.8, 8, Element.ALIGN_CENTER)
            Dim texto_aprobacion As String

            texto_aprobacion = "Número de aprobación SICOFI: " & General.empresa.Sucursal.CBBnumAprobacion & vbLf
            texto_aprobacion = texto_aprobacion & "Fecha de Aprobación: " & Format(CDate(General.empresa.Sucursal.CBBfechaAprobacion), "dd/MM/yyyy") & vbLf
            texto_aprobacion = texto_aprobacion & "Contribuyente autorizado a Imprimir sus propios" & vbLf
            texto_aprobacion = texto_aprobacion & "comprobantes fiscales" & vbLf
            texto_aprobacion = texto_aprobacion & "Expedido en: " & registro("E_UF_municipio").ToString & ", " & registro("E_UF_estado").ToString & vbLf

            columna.addText(New Phrase(0, texto_aprobacion, font7_normal))
            columna.go()

            cb.setRGBColorStroke(41, 73, 106)
            cb.setRGBColorFill(41, 73, 106)

            cb.setLineWidth(0.5)
            ' Title bars: short rules at y 680 from each block's left edge, then 14-point tabs
            ' centred on that line that hold the white titles drawn next.
            cb.rectangle(26, xpos, 30, 0.5)
            cb.rectangle(310, xpos, 30, 0.5)
            cb.rectangle(56, xpos - 7, 74, 14)
            cb.rectangle(340, xpos - 7, 56, 14)

            ' Side rules run from yEncabezado up to 680, and bottom rules 270 points wide close
            ' each block.
            cb.rectangle(26, yEncabezado, 0.5, xpos - yEncabezado)
            cb.rectangle(310, yEncabezado, 0.5, xpos - yEncabezado)

            cb.rectangle(26, yEncabezado, 270, 0.5)
            cb.rectangle(310, yEncabezado, 270, 0.5)

            ' All these shapes are filled and stroked in the blue set just above.
            cb.fillStroke()
            cb.closePathStroke()

            cb.beginText()
            cbtexto(cb, 255, 255, 255, bf_fb, 11, "izq", 62, xpos - 4, 0, "RECEPTOR")
            cbtexto(cb, 255, 255, 255, bf_fb, 11, "izq", 346, xpos - 4, 0, "EMISOR")
            cb.resetRGBColorFill()
            cb.endText()

            cb.beginText()
            ' Notices rotated 90 degrees in the side margins and centred at y 390. The right one
            ' is at x 587; the left one, at x 22, repeats the approval date.
            cbtexto(cb, 0, 0, 0, bf_f, 5, "cen", 587, 390, 90, "LA REPRODUCCIÓN APÓCRIFA DE ESTE COMPROBANTE CONSTITUYE UN DELITO EN LOS TÉRMINOS DE LAS DISPOSICIONES FISCALES.")
            cbtexto(cb, 0, 0, 0, bf_f, 5, "cen", 22, 390, 90, "ESTE COMPROBANTE TENDRÁ UNA VIGENCIA DE DOS AÑOS CONTADOS A PARTIR DE LA FECHA DE APROBACIÓN DE LA ASIGANCIÓN DE FOLIOS, LA CUAL ES: " & Format(CDate(General.empresa.Sucursal.CBBfechaAprobacion), "dd/MM/yyyy") & "")
            cb.endText()

        End If


    End Sub

End Module
