' Builds one letter-size PDF per invoice row, filled from the facturas, conceptos and
' informacionaduanera tables, and records the file name back on the invoice. calculamaxy_base
' measures the two long signature texts to find the height of the closing block. Genera_PDF_covi
' uses that height, kept in module-level maxy, sd_y and co_y, to decide where concept rows may go
' and when to start a new page. Header, frame, closing block and footer are drawn by the *_covi
' helpers, always after a page's rows.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module OP_CFD



    ''' <summary>
    ''' Measures the rendered height of the seal and the original chain without drawing them, then
    ''' derives maxy, the top of the closing block measured up from the page bottom.
    ''' </summary>
    Public Sub calculamaxy_base(ByRef cb As PdfContentByte, ByVal registro As DataRow)

        Dim bf As BaseFont = BaseFont.createFont("Helvetica-Bold", "Cp1252", False)
        Dim bf_normal As BaseFont = BaseFont.createFont("Helvetica", "Cp1252", False)
        Dim linea As ColumnText = New ColumnText(cb)
        Dim f_14b As Font = New Font(bf, 6, Font.NORMAL)
        Dim f_6 As Font = New Font(bf_normal, 4, Font.NORMAL)



        '<--------------------------------------------SELLO DIGITAL DEL EMISOR--------------------------------------------> 
        Dim y As Single = 500

        ' The column spans x 30 to 576 and starts at y 500, with 5-point leading.
        linea.setSimpleColumn(30, 10, 576, y, 5, Element.ALIGN_LEFT)
        linea.addText(New Phrase(0, registro.Item("sello").ToString, f_6))
        ' Passing True runs go in simulation mode, so nothing reaches the page, but getYLine still
        ' moves down to where the text would end.
        linea.go(True)
        ' Height used is 500 minus the final line; text ending at y 480 gives sd_y = 20.
        sd_y = 500 - linea.getYLine()

        '<--------------------------------------------cadena de verificacion de la autoridad--------------------------------------------> 
        linea.setSimpleColumn(30, 10, 576, y, 5, Element.ALIGN_LEFT)
        linea.addText(New Phrase(0, registro.Item("cadenaOriginal").ToString, f_6))
        linea.go(True)
        co_y = 500 - linea.getYLine()

        ' The constants add up to 135, so sd_y = 20 and co_y = 30 give maxy = 185.
        maxy = sd_y + co_y + 108 + 4 + 18 + 4 + 1

    End Sub

    ''' <summary>
    ''' serie is ByRef and is cleared for each invoice row, so the caller gets the serie of the last
    ''' row processed, or an empty string if that row failed before reading it.
    ''' </summary>
    Public Sub Genera_PDF_covi(ByVal par_Id As Long, ByRef serie As String)



        Dim archivo_nom As String = ""

        Dim bf_normal As BaseFont = BaseFont.createFont("Helvetica-Bold", "Cp1252", False)
        Dim pasacaja As Boolean = False

        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        Dim dt_fact As DataTable = crearTablaDatos(SQLtext)


        ' There are five table columns starting at x 26. Four are 71 points wide and the
        ' description gets the rest: 554 - 284 = 270.
        col1x = 71              '<------NoIdentificacion
        col2x = 71              '<-----Cantidad
        col4x = 71             '<-----Precio Unitario
        col5x = 71              '<-----Importe
        col3x = 554 - col1x - col2x - col4x - col5x     '<-----Descripcion

        Dim document As Document
        Dim writer As PdfWriter
        Dim cb As PdfContentByte



        '*******************
        'GENERARA PDF 
        '--------------------------------------------------GENERA ARCHIVO EN PDF
        Dim registro As DataRow

        For Each registro In dt_fact.Rows

            ' Reset at the start of each row so a failed row does not pass on the previous row's
            ' serie.
            serie = ""

            document = New Document(PageSize.LETTER)

            Try
                ' The file name is RFC_folio, or RFC_serie_folio when serie is not blank. An
                ' existing file with that name is overwritten.
                If Trim(registro.Item("serie").ToString) = "" Then
                    archivo_nom = registro.Item("E_rfc").ToString.ToUpper & "_" & registro.Item("folio").ToString
                Else
                    archivo_nom = registro.Item("E_rfc").ToString.ToUpper & "_" & registro.Item("serie").ToString & "_" & registro.Item("folio").ToString
                End If

                Dim FILE_PDF As FileStream = New FileStream(empresa.Sucursal.salida_PDF & archivo_nom & ".pdf", FileMode.Create)
                writer = escritorPDF(document, FILE_PDF)

                '*******************
                'PROPIEDADES DEL DOCUMENTO
                document.addTitle("Comprobante Fiscal Digital - CFD.")
                serie = registro.Item("serie").ToString
                document.addSubject("Folio: " & registro.Item("serie").ToString & " " & registro.Item("folio").ToString)
                document.addCreator("ipCFD. Incorporación de Tecnología a la Vida Empresarial")
                document.addAuthor(dbRazonSocial)
                document.open()
                cb = writer.DirectContent
                ' The template is created before any page is drawn, and its text is written only
                ' after the last page, so it can show the final page number.
                template_n = cb.createTemplate(50, 50)
                ' Sets maxy, sd_y and co_y for this invoice. Every rectangle and page-break test
                ' below depends on them.
                calculamaxy_covi(cb, registro)

                'datos del detalle de la factura 

                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & registro.Item("Id").ToString
                Dim dt_conceptos As DataTable = crearTablaDatos(SQLtext)


                Dim bf As BaseFont = BaseFont.createFont("Helvetica", "Cp1252", False)
                Dim f_8 As Font = New Font(bf, 9, Font.NORMAL)

                Dim verificador As ColumnText = New ColumnText(cb)

                Dim texto As String
                '------------Variente
                Dim posicion As Single = 475 + Xconsignatario
                Dim dt_aduanas As DataTable
                Dim registroA, registro_d As DataRow

                '*********************************************************
                cb.setRGBColorFill(245, 245, 245)
                cb.setRGBColorStroke(245, 245, 245)
                cb.setLineWidth(1)
                ' The rectangle's bottom, 108 + co_y + sd_y + 27, works out to exactly maxy. The
                ' grey band therefore covers the rows area down to the closing block.
                cb.rectangle(26, 108 + co_y + 4 + 9 + sd_y + 4 + 2 + 8, 554, 498.1 + Xconsignatario - (108 + co_y + 4 + 9 + sd_y + 4 + 2 + 8))
                cb.fillStroke()
                cb.closePathStroke()
                cb.resetRGBColorFill()
                cb.resetRGBColorStroke()


                For Each registro_d In dt_conceptos.Rows

                    '*****************************************************************
                    verificador.setSimpleColumn(26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, posicion, 10.5, Element.ALIGN_LEFT)

                    texto = registro_d.Item("descripcion").ToString
                    'ADUNAS
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & registro_d.Item("Id").ToString
                    dt_aduanas = crearTablaDatos(SQLtext)

                    For Each registroA In dt_aduanas.Rows
                        texto += vbLf & "Número: " & registroA.Item("numero").ToString _
                                & ", Fecha: " & Format(CDate(registroA.Item("fecha").ToString), "dd-MMMM-yyyy") _
                                & ", Aduana: " & registroA.Item("aduana").ToString & "."

                    Next

                    verificador.addText(New Phrase(0, texto, f_8))
                    verificador.go(True)

                    ' If the row would enter the closing block's area plus a 40-point gap, the
                    ' band is extended from maxy down to y 31. pasacaja limits this to once per
                    ' page.
                    If verificador.getYLine - 2 < (maxy + 40) And pasacaja = False Then
                        pasacaja = True
                        cb.setRGBColorFill(245, 245, 245)
                        cb.setRGBColorStroke(245, 245, 245)
                        cb.setLineWidth(1)
                        cb.rectangle(26, 31, 554, (108 + co_y + 4 + 9 + sd_y + 4 + 2 + 8) - 31)
                        cb.fillStroke()
                        cb.closePathStroke()
                        cb.resetRGBColorFill()
                        cb.resetRGBColorStroke()
                    End If

                    ' If the row would run past the bottom margin, the current page is finished
                    ' and a new one is started. This concept is then drawn at the top of the new
                    ' page.
                    If verificador.getYLine - 2 < 31 Then 'ULTIMO RENGLON LLEGARA HASTA ESTA LINEA
                        encabezado_covi(document, cb, registro)
                        cuadro_covi(cb, 26, 31, 580, 496)
                        pie_pagina_covi(document, cb, registro, writer)
                        document.newPage()
                        pasacaja = False
                        posicion = 475 + Xconsignatario

                        cb.setRGBColorFill(245, 245, 245)
                        cb.setRGBColorStroke(245, 245, 245)
                        cb.setLineWidth(1)
                        cb.rectangle(26, 108 + co_y + 4 + 9 + sd_y + 4 + 2 + 8, 554, 498.1 + Xconsignatario - (108 + co_y + 4 + 9 + sd_y + 4 + 2 + 8))
                        cb.fillStroke()
                        cb.closePathStroke()
                        cb.resetRGBColorFill()
                        cb.resetRGBColorStroke()
                    End If

                    ' Each value goes in its own column at the same posicion. Numbers are
                    ' right-aligned, and each go() here really writes to the page.
                    verificador.setSimpleColumn(29, 10, 26 + col1x - 10, posicion, 10.5, Element.ALIGN_RIGHT)
                    If Not IsDBNull(registro_d.Item("noIdentificacion")) Then
                        texto = registro_d.Item("noIdentificacion").ToString
                    Else
                        texto = ""
                    End If
                    verificador.addText(New Phrase(0, texto, f_8))
                    verificador.go()
                    verificador.setSimpleColumn(26 + col1x + 3, 10, 26 + col1x + col2x - 10, posicion, 10.5, Element.ALIGN_RIGHT)

                    ' cantidad has no decimals, valorUnitario three and importe two. A value that
                    ' is not numeric makes CDec throw, which abandons this invoice in the Catch
                    ' below.
                    texto = Format(CDec(registro_d.Item("cantidad").ToString), "#,##0")
                    verificador.addText(New Phrase(0, texto, f_8))

                    verificador.go()

                    verificador.setSimpleColumn(26 + col1x + col2x + col3x + 3, 10, 26 + col1x + col2x + col3x + col4x - 3, posicion, 10.5, Element.ALIGN_RIGHT)
                    texto = Format(CDec(registro_d.Item("valorUnitario").ToString), "#,##0.000")
                    verificador.addText(New Phrase(0, texto, f_8))

                    verificador.go()

                    verificador.setSimpleColumn(26 + col1x + col2x + col3x + col4x + 3, 10, 26 + col1x + col2x + col3x + col4x + col5x - 3, posicion, 10.5, Element.ALIGN_RIGHT)
                    texto = Format(CDec(registro_d.Item("importe").ToString), "#,##0.00")
                    verificador.addText(New Phrase(0, texto, f_8))

                    verificador.go()

                    ' The description is laid out again, this time drawn, and its real end sets
                    ' the next row's posicion.
                    verificador.setSimpleColumn(26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, posicion, 10.5, Element.ALIGN_LEFT)
                    texto = registro_d.Item("descripcion").ToString

                    'ADUNAS
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & registro_d.Item("Id").ToString
                    dt_aduanas = crearTablaDatos(SQLtext)

                    For Each registroA In dt_aduanas.Rows
                        texto += vbLf & "Número: " & registroA.Item("numero").ToString _
                                & ", Fecha: " & Format(CDate(registroA.Item("fecha").ToString), "dd-MMMM-yyyy") _
                                & ", Aduana: " & registroA.Item("aduana").ToString & "."

                    Next

                    verificador.addText(New Phrase(0, texto, f_8))
                    verificador.go()


                    ' The 2-point gap separates consecutive concept rows.
                    posicion = verificador.getYLine - 2


                Next registro_d


                ' The closing block needs maxy + 40 points of space. If the last row ended lower,
                ' that page gets a full-height frame down to 31, and the closing block goes on a
                ' new page.
                If verificador.getYLine - 2 < (maxy + 40) Then
                    encabezado_covi(document, cb, registro)
                    cuadro_covi(cb, 26, 31, 580, 496)
                    pie_pagina_covi(document, cb, registro, writer)
                    document.newPage()

                    cb.setRGBColorFill(245, 245, 245)
                    cb.setRGBColorStroke(245, 245, 245)
                    cb.setLineWidth(1)
                    cb.rectangle(26, 108 + co_y + 4 + 9 + sd_y + 4 + 2 + 8, 554, 498.1 + Xconsignatario - (108 + co_y + 4 + 9 + sd_y + 4 + 2 + 8))
                    cb.fillStroke()
                    cb.closePathStroke()
                    cb.resetRGBColorFill()
                    cb.resetRGBColorStroke()

                    encabezado_covi(document, cb, registro)
                    ' The frame's lower edge stops at maxy, leaving room for terminacion_covi
                    ' below it.
                    cuadro_covi(cb, 26, maxy, 580, 496)
                    terminacion_covi(document, cb, registro)
                    pie_pagina_covi(document, cb, registro, writer)
                Else
                    encabezado_covi(document, cb, registro)
                    cuadro_covi(cb, 26, maxy, 580, 496)
                    terminacion_covi(document, cb, registro)
                    pie_pagina_covi(document, cb, registro, writer)
                End If

                ' getPageNumber is now the number of the last page. Every place the template was
                ' used shows this value.
                template_n.beginText()
                template_n.setFontAndSize(bf_normal, 6)
                template_n.showText(writer.getPageNumber.ToString)
                template_n.endText()


            Catch ex As Exception
                errorGeneral("Error al generar el archivo PDF", ex)
                Try
                    cerrarPDF(document)
                Catch
                End Try
                Continue For
            End Try

            ' Only the file name is stored, without the output folder. This runs only when the
            ' Try block above completed.
            SQLtext = "UPDATE facturas SET pdf = " & textoDB(archivo_nom & ".pdf") & " WHERE Id = " & par_Id
            ' par_Id is used rather than the row's own Id. The SELECT above only returns rows with
            ' that Id.
            ejecutarSQL(SQLtext)

            document.close()
            archivo_pdf = empresa.Sucursal.salida_PDF & archivo_nom & ".pdf"
            ' The finished file is opened with the system's default viewer when this station's
            ' mostrarPDF setting is TRUE, in any letter case.
            If obtenervalorsistema(nom_estacion, "mostrarPDF").ToUpper = "TRUE" Then
                System.Diagnostics.Process.Start(archivo_pdf)
            End If

        Next
        dt_fact.Dispose()
        registro = Nothing
    End Sub

End Module
