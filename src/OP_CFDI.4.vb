' Builds the printable PDF for one stored CFDI invoice with iTextSharp: it reads the facturas row
' by Id, lays out its concept lines page by page, then records the file name and may open the
' file. Layout values live at module level and are shared with the helper routines: the col
' widths, Tencabezado, Tpiedepagina, Tterminacion and template_n. The header and closing routines
' run once before the first concept row, and Tencabezado and Tterminacion are read only after
' them. Every full page is closed in the same order: header, frame down to the footer, footer,
' then newPage.
Imports System.Data.SqlClient
Imports vb = Microsoft.VisualBasic
Imports System.Timers
Imports System.IO
Imports System.Xml.XPath
Imports System.Security.Cryptography.X509Certificates
Imports System.Math
Imports System.Security.Cryptography
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module OP_CFDI

    ''' <summary>
    ''' The rows of facturas whose Id equals par_Id are loaded, and each row found gets its own
    ''' Document and file.
    ''' </summary>
    Sub Genera_PDF_base_CFDi( _
                       ByVal par_Id As Long, _
                       ByRef serie As String _
                       )


        Dim nombreArchivoPDF As String = ""

        Dim fuente As iTextSharp.text.pdf.BaseFont
        Dim fuente_Bold As iTextSharp.text.pdf.BaseFont


        Dim fuente_r As iTextSharp.text.pdf.BaseFont
        Dim letraScalibriC5 As iTextSharp.text.Font


        Dim letraLucidaC8 As iTextSharp.text.Font

        Dim fila_encab As DataRow


        '===  iText---
        fuente_Bold = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        fuente = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED) ' CODE-PAGE    
        fuente_r = BaseFont.createFont(BaseFont.COURIER, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        ' This 5-point font is used only to measure the block in calculamaxy_base_CFDi. It is not
        ' used to draw the concept rows.
        letraScalibriC5 = New iTextSharp.text.Font(fuente, 5, 0)

        ' With the monospace option, concept text uses 8-point Courier. Otherwise it uses 9-point
        ' Helvetica.
        If General.empresa.Sucursal.pdf_imprimir_monoespacio Then
            letraLucidaC8 = New iTextSharp.text.Font(fuente_r, 8, 0)
        Else
            letraLucidaC8 = New iTextSharp.text.Font(fuente, 9, 0)
        End If

        ' These are the concept column widths: id, description, quantity, unit, unit price and
        ' amount. They add up to 554, so starting at x = 26 they end at 580, the right edge of the
        ' frame drawn by cuadro_base_CFDi.
        col1x = 70
        col2x = 294
        col3x = 45
        col4x = 25
        col5x = 57
        col6x = 63

        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        Dim encabezados As DataTable = General.crearTablaDatos(SQLtext)

        For Each fila_encab In encabezados.Rows
            Dim documento As New Document(PageSize.LETTER)
            Dim pdf_generado As Boolean = False
            Try

                ' The file name is the upper-cased RFC and the folio, with the serie in between
                ' unless it is blank or "VACIO". For example, rfc "abc", serie "A" and folio 12
                ' give "ABC_A_12".
                If vb.Trim(fila_encab("serie").ToString) = "" Or fila_encab("serie").ToString = "VACIO" Then
                    nombreArchivoPDF = fila_encab("E_rfc").ToString.ToUpper & "_" & fila_encab("folio").ToString
                Else
                    nombreArchivoPDF = fila_encab("E_rfc").ToString.ToUpper & "_" & fila_encab("serie").ToString & "_" & fila_encab("folio").ToString
                End If


                ' FileMode.Create overwrites an earlier PDF with the same name in the output
                ' folder.
                Dim writer As PdfWriter = escritorPDF(documento, New FileStream(General.empresa.Sucursal.salida_PDF & nombreArchivoPDF & ".pdf", FileMode.Create))

                documento.addTitle("Comprobante Fiscal Digital por Internet - CFDi.")
                documento.addSubject("Folio: " & fila_encab("serie").ToString & " " & fila_encab("folio").ToString)
                documento.addCreator("evroTo. Desarrollos Ficticios.")

                If Not General.empresa.razonSocial = Nothing Then
                    documento.addAuthor(General.empresa.razonSocial)
                End If

                documento.open()
                Dim cb As PdfContentByte = writer.directContent

                ' --- Template
                template_n = cb.createTemplate(50, 50)
                ' --- Template

                encabezado_base_CFDi(documento, cb, fila_encab, True) 'Se genera el encabezado y el cuadro
                ' The footer top is 63, so concept text must end above 73 (Tpiedepagina + 10) or a
                ' page break is considered.
                Tpiedepagina = 63

                calculamaxy_base_CFDi(cb, fila_encab, letraScalibriC5, 5)

                terminacion_base_CFDi(documento, cb, fila_encab, True)

                ' The closing block needs 30 more points when there are taxes, and another 30 for
                ' company type CFDI_REC. The rows must stay above this raised Tterminacion.
                If CDec(fila_encab("totalDeRetenciones")) <> 0 Or CDec(fila_encab("totalDeTraslados")) <> 0 Then Tterminacion = Tterminacion + 30
                If General.empresa.tipo = "CFDI_REC" Then Tterminacion = Tterminacion + 30
                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & fila_encab("Id").ToString & " ORDER BY Id"
                Dim conceptos As DataTable = General.crearTablaDatos(SQLtext)

                Dim maxy_linea_concepto As iTextSharp.text.pdf.ColumnText
                Dim maxy_columna As Boolean
                Dim y_baja As Single
                Dim maxy As Single
                Dim maxy_izq As Single

                Dim texto_r As String
                Dim informacionAduanera As DataTable
                maxy_linea_concepto = New iTextSharp.text.pdf.ColumnText(cb)
                maxy_columna = False
                ' Rows start 30 points below the header line. The same value is restored after
                ' every newPage.
                y_baja = Tencabezado - 23 - 7

                cb.resetRGBColorFill()
                cb.resetRGBColorStroke()

                ' A cancelled invoice (Estado "0") gets a large text rotated 30 degrees. It is
                ' drawn once, before any page break, so it appears only on the first page.
                If fila_encab("Estado").ToString = "0" Then
                    cb.beginText()
                    cb.setFontAndSize(fuente_Bold, 68)
                    cb.showTextAligned(1, "C A N C E L A D A", 313, 390, 30) ' Texto que sera mostrado
                    cb.endText()
                End If


                For Each fila As DataRow In conceptos.Rows

                    maxy_columna = False


                    texto_r = fila("descripcion").ToString

                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & fila("Id").ToString
                    informacionAduanera = General.crearTablaDatos(SQLtext)

                    For Each fila_aduana As DataRow In informacionAduanera.Rows
                        texto_r = texto_r & vbLf & "Número: " & fila_aduana("numero").ToString & ", " & "Fecha: " & Format(CDate(fila_aduana("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & fila_aduana("aduana").ToString & "."
                    Next

                    maxy = cttexto(maxy_linea_concepto, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, y_baja, 9, "izq", letraLucidaC8, True, texto_r) 'Obtiene el espacio ocupado desde arriba
                    ' Measuring from 1000 points higher gives the text room inside the column's
                    ' lower bound of 10. Subtracting 1000 then gives the bottom y the description
                    ' would reach from y_baja. For example, if the text ends 40 points below 1600,
                    ' the result is 1560 - 1000 = 560.
                    maxy = cttexto(maxy_linea_concepto, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, y_baja + 1000, 9, "izq", letraLucidaC8, True, texto_r) 'Obtiene el espacio ocupado desde arriba
                    maxy = maxy - 1000

                    If Not IsDBNull(fila("noIdentificacion")) Then
                        texto_r = fila("noIdentificacion").ToString
                    Else
                        texto_r = ""
                    End If

                    maxy_izq = cttexto(maxy_linea_concepto, 26 + 3, 10, 26 + col1x - 1, y_baja, 9, "izq", letraLucidaC8, True, texto_r) 'Obtiene el espacio ocupado desde arriba
                    maxy_izq = cttexto(maxy_linea_concepto, 26 + 3, 10, 26 + col1x - 1, y_baja, 9, "izq", letraLucidaC8, True, texto_r) 'Obtiene el espacio ocupado desde arriba

                    ' The break logic runs only if the description or the id column would end
                    ' below the footer margin.
                    If maxy - 2 < Tpiedepagina + 10 Or maxy_izq - 2 < Tpiedepagina + 10 Then

                        ' If more than 35 points remain above the footer, the description is split
                        ' across pages without closing the page first.
                        If y_baja - Tpiedepagina > 35 Then
                            maxy_columna = True
                            'Puede escribir en la Y de la derecha

                        Else

                            ' y_baja - maxy is the height the description needs. If it is taller
                            ' than an empty page body, it must be split even on the new page.
                            If y_baja - maxy > Tencabezado - 23 - 7 - Tpiedepagina - 10 Then
                                maxy_columna = True
                                'Puede escribir en la Y de la derecha

                            Else
                                'No puede escribir en la Y de la izquierda ni de la derecha

                            End If

                            ' The current page is finished and a new one started. The y position
                            ' is reset, and maxy_izq is reset too so the id column does not hold
                            ' the old page's bottom.
                            encabezado_base_CFDi(documento, cb, fila_encab, False)
                            cuadro_base_CFDi(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                            pie_pagina_base_CFDi(documento, cb, fila_encab, writer)
                            documento.newPage()
                            y_baja = Tencabezado - 23 - 7
                            maxy_izq = y_baja
                        End If
                    End If


                    If Not IsDBNull(fila("noIdentificacion")) Then
                        texto_r = fila("noIdentificacion").ToString
                    Else
                        texto_r = ""
                    End If

                    ' When the print-zeros option is set and the quantity is zero, the id,
                    ' quantity, unit price and amount are not drawn. The unit and the description
                    ' are still drawn.
                    If Not (General.empresa.Sucursal.pdf_imprimir_ceros = True And CDec(fila("cantidad")) = 0) Then
                        maxy_izq = cttexto(maxy_linea_concepto, 26 + 3, 10, 26 + col1x - 1, y_baja, 9, "izq", letraLucidaC8, False, texto_r) 'Obtiene el espacio ocupado desde arriba
                    End If

                    ' Up to four decimals are shown with thousands grouping, so 1234.5 becomes
                    ' "1,234.5". Prices use two fixed decimals, so 1234.5 becomes "1,234.50".
                    texto_r = Format(CDec(fila("cantidad").ToString), "#,##0.####")
                    If Not (General.empresa.Sucursal.pdf_imprimir_ceros = True And CDec(fila("cantidad")) = 0) Then
                        maxy = cttexto(maxy_linea_concepto, 26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, y_baja, 9, "cen", letraLucidaC8, False, texto_r)
                    End If

                    'I - 28/05/2011 - Linea añadida para textarse
                    If col4x <> 0 Then
                        'textarse linea

                        If Not IsDBNull(fila("unidad")) Then
                            texto_r = fila("unidad").ToString
                        Else
                            texto_r = ""
                        End If

                        maxy = cttexto(maxy_linea_concepto, 26 + col1x + col2x + col3x + 1, 10, 26 + col1x + col2x + col3x + col4x - 1, y_baja, 9, "cen", letraLucidaC8, False, texto_r)

                    End If
                    'F - 28/05/2011 - Linea añadida para textarse


                    texto_r = Format(CDec(fila("valorUnitario").ToString), "#,##0.00")
                    If Not (General.empresa.Sucursal.pdf_imprimir_ceros = True And CDec(fila("cantidad")) = 0) Then
                        maxy = cttexto(maxy_linea_concepto, 26 + col1x + col2x + col3x + col4x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x - 2, y_baja, 9, "der", letraLucidaC8, False, texto_r)
                    End If

                    texto_r = Format(CDec(fila("importe").ToString), "#,##0.00")
                    If Not (General.empresa.Sucursal.pdf_imprimir_ceros = True And CDec(fila("cantidad")) = 0) Then
                        maxy = cttexto(maxy_linea_concepto, 26 + col1x + col2x + col3x + col4x + col5x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, y_baja, 9, "der", letraLucidaC8, False, texto_r)
                    End If

                    ' The description and customs text is rebuilt here because texto_r was
                    ' overwritten by the other columns.
                    texto_r = fila("descripcion").ToString

                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & fila("Id").ToString
                    informacionAduanera = General.crearTablaDatos(SQLtext)

                    For Each fila_aduana As DataRow In informacionAduanera.Rows
                        texto_r = texto_r & vbLf & "Número: " & fila_aduana("numero").ToString & ", " & "Fecha: " & Format(CDate(fila_aduana("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & fila_aduana("aduana").ToString & "."
                    Next

                    '*****************************
                    ' Ajustamos el Ancho exacto de la celda
                    If maxy_columna = False Then 'Segundo
                        ' The description fits, so it is drawn in one piece at the row's y.
                        maxy = cttexto(maxy_linea_concepto, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, y_baja, 9, "izq", letraLucidaC8, False, texto_r) 'Pone texto en la derecha

                    Else
                        Dim dividir As Boolean
                        Dim txtsobrante As String

                        dividir = True
                        txtsobrante = ""
                        While dividir = True
                            ' dividePartida places what fits above the footer margin and returns
                            ' the rest in txtsobrante. The loop keeps closing pages and continuing
                            ' on the next one until nothing is left.
                            dividePartida(maxy_linea_concepto, 26 + col1x + 3, Tpiedepagina + 10, 26 + col1x + col2x - 3, y_baja, 9, "izq", letraLucidaC8, True, texto_r, txtsobrante)
                            maxy = cttexto(maxy_linea_concepto, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, y_baja, 9, "izq", letraLucidaC8, False, texto_r) 'Pone texto en la derecha

                            If txtsobrante <> "" Then
                                texto_r = txtsobrante
                                encabezado_base_CFDi(documento, cb, fila_encab, False)
                                cuadro_base_CFDi(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                                pie_pagina_base_CFDi(documento, cb, fila_encab, writer)
                                documento.newPage()
                                y_baja = Tencabezado - 23 - 7

                            Else
                                dividir = False
                                ' The last fragment's bottom also becomes the id column's bottom,
                                ' so the next row starts below the split text.
                                maxy_izq = maxy
                            End If
                        End While
                    End If

                    ' The next row starts 2 points below whichever column reached lower.
                    If maxy < maxy_izq Then
                        y_baja = maxy - 2
                    Else
                        y_baja = maxy_izq - 2
                    End If

                Next

                ' The ColumnText's current line can be lower than y_baja, for example when the
                ' last row was skipped. The lower value is used.
                If maxy_linea_concepto.getYLine < y_baja Then
                    y_baja = maxy_linea_concepto.getYLine
                End If

                ' If the closing block does not fit below the last row, this page is finished and
                ' the closing block goes on a fresh page.
                If y_baja - 2 < Tterminacion Then 'Si cabe en la hoja

                    encabezado_base_CFDi(documento, cb, fila_encab, False)
                    cuadro_base_CFDi(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                    pie_pagina_base_CFDi(documento, cb, fila_encab, writer)
                    documento.newPage()
                End If

                encabezado_base_CFDi(documento, cb, fila_encab, False)
                ' On the last page the frame stops at Tterminacion instead of the footer, which
                ' leaves room for the totals block.
                cuadro_base_CFDi(cb, 26, Tterminacion, 580, Tencabezado)
                terminacion_base_CFDi(documento, cb, fila_encab, False)

                pie_pagina_base_CFDi(documento, cb, fila_encab, writer)

                ' Vaciamos el Template 1                
                template_n.beginText()
                ' The shared template is filled only after every page exists, so getPageNumber
                ' here is the final page number. Every page that placed the template shows this
                ' value.
                template_n.setFontAndSize(fuente_Bold, 6)
                template_n.showText(writer.getPageNumber.ToString())
                template_n.endText()
                ' Vaciamos el Template 1
                pdf_generado = True

            Catch ex As Exception
                ' The error is recorded but not rethrown. pdf_generado stays False, so the file
                ' name is not saved and the file is not opened.
                General.pasarela_error = "Error al generar el archivo PDF"
            End Try

            ' This is outside the Try, so the document is closed whether or not drawing
            ' succeeded. The file name is saved only when drawing succeeded.
            If pdf_generado Then
                SQLtext = "UPDATE facturas SET pdf = " & General.textoDB(nombreArchivoPDF & ".pdf") & " WHERE Id = " & par_Id
                General.ejecutarSQL(SQLtext)
            End If

            cerrarPDF(documento)

            ' This path is set even when drawing failed, so it can point to a partial file.
            OP_CFD.archivo_pdf = General.empresa.Sucursal.salida_PDF & nombreArchivoPDF & ".pdf"

            If pdf_generado AndAlso General.empresa.Sucursal.pdf_mostrarPDF = True Then
                Process.Start(OP_CFD.archivo_pdf)
            End If

        Next
        encabezados.Dispose()
        fila_encab = Nothing

    End Sub

End Module
