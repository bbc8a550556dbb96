' Stands in for Microsoft Excel's automation object (ProgId "Excel.Application", types of
' Microsoft.Office.Interop.Excel), which CFDi_Mtto's export creates with CreateObject: only the
' members it calls. OpenText reads the tab-separated text into a workbook and SaveAs writes it as
' an .xls file through NPOI.
Imports NPOI.HSSF.UserModel

Namespace Global.Microsoft.Office.Interop.Excel

    Public Enum XlTextQualifier
        xlTextQualifierDoubleQuote = 1
        xlTextQualifierNone = -4142
        xlTextQualifierSingleQuote = 2
    End Enum

    Public Enum XlFileFormat
        xlWorkbookNormal = -4143
    End Enum

    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public Visible As Boolean
        Public ActiveWorkbook As Workbook
        Public ReadOnly Workbooks As New Workbooks(Me)
    End Class

    Public Class Workbooks
        Private ReadOnly excel As Application

        Friend Sub New(ByVal app As Application)
            excel = app
        End Sub

        ''' <summary>
        ''' Each line becomes a row; with Tab, each tab-separated field a cell. Quotes stay as text
        ''' (xlTextQualifierNone, the only qualifier called). Fields that read as numbers in the
        ''' current culture are stored as numbers, as Excel does with the General format.
        ''' </summary>
        Public Sub OpenText(ByVal Filename As String, Optional ByVal Origin As Object = Nothing, Optional ByVal StartRow As Object = Nothing, Optional ByVal DataType As Object = Nothing, Optional ByVal TextQualifier As XlTextQualifier = XlTextQualifier.xlTextQualifierDoubleQuote, Optional ByVal ConsecutiveDelimiter As Object = Nothing, Optional ByVal Tab As Boolean = False)
            Dim libro As New HSSFWorkbook
            Dim hoja = libro.CreateSheet(NPOI.SS.Util.WorkbookUtil.CreateSafeSheetName(System.IO.Path.GetFileNameWithoutExtension(Filename)))
            Dim lineas = System.IO.File.ReadAllLines(Filename, System.Text.Encoding.Default)
            Dim numero As Double
            For i = 0 To lineas.Length - 1
                Dim fila = hoja.CreateRow(i)
                Dim campos = If(Tab, lineas(i).Split(ControlChars.Tab), {lineas(i)})
                For j = 0 To campos.Length - 1
                    If Double.TryParse(campos(j), System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, numero) Then
                        fila.CreateCell(j).SetCellValue(numero)
                    ElseIf campos(j) <> "" Then
                        fila.CreateCell(j).SetCellValue(campos(j))
                    End If
                Next
            Next
            excel.ActiveWorkbook = New Workbook(libro)
        End Sub
    End Class

    Public Class Workbook
        Private ReadOnly libro As HSSFWorkbook

        Friend Sub New(ByVal l As HSSFWorkbook)
            libro = l
        End Sub

        ''' <summary>Writes the binary .xls workbook (xlWorkbookNormal, the only format called).</summary>
        Public Sub SaveAs(ByVal Filename As String, Optional ByVal FileFormat As XlFileFormat = XlFileFormat.xlWorkbookNormal)
            Using f As New System.IO.FileStream(Filename, System.IO.FileMode.Create)
                libro.Write(f)
            End Using
        End Sub
    End Class

End Namespace
