' Builds a Letter-size PDF for one quotation or order stored in the facturas table, saves the file
' name back to that record and can open the file afterwards. The header row is read first, then
' its concept rows and their customs entries, which are laid out in a six-column table. Each
' concept is measured before it is drawn, so a page can be closed early or a long description can
' be split across pages. The helpers for header, frame, footer and totals block share module-level
' state with this routine (col1x to col6x, Tencabezado, Tpiedepagina, Tterminacion, template_n,
' SQLtext). The page-count template is filled only after the last page exists.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography

Partial Module OP_CFDI

    ' ********************************************************************************************************
    ' * Genera_PDF_base_CFD_cotiza                                                                             *
    ' ********************************************************************************************************
    Public Sub Genera_PDF_base_CFD_cotiza(ByVal par_Id As Long,
                                          ByRef serie As String)
        Dim Dt_Factura As DataTable
        Dim Dr_Factura As DataRow

        Dim documento As Document
        Dim writer As PdfWriter
        Dim cb As PdfContentByte

        ' consideraciones del pdf
        Dim archivo_pdf As String = ""

        'Manejo de fuentes
        Dim base_Helvetica_Bold As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim base_Helvetica As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim base_Mono_Spacing As BaseFont = BaseFont.createFont(BaseFont.COURIER, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        ' Size 5 font passed only to calculamaxy_base_CFD_cotiza below, not used for table cells.
        Dim Font_mini As Font = New Font(base_Helvetica, 5, Font.NORMAL)
        Dim Font_text As Font

        ' Solo cambia entre letra monoespaciado y fuentes calculadas
        If General.empresa.Sucursal.pdf_imprimir_monoespacio Then
            ' Every table cell drawn below uses Font_text, so this setting decides Courier at 8
            ' points or Helvetica at 9 for the whole table.
            Font_text = New Font(base_Mono_Spacing, 8, Font.NORMAL)
        Else
            Font_text = New Font(base_Helvetica, 9, Font.NORMAL)
        End If

        'Ajuste de columnas
        col1x = 70 ' cantidad
        ' Widths add up from the left margin of 26: 26+70+294+45+25+57+63 = 580, the same right
        ' edge the frame calls use. As drawn below, col1x holds noIdentificacion, col2x the
        ' description, col3x the quantity and col4x the unit, whatever the trailing notes say.
        col2x = 294 ' descripcion
        col3x = 45 ' unidad "pieza"
        col4x = 25 ' noIdentificacion
        col5x = 57 '  valorUnitario
        col6x = 63  ' Importe

        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'Inicia codigo para generar el PDF
        'Obtenemos la informacion de la factura!!!
        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        ' Normally one row per Id. If the Id matches no row, no file is written and
        ' OP_CFD.archivo_pdf keeps its previous value.
        Dt_Factura = General.crearTablaDatos(SQLtext)
        'Iniciamos la informacion de la factura
        For Each Dr_Factura In Dt_Factura.Rows
            ' A fresh Document and success flag per row, so a failure in one record cannot mark
            ' another as generated.
            documento = New Document(PageSize.LETTER)
            Dim pdfGenerado As Boolean = False
            Try
                ' Inicializamos los datos de la factura
                If Trim(Dr_Factura.Item("serie").ToString) = "" Or Dr_Factura.Item("serie").ToString = "VACIO" Then
                    archivo_pdf = Dr_Factura.Item("E_rfc").ToString.ToUpper + "_" + Dr_Factura.Item("folio").ToString
                Else
                    archivo_pdf = Dr_Factura.Item("E_rfc").ToString.ToUpper + "_" + Dr_Factura.Item("serie").ToString + "_" + Dr_Factura.Item("folio").ToString
                End If
                ' FileMode.Create overwrites any earlier PDF with the same name in the output
                ' folder.
                writer = escritorPDF(documento, New FileStream(General.empresa.Sucursal.salida_PDF + archivo_pdf + ".pdf", FileMode.Create))
                ' The title depends only on the text stored in the sello column; anything other
                ' than "COTIZACIÓN" is titled as an order.
                If Dr_Factura.Item("sello").ToString = "COTIZACIÓN" Then
                    documento.addTitle("DOCUMENTO DIGITAL DE COTIZACIÓN.")
                Else
                    documento.addTitle("DOCUMENTO DIGITAL DE PEDIDO")
                End If
                documento.addSubject("Folio: " + Dr_Factura.Item("serie").ToString + " " + Dr_Factura.Item("folio").ToString)
                documento.addCreator("evroTo. Soluciones Demo")
                If General.empresa.razonSocial <> Nothing Then
                    documento.addAuthor(General.empresa.razonSocial)
                End If
                documento.open()
                cb = writer.DirectContent
                ' Created before any page is drawn but written only at the end, when
                ' writer.getPageNumber gives the last page, so every page that placed it shows the
                ' final total.
                template_n = cb.createTemplate(50, 50)
                encabezado_base_CFD_cotiza(documento, cb, Dr_Factura, True)

                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                'Generamos la primer terminacion + pie de pagina
                Tpiedepagina = 63
                ' The two 30-point raises below add to whatever Tterminacion holds after these
                ' calls, so these calls must come first.
                calculamaxy_base_CFD_cotiza(cb, Dr_Factura, Font_mini, 5)
                terminacion_base_CFD_cotiza(documento, cb, Dr_Factura, True)
                'Proceso que modifica altura en Comercio Exterior, Impuestos en 30 puntos
                If Not CDec(Dr_Factura.Item("totalDeRetenciones")) = 0 Or
                    Not CDec(Dr_Factura.Item("totalDeTraslados")) = 0 Then
                    Tterminacion = Tterminacion + 30
                End If
                'Modifica la posicion de la terminacion cuando se trata de un CFDI  de transladado/honorarios
                If General.empresa.tipo = "CFDI_REC" Then
                    Tterminacion = Tterminacion + 30
                End If
                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & Dr_Factura.Item("Id").ToString + " ORDER BY Id"

                Dim Dt_conceptos As DataTable = General.crearTablaDatos(SQLtext)
                Dim Dr_conceptos As DataRow
                Dim cnt As New ColumnText(cb)
                Dim bl_ventana As Boolean
                Dim l_texto_2 As Boolean
                Dim l_texto, l_texto_full As String
                Dim texto_altura_mayor, texto_altura_mayor_2, txt_new_page As Single

                ' inicializa la posicion de la partida
                bl_ventana = False
                ' The body of each page starts 30 points below Tencabezado. This same expression
                ' is restored after every page break.
                txt_new_page = Tencabezado - 23 - 7

                ' Alineamiento de los Conceptos
                cb.resetRGBColorFill()
                cb.resetRGBColorStroke()
                ' An Estado of "0" stamps a large watermark centred at (313, 390), rotated 30
                ' degrees, under the concept rows.
                If Dr_Factura.Item("Estado").ToString = "0" Then
                    cb.beginText()
                    cb.setFontAndSize(base_Helvetica_Bold, 68)
                    cb.showTextAligned(PdfContentByte.ALIGN_CENTER, "C A N C E L A D A", 313, 390, 30)
                    cb.endText()
                End If

                For Each Dr_conceptos In Dt_conceptos.Rows
                    Dim Dt_aduanas As DataTable
                    Dim Dr_aduanas As DataRow
                    bl_ventana = False
                    l_texto = Dr_conceptos.Item("descripcion").ToString
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & Dr_conceptos.Item("Id").ToString
                    Dt_aduanas = General.crearTablaDatos(SQLtext)
                    For Each Dr_aduanas In Dt_aduanas.Rows
                        ' Each customs entry adds one line to the description. The month is
                        ' written out in full in the current culture's language.
                        l_texto = l_texto + vbLf + "Número: " & Dr_aduanas.Item("numero").ToString + ", Fecha: " + Format(CDate(Dr_aduanas.Item("fecha").ToString), "dd-MMMM-yyyy") + ", Aduana: " + Dr_aduanas.Item("aduana").ToString + "."
                    Next

                    ' primera simulacion descripcion
                    texto_altura_mayor = cttexto(cnt, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, txt_new_page, 9, "izq", Font_text, True, l_texto)
                    ' Segunda Simulacion descripcion
                    texto_altura_mayor = cttexto(cnt, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, txt_new_page + 1000, 9, "izq", Font_text, True, l_texto)
                    ' Measuring from 1000 points higher and subtracting 1000 gives the bottom the
                    ' description would reach with no lower limit. Example: starting at 500, text
                    ' 600 points tall ends at -100, well under the footer, which forces the break
                    ' logic below.
                    texto_altura_mayor -= 1000

                    ' Primer Simulacion clave
                    If Not IsDBNull(Dr_conceptos.Item("noIdentificacion")) Then
                        l_texto = Dr_conceptos.Item("noIdentificacion").ToString
                    Else
                        l_texto = ""
                    End If
                    ' Primer Simulacion clave
                    texto_altura_mayor_2 = cttexto(cnt, 29, 10, 26 + col1x - 1, txt_new_page, 9, "izq", Font_text, True, l_texto)
                    ' Simulacion clave
                    texto_altura_mayor_2 = cttexto(cnt, 29, 10, 26 + col1x - 1, txt_new_page, 9, "izq", Font_text, True, l_texto)


                    If texto_altura_mayor - 2 < Tpiedepagina + 10 Or texto_altura_mayor_2 - 2 < Tpiedepagina + 10 Then
                        If txt_new_page - Tpiedepagina > 35 Then
                            bl_ventana = True
                        Else
                            ' A description taller than a whole empty page body still needs
                            ' splitting after the page break.
                            If txt_new_page - texto_altura_mayor > (Tencabezado - 23 - 7) - Tpiedepagina - 10 Then
                                bl_ventana = True
                            End If
                            encabezado_base_CFD_cotiza(documento, cb, Dr_Factura, False)
                            cuadro_base_CFD_cotiza(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                            pie_pagina_base_CFD_cotiza(documento, cb, Dr_Factura, writer)
                            documento.newPage()
                            txt_new_page = Tencabezado - 23 - 7
                            ' Resets the key column's bottom to the new top so the stale value
                            ' from the old page cannot drive the next row position.
                            texto_altura_mayor_2 = txt_new_page
                        End If
                    End If
                    If Not IsDBNull(Dr_conceptos.Item("noIdentificacion")) Then
                        l_texto = Dr_conceptos.Item("noIdentificacion").ToString
                    Else
                        l_texto = ""
                    End If
                    ' When zero-printing is on and the quantity is zero, the key, quantity, unit
                    ' price and amount are left blank. The unit and description still print.
                    If Not (General.empresa.Sucursal.pdf_imprimir_ceros And CDec(Dr_conceptos.Item("cantidad")) = 0) Then
                        texto_altura_mayor_2 = cttexto(cnt, 29, 10, 26 + col1x - 1, txt_new_page, 9, "izq", Font_text, False, l_texto)
                    End If
                    ' Up to four decimals with thousands separators, for example 1234.5 becomes
                    ' "1,234.5".
                    l_texto = Format(CDec(Dr_conceptos.Item("cantidad").ToString), "#,##0.####")
                    If Not (General.empresa.Sucursal.pdf_imprimir_ceros And CDec(Dr_conceptos.Item("cantidad")) = 0) Then
                        cttexto(cnt, 26 + col1x + col2x + 3, 10, 26 + col1x + col2x + col3x - 3, txt_new_page, 9, "cen", Font_text, False, l_texto)
                    End If
                    ' A zero width for col4x drops the unit column entirely, and its X positions
                    ' then collapse onto the next column.
                    If col4x <> 0 Then
                        ' Implementacion de Columna unidad
                        If Not IsDBNull(Dr_conceptos.Item("unidad")) Then
                            l_texto = Dr_conceptos.Item("unidad").ToString
                        Else
                            l_texto = ""
                        End If
                        cttexto(cnt, 26 + col1x + col2x + col3x + 1, 10, 26 + col1x + col2x + col3x + col4x - 1, txt_new_page, 9, "cen", Font_text, False, l_texto)
                    End If
                    ' Money values always show two decimals, for example 1500 becomes "1,500.00".
                    l_texto = Format(CDec(Dr_conceptos.Item("valorUnitario").ToString), "#,##0.00")
                    If Not (General.empresa.Sucursal.pdf_imprimir_ceros And CDec(Dr_conceptos.Item("cantidad")) = 0) Then
                        cttexto(cnt, 26 + col1x + col2x + col3x + col4x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x - 2, txt_new_page, 9, "der", Font_text, False, l_texto)
                    End If
                    l_texto = Format(CDec(Dr_conceptos.Item("importe").ToString), "#,##0.00")
                    If Not (General.empresa.Sucursal.pdf_imprimir_ceros And CDec(Dr_conceptos.Item("cantidad")) = 0) Then
                        cttexto(cnt, 26 + col1x + col2x + col3x + col4x + col5x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x + col6x - 2, txt_new_page, 9, "der", Font_text, False, l_texto)
                    End If
                    l_texto = Dr_conceptos.Item("descripcion").ToString

                    ' The description is rebuilt from the row because l_texto was overwritten by
                    ' the number cells above.
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & Dr_conceptos.Item("Id").ToString
                    Dt_aduanas = General.crearTablaDatos(SQLtext)
                    For Each Dr_aduanas In Dt_aduanas.Rows
                        l_texto = l_texto + vbLf + "Número: " & Dr_aduanas.Item("numero").ToString + ", Fecha: " + Format(CDate(Dr_aduanas.Item("fecha").ToString), "dd-MMMM-yyyy") + ", Aduana: " + Dr_aduanas.Item("aduana").ToString + "."
                    Next

                    If Not bl_ventana Then
                        texto_altura_mayor = cttexto(cnt, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, txt_new_page, 9, "izq", Font_text, False, l_texto)
                    Else
                        l_texto_2 = True
                        l_texto_full = ""
                        While l_texto_2
                            ' As the loop uses it, this leaves in l_texto the part that fits down
                            ' to 10 points above the footer and the rest in l_texto_full. An empty
                            ' remainder ends the loop.
                            dividePartida(cnt, 26 + col1x + 3, Tpiedepagina + 10, 26 + col1x + col2x - 3, txt_new_page, 9, "izq", Font_text, True, l_texto, l_texto_full)
                            texto_altura_mayor = cttexto(cnt, 26 + col1x + 3, 10, 26 + col1x + col2x - 3, txt_new_page, 9, "izq", Font_text, False, l_texto)
                            If l_texto_full <> "" Then
                                l_texto = l_texto_full
                                ' Each remainder gets a full page close (header, frame, footer)
                                ' before continuing at the top of the next page.
                                encabezado_base_CFD_cotiza(documento, cb, Dr_Factura, False)
                                cuadro_base_CFD_cotiza(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                                pie_pagina_base_CFD_cotiza(documento, cb, Dr_Factura, writer)
                                documento.newPage()
                                txt_new_page = (Tencabezado - 23 - 7)
                            Else
                                l_texto_2 = False
                                ' After splitting, the key column is treated as ending where the
                                ' last description piece ended.
                                texto_altura_mayor_2 = texto_altura_mayor
                            End If
                        End While
                    End If

                    ' The next row starts 2 points below whichever column went lower, so
                    ' multi-line keys or descriptions never overlap the following row.
                    If (texto_altura_mayor < texto_altura_mayor_2) Then
                        txt_new_page = texto_altura_mayor - 2
                    Else
                        txt_new_page = texto_altura_mayor_2 - 2
                    End If
                Next
                ' Coloca la ultima posicion en CNT
                If cnt.getYLine() < txt_new_page Then
                    txt_new_page = cnt.getYLine()
                End If

                ' Verifica si la posicion ocupa una nueva pagina
                If txt_new_page - 2 < Tterminacion Then
                    encabezado_base_CFD_cotiza(documento, cb, Dr_Factura, False)
                    cuadro_base_CFD_cotiza(cb, 26, Tpiedepagina + 2, 580, Tencabezado)
                    pie_pagina_base_CFD_cotiza(documento, cb, Dr_Factura, writer)
                    documento.newPage()
                End If

                ' Genera el cuadro de los datos vacio
                encabezado_base_CFD_cotiza(documento, cb, Dr_Factura, False)
                ' The last frame stops at Tterminacion instead of the footer, leaving room for the
                ' totals block drawn next.
                cuadro_base_CFD_cotiza(cb, 26, Tterminacion, 580, Tencabezado)
                terminacion_base_CFD_cotiza(documento, cb, Dr_Factura, False)
                pie_pagina_base_CFD_cotiza(documento, cb, Dr_Factura, writer)

                'Obtenemos el total de informacion
                template_n.beginText()
                template_n.setFontAndSize(base_Helvetica_Bold, 6)
                template_n.showText(writer.getPageNumber.ToString)
                template_n.endText()
                ' Set only after every drawing step finished without an exception.
                pdfGenerado = True
            Catch ex As Exception
                ' Any failure while building, including CDec on a null total, sets this message.
                ' The close below still runs; the name update and the opening are skipped.
                General.pasarela_error = "Error al generar el archivo PDF"
            End Try

            ' Terminado el pdf. Inserta el archivo en la base de datos
            If pdfGenerado Then
                ' The record is updated only on success, so a failed run leaves the stored pdf
                ' name unchanged.
                SQLtext = "UPDATE facturas SET pdf = " + General.textoDB(archivo_pdf + ".pdf") + " WHERE Id = " & par_Id
                General.ejecutarSQL(SQLtext)
            End If

            ' Runs for both success and failure so the document and its file stream are closed
            ' either way.
            cerrarPDF(documento)
            ' Stored even after a failure, so callers should check General.pasarela_error rather
            ' than rely on this path alone.
            OP_CFD.archivo_pdf = General.empresa.Sucursal.salida_PDF + archivo_pdf + ".pdf"

            If pdfGenerado AndAlso General.empresa.Sucursal.pdf_mostrarPDF Then
                ' Opens the file with the system's default handler for PDF files.
                Process.Start(OP_CFD.archivo_pdf)
            End If
        Next
        ' Disposed only after the loop, since every generated row is read from this table.
        Dt_Factura.Dispose()
        Dr_Factura = Nothing
    End Sub
End Module
