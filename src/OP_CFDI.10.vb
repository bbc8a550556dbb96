' Renders one invoice row from the facturas table as a letter-size PDF with iTextSharp, in the
' RUEDAS layout. Genera_PDF_ruedas_CFDi drives the work. It first calls encabezado_ruedas_CFDi
' with calcula True, which draws nothing and only sets the shared Tencabezado. It then lays the
' concept rows out downward from that height, closing a page with header, box and footer whenever
' a row would reach the footer limit. Column widths, SQL text, page limits and the page-number
' template are module-level variables shared with the helpers, so the order measure, lay out rows,
' finish last page must hold.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module OP_CFDI

#Region "FORMATOS PDF"
#Region "Obtiene dimensiones del archivo"

#End Region

#Region "Formato RUEDAS"
    ''' <summary>
    ''' Builds one PDF for each facturas row matching par_Id, writes the file name back to that row,
    ''' and opens the file if the branch settings ask for it. Each page's fixed parts (header,
    ''' frame, footer) are painted after its detail rows, just before documento.newPage, so the
    ''' header height must already be known when the first row is placed.
    ''' </summary>
    Public Sub Genera_PDF_ruedas_CFDi(ByVal par_Id As Long, ByRef serie As String)
        Dim fuenteBD_B As BaseFont
        Dim fuenteBD As BaseFont
        Dim rs As DataTable
        Dim rw As DataRow
        Dim Fnt As Font
        Dim FntB As Font
        Dim doc_nombre As String = ""

        fuenteBD_B = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, False)
        fuenteBD = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, False)
        ' FntB, 7 points, is the font for every detail cell below; Fnt is only passed to
        ' calculamaxy_ruedas_CFDi.
        Fnt = New Font(fuenteBD, 5, 0)
        FntB = New Font(fuenteBD, 7, 0)

        ' Six column widths starting at x = 26: 77+258+44+24+71+80 = 554, so the last column ends
        ' at 580, the same right edge passed to cuadro_ruedas_CFDi. Every cell's x range below is
        ' derived from these sums, so changing one width shifts all later columns.
        col1x = 77  'Ruedas
        col2x = 258
        col3x = 44
        col4x = 24
        col5x = 71
        col6x = 80
        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        rs = crearTablaDatos(SQLtext)
        ' Everything for one PDF lives inside this loop, including the document and writer, so a
        ' failure in one invoice does not leave state for the next.
        For Each rw In rs.Rows
            Dim documento As Document
            Dim writer As PdfWriter
            Dim cb As PdfContentByte
            Dim ct As ColumnText
            Dim texto As String
            Dim rs2 As DataTable, rw2 As DataRow
            Dim rs3 As DataTable, rw3 As DataRow
            Dim partirdetalle As Boolean
            Dim ytexto1 As Single
            Dim ytexto2 As Single
            Dim ytexto As Single

            documento = New Document(PageSize.LETTER)
            Dim pdfGenerado As Boolean = False
            ' The file name is E_rfc in upper case plus folio, with serie between them unless
            ' serie is blank or "VACIO". For example, rfc abc, serie A and folio 15 give
            ' ABC_A_15.pdf, while a blank serie gives ABC_15.pdf.
            Try
                'Creando el nombre del archivo PDF
                If Trim(rw("serie").ToString) = "" Or rw("serie").ToString = "VACIO" Then
                    doc_nombre = rw("E_rfc").ToString.ToUpper & "_" & rw("folio").ToString
                Else
                    doc_nombre = rw("E_rfc").ToString.ToUpper & "_" & rw("serie").ToString & "_" & rw("folio").ToString
                End If
                writer = escritorPDF(documento, New System.IO.FileStream(destino_PDF & doc_nombre & ".pdf", System.IO.FileMode.Create))

                documento.addTitle("Comprobante Fiscal Digital por Internet - CFDi.")
                documento.addSubject("Folio: " & rw("serie").ToString & " " & rw("folio").ToString)
                documento.addCreator("evroTo. Soluciones Ejemplo, S.A. de C.V.")
                documento.addAuthor(dbRazonSocial)
                documento.open()
                cb = writer.directContent

                ' The 50x50 template is empty until the end of the routine, where the last page
                ' number is written into it. Anything placed from template_n on earlier pages
                ' therefore shows the final page count once the file is written.
                template_n = cb.createTemplate(50, 50)
                ' Measuring call: with calcula True the header only sets Tencabezado and returns.
                ' It must run before ytexto2 is derived from Tencabezado.
                encabezado_ruedas_CFDi(documento, cb, rw, True)
                ' Tpiedepagina is the lowest y a detail row may use on intermediate pages. Rows
                ' must stay above Tpiedepagina + 10 = 73.
                Tpiedepagina = 63
                calculamaxy_ruedas_CFDi(cb, rw, Fnt, 5)
                terminacion_ruedas_CFDi(documento, cb, rw, True)

                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & rw("Id").ToString & " ORDER BY Id"
                rs2 = crearTablaDatos(SQLtext)

                ct = New ColumnText(cb)
                partirdetalle = False
                ' ytexto2 is the top y of the next detail row. Each row starts 30 points below the
                ' header height.
                ytexto2 = Tencabezado - 23 - 7

                cb.resetRGBColorFill()
                cb.resetRGBColorStroke()

                ' An Estado of "0" stamps a 68-point label rotated 30 degrees across the middle of
                ' the first page, under the detail text drawn afterwards.
                If rw("Estado").ToString = "0" Then  'factura cancelada
                    cb.beginText()
                    cb.setFontAndSize(fuenteBD_B, 68)
                    cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "C A N C E L A D A", 313, 390, 30)
                    cb.endText()
                End If

                For Each rw2 In rs2.Rows
                    partirdetalle = False
                    'Cuadro concepto
                    texto = rw2("descripcion").ToString

                    ' Customs records for the concept are appended to the description, one line
                    ' each, so they are measured and wrapped together with it.
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & rw2("Id").ToString
                    rs3 = crearTablaDatos(SQLtext)
                    For Each rw3 In rs3.Rows
                        texto = texto & vbLf & "Número: " & rw3("numero").ToString & ", Fecha: " & Format(CDate(rw3("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & rw3("aduana").ToString & "."
                    Next rw3
                    ytexto1 = cttexto(ct, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, ytexto2, 9, "izq", FntB, True, texto)
                    ' Measures the description without drawing it. Raising the column top by 1000
                    ' keeps the bottom limit of 10 from cutting the text off. Subtracting 1000
                    ' from the returned y then gives where the text would end if it started at
                    ' ytexto2 with unlimited room.
                    ytexto1 = cttexto(ct, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, ytexto2 + 1000, 9, "izq", FntB, True, texto)
                    ytexto1 = ytexto1 - 1000

                    'Codigo NO IDENTIFICACION
                    If IsDBNull(rw2("noIdentificacion")) = False Then
                        texto = rw2("noIdentificacion").ToString
                    Else
                        texto = ""
                    End If
                    ' Measures the code column the same way. Its result decides, together with the
                    ' description's, whether the row fits above the footer.
                    ytexto = cttexto(ct, 29, 10, 26 + col1x - 1, ytexto2, 9, "izq", FntB, True, texto)  'codigo
                    ytexto = cttexto(ct, 29, 10, 26 + col1x - 1, ytexto2, 9, "izq", FntB, True, texto)  'codigo

                    'Determinamos si el texto es mayor que el espacio disponible
                    If ytexto1 - 2 < Tpiedepagina + 10 Or ytexto - 2 < Tpiedepagina + 10 Then
                        ' The row does not fit. With more than 35 points left above the footer,
                        ' the description is split across pages starting here. For example,
                        ' ytexto2 = 200 with Tpiedepagina = 63 leaves 137 points, so the row
                        ' splits. ytexto2 = 90 leaves only 27 points, so the page is closed and
                        ' the row moves to a new page.
                        If ytexto2 - Tpiedepagina > 35 Then
                            partirdetalle = True
                        Else
                            ' This check runs before ytexto2 is reset, so ytexto2 - ytexto1 is
                            ' still the description's full height. If that height exceeds the
                            ' usable height of an empty page, the row is split even on the new
                            ' page.
                            If ytexto2 - ytexto1 > Tencabezado - 23 - 7 - Tpiedepagina - 10 Then
                                partirdetalle = True
                            End If
                            encabezado_ruedas_CFDi(documento, cb, rw, False)
                            cuadro_ruedas_CFDi(cb, 26, Tpiedepagina, 580, Tencabezado)
                            pie_pagina_ruedas_CFDi(documento, cb, rw, writer)
                            documento.newPage()
                            ' Rows on continuation pages start at the same top as on the first
                            ' page, because every page repeats the header.
                            ytexto2 = Tencabezado - 23 - 7
                        End If
                    End If

                    'Codigo NO IDENTIFICACION
                    texto = ""
                    ' When pdf_imprimir_ceros is True and cantidad is 0, the code, quantity, unit
                    ' price and amount cells are left blank. The unit and the description are
                    ' still drawn.
                    If empresa.Sucursal.pdf_imprimir_ceros = True And CDec(rw2("cantidad")) = 0 Then
                    Else
                        If IsDBNull(rw2("noIdentificacion")) = False Then
                            texto = rw2("noIdentificacion").ToString
                        Else
                            texto = ""
                        End If
                    End If
                    If empresa.Sucursal.pdf_imprimir_ceros = True And CDec(rw2("cantidad")) = 0 Then
                    Else
                        ' From here on the last argument is False, so the cells are drawn at
                        ' ytexto2, which may be the top of a new page after the check above.
                        ytexto = cttexto(ct, 29, 10, 26 + col1x - 1, ytexto2, 9, "izq", FntB, False, texto)  'codigo
                    End If

                    'Cantidad
                    texto = Format(CDec(rw2("cantidad").ToString), "#,##0.####")
                    If empresa.Sucursal.pdf_imprimir_ceros = True And CDec(rw2("cantidad")) = 0 Then
                    Else
                        ' Quantity is centred between x 364 and 402 and shows up to four decimals,
                        ' so 2.5 prints as 2.5 and 1234 prints as 1,234.
                        cttexto(ct, 26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, ytexto2, 9, "cen", FntB, False, texto)  'cantidad
                    End If

                    ' A zero unit width removes the unit cell. The later x offsets still add
                    ' col4x, so they stay consistent either way.
                    If col4x <> 0 Then 'Si existe UNIDAD DE MEDIDA
                        'Unidad
                        If IsDBNull(rw2("unidad")) = False Then
                            texto = rw2("unidad").ToString
                        Else
                            texto = ""
                        End If
                        cttexto(ct, 26 + col1x + col2x + col3x + 1, 10, 26 + col1x + col2x + col3x + col4x - 1, ytexto2, 9, "cen", FntB, False, texto)  'unidad
                    End If

                    'Valor unitario
                    texto = Format(CDec(rw2("valorUnitario").ToString), "#,##0.00")
                    If empresa.Sucursal.pdf_imprimir_ceros = True And CDec(rw2("cantidad")) = 0 Then
                    Else
                        ' Unit price spans x 430 to 498 and amount spans x 501 to 578. Both are
                        ' right-aligned with two decimals.
                        cttexto(ct, 26 + col1x + col2x + col3x + col4x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x - 2, ytexto2, 9, "der", FntB, False, texto)  'precio unitario
                    End If

                    'importe
                    texto = Format(CDec(rw2("importe").ToString), "#,##0.00")
                    If empresa.Sucursal.pdf_imprimir_ceros = True And CDec(rw2("cantidad")) = 0 Then
                    Else
                        cttexto(ct, 26 + col1x + col2x + col3x + col4x + col5x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, ytexto2, 9, "der", FntB, False, texto)  'importe
                    End If

                    ' The description is rebuilt here because texto was overwritten by the other
                    ' cells. The customs lines are queried again the same way as above.
                    texto = rw2("descripcion").ToString
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & rw2("Id").ToString
                    rs3 = crearTablaDatos(SQLtext)
                    For Each rw3 In rs3.Rows
                        texto = texto & vbLf & "Número: " & rw3("numero").ToString & ", Fecha: " & Format(CDate(rw3("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & rw3("aduana").ToString & "."
                    Next rw3

                    If partirdetalle = False Then
                        ytexto1 = cttexto(ct, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, ytexto2, 9, "izq", FntB, False, texto)  'concepto
                    Else
                        Dim partirdetalle2 As Boolean
                        Dim txtfinal As String
                        partirdetalle2 = True
                        txtfinal = ""
                        While partirdetalle2 = True
                            ' dividePartida is given Tpiedepagina + 10 as the column bottom. The
                            ' loop treats texto afterwards as the part to draw on this page and
                            ' txtfinal as what is left over.
                            dividePartida(ct, 26 + col1x + 3, Tpiedepagina + 10, 26 + col1x + col2x - 3, ytexto2, 9, "izq", FntB, True, texto, txtfinal)
                            ytexto1 = cttexto(ct, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, ytexto2, 9, "izq", FntB, False, texto)  'concepto
                            ' A non-empty remainder closes the current page and continues on a
                            ' fresh one. The loop repeats until a pass leaves nothing over,
                            ' however many pages that takes.
                            If txtfinal <> "" Then
                                texto = txtfinal
                                encabezado_ruedas_CFDi(documento, cb, rw, False)
                                cuadro_ruedas_CFDi(cb, 26, Tpiedepagina, 580, Tencabezado)
                                pie_pagina_ruedas_CFDi(documento, cb, rw, writer)
                                documento.newPage()
                                ytexto2 = Tencabezado - 23 - 7
                            Else 'Salimos del ciclo
                                partirdetalle2 = False
                                ' After a split, the code cell's end position is no longer
                                ' meaningful on the final page, so the description's end stands in
                                ' for both.
                                ytexto = ytexto1
                            End If
                        End While
                    End If

                    ' The next row starts 2 points below whichever column ended lower. For
                    ' example, a description ending at 400 and a code ending at 410 give a next
                    ' ytexto2 of 398.
                    If ytexto1 < ytexto Then
                        ytexto2 = ytexto1 - 2
                    Else
                        ytexto2 = ytexto - 2
                    End If

                Next rw2

                ' If the ColumnText line ended lower than the tracked position, the lower value is
                ' used so the closing block does not overlap text.
                If ct.getYLine < ytexto2 Then
                    ytexto2 = ct.getYLine
                End If

                'Linea de detalle - ultima línea
                If ytexto2 - 2 < Tterminacion Then
                    ' The closing block needs room down to Tterminacion. If the last row ended too
                    ' low, this page is closed and the block goes on a page of its own.
                    encabezado_ruedas_CFDi(documento, cb, rw, False)
                    cuadro_ruedas_CFDi(cb, 26, Tpiedepagina, 580, Tencabezado)
                    pie_pagina_ruedas_CFDi(documento, cb, rw, writer)
                    documento.newPage()
                End If
                ' The last page gets its frame only down to Tterminacion. The closing block is
                ' drawn below it and the footer is drawn after that.
                encabezado_ruedas_CFDi(documento, cb, rw, False)
                cuadro_ruedas_CFDi(cb, 26, Tterminacion, 580, Tencabezado)
                terminacion_ruedas_CFDi(documento, cb, rw, False)
                pie_pagina_ruedas_CFDi(documento, cb, rw, writer)

                template_n.beginText()
                template_n.setFontAndSize(fuenteBD_B, 6)
                template_n.showText(writer.getPageNumber.ToString())
                template_n.endText()
                ' The flag is set only when every step succeeded. Any exception leaves it False,
                ' which blocks both the database update and opening the file.
                pdfGenerado = True
            Catch ex As Exception
                ' The error is only recorded in pasarela_error. The loop goes on to close the
                ' document and continue with the next row.
                pasarela_error = "Error al generar el archivo PDF"
            End Try

            'actualiza nombre de archivo pdf en la BD
            SQLtext = "UPDATE facturas SET pdf = " & textoDB(doc_nombre & ".pdf") & " WHERE Id = " & par_Id
            ' The pdf column stores only the file name, not the destino_PDF folder.
            If pdfGenerado Then ejecutarSQL(SQLtext)

            ' The document is closed whether or not generation succeeded.
            cerrarPDF(documento)

            ' archivo_pdf is set even after a failure, and holds the path of the last invoice
            ' processed.
            archivo_pdf = destino_PDF & doc_nombre & ".pdf"
            If pdfGenerado AndAlso empresa.Sucursal.pdf_mostrarPDF = True Then
                ' Process.Start opens the file with whatever program the system associates with
                ' PDFs.
                Process.Start(archivo_pdf)
            End If
        Next rw
        rs.Dispose()
        rw = Nothing
    End Sub

    ''' <summary>
    ''' Draws the page header. With calcula True it only measures the receiver and issuer blocks and
    ''' stores the result in Tencabezado. With calcula False it draws them, plus the logo, the folio
    ''' box, the blue frame around both blocks and the two vertical legal notices. The same row and
    ''' the same font sizes must be used in both modes, so the measured height matches what is later
    ''' drawn.
    ''' </summary>
    Public Sub encabezado_ruedas_CFDi(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal calcula As Boolean)
        Dim fuenteBD_B As BaseFont
        Dim fuenteBD As BaseFont
        Dim fuenteBD_BO As BaseFont
        Dim masinf As Boolean
        Dim Fuente_B12 As Font
        Dim Fuente_B11 As Font
        Dim Fuente_B10 As Font
        Dim Fuente_10 As Font
        Dim Fuente_B9 As Font
        Dim Fuente_9 As Font
        Dim Fuente_B8 As Font
        Dim Fuente_8 As Font
        Dim Fuente_7 As Font
        Dim Fuente_B6 As Font
        Dim Fuente_6 As Font
        Dim alto As Single
        Dim texto As String
        Dim ct As ColumnText
        Dim alto1 As Single
        Dim alto2 As Single
        Dim c_logo As Decimal = New Decimal(67)
        Dim c_nombre As Decimal = New Decimal(67)
        Dim c_noSerie As Decimal = New Decimal(67)
        Dim c_version As Decimal = New Decimal(88)
        Dim c_hora As Decimal = New Decimal(73)
        Dim c_fecha As Decimal = New Decimal(44)
        ' The column widths add up to 554, so c_serie comes to 554 - 406 = 148.
        Dim c_serie As Decimal = New Decimal(554) - c_logo - c_nombre - c_noSerie - c_version - c_hora - c_fecha

        Dim pagina As Image
        fuenteBD_B = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, False)
        fuenteBD = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, False)
        fuenteBD_BO = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, False)
        masinf = False

        Fuente_B8 = New Font(fuenteBD_B, 8, 0)
        Fuente_7 = New Font(fuenteBD, 7, 0)
        Fuente_B6 = New Font(fuenteBD_B, 6, 0)
        Fuente_6 = New Font(fuenteBD, 6, 0)
        Fuente_B11 = New Font(fuenteBD_B, 11, 2)
        Fuente_B10 = New Font(fuenteBD_B, 10, 2)
        Fuente_10 = New Font(fuenteBD_B, 10, 0)
        Fuente_B12 = New Font(fuenteBD_B, 12, 2)

        Fuente_9 = New Font(fuenteBD, 9, 0)
        Fuente_B9 = New Font(fuenteBD_B, 9, 2)
        Fuente_8 = New Font(fuenteBD, 8, 0)
        ct = New ColumnText(cb)

        'Receptor / Cliente
        alto = 680
        ' Receiver block, x 36 to 296. The name starts 6 points below the top line at y 680, and
        ' alto1 moves down after each value, so a value that wraps pushes every following line
        ' lower.
        alto1 = cttexto(ct, 36, alto - 70, 296, alto - 6, 12.5, "izq", Fuente_10, calcula, registro("R_nombre").ToString & vbLf)
        alto1 = alto1 - 2
        ' Labels sit at x 36 and their returned y is ignored. Only the value at x 86 on the same
        ' line advances alto1.
        cttexto(ct, 36, alto1 - 70, 296, alto1, 10, "izq", Fuente_8, calcula, "R.F.C.:")
        alto1 = cttexto(ct, 86, alto1 - 70, 296, alto1, 10, "izq", Fuente_B8, calcula, registro("R_rfc").ToString & vbLf)
        cttexto(ct, 36, alto1 - 70, 296, alto1, 10, "izq", Fuente_8, calcula, "Dirección:")
        alto1 = cttexto(ct, 86, alto1 - 70, 296, alto1, 10, "izq", Fuente_B8, calcula, registro("R_DM_calle").ToString & " " & registro("R_DM_noExterior").ToString & " " & registro("R_DM_noInterior").ToString & vbLf)
        cttexto(ct, 36, alto1 - 70, 296, alto1, 10, "izq", Fuente_8, calcula, "Colonia:")
        alto1 = cttexto(ct, 86, alto1 - 70, 296, alto1, 10, "izq", Fuente_B8, calcula, registro("R_DM_colonia").ToString & vbLf)
        cttexto(ct, 36, alto1 - 70, 296, alto1, 10, "izq", Fuente_8, calcula, "Localidad:")
        alto1 = cttexto(ct, 86, alto1 - 70, 296, alto1, 10, "izq", Fuente_B8, calcula, registro("R_DM_localidad").ToString & vbLf)
        cttexto(ct, 36, alto1 - 70, 296, alto1, 10, "izq", Fuente_8, calcula, "Municipio:")
        alto1 = cttexto(ct, 86, alto1 - 70, 296, alto1, 10, "izq", Fuente_B8, calcula, registro("R_DM_municipio").ToString & vbLf)
        cttexto(ct, 36, alto1 - 70, 296, alto1, 10, "izq", Fuente_8, calcula, "Estado:")
        alto1 = cttexto(ct, 86, alto1 - 70, 296, alto1, 10, "izq", Fuente_B8, calcula, registro("R_DM_estado").ToString & vbLf)
        cttexto(ct, 36, alto1 - 70, 296, alto1, 10, "izq", Fuente_8, calcula, "C.P. / País:")
        alto1 = cttexto(ct, 86, alto1 - 70, 296, alto1, 10, "izq", Fuente_B8, calcula, registro("R_DM_codigoPostal").ToString & " / " & registro("R_DM_pais").ToString & vbLf)
        ' alto2 keeps the receiver's end so it can be compared with the issuer's.
        alto2 = alto1

        'Proveedor / Emisor
        alto1 = cttexto(ct, 320, alto - 70, 580, alto - 6, 12.5, "izq", Fuente_10, calcula, registro("E_nombre").ToString & vbLf)
        ' Issuer block: the same layout shifted to x 320, with values at x 370, using the E_EE
        ' address fields.
        alto1 = alto1 - 2
        cttexto(ct, 320, alto1 - 70, 580, alto1, 10, "izq", Fuente_8, calcula, "R.F.C.:")
        alto1 = cttexto(ct, 370, alto1 - 70, 580, alto1, 10, "izq", Fuente_B8, calcula, registro("E_rfc").ToString & vbLf)
        cttexto(ct, 320, alto1 - 70, 580, alto1, 10, "izq", Fuente_8, calcula, "Dirección:")
        alto1 = cttexto(ct, 370, alto1 - 70, 580, alto1, 10, "izq", Fuente_B8, calcula, registro("E_EE_calle").ToString & " " & registro("E_EE_noExterior").ToString & " " & registro("E_EE_noInterior").ToString & vbLf)
        cttexto(ct, 320, alto1 - 70, 580, alto1, 10, "izq", Fuente_8, calcula, "Colonia:")
        alto1 = cttexto(ct, 370, alto1 - 70, 580, alto1, 10, "izq", Fuente_B8, calcula, registro("E_EE_colonia").ToString & vbLf)
        cttexto(ct, 320, alto1 - 70, 580, alto1, 10, "izq", Fuente_8, calcula, "Localidad:")
        alto1 = cttexto(ct, 370, alto1 - 70, 580, alto1, 10, "izq", Fuente_B8, calcula, registro("E_EE_localidad").ToString & vbLf)
        cttexto(ct, 320, alto1 - 70, 580, alto1, 10, "izq", Fuente_8, calcula, "Municipio:")
        alto1 = cttexto(ct, 370, alto1 - 70, 580, alto1, 10, "izq", Fuente_B8, calcula, registro("E_EE_municipio").ToString & vbLf)
        cttexto(ct, 320, alto1 - 70, 580, alto1, 10, "izq", Fuente_8, calcula, "Estado:")
        alto1 = cttexto(ct, 370, alto1 - 70, 580, alto1, 10, "izq", Fuente_B8, calcula, registro("E_EE_estado").ToString & vbLf)
        cttexto(ct, 320, alto1 - 70, 580, alto1, 10, "izq", Fuente_8, calcula, "C.P. / País:")
        alto1 = cttexto(ct, 370, alto1 - 70, 580, alto1, 10, "izq", Fuente_B8, calcula, registro("E_EE_codigoPostal").ToString & " / " & registro("E_EE_pais").ToString & vbLf)

        ' The frame's bottom follows whichever block ended lower, minus 3 points of margin. For
        ' example, ends at 560 and 572 give alto2 = 557.
        If alto1 < alto2 Then
            alto2 = alto1
        End If
        alto2 = alto2 - 3

        ' In measuring mode Tencabezado is set 8 points below the frame and nothing is drawn. With
        ' alto2 = 557 that gives 549, so the first detail row starts at 519.
        If calcula = True Then
            'Alto que se ocupará para el encabezado, desde la parte mas alta hasta abajo del área del emisor y el receptor
            Tencabezado = alto2 - 8
            Exit Sub
        End If

        'Logotipo de la empresa
        Try
            ' The logo image is placed with its lower-left corner at (27, 692) and forced to
            ' 348.82 x 92 points, whatever its aspect ratio.
            pagina = Image.getInstance(imagenPNG(New System.Drawing.Bitmap(empresa.Sucursal.pdf_logotipo)))
            pagina.setAbsolutePosition(27, 782 - 90)
            pagina.scaleAbsolute(348.82, 92)
            doc_var.add(pagina)
        Catch ex As Exception
            ' A missing or unreadable logo only shows a message box. The rest of the header is
            ' still drawn, and the PDF is produced without the logo.
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " & empresa.Sucursal.logo_Empresa, MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

        '************************************************
        'Cuandro de informacion del folio y fecha-hora
        '************************************************
        cb.setLineWidth(2)
        cb.setRGBColorStroke(83, 44, 69)
        ' Folio box, 200 points wide from x 380 to 580. Its texts are centred at x 479.7, the
        ' box's middle.
        cb.rectangle(380, 782 - 43.02, 200, 45.35)
        cb.closePathStroke()
        cb.beginText()
        cb.resetRGBColorFill()
        cbtexto(cb, 41, 73, 106, fuenteBD_B, 7, "cen", 479.7, 773.2, 0, "COMPROBANTE FISCAL DIGITAL POR INTERNET")
        cbtexto(cb, 41, 73, 106, fuenteBD_B, 16, "cen", 479.7, 757, 0, registro("serie").ToString & " " & registro("folio").ToString)
        cbtexto(cb, 41, 73, 106, fuenteBD_B, 12, "cen", 479.7, 742.8, 0, "Fecha: " & Format(CDate(registro("fecha").ToString), "dd-MMM-yyyy").ToUpper & " " & Format(CDate(registro("fecha").ToString), "HH:mm:ss").ToUpper)
        cb.resetRGBColorFill()
        cb.endText()

        ' Certification details go below the folio box between y 690 and 736.8, with leading 8 and
        ' alignment 1, which iText treats as centred.
        ct.setSimpleColumn(380, 690, 580, 736.8, 8, 1)
        texto = "Folio Fiscal: " & registro("UUID").ToString.ToUpper & vbLf
        texto = texto & "Fecha de Certificación: " & Format(CDate(registro("fechaTimbrado").ToString), "dd-MMM-yyyy").ToUpper & " " & Format(CDate(registro("fechaTimbrado").ToString), "HH:mm:ss").ToUpper & vbLf
        texto = texto & "Certificado Emisor: " & registro("noCertificado").ToString & vbLf
        texto = texto & "Certificado SAT: " & registro("noCertificadoSAT").ToString & vbLf
        texto = texto & "Expedido en: " & registro("E_UF_municipio").ToString & ", " & registro("E_UF_estado").ToString & vbLf
        ct.addText(New Phrase(0, texto, Fuente_7))
        ct.go()

        'RECUADRO DEL RECEPTOR Y EMISOR
        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(41, 73, 106)
        cb.setLineWidth(0.5)
        ' The frame is made of thin filled rectangles. The 30-point tabs at the top corners leave
        ' a gap where the RECEPTOR and EMISOR titles are written.
        cb.rectangle(26, alto, 30, 0.5)
        cb.rectangle(310, alto, 30, 0.5)
        ' The side lines run from alto2 up to 680, so the frame grows with the measured blocks.
        cb.rectangle(26, alto2, 0.5, alto - alto2)
        cb.rectangle(310, alto2, 0.5, alto - alto2)
        cb.rectangle(26, alto2, 270, 0.5)
        cb.rectangle(310, alto2, 270, 0.5)
        cb.fillStroke()
        cb.closePathStroke()
        cb.beginText()
        ' The titles start at x 60 and 344, just past the 30-point tabs that end at 56 and 340.
        cbtexto(cb, 41, 73, 106, fuenteBD_B, 11, "izq", 60, alto - 4, 0, "RECEPTOR")
        cbtexto(cb, 41, 73, 106, fuenteBD_B, 11, "izq", 344, alto - 4, 0, "EMISOR")
        cb.resetRGBColorFill()
        cb.endText()

        cb.beginText()
        ' The two notices are rotated 90 degrees and centred vertically at y 390, along the right
        ' and left page edges.
        cbtexto(cb, 0, 0, 0, fuenteBD, 5, "cen", 587, 390, 90, "LA REPRODUCCIÓN NO AUTORIZADA DE ESTE COMPROBANTE CONSTITUYE UN DELITO EN LOS TÉRMINOS DE LAS DISPOSICIONES FISCALES.")
        cbtexto(cb, 0, 0, 0, fuenteBD, 5, "cen", 22, 390, 90, "EL REGISTRO DE ESTE DOCUMENTO PUEDE SER VERIFICADO EN LA PÁGINA DE INTERNET DEL SAT HTTP://WWW.SAT.GOB.MX.")
        cb.endText()
    End Sub
#End Region
#End Region

End Module
