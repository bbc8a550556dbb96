' Builds a letter-size PDF for each facturas row matching par_Id. It writes each concept line in
' fixed columns, with customs entries appended under its description. Module fields are shared
' with the helper routines: the col widths, template_n, partidas, maxy, consignatario, notas and
' Xnotas. calculamaxy_brinetro must run before the start of the item list is worked out. When a
' description would run past the bottom margin, the header, box and footer are drawn and a new
' page begins. The closing section goes on the last page, or on a fresh page if it does not fit,
' and then the file name is saved back to the row.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.IO
Imports System.Windows.Forms
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module OP_CFD

    'Variables para el phd del CFDI

    Public Sub Genera_PDF_brinetro(ByVal par_Id As Long, ByRef serie As String)
        Dim nomarch As String = ""
        Dim drArchivos As DataRow
        Dim face_sans_bold As BaseFont
        Dim dtArchivos As DataTable

        ' Bold face used only at the end, for the page number written into template_n.
        face_sans_bold = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim alta_direccion As Boolean = False

        ' The loop below runs once per returned row. If no row matches, no file is written and
        ' serie keeps the caller's value.
        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        dtArchivos = General.crearTablaDatos(SQLtext)

        ' Widths in points from left to right. They add up to 554, so starting at x 26 the last
        ' column ends at 580, the same right edge passed to cuadro_brinetro.
        col1x = 44.5
        col2x = 44.5
        col3x = 40
        col4x = 45
        col5x = 152
        col6x = 63
        col7x = 51
        col8x = 63
        col9x = 51

        For Each drArchivos In dtArchivos.Rows
            ' Cleared first so the caller gets an empty serie if the work fails before the real
            ' value is read.
            serie = ""

            Dim oDoc As New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER)
            Dim pdfGenerado As Boolean = False
            Try
                ' With a blank serie the name is RFC_folio; otherwise RFC_serie_folio. For
                ' example, serie A and folio 15 give RFC_A_15.
                If Trim(drArchivos("serie").ToString) = "" Then
                    nomarch = drArchivos.Item("E_rfc").ToString.ToUpper & "_" & drArchivos.Item("folio").ToString
                Else
                    nomarch = drArchivos.Item("E_rfc").ToString.ToUpper & "_" & drArchivos.Item("serie").ToString & "_" & drArchivos.Item("folio").ToString
                End If
                ' FileMode.Create replaces any earlier PDF with the same name in the branch output
                ' folder.
                Dim oWriter As iTextSharp.text.pdf.PdfWriter = escritorPDF(oDoc, New FileStream(General.empresa.Sucursal.salida_PDF & nomarch & ".pdf", FileMode.Create))
                Dim cb As iTextSharp.text.pdf.PdfContentByte
                oDoc.addTitle("Comprobante Fiscal Digital - CFD.")
                serie = drArchivos("serie").ToString
                oDoc.addSubject("Folio: " & drArchivos("serie").ToString & " " & drArchivos("folio").ToString)
                oDoc.addCreator("ipCFD. Soluciones Ejemplo, S.A. de C.V.")
                oDoc.addAuthor(General.dbRazonSocial)
                oDoc.open()
                cb = oWriter.directContent
                ' Small template that is filled only after every page exists, because the final
                ' page number is unknown until then.
                template_n = cb.createTemplate(50, 50)

                ' Must come before the linea arithmetic below, since it sets maxy and the
                ' consignatario and notas fields that are read there.
                calculamaxy_brinetro(cb, drArchivos)

                Dim dtConceptos As DataTable
                Dim drConceptos As DataRow
                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & drArchivos.Item("Id").ToString
                dtConceptos = General.crearTablaDatos(SQLtext)

                Dim balloonBF As BaseFont
                Dim faceCurp As iTextSharp.text.Font
                Dim ct As iTextSharp.text.pdf.ColumnText
                balloonBF = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
                faceCurp = New iTextSharp.text.Font(balloonBF, 7, 0)
                ct = New iTextSharp.text.pdf.ColumnText(cb)

                Dim resCon As String
                Dim resInfComp As String
                Dim linea As Single

                '--PARTIDAS
                linea = 615
                ' consignatario, notas and Xnotas are module fields read after
                ' calculamaxy_brinetro, and they push the items box down.
                If consignatario Then
                    ' Worked case: 615 drops to 553 with a consignee. With notes and Xnotas of 30
                    ' it becomes 553 - 19 - 30 = 504, so partidas is 504 and the first row starts
                    ' at 477.
                    linea -= 62
                End If
                If notas Then
                    linea = (linea - 19 - Xnotas)
                End If
                ' partidas keeps the top of the item box for the box drawing and for restarting
                ' rows on each new page.
                partidas = linea
                linea -= 27

                cb.resetRGBColorFill()
                cb.resetRGBColorStroke()


                For Each drConceptos In dtConceptos.Rows
                    ' Si la leyenda no cabe en el renglon entonces.
                    ct.setSimpleColumn(26 + col1x + col2x + col3x + col4x + 3, 10, 26 + col1x + col2x + col3x + col4x + col5x - 3, linea, 9.5, Element.ALIGN_LEFT)
                    resCon = drConceptos.Item("descripcion").ToString
                    '-INFORMACION ADUANERA
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & drConceptos.Item("Id").ToString
                    Dim dtInfComp As DataTable = General.crearTablaDatos(SQLtext)
                    Dim drInfComp As DataRow
                    For Each drInfComp In dtInfComp.Rows
                        resCon &= vbLf & "Número: " & drInfComp.Item("numero").ToString & ", Fecha: " & Format(CDate(drInfComp.Item("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & drInfComp.Item("aduana").ToString & "."
                    Next

                    ct.addText(New iTextSharp.text.Phrase(0, resCon, faceCurp))
                    ct.go(True)
                    ' If the measured text would end below y 31, the bottom of the box, the
                    ' current page is closed. This row is then drawn from partidas - 27 on the
                    ' next page.
                    If ct.getYLine() - 2 < 31 Then
                        encabezado_brinetro(oDoc, cb, drArchivos)
                        cuadro_brinetro(cb, 26, 31, 580, partidas)
                        pie_pagina_brinetro(oDoc, cb, drArchivos, oWriter)
                        oDoc.newPage()
                        linea = partidas - 27
                    End If

                    ' noIdentificacion is split on ':'. The first piece goes in the first column
                    ' and the second piece in the next one. A null value leaves both empty.
                    ct.setSimpleColumn(29, 10, 26 + col1x - 1, linea, 9.5, Element.ALIGN_LEFT)
                    If Not (IsDBNull(drConceptos("noIdentificacion"))) Then
                        resInfComp = GetSubStr(drConceptos("noIdentificacion").ToString, ":", 1)
                    Else
                        resInfComp = ""
                    End If
                    ct.addText(New iTextSharp.text.Phrase(0, resInfComp, faceCurp))
                    ct.go()

                    ct.setSimpleColumn(26 + col1x + 1, 10, 26 + col1x + col2x - 1, linea, 9.5, Element.ALIGN_LEFT)
                    If Not (IsDBNull(drConceptos("noIdentificacion"))) Then
                        resInfComp = GetSubStr(drConceptos("noIdentificacion").ToString, ":", 2)
                    Else
                        resInfComp = ""
                    End If
                    ct.addText(New iTextSharp.text.Phrase(0, resInfComp, faceCurp))
                    ct.go()

                    ct.setSimpleColumn(26 + col1x + col2x + 1, 10, 26 + col1x + col2x + col3x - 1, linea, 9.5, Element.ALIGN_CENTER)

                    ' CDec throws on a non-numeric quantity. The Catch below then skips the
                    ' database update and the opening of the file.
                    resInfComp = Format(CDec(drConceptos("cantidad").ToString), "#,##0")
                    ct.addText(New iTextSharp.text.Phrase(0, resInfComp, faceCurp))
                    ct.go()

                    ' Unidad medida
                    ct.setSimpleColumn(26 + col1x + col2x + col3x + 1, 10, 26 + col1x + col2x + col3x + col4x - 1, linea, 9.5, Element.ALIGN_CENTER)
                    If Not (IsDBNull(drConceptos("unidad"))) Then
                        resInfComp = drConceptos("unidad").ToString
                    Else
                        resInfComp = ""
                    End If
                    ct.addText(New iTextSharp.text.Phrase(0, resInfComp, faceCurp))
                    ct.go()
                    ' Valor unitario
                    If drArchivos.Item("addcurrency").ToString.ToUpper = "USD" Then
                        ct.setSimpleColumn(26 + col1x + col2x + col3x + col4x + col5x + col6x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x + col6x + col7x - 2, linea, 9.5, Element.ALIGN_RIGHT)
                    Else
                        ct.setSimpleColumn(26 + col1x + col2x + col3x + col4x + col5x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, linea, 9.5, Element.ALIGN_RIGHT)
                    End If

                    ' Unit price keeps four decimals; the amount below keeps two.
                    resInfComp = Format(CDec(drConceptos("valorUnitario").ToString), "#,##0.0000")

                    ct.addText(New iTextSharp.text.Phrase(0, resInfComp, faceCurp))
                    ct.go()

                    ' Importe
                    If drArchivos.Item("addcurrency").ToString.ToUpper = "USD" Then
                        ct.setSimpleColumn(26 + col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x + col9x - 2, linea, 9.5, Element.ALIGN_RIGHT)
                    Else
                        ct.setSimpleColumn(26 + col1x + col2x + col3x + col4x + col5x + col6x + col7x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x + col6x + col7x + col8x - 2, linea, 9.5, Element.ALIGN_RIGHT)
                    End If
                    resInfComp = Format(CDec(drConceptos("importe").ToString), "#,##0.00")

                    ct.addText(New iTextSharp.text.Phrase(0, resInfComp, faceCurp))
                    ct.go()

                    '--INFORMACION COMPLEMENTARIA
                    ct.setSimpleColumn(26 + col1x + col2x + col3x + col4x + 2, 10, 26 + col1x + col2x + col3x + col4x + col5x - 1, linea, 9.5, Element.ALIGN_LEFT)
                    resInfComp = drConceptos.Item("descripcion").ToString
                    '-INFORMACION ADUANERA
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & drConceptos.Item("Id").ToString
                    dtInfComp = General.crearTablaDatos(SQLtext)
                    For Each drInfComp In dtInfComp.Rows
                        resInfComp &= vbLf & "Número: " & drInfComp.Item("numero").ToString & ", Fecha: " & Format(CDate(drInfComp.Item("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & drInfComp.Item("aduana").ToString & "."
                    Next

                    ct.addText(New iTextSharp.text.Phrase(0, resInfComp, faceCurp))
                    ct.go()
                    ' The next row starts 2 points below where the description ended.
                    linea = ct.getYLine() - 2
                Next

                '/////////////////////////////////////////////////////////////
                'PARA FACTURA

                If ct.getYLine() - 2 < maxy + 40 Then
                    encabezado_brinetro(oDoc, cb, drArchivos)
                    cuadro_brinetro(cb, 26, 31, 580, partidas)
                    pie_pagina_brinetro(oDoc, cb, drArchivos, oWriter)
                    oDoc.newPage()
                    encabezado_brinetro(oDoc, cb, drArchivos)
                    cuadro_brinetro(cb, 26, maxy + 36, 580, partidas)
                    terminacion_brinetro(oDoc, cb, drArchivos)
                    pie_pagina_brinetro(oDoc, cb, drArchivos, oWriter)
                Else
                    encabezado_brinetro(oDoc, cb, drArchivos)
                    cuadro_brinetro(cb, 26, maxy + 36, 580, partidas)
                    terminacion_brinetro(oDoc, cb, drArchivos)
                    pie_pagina_brinetro(oDoc, cb, drArchivos, oWriter)
                End If

                ' Writes the current page number, which by now is the last page, into the template
                ' reserved earlier.
                template_n.beginText()
                template_n.setFontAndSize(face_sans_bold, 6)
                template_n.showText(oWriter.getPageNumber().ToString)
                template_n.endText()
                pdfGenerado = True
            Catch ex As Exception
                ' pdfGenerado stays False on any failure, so the row is not updated and the file
                ' is not opened. The document is still closed below.
                errorGeneral("Error al generar el archivo PDF", ex)
            End Try
            ' Only the file name is stored, not the output folder.
            SQLtext = "UPDATE facturas SET pdf = " & textoDB(nomarch & ".pdf") & " WHERE Id = " & par_Id
            If pdfGenerado Then ejecutarSQL(SQLtext)

            ' Runs whether or not generation succeeded.
            cerrarPDF(oDoc)

            archivo_pdf = General.empresa.Sucursal.salida_PDF & nomarch & ".pdf"
            ' The viewer is launched only when the station setting mostrarPDF reads TRUE in any
            ' letter case.
            If pdfGenerado AndAlso obtenervalorsistema(nom_estacion, "mostrarPDF").ToUpper = "TRUE" Then
                System.Diagnostics.Process.Start(archivo_pdf)

            End If

        Next
        ' The row table is released after all invoices are processed.
        dtArchivos.Dispose()
        drArchivos = Nothing
    End Sub

End Module
