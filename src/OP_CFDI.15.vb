Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports ThoughtWorks.QRCode.Codec
Imports MySql.Data.MySqlClient
Imports System.Xml.Serialization
Imports Microsoft.Reporting.WinForms
Imports System.Linq
Imports System.Reflection


Partial Module OP_CFDI

    '****************************************************************
    ' Poner el pie de pagina para las facturas
    '****************************************************************
    Public Sub pie_pagina_altefen_CFDi(ByRef doc_var As Document, ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal writer As PdfWriter)

        cb.beginText()
        Dim bf As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim bf1 As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        '---Leyendas de Facturacion -------------------------------------------------------------------------------------------------------
        cb.setFontAndSize(bf1, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, "ESTE DOCUMENTO ES UNA REPRESENTACIÓN IMPRESA DE UN CFDI.", 26, 23, 0)

        cb.showTextAligned(PdfContentByte.ALIGN_LEFT, registro("formaDePago").ToString.ToUpper & "               EFECTOS FISCALES AL PAGO", 260, 23, 0)

        cb.setFontAndSize(bf, 6)
        cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, "Página: " & writer.getPageNumber.ToString & " de       ", 580, 23, 0)
        cb.endText()
        ' Every page places the same template_n, which stays blank until the end of
        ' Genera_PDF_base_CFD fills it. The trailing spaces in the text above leave room for it at
        ' x 570.
        cb.addTemplate(template_n, 570, 23)
        '---------------------------------------------------------------------------------------------------------------------------------
    End Sub

    '****************************************************************
    ' Dibujas las lineas del cuadro de conceptos de las facturas
    '****************************************************************
    Public Sub cuadro_altefen_CFDi(ByRef cb As PdfContentByte, ByVal llx As Single, ByVal lly As Single, ByVal rux As Single, ByVal ruy As Single)

        '--- Poner las columnas--------------------------------------------------------------------------------------

        cb.setRGBColorStroke(41, 73, 106)        ' C: %60 M: %45 Y: %0 K: %0 Azul
        cb.setRGBColorFill(255, 255, 255)
        cb.setLineWidth(0.5F)

        ' Coordenas X inicial en relacion al total del cuadro
        ' Coordenas Y del texto, parte Superior del cuadro
        cb.rectangle(llx, lly, col1x, ruy - lly)
        ' Every rectangle starts at llx, so only the right edge of each one adds a new column
        ' divider. The widths total 554, so the last edge falls at 26 + 554 = 580.
        cb.rectangle(llx, lly, col1x + col2x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x, ruy - lly)
        cb.rectangle(llx, lly, col1x + col2x + col3x + col4x + col5x + col6x, ruy - lly)
        cb.closePathStroke()

        '---------------------------------------------------------------------------------------------------------------------------------
        cb.setRGBColorFill(41, 73, 106)        'Azul
        cb.rectangle(llx, ruy - 23, rux - llx, 23)
        cb.fillStroke()

        cb.setRGBColorStroke(255, 255, 255)        'Blanco
        ' The white outlines run one point past the 23-point band on both sides, so they cover the
        ' blue dividers inside the header.
        cb.rectangle(llx + col1x, ruy - 23 - 1, col2x, 25)
        cb.rectangle(llx + col1x + col2x + col3x, ruy - 23 - 1, col4x, 25)
        cb.rectangle(llx + col1x + col2x + col3x + col4x, ruy - 23 - 1, col5x, 25)

        cb.closePathStroke()


        cb.setRGBColorFill(255, 255, 255)        'Blanco 
        cb.beginText()
        Dim bf As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLDOBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim bf1 As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        cb.setFontAndSize(bf, 7)

        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CÓDIGO", llx + col1x / 2, ruy - 14, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "D E S C R I P C I Ó N", llx + col1x + col2x / 2, System.Convert.ToSingle(CDec(ruy - 14)), 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "CANTIDAD", llx + col1x + col2x + col3x / 2, ruy - 14, 0)

        ' A zero col4x hides the unit header and the unit column.
        If col4x <> 0 Then
            cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "U.M.", llx + col1x + col2x + col3x + (col4x / 2), ruy - 14, 0)
        End If

        ' Both header lines sit inside the 23-point band, at 10 and 19 points below its top.
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "PRECIO", llx + col1x + col2x + col3x + col4x + (col5x / 2), ruy - 10, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "UNITARIO", llx + col1x + col2x + col3x + col4x + (col5x / 2), ruy - 19, 0)
        cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "TOTAL", llx + col1x + col2x + col3x + col4x + col5x + (col6x / 2), ruy - 14, 0)

        cb.endText()
        cb.resetRGBColorFill()
        cb.closePathStroke()

    End Sub

    '****************************************************************
    ' Poner el maxy para determinsr cual es el espacio requerido
    ' Esta rutina recibe el parametro PdfContentByte "ByRef cb As PdfContentByte"
    ' para poder utilizar ColumnText rutinas.
    '****************************************************************
    Public Sub calculamaxy_altefen_CFDi(ByRef cb As PdfContentByte, ByVal registro As DataRow, ByVal fuente As Font, ByVal interlineado As Integer) ' variables
        'Para poder calcular el espacio ocupado por la cadena se necesita utilizar columntext.
        Dim ct As ColumnText = New ColumnText(cb)
        Dim texto As String
        Dim texto10000 As String
        Dim xa As Single
        Dim myy As Single
        xa = 30
        myy = 10

        'Calcula el espacio ocupado por los sellos
        ct.setSimpleColumn(xa, myy, 570 + 6, 500, interlineado, Element.ALIGN_LEFT)
        texto = "SAT:" & Chr(10) & registro("selloSAT").ToString & Chr(10)
        texto = texto & "EMISOR:" & Chr(10) & registro("sello").ToString
        ct.addText(New Phrase(0, texto, fuente))
        ' go(True) only simulates the layout, so nothing is drawn. The height used is 500 minus
        ' the line where the text stopped.
        ct.go(True)

        maxSellos = 500 - ct.getYLine
        'Calcula el espacio ocupado por la cadena original del timbre
        'Para poder calcular el espacio ocupado por la cadena se necesita utilizar columntext.
        ' Reseteamos por las dudas, para que utlice la columna completa
        ct.setSimpleColumn(xa, myy, 570 + 6, 500, interlineado, Element.ALIGN_LEFT)
        texto = registro("cadenaOriginalTimbre").ToString
        ' The chain is fed to the column in pieces of 999 characters, and the last piece may hold
        ' up to 1000. For example, 2500 characters go in as 999, 999 and 502.
        Do Until texto.Length <= 1000
            texto10000 = texto.Substring(0, 999)
            texto = texto.Substring(999)
            ct.addText(New Phrase(0, texto10000, fuente))
            ct.go(True)
        Loop
        ct.addText(New Phrase(0, texto, fuente))
        ct.go(True)
        maxCadenas = 500 - ct.getYLine
    End Sub

    Public Sub Genera_PDF_base_CFD(ByVal par_Id As Long, ByRef serie As String) ' variables
        Dim archivo_salida As String = ""

        Dim bf As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim bf1 As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim bfc As BaseFont = BaseFont.createFont(BaseFont.COURIER, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)


        Dim fuente As New Font(bf1, 5, 0)
        Dim fuente_conceptos As Font

        ' The monospace option uses Courier 8 instead of Helvetica 9.
        If empresa.Sucursal.pdf_imprimir_monoespacio Then
            fuente_conceptos = New Font(bfc, 8, 0)
        Else
            fuente_conceptos = New Font(bf1, 9, 0)
        End If

        col1x = 70        '26 a 96      70  
        col2x = 294       '96 a 390     294
        col3x = 45        '390 a 435    45
        col4x = 25        '435 a 485    25
        col5x = 57        '460 a 542    57
        col6x = 63        '542 a 605    63


        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        Dim Tfacturas As DataTable = crearTablaDatos(SQLtext)
        Dim registro As DataRow

        For Each registro In Tfacturas.Rows

            ' Creamos el documento.
            Dim doc_var As Document = New Document(PageSize.LETTER)
            Dim pdfGenerado As Boolean = False

            Try
                ' A blank serie or "VACIO" yields RFC_folio. Otherwise the name is
                ' RFC_serie_folio.
                If Trim(registro("serie").ToString) = "" Or registro("serie").ToString = "VACIO" Then
                    archivo_salida = registro("E_rfc").ToString.ToUpper & "_" & registro("folio").ToString
                Else
                    archivo_salida = registro("E_rfc").ToString.ToUpper & "_" _
                        & registro("serie").ToString & "_" _
                        & registro("folio").ToString
                End If

                '**************************************************************************************
                ' Preparamos el documento para recibir informacion en el y lo asociamos al archivo
                ' archivo_salida + ".pdf"    Es el nombre como queda salvado el archivo
                '**************************************************************************************
                '---- Indicamos donde vamos a guardar el documento

                Dim writer As PdfWriter = escritorPDF(doc_var, New FileStream(empresa.Sucursal.salida_PDF + archivo_salida & ".pdf", FileMode.Create))

                '----Asociamos el objeto PdfContentByte con



                '*******************************************************
                '  MANDAMOS LA INFORMACION DEL DOCUMENTO Y ABRIMOS
                '*******************************************************
                doc_var.addTitle("Comprobante Fiscal Digital - CFD.")
                doc_var.addSubject("Folio: " & registro("serie").ToString & " " & registro("folio").ToString)
                doc_var.addCreator("evroTo. Soluciones Ejemplo Digitales, S.A. de C.V.")
                If empresa.razonSocial <> vbNullString Then doc_var.addAuthor(empresa.razonSocial)
                ' The metadata must be added before open to be written into the file.
                doc_var.open()
                Dim cb As PdfContentByte = writer.directContent


                ' Creamos el numero de pagina.
                ' tamaño del template_n (caja donde se pone el numero de pagina)
                template_n = cb.createTemplate(50, 50)

                encabezado_base_CFD(doc_var, cb, registro, True)    'poner el encabezado

                Tpiedepagina = 63



                '----Mandamos a analizar el espacio de los sellos, cadena original del timbre
                calculamaxy_base_CFD(cb, registro, fuente, 5)

                terminacion_base_CFD(doc_var, cb, registro, True)


                '----Empezar con los conceptos, pero antes revisar si existe espacio
                If CDec(registro("totalDeRetenciones")) <> 0 Or CDec(registro("totalDeTraslados")) <> 0 Then Tterminacion += 30


                '--- Ponemos la terminacion de los conceptos

                If empresa.tipo = "CFDI_REC" Then
                    ' CFDI_REC adds a further 30 points of reserve.
                    Tterminacion += 30
                End If


                '****************************************************************
                ' Poner los conceptos y el pie de la pagina
                '****************************************************************
                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & registro("Id").ToString & " ORDER BY Id"
                Dim tconceptos As DataTable = crearTablaDatos(SQLtext)

                Dim ct As ColumnText = New ColumnText(cb)
                Dim dividir_partida As Boolean = False                       ' para ver si dividimos textos largos e irlos a colocar en un nuevo renglon

                Dim texto As String                                         ' variable que va a desplegar en cada renglon
                Dim myy As Single
                Dim maxy1 As Single
                Dim maxy2 As Single
                ' The first row starts below the 23-point header band plus a 7-point gap.
                myy = Tencabezado - 23 - 7

                cb.resetRGBColorFill()
                cb.resetRGBColorStroke()

                '--- poner la leyenda de cancelada

                If registro("Estado").ToString = "0" Then
                    cb.beginText()
                    cb.setFontAndSize(bf, 68)
                    cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "C A N C E L A D A", 313, 390, 30)
                    cb.endText()
                End If


                For Each reg As DataRow In tconceptos.Rows

                    dividir_partida = False

                    '****************************************************************
                    ' Concepto: Descripcion
                    '****************************************************************

                    texto = reg("descripcion").ToString


                    '--- poner las partidas aduanales que existan
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & reg("Id").ToString

                    Dim TConceptosAduanal As DataTable = crearTablaDatos(SQLtext)

                    For Each reg_aduanal As DataRow In TConceptosAduanal.Rows

                        texto = texto & Chr(10) & "Número: " & reg_aduanal("numero").ToString & ", " _
                                & "Fecha: " & Format(CDate(reg_aduanal("fecha").ToString), "dd-MMMM-yyyy") & ", " _
                                & "Aduana: " & reg_aduanal("aduana").ToString & "."

                    Next

                    maxy1 = cttexto(ct, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, myy, 9, "izq", fuente_conceptos, True, texto)
                    ' Calculamos si ese espacio hay mas espacio antes de la leyenda del total en pesos
                    ' Haciendo un espacio calculando la longitud de la cadena de bytes y dividendolo entre la lon¡gutid de la columna correspondiente
                    maxy1 = cttexto(ct, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, myy + 1000, 9, "izq", fuente_conceptos, True, texto)
                    maxy1 -= 1000

                    '****************************************************************
                    ' Concepto: Identificacion
                    '****************************************************************
                    If Not IsDBNull(reg("noIdentificacion")) Then
                        texto = reg("noIdentificacion").ToString
                    Else
                        texto = ""
                    End If
                    maxy2 = cttexto(ct, 29, 10, 26 + col1x - 1, myy, 9, "izq", fuente_conceptos, True, texto)
                    ' Calculamos si ese espacio hay mas espacio antes de la leyenda del total en pesos
                    ' Haciendo un espacio calculando la longitud de la cadena de bytes y dividendolo entre la lon¡gutid de la columna correspondiente
                    maxy2 = cttexto(ct, 29, 10, 26 + col1x - 1, myy, 9, "izq", fuente_conceptos, True, texto)


                    '****************************************************************
                    ' Si se acaba el espacio en la pagina, brincarse a la siguiente pagina
                    '****************************************************************
                    If maxy1 - 2 < Tpiedepagina + 10 Or maxy2 - 2 < Tpiedepagina + 10 Then

                        '--entra solo si no estamos en una hoja en blando
                        If myy - Tpiedepagina > 35 Then
                            dividir_partida = True
                        Else
                            '---es hoja en blanco
                            If myy - maxy1 > (Tencabezado - 23 - 7) - Tpiedepagina - 10 Then
                                dividir_partida = True
                            End If

                            ' The header, box and footer are drawn on the current page before
                            ' newPage, because they go to the direct content of whichever page is
                            ' open.
                            encabezado_base_CFD(doc_var, cb, registro, False)        'poner el encabezado
                            cuadro_base_CFD(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                            pie_pagina_base_CFD(doc_var, cb, registro, writer)
                            doc_var.newPage()
                            myy = Tencabezado - 23 - 7
                            ' This keeps the identification height measured on the previous page
                            ' from being used to place the next row.
                            maxy2 = myy
                        End If

                    End If


                    '****************************************************************
                    ' Imprimir la identificacion
                    '****************************************************************
                    If Not IsDBNull(reg("noIdentificacion")) Then
                        texto = reg("noIdentificacion").ToString
                    Else
                        texto = ""
                    End If
                    ' With pdf_imprimir_ceros on and a zero quantity, identification, quantity,
                    ' price and amount are left blank, while the unit and description still print.
                    If Not (empresa.Sucursal.pdf_imprimir_ceros = True And CDec(reg("cantidad")) = 0) Then maxy2 = cttexto(ct, 29, 10, 26 + col1x - 1, myy, 9, "izq", fuente_conceptos, False, texto)


                    '****************************************************************
                    ' Imprimir la Cantidad
                    '****************************************************************
                    texto = Format(CDec(reg("cantidad").ToString), "#,##0.####")
                    ' Up to four decimals are shown with no trailing zeros. For example, 1234.5
                    ' prints as "1,234.5".
                    If Not (empresa.Sucursal.pdf_imprimir_ceros = True And CDec(reg("cantidad")) = 0) Then cttexto(ct, 26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, myy, 9, "cen", fuente_conceptos, False, texto)


                    '****************************************************************
                    ' Imprimir la Unidad
                    '****************************************************************
                    If col4x <> 0 Then
                        If Not IsDBNull(reg("unidad")) Then
                            texto = reg("unidad").ToString
                        Else
                            texto = ""
                        End If
                        cttexto(ct, 26 + col1x + col2x + col3x + 1, 10, 26 + col1x + col2x + col3x + col4x - 1, myy, 9, "cen", fuente_conceptos, False, texto)
                    End If


                    '****************************************************************
                    ' Imprimir el Precio unitario
                    '****************************************************************
                    texto = Format(CDec(reg("valorUnitario").ToString), "#,##0.00")
                    If Not (empresa.Sucursal.pdf_imprimir_ceros = True And CDec(reg("cantidad")) = 0) Then cttexto(ct, 26 + col1x + col2x + col3x + col4x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x - 2, myy, 9, "der", fuente_conceptos, False, texto)


                    '****************************************************************
                    ' Imprimir el Importe
                    '****************************************************************
                    texto = Format(CDec(reg("importe").ToString), "#,##0.00")
                    If Not (empresa.Sucursal.pdf_imprimir_ceros = True And CDec(reg("cantidad")) = 0) Then cttexto(ct, 26 + col1x + col2x + col3x + col4x + col5x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, myy, 9, "der", fuente_conceptos, False, texto)


                    '****************************************************************
                    ' Terminamos de imprimir los campos y calculamos el valor del maximo alcanzado
                    ' Imprimir la descripcion            '
                    ' Es al final para que si se requiere dividir la descripcion puedan brincarse al
                    ' siguiente renglon por el if            ' dividir_partidas
                    ' Es al final para que asi necesite de mas de un renglon pueda bajar de modo
                    ' O en lugar de poner una rutina independientes para tallar el vdescricpion
                    ' estamos usando al rutina de columuntext y agarrandoun renglo a la vez
                    ' Cortar texto descripcion
                    '****************************************************************
                    texto = reg("descripcion").ToString


                    '--- poner las partidas aduanales que existan
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & reg("Id").ToString

                    Dim TConceptosAduanal2 As DataTable = crearTablaDatos(SQLtext)

                    For Each reg_aduanal As DataRow In TConceptosAduanal2.Rows

                        texto = texto & Chr(10) & "Número: " & reg_aduanal("numero").ToString & ", " _
                                & "Fecha: " & Format(CDate(reg_aduanal("fecha").ToString), "dd-MMMM-yyyy") & ", " _
                                & "Aduana: " & reg_aduanal("aduana").ToString & "."

                    Next


                    ' A split description is printed in pieces. dividePartida leaves in texto what
                    ' fits down to Tpiedepagina + 10 and puts the rest in texto_salida. Each
                    ' remainder closes the page and continues on a new one until nothing is left.
                    If dividir_partida = False Then
                        maxy1 = cttexto(ct, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, myy, 9, "izq", fuente_conceptos, False, texto)
                    Else
                        Dim imprimir_sin_dividir As Boolean = True
                        Dim texto_salida As String = ""
                        Do While imprimir_sin_dividir = True
                            ' dividir_partida es para ver si dividimos textos largos e irlos a colocar en un nuevo renglon
                            dividePartida(ct, 26 + col1x + 3, Tpiedepagina + 10, 26 + col1x + col2x - 3, myy, 9, "izq", fuente_conceptos, True, texto, texto_salida)

                            ' texto se queda con lo que cabe en el espacio asignado o hasta el nombre + identificador
                            ' texto_salida se queda con el resto del texto omitido
                            maxy1 = cttexto(ct, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, myy, 9, "izq", fuente_conceptos, False, texto)
                            If texto_salida <> "" Then
                                texto = texto_salida
                                encabezado_base_CFD(doc_var, cb, registro, False)
                                cuadro_base_CFD(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                                pie_pagina_base_CFD(doc_var, cb, registro, writer)
                                doc_var.newPage()
                                myy = Tencabezado - 23 - 7
                            Else
                                imprimir_sin_dividir = False
                                ' Once the last piece is printed, the description's end becomes
                                ' the row's end, so the next row starts below it.
                                maxy2 = maxy1
                            End If
                        Loop
                    End If

                    '---calcular el maximo
                    If maxy1 < maxy2 Then
                        myy = maxy1 - 2
                    Else
                        myy = maxy2 - 2
                    End If

                Next

                '****************************************************************
                ' Ver si hay espacio para poner la terminacion
                '****************************************************************

                If ct.getYLine < myy Then
                    myy = ct.getYLine
                End If

                ' When the remaining space is below the reserve for the closing block, this page
                ' is closed and the totals go on a fresh page.
                If myy - 2 < Tterminacion Then

                    encabezado_base_CFD(doc_var, cb, registro, False)        'poner el encabezado
                    cuadro_base_CFD(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                    pie_pagina_base_CFD(doc_var, cb, registro, writer)
                    doc_var.newPage()

                End If

                encabezado_base_CFD(doc_var, cb, registro, False)        'poner el encabezado
                ' On the last page the item box stops at Tterminacion instead of the footer,
                ' leaving room for the closing block.
                cuadro_base_CFD(cb, 26, Tterminacion, 580, Tencabezado)
                terminacion_base_CFD(doc_var, cb, registro, False)
                pie_pagina_base_CFD(doc_var, cb, registro, writer)


                ' The page total is written into the shared template only after the last page is
                ' laid out, so every page's "de" slot shows the final page count. getPageNumber
                ' here is the last page because the document is still open.
                template_n.beginText()
                template_n.setFontAndSize(bf, 6)
                template_n.showText(writer.getPageNumber.ToString)
                template_n.endText()
                pdfGenerado = True

            Catch ex As Exception
                ' Any failure, including CDec on a null total, sets pasarela_error. The close below
                ' still runs; the UPDATE and the opening are skipped.
                pasarela_error = "Error al generar el archivo PDF"
            End Try

            '****************************************************************
            ' Actualizamos el registro para indicar donde esta almacenado el PDF
            '****************************************************************
            If pdfGenerado Then
                SQLtext = "UPDATE facturas SET pdf = " & textoDB(archivo_salida & ".pdf") & " WHERE Id = " & par_Id
                ejecutarSQL(SQLtext)
            End If

            ' Closing writes and closes the file, so this must happen before Process.Start hands
            ' it to the viewer.
            cerrarPDF(doc_var)
            '****************************************************************
            ' Mostar en IExploere la factura en formato PDF
            '****************************************************************
            archivo_pdf = empresa.Sucursal.salida_PDF + archivo_salida & ".pdf"
            If pdfGenerado AndAlso empresa.Sucursal.pdf_mostrarPDF Then System.Diagnostics.Process.Start(archivo_pdf)

        Next

        Tfacturas.Dispose()
        registro = Nothing

    End Sub


End Module
