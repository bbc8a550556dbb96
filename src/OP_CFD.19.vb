' Builds the printed PDF of a digital tax receipt (CFD) with iTextSharp. Genera_PDF_wellemex reads
' each invoice row, its item rows and each item's customs rows through crearTablaDatos. It lays
' the items out in five columns whose widths it stores in the module fields col1x–col5x, which the
' box-drawing routines also read. When a row would fall below the box it starts a new page, and it
' ends with a closing block whose height, maxy, is set before the items are laid out. Each page
' gets its header, box and footer drawn after its rows. The footer places the shared template
' template_n, which is filled with the final page number only after the last page, so every page
' shows the total.
Imports Microsoft.Office.Interop
Imports Microsoft.Reporting.WinForms
Imports System.IO
Imports Microsoft.Web.Services2
Imports Microsoft.Web.Services2.Security
Imports Microsoft.Web.Services2.Security.Tokens
Imports Microsoft.Web.Services2.Security.X509
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.Text.StringBuilder
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module OP_CFD
    '#####################################################################################
    '## FUNCIONES PARA GENERAR EL PDF DEL COMPROBANTE FISCAL DIGITAL.
    '#####################################################################################


    ' Aqui se define el cuadro con las columnas de PRODUCTO, DESCRIPCION,
    ' CANTIDAD, PRECIO y TOTAL. Es el mismo cuadro para cuando se inserta
    ' el 1er objeto y cuando se inserta el ultimo objeto cuando es CONTINUA
    Sub cuadro_mst(ByRef cb As PdfContentByte, ByVal llx As Single, ByVal lly As Single, _
                   ByVal rux As Single, ByVal ruy As Single)

        Dim bf_fb As BaseFont
        Dim bf_f As BaseFont

        Dim lado As Single = 22.5

        ' comienza el borde de arriba/derecha
        cb.setRGBColorStroke(41, 73, 106)
        cb.setRGBColorFill(41, 73, 106)
        cb.setLineWidth(0.5)
        ' All five rectangles start at llx and widen by one column each time, so their right edges
        ' draw the column dividers and the right border. With the widths set in
        ' Genera_PDF_wellemex (44.5, 58.5, 324.5, 61.5 and 65), the dividers fall at llx+44.5,
        ' +103, +427.5 and +489, and the border at llx+554.
        cb.rectangle(llx, lly, col1x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x, ruy - lly)
        ' A band 23 points tall across the top of the box holds the column labels written below.
        cb.rectangle(llx, ruy - 23, rux - llx, 23)

        cb.closePathStroke()

        cb.setRGBColorFill(83, 44, 69)
        cb.beginText()

        bf_fb = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        bf_f = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(bf_f, 7)
        ' Each label is centred by adding half its column's width to the column's left edge.
        ' Two-line labels sit at ruy-9 and ruy-18, and one-line labels at ruy-14, so both kinds
        ' fall inside the 23-point band.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "NÚMERO DEL", llx + col1x / 2, ruy - 9, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "ARTÍCULO", llx + col1x / 2, ruy - 18, 0)

        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "D E S C R I P C I Ó N", llx + col1x + (col2x / 2), CDec(ruy - 14), 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CANTIDAD", llx + col1x + col2x + (col3x / 2), ruy - 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "PRECIO UNITARIO", llx + col1x + col2x + col3x + (col4x / 2), ruy - 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "TOTAL", llx + col1x + col2x + col3x + col4x + (col5x / 2), ruy - 14, 0)
        cb.endText()

        ' This sets the fill back to black so text drawn later by other routines does not keep the
        ' header colour.
        cb.resetRGBColorFill()
        cb.closePathStroke()

    End Sub
    Sub pie_pagina_mst(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)
        Dim bf_fb As BaseFont
        Dim bf_f As BaseFont

        cb.beginText()

        bf_fb = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        bf_f = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(bf_f, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "Este documento es una representación impresa de un CFD.", 26, 23, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, registro("formaDePago").ToString & "               EFECTOS FISCALES AL PAGO", 260, 23, 0)

        cb.setFontAndSize(bf_fb, 6)

        ' The label ends in blank spaces after "de". The template added at x 570 sits inside that
        ' gap, and the total page count is written into it only once the whole document has been
        ' laid out.
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "Página: " & writer.getPageNumber().ToString & " de       ", 580, 23, 0)


        cb.endText()

        ' template_n must already exist; Genera_PDF_wellemex creates it right after opening the
        ' document. The same template object is placed on every page, so what is later written
        ' into it once shows on all of them.
        cb.addTemplate(template_n, 570, 23)

    End Sub



    ''' <summary>
    ''' Measures heights without drawing anything, since every go call here passes True to simulate.
    ''' The results go to the module fields consignatario, Xconsignatario, notas, Xnotas, sd_y, co_y
    ''' and maxy.
    ''' </summary>
    Sub calculamaxy_mst(ByRef cb As PdfContentByte, ByVal registro As DataRow)
        Dim bf_fb As BaseFont
        Dim bf_f As BaseFont
        Dim ct As ColumnText
        Dim Fuente8fbi, Fuente5f As iTextSharp.text.Font
        Dim FContinua As iTextSharp.text.Font


        Dim renglon As String
        Dim pedazo As String

        bf_fb = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        bf_f = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        ct = New ColumnText(cb)
        Fuente8fbi = New iTextSharp.text.Font(bf_fb, 6, iTextSharp.text.Font.NORMAL)
        Fuente5f = New iTextSharp.text.Font(bf_f, 5, iTextSharp.text.Font.NORMAL)
        FContinua = New iTextSharp.text.Font(bf_f, 8, iTextSharp.text.Font.NORMAL)

        ' If any one of the four consignee fields holds a value, 42 points are reserved for that
        ' block; only when all four are null is nothing reserved.
        If IsDBNull(registro("addConsig1")) And IsDBNull(registro("addConsig2")) And _
                IsDBNull(registro("addConsig3")) And IsDBNull(registro("addConsig4")) Then
            consignatario = False
            Xconsignatario = 0
        Else
            consignatario = True
            Xconsignatario = 42
        End If

        If IsDBNull(registro("addComDocCl")) And IsDBNull(registro("addComDocZv")) And _
            IsDBNull(registro("addComDocUp")) Then
            notas = False
            Xnotas = 0
        Else
            notas = True

            ' Notes are measured in a column from x 36 to 576, starting at y 500 with a leading of
            ' 9. Xnotas is the height used, so three lines give 500 - 473 = 27.
            ct.setSimpleColumn(36, 10, 576, 500, 9, Element.ALIGN_LEFT)

            If Not IsDBNull(registro("addComDocCl")) Then ct.addText(New Phrase(0, registro("addComDocCl").ToString & vbLf, FContinua))
            If Not IsDBNull(registro("addComDocZv")) Then ct.addText(New Phrase(0, registro("addComDocZv").ToString & vbLf, FContinua))
            If Not IsDBNull(registro("addComDocUp")) Then ct.addText(New Phrase(0, registro("addComDocUp").ToString & vbLf, FContinua))
            ct.go(True)

            Xnotas = 500 - ct.getYLine()
        End If

        ' setSimpleColumn moves the line back to the top at 500, so the seal is measured from a
        ' fresh start rather than below the notes.
        ct.setSimpleColumn(30, 10, 576, 500, 5, Element.ALIGN_LEFT)
        ct.addText(New Phrase(0, registro("sello").ToString, Fuente5f))

        ct.go(True)
        sd_y = 500 - ct.getYLine()


        ct.setSimpleColumn(30, 10, 576, 500, 6, Element.ALIGN_LEFT)

        renglon = registro("cadenaOriginal").ToString

        ' The chain is fed in pieces of 999 characters while it is longer than 1000. A
        ' 2500-character chain goes in as 999, 999 and then the remaining 502; a chain of exactly
        ' 1000 goes in whole.
        While renglon.Length > 1000
            pedazo = renglon.Substring(0, 999)
            renglon = renglon.Substring(999)
            ct.addText(New Phrase(0, pedazo, Fuente5f))
            ct.go(True)

        End While

        ct.addText(New Phrase(0, renglon, Fuente5f))

        ct.go(True)
        ' The column is not reset inside the loop, so each go continues below the previous piece,
        ' and co_y is the total height of all pieces.
        co_y = 500 - ct.getYLine()


        ' A fixed 135 points are added to the two measured heights. For example, a seal of 15 and
        ' a chain of 40 give maxy = 190, the height the closing block needs above the bottom of
        ' the page.
        maxy = sd_y + co_y + 108 + 4 + 18 + 4 + 1

    End Sub

    ''' <summary>
    ''' serie is ByRef and is handed back to the caller. It is cleared for each invoice row, so the
    ''' caller gets the last row's value, or an empty string if that row failed before the serie was
    ''' read.
    ''' </summary>
    Sub Genera_PDF_wellemex(ByVal par_Id As Long, ByRef serie As String)

        'Variables para uso posterior:
        Dim nombre_archivo As String = ""
        Dim bf_fb As BaseFont ' Esta es la letra para la impresion.
        Dim dtFacturas, dtConceptos, dtInfoAduanera As DataTable
        Dim drFactura, drConcepto, drInfoAduanera As DataRow

        bf_fb = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)



        ' The Id is joined straight into the SQL text. Normally one invoice row comes back, but
        ' the loop below handles each row returned.
        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        dtFacturas = crearTablaDatos(SQLtext)

        col1x = 44.5
        col2x = 58.5
        col3x = 324.5
        col4x = 61.5
        ' This works out to 554 - 489 = 65, so the five columns span 554 points, from x 26 to 580,
        ' matching the box drawn later.
        col5x = 554 - col1x - col2x - col3x - col4x


        For Each drFactura In dtFacturas.Rows

            serie = ""

            Dim doc_var As Document
            doc_var = New Document(PageSize.LETTER)
            Dim pdf_generado As Boolean = False

            Try
                Dim writer As PdfWriter
                Dim cb As PdfContentByte

                ' The serie is left out of the name when, after trimming, it is blank or "VACIO".
                ' For example, serie "A" and folio 15 give RFC_A_15, while "PRUEBA VACIO" still
                ' goes into the name.
                If Trim(drFactura("serie").ToString()) = "" Or Trim(drFactura("serie").ToString()) = "VACIO" Then
                    nombre_archivo = drFactura("E_rfc").ToString.ToUpper & "_" & drFactura("folio").ToString
                Else
                    nombre_archivo = drFactura("E_rfc").ToString.ToUpper & "_" & drFactura("serie").ToString & "_" & drFactura("folio").ToString
                End If


                ' FileMode.Create replaces any earlier PDF with the same name.
                writer = escritorPDF(doc_var, New FileStream(empresa.Sucursal.salida_PDF & nombre_archivo & ".pdf", FileMode.Create))


                ' Title, subject, creator and author are set before doc_var.open(), because iText
                ' accepts these metadata entries only while the document is not yet open.
                doc_var.addTitle("Comprobante Fiscal Digital - CFD.")
                serie = drFactura("serie").ToString
                doc_var.addSubject("Folio: " & drFactura("serie").ToString & " " & drFactura("folio").ToString)
                doc_var.addCreator("ipCFD. Servicios Digitales Ejemplo, S.A. de C.V.")
                doc_var.addAuthor(dbRazonSocial)


                doc_var.open()
                cb = writer.directContent

                ' This 50x50 template is the module-level template_n that the footer places on
                ' every page and that is filled with the page total at the end.
                template_n = cb.createTemplate(50, 50)

                ' This runs before the items because the closing-block test after the loop reads
                ' maxy.
                calculamaxy_wellemex(cb, drFactura)

                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & drFactura("Id").ToString
                dtConceptos = crearTablaDatos(SQLtext)

                Dim bf_f As BaseFont
                Dim descripcion_producto As String
                Dim Fuente8f As iTextSharp.text.Font
                Dim ct As ColumnText
                ' The first row starts at 580, 7 points below the bottom of the header band (610 -
                ' 23 = 587).
                Dim y_linea As Single = 580

                bf_f = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
                Fuente8f = New iTextSharp.text.Font(bf_f, 8, iTextSharp.text.Font.NORMAL)

                ct = New ColumnText(cb)

                For Each drConcepto In dtConceptos.Rows

                    ' This first pass only simulates the description cell, to learn where the row
                    ' would end before anything is drawn on the page.
                    ct.setSimpleColumn(26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, y_linea, 10.5, Element.ALIGN_LEFT)
                    descripcion_producto = drConcepto!descripcion.ToString

                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & drConcepto("Id").ToString
                    dtInfoAduanera = crearTablaDatos(SQLtext)

                    For Each drInfoAduanera In dtInfoAduanera.Rows
                        ' Each customs record adds one line with its number, date and customs
                        ' office below the item description.
                        descripcion_producto = descripcion_producto & _
                            vbLf & "Número: " & drInfoAduanera("numero").ToString & ", Fecha: " & Format(CDate(drInfoAduanera("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & _
                            drInfoAduanera("aduana").ToString & "."
                    Next
                    ct.addText(New Phrase(0, descripcion_producto, Fuente8f))
                    ct.go(True)

                    ' If the row's bottom, less 2, would fall below the box bottom at 31, the
                    ' current page is closed with its header, full box and footer. The row is then
                    ' drawn on the new page, starting again at 580.
                    If ct.getYLine() - 2 < 31 Then
                        encabezado_wellemex(doc_var, cb, drFactura)
                        cuadro_wellemex(cb, 26, 31, 580, 610)
                        pie_pagina_wellemex(doc_var, cb, drFactura, writer)
                        doc_var.newPage()
                        y_linea = 580
                    End If

                    ct.setSimpleColumn(29, 10, 26 + col1x - 3, y_linea, 10.5, Element.ALIGN_CENTER)
                    ' Quantity is shown with thousands separators and no decimals, so 1500 prints
                    ' as "1,500".
                    descripcion_producto = Format(CDec(drConcepto!cantidad.ToString), "#,##0")
                    ct.addText(New Phrase(0, descripcion_producto, Fuente8f))
                    ct.go()

                    ct.setSimpleColumn(26 + col1x + 3, 10, 26 + col1x + col2x - 3, y_linea, 10.5, Element.ALIGN_CENTER)
                    descripcion_producto = drConcepto!unidad.ToString
                    ct.addText(New Phrase(0, descripcion_producto, Fuente8f))
                    ct.go()

                    ct.setSimpleColumn(26 + col1x + col2x + col3x + 3, 10, 26 + col1x + col2x + col3x + col4x - 3, y_linea, 10.5, Element.ALIGN_RIGHT)
                    ' The unit price keeps three decimals, so 12.5 prints as "12.500"; the amount
                    ' below keeps two.
                    descripcion_producto = Format(CDec(drConcepto!valorUnitario.ToString), "#,##0.000")
                    ct.addText(New Phrase(0, descripcion_producto, Fuente8f))
                    ct.go()

                    ct.setSimpleColumn(26 + col1x + col2x + col3x + col4x + 3, 10, 26 + col1x + col2x + col3x + col4x + col5x - 3, y_linea, 10.5, Element.ALIGN_RIGHT)
                    descripcion_producto = Format(CDec(drConcepto!importe.ToString), "#,##0.00")

                    ct.addText(New Phrase(0, descripcion_producto, Fuente8f))
                    ct.go()

                    ' The description is built again because the simulated go used up the text
                    ' added before it. It is drawn last so that ct's line afterwards marks the
                    ' row's bottom.
                    ct.setSimpleColumn(26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, y_linea, 10.5, Element.ALIGN_LEFT)
                    descripcion_producto = drConcepto!descripcion.ToString

                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & drConcepto("Id").ToString
                    dtInfoAduanera = crearTablaDatos(SQLtext)

                    For Each drInfoAduanera In dtInfoAduanera.Rows
                        descripcion_producto = descripcion_producto & _
                            vbLf & "Número: " & drInfoAduanera("numero").ToString & ", Fecha: " & Format(CDate(drInfoAduanera("fecha").ToString), "dd-MMMM-yyyy") & ", Aduana: " & _
                            drInfoAduanera("aduana").ToString & "."
                    Next
                    ct.addText(New Phrase(0, descripcion_producto, Fuente8f))
                    ct.go()

                    ' The next row starts 2 points below the description's last line, so a
                    ' description that wraps pushes every later row down.
                    y_linea = ct.getYLine() - 2

                Next

                ' The closing block needs maxy plus 40 points of free space. If it does not fit,
                ' the page is closed with the full box, and a new page gets the shortened box and
                ' terminacion_wellemex. Otherwise both go on the current page.
                If ct.getYLine() - 2 < maxy + 40 Then

                    encabezado_wellemex(doc_var, cb, drFactura)
                    cuadro_wellemex(cb, 26, 31, 580, 610)
                    pie_pagina_wellemex(doc_var, cb, drFactura, writer)

                    doc_var.newPage()
                    encabezado_wellemex(doc_var, cb, drFactura)
                    cuadro_wellemex(cb, 26, maxy, 580, 610)
                    terminacion_wellemex(doc_var, cb, drFactura)
                    pie_pagina_wellemex(doc_var, cb, drFactura, writer)
                Else

                    encabezado_wellemex(doc_var, cb, drFactura)
                    cuadro_wellemex(cb, 26, maxy, 580, 610)
                    terminacion_wellemex(doc_var, cb, drFactura)
                    pie_pagina_wellemex(doc_var, cb, drFactura, writer)

                End If
                ' This is filled only after the last page exists, so writer.getPageNumber() gives
                ' the total, and every footer's template shows it.
                template_n.beginText()

                template_n.setFontAndSize(bf_fb, 6)
                template_n.showText(writer.getPageNumber().ToString)
                template_n.endText()
                pdf_generado = True

            Catch ex As Exception
                ' A failure is reported and the loop goes on to the next invoice. pdf_generado
                ' stays False, so neither the database update nor the viewer happens for this row.
                errorGeneral("Error al generar el archivo PDF", ex)
            End Try

            ' The update uses par_Id rather than the row's own Id, and runs only when the PDF was
            ' finished.
            SQLtext = "UPDATE facturas SET pdf = " & textoDB(nombre_archivo & ".pdf") & " WHERE Id = " & par_Id
            If pdf_generado Then Call ejecutarSQL(SQLtext)
            ' cerrarPDF runs after both success and failure, so the document and its file are
            ' handed off for closing either way.
            cerrarPDF(doc_var)

            archivo_pdf = empresa.Sucursal.salida_PDF & nombre_archivo & ".pdf"

            ' The file is opened with its default program only when it was generated and the
            ' station setting "mostrarPDF" reads TRUE in any letter case.
            If pdf_generado AndAlso obtenervalorsistema(nom_estacion, "mostrarPDF").ToUpper = "TRUE" Then
                Process.Start(archivo_pdf)
            End If

        Next

        dtFacturas.Dispose()
        drFactura = Nothing

    End Sub

    Sub encabezado_wellemex(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow)
        ' Estas dos coordenadas son el punto central desde el que se parte para empezar a dibujar el
        ' recuadro que va a ir arriba de la hoja, con la Fecha, el Folio y todo eso. 
        Dim bf_fb As BaseFont ' Esta es la letra para la impresion.
        Dim bf_f As BaseFont
        Dim ct As ColumnText
        Dim renglon As String
        Dim Fuente8fb, Fuente7f, Fuente6fb, Fuente6f As iTextSharp.text.Font
        Try
            Dim imagen_A_generar As iTextSharp.text.Image

            ' Aqui empieza todo el comportamiento del logo que va arriba del todo a la izquierda.
            ' Se produce el texto y se dibuja sobre el PdfContentByte, cb
            imagen_A_generar = iTextSharp.text.Image.getInstance(logoEmpresa)
            ' 141.73 x 99.211 points equals 50 x 35 mm at 72 points per inch. If the logo file
            ' cannot be loaded, a message is shown and the header is drawn without it.
            imagen_A_generar.setAbsolutePosition(17, 681)
            imagen_A_generar.scaleAbsolute(141.73, 99.211)
            doc_var.add(imagen_A_generar)

        Catch ex As Exception

            ' Aqui se termina el proceso de impresion del logotipo de la empresa emisora. Si es que hay un
            ' proceso de errores, se escribe un mensaje de error y se continúa sin el logotipo.
            MsgBox("Revise la configuración de la estación de trabajo. No es posible encontrar el archivo de la imágen del logotipo de la empresa en la ruta: " _
                & logoEmpresa, MsgBoxStyle.Exclamation, nombrePrograma)

        End Try

        ' Aqui se definen y dibujan los recuadros. Primero, se hace el
        ' recuadro de arriba a la derecha.

        cb.setLineWidth(2)
        ' The box runs from x 400 to 580, ending at the same right edge as the item table, and
        ' from y 705 to 778.7.
        cb.rectangle(400, 705, 180, 73.7)
        cb.closePathStroke()


        cb.beginText()

        bf_fb = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        bf_f = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.setFontAndSize(bf_fb, 7)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "COMPROBANTE FISCAL DIGITAL", 489.7, 766, 0)

        cb.setFontAndSize(bf_fb, 11)
        ' A value of "0" in nCredito means an invoice; any other value makes the document a credit
        ' note, and the same test picks the NC or VENTA label further down.
        If registro("nCredito").ToString <> "0" Then
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "NOTA DE CREDITO No.", 489.7, 753.5, 0)
        Else
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "FACTURA No.", 489.7, 753.5, 0)
        End If
        ' "PRUEBA VACIO" prints "PRUEBA" before the folio, "VACIO" prints the folio alone, and any
        ' other serie prints before the folio. Unlike the file name, this test compares the
        ' untrimmed value.
        If registro("serie").ToString = "PRUEBA VACIO" Or registro("serie").ToString = "VACIO" Then
            If registro("serie").ToString = "PRUEBA VACIO" Then
                cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "PRUEBA " & registro("folio").ToString, 489.7, 742, 0)
            Else
                cb.showTextAligned(PdfContentByte.ALIGN_CENTER, registro("folio").ToString, 489.7, 742, 0)
            End If
        Else
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, registro("serie").ToString & " " & registro("folio").ToString, 489.7, 742, 0)
        End If


        cb.setFontAndSize(bf_f, 4)

        cb.endText()

        ct = New ColumnText(cb)
        Fuente8fb = New iTextSharp.text.Font(bf_fb, 8, iTextSharp.text.Font.NORMAL)
        Fuente7f = New iTextSharp.text.Font(bf_f, 7, iTextSharp.text.Font.NORMAL)

        Fuente6fb = New iTextSharp.text.Font(bf_fb, 6, iTextSharp.text.Font.NORMAL)
        Fuente6f = New iTextSharp.text.Font(bf_f, 6, iTextSharp.text.Font.NORMAL)

        ' The certificate lines fill the lower part of the box, from 705 to 743, below the title
        ' and folio.
        ct.setSimpleColumn(400, 705, 580, 743, 10.5, Element.ALIGN_CENTER)
        renglon = "No. CERTIFICADO: " & registro("noCertificado").ToString & Chr(10)
        renglon = renglon & "No. APROBACIÓN: " & registro("noAprobacion").ToString & Chr(10)
        renglon = renglon & "AÑO DE APROBACIÓN: " & registro("anoAprobacion").ToString

        ct.addText(New Phrase(0, renglon, Fuente7f))
        ct.go()


        ' Enseguida, se escribe la informacion del EMISOR.  Primer texto: 
        ' Razon Social y sus datos asociados
        ct.setSimpleColumn(181, 750, 393, 781.5, 10.5, Element.ALIGN_LEFT)
        ct.addText(New Phrase(0, registro("E_nombre").ToString & vbLf, Fuente8fb))


        ct.go()
        ' The fiscal address column starts at 760, below the name line that is laid out from
        ' 781.5.
        ct.setSimpleColumn(181, 587, 393, 760, 10.5, Element.ALIGN_LEFT)

        renglon = "R.F.C.: " & registro("E_rfc").ToString & Chr(10)
        renglon = renglon & "Domicilio Fiscal: " & Chr(10)
        renglon = renglon & registro("E_UF_calle").ToString & " " & registro("E_UF_noExterior").ToString & " " & registro("E_UF_noInterior").ToString & ", " & registro("E_UF_colonia").ToString & Chr(10)
        renglon = renglon & registro("E_UF_localidad").ToString & ", " & registro("E_UF_municipio").ToString & "." & Chr(10)
        renglon = renglon & registro("E_UF_estado").ToString & ", " & registro("E_UF_pais").ToString & ", C.P.: " & registro("E_UF_codigoPostal").ToString

        ct.addText(New Phrase(0, renglon, Fuente7f))
        ct.go()


        ' Receptor
        ct.setSimpleColumn(26, 617, 62, 680, 10.5, Element.ALIGN_LEFT)
        renglon = "FECHA:" & Chr(10)

        renglon = renglon & "NOMBRE: " & Chr(10)
        renglon = renglon & "R.F.C.: " & Chr(10)

        renglon = renglon & "DIRECCIÓN: " & Chr(10)

        ct.addText(New Phrase(0, renglon, Fuente6fb))
        ct.go()

        ct.setSimpleColumn(66, 617, 329, 680, 10.5, Element.ALIGN_LEFT)
        ' fecha must parse as a date, or CDate throws. The month name is written out and
        ' uppercased.
        renglon = ": " & Format(CDate(registro("fecha").ToString), "dd-MMMM-yyyy HH:mm:ss").ToUpper & Chr(10)

        renglon = renglon & ": " & registro("R_nombre").ToString & Chr(10)
        renglon = renglon & ": " & registro("R_rfc").ToString & Chr(10)


        ct.addText(New Phrase(0, renglon, Fuente6f))
        ct.go()

        ' The address starts at 646.5 with a leading of 8, so its first line falls near 638.5.
        ' That is about where the fourth label, DIRECCIÓN, sits (680 - 4 x 10.5 = 638).
        ct.setSimpleColumn(66, 600, 329, 646.5, 8, Element.ALIGN_LEFT)
        renglon = ": " & Trim(registro("R_DM_calle").ToString & " " & registro("R_DM_noExterior").ToString & " " & registro("R_DM_noInterior").ToString & ", " & registro("R_DM_colonia").ToString) & Chr(10)
        renglon = renglon & ": " & Trim(registro("R_DM_localidad").ToString & " " & registro("R_DM_municipio").ToString) & Chr(10)

        renglon = renglon & ": " & Trim(registro("R_DM_estado").ToString & " " & registro("R_DM_pais").ToString & " " & _
        registro("R_DM_codigoPostal").ToString) & Chr(10)

        ct.addText(New Phrase(0, renglon, Fuente6f))
        ct.go()


        ct.setSimpleColumn(340, 617, 376, 680, 10.5, Element.ALIGN_LEFT)

        If registro("nCredito").ToString <> "0" Then
            renglon = "NC:" & Chr(10)
        Else
            renglon = "VENTA:" & Chr(10)
        End If

        renglon = renglon & "TERMINOS:" & Chr(10)
        ct.addText(New Phrase(0, renglon, Fuente6fb))
        ct.go()

        ct.setSimpleColumn(380, 617, 587, 680, 10.5, Element.ALIGN_LEFT)
        ' condiciones de pago y ventaOriginal

        If registro("nCredito").ToString <> "0" Then
            ' The number is split 2-6-2, so "0112345678" prints as "01-123456-78.". A value
            ' shorter than 10 characters makes Substring throw, and that exception reaches the
            ' Catch in Genera_PDF_wellemex.
            renglon = registro("nCredito").ToString.Substring(0, 2) & "-" & registro("nCredito").ToString.Substring(2, 6) & "-" & registro("nCredito").ToString.Substring(8, 2) & "." & Chr(10)
        Else
            renglon = registro("ventaOriginal").ToString.Substring(0, 2) & "-" & registro("ventaOriginal").ToString.Substring(2, 6) & "-" & registro("ventaOriginal").ToString.Substring(8, 2) & "." & Chr(10)
        End If
        renglon = renglon & registro("condicionesDePago").ToString & "." & Chr(10)
        ct.addText(New Phrase(0, renglon, Fuente6f))
        ct.go()

    End Sub

End Module
