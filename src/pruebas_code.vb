' Builds a Letter-size test PDF with iTextSharp when the button is clicked. The file goes to the
' branch's PDF output folder, and a background image is tried first. Metadata and a header are
' then set, followed by a logo, the body text, and a footer before a new page. The document is
' closed, the file is opened with its default program, and the application ends. Loading the form
' refreshes its report viewer.
Imports System
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Public Class pruebas_code

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim doc As New Document(PageSize.LETTER)

        Try

            ' The writer is bound to the document before doc.open(), and FileMode.Create
            ' overwrites any earlier prueba.pdf.
            Dim pdfWrite As PdfWriter = escritorPDF(doc, New FileStream(empresa.Sucursal.salida_PDF & "prueba.pdf", FileMode.Create))

            Try
                ' Failure is caught separately, so a missing background image only shows a warning
                ' and the PDF is still produced.
                Dim mark As Watermark = New Watermark(iTextSharp.text.Image.getInstance("c:\IPCnet\Inputs\watermark.jpg"), 200, 420)
                doc.add(mark)
            Catch fondo As Exception
                MsgBox("El archivo de fondo no esta disponible en la ruta: " & empresa.Sucursal.salida_PDF, MsgBoxStyle.Exclamation, nombrePrograma)
            End Try

            ' Metadata and the header template are set before doc.open() so they apply from the
            ' first page.
            doc.addTitle("Titulo aqui")
            doc.addSubject("Subjetc aqui")
            doc.addKeywords("key 1, key 2")
            doc.addCreator("creator aqui")
            doc.addAuthor("Autor aqui")
            doc.addHeader("Header aqui", "0")

            Dim headerTemplate As HeaderFooter = New HeaderFooter(New Phrase("This is a header"), False)
            doc.setHeader(headerTemplate)

            doc.open()
            encabezado(doc)


            'add some paragraphs in the body of the document
            doc.add(New Paragraph("Te amo mucho Lucía !!!!!"))
            Dim n As Integer
            For n = 0 To 4 Step 1
                doc.add(New Paragraph("Hello World"))
            Next

            ' The True argument makes the footer print the page number after the phrase.
            Dim footerTemplate As HeaderFooter = New HeaderFooter(New Phrase("This is page: "), True)
            doc.setFooter(footerTemplate)
            ' start a new page
            doc.newPage()
            doc.resetHeader()
            doc.resetFooter()
            ' Phrases add no line break, so these 19 sentences flow together as one block of text.
            For n = 1 To 19 Step 1
                doc.add(New Phrase("Hello World, Hello Sun, Hello Moon, Hello Stars, Hello Sea, Hello Land, Hello People. "))
            Next


        Catch ex As Exception
            errorGeneral("Error al generar el archivo PDF", ex)
        End Try


        ' Runs even after an error, then opens the file if it was created and ends the application.
        doc.close()
        ' A failed run leaves no file to open, but End still terminates the whole application.
        If File.Exists(empresa.Sucursal.salida_PDF & "prueba.pdf") Then
            System.Diagnostics.Process.Start(empresa.Sucursal.salida_PDF & "prueba.pdf")
        End If
        End


    End Sub

    Sub encabezado(ByRef doc_var As Document)

        ' LOGOTIPO DE LA EMPRESA
        Dim logo As iTextSharp.text.Image = iTextSharp.text.Image.getInstance(empresa.Sucursal.salida_PDF & "logocfd.png")
        ' Coordinates are points from the bottom-left corner, so 675 + 99.211 puts the logo's top
        ' edge near 774 on the 792-point-high Letter page.
        logo.setAbsolutePosition(17, 675)
        logo.scaleAbsolute(141.73F, 99.211F)
        doc_var.add(logo)


    End Sub

    Private Sub pruebas_code_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.ReportViewer1.RefreshReport()
        Me.ReportViewer1.RefreshReport()
    End Sub
End Class
