' Builds a letter-size PDF quotation or order for a facturas record, laying its concept rows out
' in fixed columns and adding pages when the rows run out of room. The header, measuring and
' totals routines are called before the rows are drawn, and the row loop then reads the
' module-level vertical limits Tencabezado, Tpiedepagina and Tterminacion. Every full page is
' closed by the same steps: header, frame, footer, then newPage. The last page gets the totals
' block and the page count. On success the file name is written back to the record, and the file
' may be opened.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module OP_CFDI


    ''' <summary>
    ''' Writes one PDF for each facturas row with the given Id into the salida_PDF folder; failures
    ''' are reported through pasarela_error instead of being thrown to the caller.
    ''' </summary>
    Public Sub Genera_PDF_base_CFDi_cotiza(ByVal par_Id As Long, ByRef serie As String)

        Dim NomArchPDF As String = ""

        Dim fuente_b As BaseFont
        ' These are standard fonts, not embedded, with Cp1252 encoding; the bold face is used for
        ' the cancellation mark and the page count.
        fuente_b = BaseFont.createFont("Helvetica-Bold", "Cp1252", False)

        Dim fuente As BaseFont
        fuente = BaseFont.createFont("Helvetica", "Cp1252", False)

        Dim fuente_cy As BaseFont
        fuente_cy = BaseFont.createFont("Courier", "Cp1252", False)

        Dim font_qr As iTextSharp.text.Font = New iTextSharp.text.Font(fuente, 5, iTextSharp.text.Font.NORMAL)
        Dim font_datos_gen As iTextSharp.text.Font
        ' With the monospace option, row text uses Courier at 8 points instead of Helvetica at 9.
        If empresa.Sucursal.pdf_imprimir_monoespacio = True Then
            font_datos_gen = New iTextSharp.text.Font(fuente_cy, 8, iTextSharp.text.Font.NORMAL)
        Else
            font_datos_gen = New iTextSharp.text.Font(fuente, 9, iTextSharp.text.Font.NORMAL)
        End If

        ' These are module-level column widths. Starting at the left edge 26 they add up to 580,
        ' the right edge of the frame, so description spans 99 to 387, quantity 393 to 432, unit
        ' 436 to 459, unit value 461 to 515 and amount 517 to 578.
        col1x = 70
        col2x = 294
        col3x = 45
        col4x = 25
        col5x = 57
        col6x = 63

        Dim tbl_doctos As DataTable
        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        tbl_doctos = General.crearTablaDatos(SQLtext)

        Dim dr_docto As DataRow

        For Each dr_docto In tbl_doctos.Rows

            'StartDocument 
            Dim doc As New Document(PageSize.LETTER)
            Dim generado As Boolean = False

            Try

                ' An empty or VACIO serie is left out of the name: E_rfc "abc" with folio 12 gives
                ' "ABC_12", and with serie "A" it gives "ABC_A_12".
                If Trim(dr_docto("serie").ToString) = "" Or dr_docto("serie").ToString = "VACIO" Then
                    NomArchPDF = dr_docto("E_rfc").ToString.ToUpper & "_" & dr_docto("folio").ToString
                Else
                    NomArchPDF = dr_docto("E_rfc").ToString.ToUpper & "_" & dr_docto("serie").ToString & "_" & dr_docto("folio").ToString
                End If

                ' FileMode.Create replaces any earlier file of the same name.
                Dim w As PdfWriter = escritorPDF(doc, New FileStream(empresa.Sucursal.salida_PDF & NomArchPDF & ".pdf", FileMode.Create))

                ' The title depends only on whether sello holds the quotation marker; any other
                ' value is titled as an order.
                If dr_docto("sello").ToString = "COTIZACIÓN" Then
                    doc.addTitle("DOCUMENTO DIGITAL DE COTIZACIÓN.")
                Else
                    doc.addTitle("DOCUMENTO DIGITAL DE PEDIDO")
                End If
                doc.addSubject("Folio: " & dr_docto("serie").ToString & " " & dr_docto("folio").ToString)
                doc.addCreator("evroTo. Incorporación Tecnológica BelroRel, S.A. de C.V.")
                If empresa.razonSocial <> Nothing Then doc.addAuthor(empresa.razonSocial)

                doc.open()
                Dim cb As PdfContentByte = w.directContent

                ' The template is left empty until the end, when the total page count is known.
                template_n = cb.createTemplate(50, 50)

                ' The True flag is passed on the first call, before any row is drawn; later calls
                ' pass False.
                encabezado_base_CFDi_cotiza(doc, cb, dr_docto, True)
                Tpiedepagina = 63

                'calculamaxy
                calculamaxy_base_CFDi_cotiza(cb, dr_docto, font_qr, 5)

                terminacion_base_CFDi_cotiza(doc, cb, dr_docto, True)

                ' Each of these two conditions reserves 30 more points for the totals block, so up
                ' to 60 can be added.
                If CDec(dr_docto.Item("totalDeRetenciones")) <> 0 Or CDec(dr_docto.Item("totalDeTraslados")) <> 0 Then
                    Tterminacion += 30
                End If

                If empresa.tipo = "CFDI_REC" Then
                    Tterminacion += 30
                End If

                Dim tbl_conceptos As DataTable
                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & dr_docto("Id").ToString & " ORDER BY Id"
                tbl_conceptos = General.crearTablaDatos(SQLtext)
                Dim ct As ColumnText = New ColumnText(cb)
                Dim noEsSigDoc As Boolean = False

                Dim maxy As Single
                ' Rows start 30 points below Tencabezado; the same value is restored after every
                ' newPage.
                maxy = Tencabezado - 23 - 7

                Dim texto As String
                Dim miy As Single
                Dim miy2 As Single
                Dim dr_conceptos As DataRow

                cb.resetRGBColorFill()
                cb.resetRGBColorStroke()
                ' A state of "0" puts a large mark rotated 30 degrees across the middle of the
                ' first page, underneath the rows.
                If dr_docto("Estado").ToString = "0" Then
                    cb.beginText()
                    cb.setFontAndSize(fuente_b, 68)
                    cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "C A N C E L A D A", 313, 390, 30)
                    cb.endText()
                End If

                For Each dr_conceptos In tbl_conceptos.Rows

                    noEsSigDoc = False

                    texto = dr_conceptos("descripcion").ToString

                    Dim tbl_otra_info As DataTable
                    Dim dr_otra_info As DataRow
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & dr_conceptos("Id").ToString
                    tbl_otra_info = General.crearTablaDatos(SQLtext)

                    ' Each customs record adds one line to the description, with the date in a
                    ' form such as 05-marzo-2024 under a Spanish culture.
                    For Each dr_otra_info In tbl_otra_info.Rows
                        texto = texto & vbLf & "Número: " & dr_otra_info.Item("numero").ToString & ", Fecha: " & _
                            Format(CDate(dr_otra_info.Item("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & _
                            dr_otra_info.Item("aduana").ToString & "."
                    Next

                    ' These are measuring passes only (flag True). The second pass starts 1000
                    ' points higher and then shifts the result back down, so miy reflects the full
                    ' height of the text rather than stopping at the bottom bound of 10.
                    miy = cttexto(ct, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, maxy, 9, "izq", font_datos_gen, True, texto)
                    miy = cttexto(ct, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, maxy + 1000, 9, "izq", font_datos_gen, True, texto)
                    miy = miy - 1000

                    If Not IsDBNull(dr_conceptos("noIdentificacion")) Then
                        texto = dr_conceptos("noIdentificacion").ToString
                    Else
                        texto = ""
                    End If
                    miy2 = cttexto(ct, 29, 10, 26 + col1x - 1, maxy, 9, "izq", font_datos_gen, True, texto)
                    miy2 = cttexto(ct, 29, 10, 26 + col1x - 1, maxy, 9, "izq", font_datos_gen, True, texto)

                    ' The row overflows when either column would end below Tpiedepagina + 10,
                    ' which is 73. If more than 35 points remain above the footer (for example
                    ' maxy 200), the description is split across pages. Otherwise (for example
                    ' maxy 90) the page is closed and the row starts on a new one; it is still
                    ' split if its measured height exceeds a full page body.
                    If miy - 2 < Tpiedepagina + 10 Or miy2 - 2 < Tpiedepagina + 10 Then
                        If maxy - Tpiedepagina > 35 Then
                            noEsSigDoc = True
                        Else
                            If maxy - miy > Tencabezado - 23 - 7 - Tpiedepagina - 10 Then
                                noEsSigDoc = True
                            End If

                            encabezado_base_CFDi_cotiza(doc, cb, dr_docto, False)
                            cuadro_base_CFDi_cotiza(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                            pie_pagina_base_CFDi_cotiza(doc, cb, dr_docto, w)

                            ' After the break, both the row top and the identification end are
                            ' reset to the top of the new body area.
                            doc.newPage()
                            maxy = Tencabezado - 23 - 7
                            miy2 = maxy
                        End If
                    End If

                    If Not IsDBNull(dr_conceptos("noIdentificacion")) Then
                        texto = dr_conceptos("noIdentificacion").ToString
                    Else
                        texto = ""
                    End If
                    ' When pdf_imprimir_ceros is set and the quantity is zero, the identification,
                    ' quantity, unit value and amount are left blank; the unit and the description
                    ' are still printed.
                    If (empresa.Sucursal.pdf_imprimir_ceros = True And CDec(dr_conceptos("cantidad")) = 0) = False Then
                        miy2 = cttexto(ct, 29, 10, 26 + col1x - 1, maxy, 9, "izq", font_datos_gen, False, texto) 'noIdentificacion
                    End If


                    ' Up to four decimals, with trailing zeros dropped: 1234.5 prints as 1,234.5.
                    texto = Format(CDec(dr_conceptos("cantidad").ToString), "#,##0.####") 'cantidad
                    If (empresa.Sucursal.pdf_imprimir_ceros = True And CDec(dr_conceptos("cantidad")) = 0) = False Then
                        cttexto(ct, 26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, maxy, 9, "cen", font_datos_gen, False, texto)
                    End If

                    ' A width of zero removes the unit column.
                    If col4x <> 0 Then
                        If Not IsDBNull(dr_conceptos("unidad")) Then
                            texto = dr_conceptos("unidad").ToString
                        Else
                            texto = ""
                        End If
                        cttexto(ct, 26 + col1x + col2x + col3x + 1, 10, 26 + col1x + col2x + col3x + col4x - 1, maxy, 9, "cen", font_datos_gen, False, texto) 'unidad
                    End If

                    ' Money columns are right-aligned with two decimals, for example 1500 prints
                    ' as 1,500.00.
                    texto = Format(CDec(dr_conceptos("valorUnitario").ToString), "#,##0.00")
                    If (empresa.Sucursal.pdf_imprimir_ceros = True And CDec(dr_conceptos("cantidad")) = 0) = False Then
                        cttexto(ct, 26 + col1x + col2x + col3x + col4x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x - 2, maxy, 9, "der", font_datos_gen, False, texto) 'Valor Unitario
                    End If

                    texto = Format(CDec(dr_conceptos("importe").ToString), "#,##0.00")
                    If (empresa.Sucursal.pdf_imprimir_ceros = True And CDec(dr_conceptos("cantidad")) = 0) = False Then
                        cttexto(ct, 26 + col1x + col2x + col3x + col4x + col5x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, maxy, 9, "der", font_datos_gen, False, texto) 'Importe
                    End If

                    ' The description and customs text are rebuilt here because texto was
                    ' overwritten by the other columns.
                    texto = dr_conceptos("descripcion").ToString

                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & dr_conceptos("Id").ToString
                    tbl_otra_info = General.crearTablaDatos(SQLtext)

                    For Each dr_otra_info In tbl_otra_info.Rows
                        texto = texto & vbLf & "Número: " & dr_otra_info.Item("numero").ToString & ", Fecha: " & _
                            Format(CDate(dr_otra_info.Item("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & _
                            dr_otra_info.Item("aduana").ToString & "."
                    Next

                    If noEsSigDoc = False Then
                        miy = cttexto(ct, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, maxy, 9, "izq", font_datos_gen, False, texto) 'Descripcion
                    Else
                        ' Each pass draws the part of the text that fits above the footer. A
                        ' non-empty restodesc becomes the text for the next pass, after the
                        ' current page is closed and a new one is started.
                        Dim repetir As Boolean = True
                        Dim restodesc As String = ""

                        While repetir

                            ' The bottom bound here is Tpiedepagina + 10, the same limit used in
                            ' the overflow test above.
                            dividePartida(ct, 26 + col1x + 3, Tpiedepagina + 10, 26 + col1x + col2x - 3, maxy, 9, "izq", font_datos_gen, True, texto, restodesc)
                            miy = cttexto(ct, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, maxy, 9, "izq", font_datos_gen, False, texto) 'Descripcion

                            If Not restodesc = "" Then
                                texto = restodesc

                                encabezado_base_CFDi_cotiza(doc, cb, dr_docto, False)
                                cuadro_base_CFDi_cotiza(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                                pie_pagina_base_CFDi_cotiza(doc, cb, dr_docto, w)

                                doc.newPage()
                                maxy = Tencabezado - 23 - 7
                            Else
                                repetir = False
                                ' Once the text is split, the identification end on the first page
                                ' no longer matters, so the next row is placed below the end of
                                ' the description.
                                miy2 = miy
                            End If
                        End While
                    End If

                    ' The next row starts 2 points below whichever column ended lower.
                    If miy < miy2 Then
                        maxy = miy - 2
                    Else
                        maxy = miy2 - 2
                    End If
                Next

                '**********SI NECESITA OTRA PÁGINA PARA TOTALES******************************************
                If ct.getYLine < maxy Then
                    ' If the column cursor sits below the last row position, it is used instead,
                    ' so the totals check covers everything drawn.
                    maxy = ct.getYLine
                End If

                ' The totals block needs the space down to Tterminacion. If the rows have gone
                ' past it, that page is closed and the totals go on a fresh page.
                If maxy - 2 < Tterminacion Then
                    encabezado_base_CFDi_cotiza(doc, cb, dr_docto, False)
                    cuadro_base_CFDi_cotiza(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                    pie_pagina_base_CFDi_cotiza(doc, cb, dr_docto, w)
                    doc.newPage()
                End If
                '***************************************************************************************

                encabezado_base_CFDi_cotiza(doc, cb, dr_docto, False)
                ' On the last page the frame stops at Tterminacion instead of the footer, leaving
                ' room for the totals drawn next.
                cuadro_base_CFDi_cotiza(cb, 26, Tterminacion, 580, Tencabezado)

                terminacion_base_CFDi_cotiza(doc, cb, dr_docto, False)

                pie_pagina_base_CFDi_cotiza(doc, cb, dr_docto, w)

                ' getPageNumber now returns the last page's number, and writing it into the shared
                ' template shows that total wherever the template was placed.
                template_n.beginText()
                template_n.setFontAndSize(fuente_b, 6)
                template_n.showText(w.getPageNumber.ToString)
                template_n.endText()

                generado = True

            Catch ex As Exception
                ' An exception only sets pasarela_error. The document is still closed below, but
                ' the record is not updated and the file is not opened.
                pasarela_error = "Error al generar el archivo PDF"
            End Try

            If generado Then
                ' The file name is stored on the record only when the whole document was built.
                SQLtext = "UPDATE facturas SET pdf = " & textoDB(NomArchPDF & ".pdf") & " WHERE Id = " & par_Id
                General.ejecutarSQL(SQLtext)
            End If

            ' The document is closed on both the success and the failure path.
            cerrarPDF(doc)

            ' The path is set even after a failure, but the file is opened only when it was
            ' generated and pdf_mostrarPDF is set.
            OP_CFD.archivo_pdf = empresa.Sucursal.salida_PDF & NomArchPDF & ".pdf"
            If generado And empresa.Sucursal.pdf_mostrarPDF = True Then
                System.Diagnostics.Process.Start(OP_CFD.archivo_pdf)
            End If
        Next
        tbl_doctos.Dispose()

        dr_docto = Nothing
    End Sub

End Module
