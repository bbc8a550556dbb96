''' <summary>
''' The iText calls written in Java style (getYLine, getPageNumber, setHeader, setFooter) that the
''' package iTextSharp.LGPLv2.Core names otherwise, and the picture type its Image.GetInstance lacks.
''' </summary>
Module itext_java

    <System.Runtime.CompilerServices.Extension()>
    Public Function getYLine(ByVal ct As iTextSharp.text.pdf.ColumnText) As Single
        Return ct.YLine
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function getPageNumber(ByVal writer As iTextSharp.text.pdf.PdfWriter) As Integer
        Return writer.PageNumber
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Sub setHeader(ByVal doc As iTextSharp.text.Document, ByVal encabezado As iTextSharp.text.HeaderFooter)
        doc.Header = encabezado
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub setFooter(ByVal doc As iTextSharp.text.Document, ByVal pie As iTextSharp.text.HeaderFooter)
        doc.Footer = pie
    End Sub

    ' PdfWriter.getInstance of the package flushes the file when the document closes but leaves it open,
    ' and Mono then refuses to copy, mail or write it again: this one also closes it then.
    Public Function escritorPDF(ByVal doc As iTextSharp.text.Document, ByVal archivo As IO.Stream) As iTextSharp.text.pdf.PdfWriter
        escritorPDF = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, archivo)
        doc.AddDocListener(New cierraArchivo(archivo))
        escritores.Add(doc, escritorPDF)
    End Function

    Private ReadOnly escritores As New System.Runtime.CompilerServices.ConditionalWeakTable(Of iTextSharp.text.Document, iTextSharp.text.pdf.PdfWriter)

    ' An error inside a text block leaves it open, and Close would then throw before the file is
    ' written out and closed: the block is ended first.
    Public Sub cerrarPDF(ByVal doc As iTextSharp.text.Document)
        Dim escritor As iTextSharp.text.pdf.PdfWriter = Nothing
        If escritores.TryGetValue(doc, escritor) Then
            Try
                escritor.DirectContent.SanityCheck()
            Catch ex As iTextSharp.text.exceptions.IllegalPdfSyntaxException
                escritor.DirectContent.EndText()
            End Try
        End If
        doc.Close()
    End Sub

    Private Class cierraArchivo
        Inherits iTextSharp.text.DocWriter

        Private ReadOnly archivo As IO.Stream

        Public Sub New(ByVal archivo As IO.Stream)
            Me.archivo = archivo
        End Sub

        Public Overrides Sub Close()
            archivo.Close()
        End Sub
    End Class

    ' Image.getInstance takes no System.Drawing picture here: it gets the picture as PNG bytes.
    Public Function imagenPNG(ByVal imagen As System.Drawing.Image) As Byte()
        Dim datos As New IO.MemoryStream
        imagen.Save(datos, System.Drawing.Imaging.ImageFormat.Png)
        Return datos.ToArray()
    End Function

End Module

''' <summary>
''' iText's Watermark, which the package lacks: the picture placed at the given offset.
''' </summary>
Public Class Watermark
    Inherits iTextSharp.text.Image

    Public Sub New(ByVal imagen As iTextSharp.text.Image, ByVal offsetX As Single, ByVal offsetY As Single)
        MyBase.New(imagen)
        SetAbsolutePosition(offsetX, offsetY)
    End Sub

End Class
