' Builds a letter-size PDF invoice with iTextSharp for each facturas row matching the given Id,
' saves it in the branch's PDF output folder and stores the file name back in that row.
' Genera_PDF_bal reads the invoice, then its conceptos and each concept's customs records, and
' lays every concept out across five fixed columns with ColumnText, starting a new page when rows
' reach the bottom margin. The _bal helpers draw the header, concept box, totals and footer as
' each page is finished. Module-level fields keep the concepts box top and the page-count
' template. A CANCELA series adds a cancelled legend and a copy in the customer's folder.
Option Explicit On

Imports System
Imports System.IO
Imports System.Security.Cryptography
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Xml.XPath
Imports System.Xml.Schema
Imports System.Web
Imports System.Web.Services.Protocols
Imports ThoughtWorks.QRCode.Codec
Imports System.Windows.Forms
Imports System.Math

Imports JaldaRel.General

Module OP_CFD
    ''' <summary>
    ''' Shared by every query in the module and overwritten before each use, so it only ever holds
    ''' the latest statement.
    ''' </summary>
    Private SQLtext As String

    ''' <summary>
    ''' Filled with the page number only after all pages are laid out, so whatever shows it displays
    ''' the final page count.
    ''' </summary>
    Private template_n As PdfTemplate
    Private notas As Boolean
    Private Xnotas As Integer
    ''' <summary>
    ''' Top Y of the concepts box on each page; it is passed to cuadro_bal and used to restart rows
    ''' after a page break.
    ''' </summary>
    Private partidas As Single
    ''' <summary>
    ''' Full path of the last PDF written, left for callers to read after the method returns.
    ''' </summary>
    Public archivo_pdf As String

    'Creamos el documento de PDF.
    Sub Genera_PDF_bal(ByVal par_Id As Long, ByRef serie As String)
        Dim nom_arch_pdf As String = ""

        ' The bold font is used both for the cancelled legend and for the page-count template.
        Dim bf As BaseFont = BaseFont.createFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim en_dolares As Boolean = False
        Dim topeHoja As Integer = 50
        Dim cancela As Boolean = False
        Dim numCatalogo As String = ""
        Dim drfact As DataRow

        ' CANCELA only flags the run; serie is cleared per invoice and then set to the invoice's
        ' series, so the caller gets that value back through ByRef.
        If serie = "CANCELA" Then
            cancela = True
        End If

        SQLtext = "SELECT * FROM facturas WHERE Id = " & par_Id
        Dim Dt_factura As DataTable = General.crearTablaDatos(SQLtext)

        ' Column widths for code, description, quantity, unit value and amount add up to 554,
        ' filling the page from x 26 to 580.
        col1x = 90
        col2x = 274
        col3x = 50
        col4x = 65
        col5x = 75

        For Each drfact In Dt_factura.Rows
            serie = ""
            'Inicializamos el documento.
            Dim documento As Document = New Document(PageSize.LETTER)

            Try
                ' The customer number is padded and cut to its last six characters, e.g. 42
                ' becomes 000000042 and then 000042.
                numCatalogo = "0000000" & drfact("addNumcli").ToString
                numCatalogo = numCatalogo.Substring(numCatalogo.Length - 6)
                ' Credit notes (nCredito set and not "0") get type 201 and six characters of
                ' nCredito; all others get 101 and six characters of ventaOriginal. A value
                ' shorter than eight characters makes Substring throw, so the Catch skips this
                ' invoice.
                If Not IsDBNull(drfact("nCredito")) Then
                    'No esta vacio
                    If drfact("nCredito").ToString <> "0" Then
                        numCatalogo &= "_" & drfact("ventaOriginal").ToString & "_" & drfact("serie").ToString & "_201_" & drfact("nCredito").ToString.Substring(2, 6)
                    Else
                        numCatalogo &= "_" & drfact("ventaOriginal").ToString & "_" & drfact("serie").ToString & "_101_" & drfact("ventaOriginal").ToString.Substring(2, 6)
                    End If
                Else
                    numCatalogo &= "_" & drfact("ventaOriginal").ToString & "_" & drfact("serie").ToString & "_101_" & drfact("ventaOriginal").ToString.Substring(2, 6)
                End If
                numCatalogo &= "_" & Format(drfact("fecha"), "yyyyMMdd")

                nom_arch_pdf = numCatalogo

                numCliente = drfact("addNumcli").ToString

                'Agregamos el documento de salida
                Dim writer As PdfWriter = escritorPDF(documento, New FileStream(empresa.Sucursal.salida_PDF & nom_arch_pdf & ".pdf", IO.FileMode.Create))

                '*** Para especificar las propiedades del PDF
                documento.addTitle("Comprobante Fiscal Digital - CFD.")
                serie = drfact("serie").ToString
                documento.addSubject("Folio: " & drfact("serie").ToString & " " & drfact("folio").ToString)
                documento.addCreator("CFD. Empresa Ejemplo, S.A. de C.V.   www.empresa.example")
                documento.addAuthor(dbRazonSocial)
                documento.open()
                Dim cb As PdfContentByte = writer.DirectContent

                template_n = cb.createTemplate(50, 50)

                ' Runs before layout: notas and Xnotas are read just below and maxy before the
                ' totals.
                calculamaxy_bal(cb, drfact)

                '*** Recuperamos los conceptos
                SQLtext = "SELECT * FROM conceptos WHERE idfactura = " & drfact("Id").ToString
                Dim Dt_Concepto As DataTable = General.crearTablaDatos(SQLtext)

                Dim bf_normal As BaseFont = BaseFont.createFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
                Dim Font As Font = New Font(bf_normal, 9, 0)
                Dim FontCancela As Font = New Font(bf, 24, 0)
                Dim Font8 As Font = New Font(bf_normal, 8, 0)

                Dim Text As ColumnText = New ColumnText(cb)

                ' The first row starts 27 points under the box top, e.g. 615 - 50 = 565, minus 19
                ' + Xnotas when notes are printed (Xnotas 30 gives 516), then 565 - 27 = 538
                ' without notes.
                Dim temp_pos_y As Single = 615 - topeHoja
                If notas = True Then
                    temp_pos_y -= 19 + Xnotas
                End If
                partidas = temp_pos_y

                temp_pos_y -= 27

                cb.resetRGBColorFill()
                cb.resetRGBColorStroke()

                '*** Sí esta cancelada la agrega la leyenda de cancelada
                If cancela Then
                    ' Centered across the full width with a 24-point font, drawn before the
                    ' concepts so it sits at the top of the first page.
                    Text.setSimpleColumn(26, 50, 580, 580, 11, Element.ALIGN_CENTER)
                    Dim leyenda_cancelada As String = "C A N C E L A D A" & vbLf & vbLf

                    Text.addText(New Phrase(0, leyenda_cancelada, FontCancela))
                    Text.go()
                End If

                '*** CONCEPTOS 
                For Each drConcepto As DataRow In Dt_Concepto.Rows
                    ' Description column runs from x 119 to 387 down to y 10; it is set here only
                    ' to measure the row.
                    Text.setSimpleColumn(26 + col1x + 3, 10, 26 + col1x + col2x - 3, temp_pos_y, 11, PdfPCell.ALIGN_LEFT)
                    Dim texto_partida As String = drConcepto("descripcion").ToString

                    'Recupera información aduanera
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & drConcepto("Id").ToString

                    Dim dtAduanera As DataTable = crearTablaDatos(SQLtext)
                    For Each drAduanera As DataRow In dtAduanera.Rows
                        texto_partida &= vbLf & "Número: " & drAduanera("numero").ToString _
                        & ", Fecha: " & Format(CDate(drAduanera("fecha").ToString), "dd-MMMM-yyyy") _
                        & ", Aduana: " & drAduanera("aduana").ToString & "."
                    Next

                    Text.addText(New Phrase(0, texto_partida, Font))

                    ' go(True) only measures, moving the Y line without drawing, so the
                    ' description and customs lines are built and added again below to be drawn.
                    Text.go(True)

                    'Revisamos que queden más de 3 líneas disponibles, sino las hay creamos una nueva hoja y el comprobante descontamos 27 para que vuelva a dejar dos líneas libres
                    If Text.getYLine - 2 < 31 Then
                        'Invocamos la impresión del encabezado
                        encabezado_bal(documento, cb, drfact)

                        'Invocamos la impresión del cuadro de conceptos
                        cuadro_bal(cb, 26, 31, 580, partidas)

                        'Invocamos la impresión del pie de página
                        pie_pagina_bal(documento, cb, drfact, writer)

                        documento.newPage()

                        temp_pos_y = partidas - 27
                    End If

                    Text.setSimpleColumn(29, 10, 26 + col1x - 1, temp_pos_y, 11, PdfPCell.ALIGN_LEFT)
                    If Not IsDBNull(drConcepto("noIdentificacion")) Then
                        texto_partida = General.GetSubStr(drConcepto("noIdentificacion").ToString, ":", 1)
                    Else
                        texto_partida = ""
                    End If
                    Text.addText(New Phrase(0, texto_partida, Font8))
                    Text.go()

                    Text.setSimpleColumn(26 + col1x + col2x + 1, 10, 26 + col1x + col2x + col3x - 1, temp_pos_y, 11, PdfPCell.ALIGN_CENTER)
                    ' Quantity precision depends on the issuer's RFC: 1234.5 prints as 1,234.50
                    ' with the first format and as 1,234.5 with the other two; 3 prints as 3 with
                    ' the last one.
                    Select Case dbRFC.ToUpper()
                        Case "CALRINEX"
                            texto_partida = Format(CDec(drConcepto("cantidad").ToString), "#,##0.00#")
                        Case "VELSADEX"
                            texto_partida = Format(CDec(drConcepto("cantidad").ToString), "#,##0.0##")
                        Case Else
                            texto_partida = Format(CDec(drConcepto("cantidad").ToString), "#,##0.##")
                    End Select
                    Text.addText(New Phrase(0, texto_partida, Font))
                    Text.go()

                    Text.setSimpleColumn(26 + col1x + col2x + col3x + 1, 10, 26 + col1x + col2x + col3x + col4x - 2, temp_pos_y, 11, PdfPCell.ALIGN_RIGHT)
                    texto_partida = Format(CDec(drConcepto("valorUnitario").ToString), "#,##0.00#")
                    Text.addText(New Phrase(0, texto_partida, Font))
                    Text.go()

                    ' Amount column spans x 506 to 578, ending just inside the box's right edge at
                    ' 580.
                    Text.setSimpleColumn(26 + col1x + col2x + col3x + col4x + 1, 10, 26 + col1x + col2x + col3x + col4x + col5x - 2, temp_pos_y, 11, PdfPCell.ALIGN_RIGHT)

                    texto_partida = Format(CDec(drConcepto("importe").ToString), "#,##0.00")
                    Text.addText(New Phrase(0, texto_partida, Font))
                    Text.go()

                    Text.setSimpleColumn(26 + col1x + 2, 10, 26 + col1x + col2x - 1, temp_pos_y, 11, PdfPCell.ALIGN_LEFT)
                    texto_partida = drConcepto("descripcion").ToString

                    'Recupera información aduanera
                    SQLtext = "SELECT * FROM informacionaduanera WHERE idConceptos = " & drConcepto("Id").ToString

                    dtAduanera = crearTablaDatos(SQLtext)
                    For Each drAduanera As DataRow In dtAduanera.Rows
                        texto_partida &= vbLf & "Número: " & drAduanera("numero").ToString _
                        & ", Fecha: " & Format(CDate(drAduanera("fecha").ToString), "dd-MMMM-yyyy") _
                        & ", Aduana: " & drAduanera("aduana").ToString & "."
                    Next

                    Text.addText(New Phrase(0, texto_partida, Font))
                    Text.go()

                    ' The next row starts 2 points below where the description ended; the other
                    ' columns do not move this line.
                    temp_pos_y = Text.getYLine - 2
                Next

                '*** Antes de imprimir los totales revisamos que quepan los 5 
                '*** Registros en la hoja actual, sino los imprimimos en una hoja nueva
                If Text.getYLine - 2 < maxy + 40 Then
                    'Invocamos la impresión del encabezado
                    encabezado_bal(documento, cb, drfact)

                    'Invocamos la impresión del cuadro de conceptos
                    cuadro_bal(cb, 26, 31, 580, partidas)

                    'Invocamos la impresión del pie de página
                    pie_pagina_bal(documento, cb, drfact, writer)

                    documento.newPage()
                    'Invocamos la impresión del encabezado
                    encabezado_bal(documento, cb, drfact)

                    'Invocamos la impresión del cuadro de conceptos
                    cuadro_bal(cb, 26, maxy + 36, 580, partidas)

                    'Invocamos la impresión de los datos 
                    'generales del comprobante en la última hoja
                    terminacion_bal(documento, cb, drfact)

                    'Invocamos la impresión del pie de página
                    pie_pagina_bal(documento, cb, drfact, writer)
                Else
                    'Invocamos la impresión del encabezado
                    encabezado_bal(documento, cb, drfact)
                    'Invocamos la impresión del cuadro de conceptos
                    cuadro_bal(cb, 26, maxy + 36, 580, partidas)
                    'Invocamos la impresión de los datos 
                    'generales del comprobante en la última hoja
                    terminacion_bal(documento, cb, drfact)

                    'Invocamos la impresión del pie de página
                    pie_pagina_bal(documento, cb, drfact, writer)
                End If

                '*** Crea la plantilla para totales de páginas
                template_n.beginText()
                template_n.setFontAndSize(bf, 6)
                ' getPageNumber here is the last page, since every page has already been created.
                template_n.showText(writer.getPageNumber().ToString())
                template_n.endText()

            Catch ex As Exception
                ' cerrarPDF closes the half-built document, and Continue For skips the database
                ' update, the viewer and the cancelled copy for this invoice.
                errorGeneral("Error al generar el archivo PDF", ex)
                cerrarPDF(documento)
                Continue For
            End Try

            ' Runs only when the Try block finished without error, and stores only the file name,
            ' without the folder.
            SQLtext = "UPDATE facturas SET pdf = " & textoDB(nom_arch_pdf & ".pdf") & " WHERE Id = " & par_Id
            General.ejecutarSQL(SQLtext)

            ' The file on disk is completed by close, which runs after the database update.
            documento.close()

            archivo_pdf = empresa.Sucursal.salida_PDF & nom_arch_pdf & ".pdf"
            ' The setting comparison ignores case, and Process.Start opens the PDF with the
            ' system's default viewer.
            If obtenervalorsistema(nom_estacion, "mostrarPDF").ToUpper = "TRUE" Then
                Process.Start(archivo_pdf)
            End If

            If cancela Then
                ' Cancelled invoices are also copied into a subfolder named after the customer
                ' number, with the file name taken from archivo_pdf by splitting on backslashes;
                ' True replaces an existing copy.
                My.Computer.FileSystem.CopyFile(archivo_pdf, empresa.Sucursal.salida_PDF & numCliente & "\" & _
                                                                   GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1), True)
            End If

        Next

        Dt_factura.Dispose()
        drfact = Nothing
    End Sub

End Module
