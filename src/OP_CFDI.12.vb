' Builds a letter-size PDF for one invoice row looked up by Id, laying out its line items in a
' six-column table and splitting them across pages as needed. Genera_PDF_altefen_CFDi calls the
' helpers encabezado, cuadro, pie_pagina, terminacion and calculamaxy in a fixed order. They share
' module-level state: the column widths col1x to col6x, the vertical limits Tencabezado,
' Tpiedepagina and Tterminacion, and the page-count template template_n. A page is closed by
' drawing the header, table box and footer before newPage, and the last page also gets the totals
' block. When generation succeeds, the file name is saved back to the invoice row.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Partial Module OP_CFDI
    Public Sub Genera_PDF_altefen_CFDi(ByVal par_Id As Long, ByRef serie As String)
        Dim nombre_archivo As String = ""

        ' Helvetica Bold is used for the cancellation watermark and the final page number. None of
        ' these fonts is embedded, so the PDF viewer supplies them.
        Dim times As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim times12 As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim monoespa As BaseFont = BaseFont.createFont("Courier", BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        Dim times6 As Font = New Font(times12, 5, 0)
        Dim times80 As Font

        ' With the monospace option, descriptions and columns use Courier 8, and otherwise
        ' Helvetica 9. The choice changes how much text fits on a line, and so where page breaks
        ' fall.
        If empresa.Sucursal.pdf_imprimir_monoespacio Then
            times80 = New Font(monoespa, 8, 0)
        Else
            times80 = New Font(times12, 9, 0)
        End If

        ' These are column widths in points. With the 26-point left margin they add up to
        ' 26+70+294+45+25+57+63 = 580, the right edge of the table box that cuadro_altefen_CFDi
        ' draws.
        col1x = 70
        col2x = 294
        col3x = 45
        col4x = 25
        col5x = 57
        col6x = 63

        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        Dim tabla_factura As DataTable = crearTablaDatos(SQLtext)
        Dim facturarow As DataRow
        For Each facturarow In tabla_factura.Rows

            Dim docGeneraPDF As New Document(PageSize.LETTER)
            Dim pdfCorrecto As Boolean = True
            Try
                ' A blank serie or the literal "VACIO" leaves the serie out of the file name.
                ' Serie A with folio 15 gives RFC_A_15.pdf, and no serie gives RFC_15.pdf, with
                ' the RFC upper-cased.
                If Trim(facturarow.Item("serie").ToString) = "" Or facturarow.Item("serie").ToString = "VACIO" Then
                    nombre_archivo = facturarow.Item("E_rfc").ToString.ToUpper + "_" + facturarow.Item("folio").ToString
                Else
                    nombre_archivo = facturarow.Item("E_rfc").ToString.ToUpper + "_" + facturarow.Item("serie").ToString + "_" + facturarow.Item("folio").ToString
                End If

                ' FileMode.Create overwrites any existing PDF with the same name in destino_PDF.
                Dim wri As PdfWriter = escritorPDF(docGeneraPDF, New FileStream(destino_PDF + nombre_archivo + ".pdf", FileMode.Create))
                'Genero el PDF

                docGeneraPDF.addTitle("Comprobante Fiscal Digital por Internet - CFDi.")
                docGeneraPDF.addSubject("Folio: " + facturarow.Item("serie").ToString + " " + facturarow.Item("folio").ToString)
                docGeneraPDF.addCreator("evroTo. Soluciones Ejemplo, S.A. de C.V.")
                If empresa.razonSocial <> Nothing Then
                    docGeneraPDF.addAuthor(empresa.razonSocial)
                End If

                docGeneraPDF.open()
                Dim cb As PdfContentByte = wri.directContent
                ' template_n is created before any page is drawn but filled only at the end, once
                ' the last page number is known. Anything that references it on earlier pages
                ' therefore shows the final count.
                template_n = cb.createTemplate(50, 50)

                ' This first header call passes True and must run before Tencabezado is read
                ' below. Tpiedepagina is set to 143 points before calculamaxy and the first
                ' terminacion call.
                encabezado_altefen_CFDi(docGeneraPDF, cb, facturarow, True)
                Tpiedepagina = 143

                calculamaxy_altefen_CFDi(cb, facturarow, times6, 5)
                ' terminacion runs here with True, before any item is placed. It runs again with
                ' False at the end, after the last page is set up.
                terminacion_altefen_CFDi(docGeneraPDF, cb, facturarow, True)

                'Verificamos si hay impuestos para dejarle más espacio en la tabla
                If CDec(facturarow.Item("totalDeRetenciones")) <> 0 Or CDec(facturarow.Item("totalDeTraslados")) <> 0 Then Tterminacion += 30
                ' Each condition adds 30 points to whatever Tterminacion holds after
                ' terminacion_altefen_CFDi. With taxes and CFDI_REC together, 60 extra points are
                ' reserved.
                If empresa.tipo = "CFDI_REC" Then Tterminacion += 30

                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & facturarow.Item("Id").ToString & " ORDER BY Id"
                Dim tabla_conceptos As DataTable = crearTablaDatos(SQLtext)

                Dim ct As ColumnText = New ColumnText(cb)

                Dim haciageneraSaltodepagina As Boolean = False
                ' Rows start 30 points below Tencabezado, and every page break below resets to
                ' this same position.
                Dim ycuadro As Single = Tencabezado - 23 - 7

                cb.resetRGBColorFill()
                cb.resetRGBColorStroke()

                ' Estado "0" stamps CANCELADA on the current, first page only. The text is
                ' centered (alignment 1) at 313,390 and rotated 30 degrees.
                If facturarow.Item("Estado").ToString = "0" Then
                    cb.beginText()
                    cb.setFontAndSize(times, 68)
                    cb.showTextAligned(1, "C A N C E L A D A", 313, 390, 30)
                    cb.endText()
                End If


                ' ********************************************************************************************************************
                ' Detalle de la nota
                ' ********************************************************************************************************************
                Dim textoDesc As String
                Dim tablaDAs As DataTable
                Dim dar As DataRow
                Dim pasox As Single
                Dim posponerconceptox As Single
                Dim conceptorow As DataRow
                For Each conceptorow In tabla_conceptos.Rows
                    haciageneraSaltodepagina = False

                    textoDesc = conceptorow.Item("descripcion").ToString
                    'Aduana
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & conceptorow.Item("Id").ToString
                    tablaDAs = crearTablaDatos(SQLtext)
                    ' Each customs record for the item adds one line with its number, its date as
                    ' day-full month-year, and the customs office.
                    For Each dar In tablaDAs.Rows
                        textoDesc &= vbLf & "Número: " & dar.Item("numero").ToString & ", Fecha: " + Format(CDate(dar.Item("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & dar.Item("aduana").ToString & "."
                    Next

                    ' This is a measuring pass. The first call gives the end y inside a column
                    ' whose bottom is 10. The second call starts 1000 points higher so the text
                    ' never reaches that bottom, and subtracting 1000 gives where it would end
                    ' even past the page. Example: ycuadro 200 with 250 points of text gives 950 -
                    ' 1000 = -50, well below the footer.
                    pasox = cttexto(ct, (26 + col1x + 3), 10, (26 + col1x + col2x - 3), ycuadro, 9, "izq", times80, True, textoDesc)
                    pasox = cttexto(ct, (26 + col1x + 3), 10, (26 + col1x + col2x - 3), ycuadro + 1000, 9, "izq", times80, True, textoDesc)
                    pasox = pasox - 1000

                    If Not IsDBNull(conceptorow.Item("noIdentificacion")) Then
                        textoDesc = conceptorow.Item("noIdentificacion").ToString
                    Else
                        textoDesc = ""
                    End If
                    ' The identification code is measured the same way in the left column, from x
                    ' 29 to 95.
                    posponerconceptox = cttexto(ct, (29), 10, (26 + col1x - 1), ycuadro, 9, "izq", times80, True, textoDesc)
                    posponerconceptox = cttexto(ct, (29), 10, (26 + col1x - 1), ycuadro, 9, "izq", times80, True, textoDesc)


                    '' Identificamos si nos queda el espacio suficiente para poner el item del concepto
                    If (pasox - 2 < (Tpiedepagina + 10)) Or (posponerconceptox - 2 < (Tpiedepagina + 10)) Then
                        ' With more than 35 points left, the row starts here and the loop below
                        ' splits its description over pages. Otherwise the page is closed and the
                        ' whole row moves to the next one. Example: ycuadro 170 leaves 27 points,
                        ' so a new page begins.
                        If (ycuadro - Tpiedepagina > 35) Then
                            'buscamos el siguiente item para ponerlo en la sigiente hoja
                            haciageneraSaltodepagina = True
                        Else
                            'buscamos el ajuste más cercano.

                            If (ycuadro - pasox) > (Tencabezado - 23 - 7 - Tpiedepagina - 10) Then
                                haciageneraSaltodepagina = True
                            End If

                            encabezado_altefen_CFDi(docGeneraPDF, cb, facturarow, False)
                            cuadro_altefen_CFDi(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                            pie_pagina_altefen_CFDi(docGeneraPDF, cb, facturarow, wri)
                            docGeneraPDF.newPage()

                            ycuadro = Tencabezado - 23 - 7
                            ' Resetting posponerconceptox keeps the comparison at the end of the
                            ' row from using the previous page's position.
                            posponerconceptox = ycuadro

                        End If
                    End If


                    If Not IsDBNull(conceptorow.Item("noIdentificacion")) Then
                        textoDesc = conceptorow.Item("noIdentificacion").ToString
                    Else
                        textoDesc = ""
                    End If
                    ' When pdf_imprimir_ceros is set, items with zero quantity show only their
                    ' description and unit. The code, quantity, unit price and amount are left
                    ' blank.
                    If Not (empresa.Sucursal.pdf_imprimir_ceros And CDec(conceptorow.Item("cantidad")) = 0) Then
                        posponerconceptox = cttexto(ct, (29), 10, (26 + col1x - 1), ycuadro, 9, "izq", times80, False, textoDesc)
                    End If

                    ' Quantity keeps up to four decimals and drops trailing zeros: 2.5 prints as
                    ' 2.5 and 1234 as 1,234.
                    textoDesc = Format(CDec(conceptorow.Item("cantidad").ToString), "#,##0.####")
                    If Not (empresa.Sucursal.pdf_imprimir_ceros And CDec(conceptorow.Item("cantidad")) = 0) Then
                        cttexto(ct, (26 + col1x + col2x + 3), 10, (26 + col1x + col2x + col3x - 3), ycuadro, 9, "cen", times80, False, textoDesc)
                    End If
                    ' col4x is 25 here, so the unit column is drawn; a zero width would leave it
                    ' out.
                    If col4x <> 0 Then
                        If Not IsDBNull(conceptorow.Item("unidad")) Then
                            textoDesc = conceptorow.Item("unidad").ToString
                        Else
                            textoDesc = ""
                        End If
                        cttexto(ct, (26 + col1x + col2x + col3x + 1), 10, (26 + col1x + col2x + col3x + col4x - 1), ycuadro, 9, "cen", times80, False, textoDesc)
                    End If


                    textoDesc = Format(CDec(conceptorow.Item("valorUnitario").ToString), "#,##0.00")
                    If Not (empresa.Sucursal.pdf_imprimir_ceros And CDec(conceptorow.Item("cantidad")) = 0) Then
                        cttexto(ct, (26 + col1x + col2x + col3x + col4x + 1), 10, (26 + col1x + col2x + col3x + col4x + col5x - 2), ycuadro, 9, "der", times80, False, textoDesc)
                    End If

                    textoDesc = Format(CDec(conceptorow.Item("importe").ToString), "#,##0.00")
                    If Not (empresa.Sucursal.pdf_imprimir_ceros And CDec(conceptorow.Item("cantidad")) = 0) Then
                        cttexto(ct, (26 + col1x + col2x + col3x + col4x + col5x + 1), 10, (26 + col1x + col2x + col3x + col4x + col5x + col6x - 2), ycuadro, 9, "der", times80, False, textoDesc)
                    End If

                    ' The description is rebuilt because textoDesc was reused for the other
                    ' columns above.
                    textoDesc = conceptorow.Item("descripcion").ToString
                    'Aduana
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & conceptorow.Item("Id").ToString
                    tablaDAs = crearTablaDatos(SQLtext)
                    For Each dar In tablaDAs.Rows
                        textoDesc &= vbLf & "Número: " & dar.Item("numero").ToString & ", Fecha: " + Format(CDate(dar.Item("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & dar.Item("aduana").ToString & "."
                    Next

                    If Not haciageneraSaltodepagina Then
                        pasox = cttexto(ct, (26 + col1x + 3), 10, (26 + col1x + col2x - 3), ycuadro, 9, "izq", times80, False, textoDesc)
                    Else
                        Dim popuedegenerar As Boolean = True
                        Dim resto As String = ""
                        While popuedegenerar = True
                            ' dividePartida gets the bottom limit Tpiedepagina + 10 and fills
                            ' resto with the text that does not fit here. The drawing call follows
                            ' at ycuadro, and any resto is carried to the next page.
                            dividePartida(ct, (26 + col1x + 3), Tpiedepagina + 10, (26 + col1x + col2x - 3), ycuadro, 9, "izq", times80, True, textoDesc, resto)
                            pasox = cttexto(ct, (26 + col1x + 3), 10, (26 + col1x + col2x - 3), ycuadro, 9, "izq", times80, False, textoDesc)
                            ' A non-empty resto closes the page and continues the remainder at the
                            ' top of the next one. When nothing is left, the loop ends and
                            ' posponerconceptox follows the description's end, so the next row
                            ' starts below it.
                            If resto <> "" Then
                                textoDesc = resto
                                encabezado_altefen_CFDi(docGeneraPDF, cb, facturarow, False)
                                cuadro_altefen_CFDi(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                                pie_pagina_altefen_CFDi(docGeneraPDF, cb, facturarow, wri)
                                docGeneraPDF.newPage()
                                ycuadro = Tencabezado - 23 - 7
                            Else
                                popuedegenerar = False
                                posponerconceptox = pasox
                            End If
                        End While
                    End If

                    ' The next row starts 2 points below whichever column ended lower.
                    If pasox < posponerconceptox Then
                        ycuadro = pasox - 2
                    Else
                        ycuadro = posponerconceptox - 2
                    End If

                Next

                ' If the ColumnText's own last line is lower than the computed position, the lower
                ' value is used.
                If ct.getYLine < ycuadro Then ycuadro = ct.getYLine

                ' The totals block needs the space above Tterminacion. If the items end within 2
                ' points of it, the page is closed and the totals go on a new page.
                If ycuadro - 2 < Tterminacion Then
                    encabezado_altefen_CFDi(docGeneraPDF, cb, facturarow, False)
                    cuadro_altefen_CFDi(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                    pie_pagina_altefen_CFDi(docGeneraPDF, cb, facturarow, wri)
                    docGeneraPDF.newPage()
                End If
                ' The last page's box stops at Tterminacion rather than at the footer, leaving
                ' room for terminacion's False pass.
                encabezado_altefen_CFDi(docGeneraPDF, cb, facturarow, False)
                cuadro_altefen_CFDi(cb, 26, Tterminacion, 580, Tencabezado)

                terminacion_altefen_CFDi(docGeneraPDF, cb, facturarow, False)
                pie_pagina_altefen_CFDi(docGeneraPDF, cb, facturarow, wri)

                ' Writes the final page number into template_n, which gives the total page count.
                template_n.beginText()
                template_n.setFontAndSize(times, 6)
                template_n.showText(wri.getPageNumber.ToString())
                template_n.endText()

            Catch ex As Exception
                ' Errors are not rethrown. pasarela_error carries the message, and pdfCorrecto
                ' blocks the database update and the auto-open below.
                pasarela_error = "Error al generar el archivo PDF"
                pdfCorrecto = False
            End Try

            ' The file name is stored after the Try block, and only when generation raised no
            ' error.
            If pdfCorrecto Then
                SQLtext = "UPDATE facturas SET pdf = " & textoDB(nombre_archivo & ".pdf") & " WHERE Id = " & par_Id
                ejecutarSQL(SQLtext)
            End If

            ' cerrarPDF is called whether generation succeeded or failed.
            cerrarPDF(docGeneraPDF)

            ' archivo_pdf is set even when generation failed.
            OP_CFD.archivo_pdf = destino_PDF + nombre_archivo + ".pdf"

            ' Process.Start opens the file with whatever program is associated with .pdf on this
            ' machine.
            If pdfCorrecto AndAlso empresa.Sucursal.pdf_mostrarPDF Then System.Diagnostics.Process.Start(OP_CFD.archivo_pdf)
        Next

        tabla_factura.Dispose()
        facturarow = Nothing

    End Sub
End Module
