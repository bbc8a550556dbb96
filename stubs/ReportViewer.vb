' Stands in for Microsoft.Reporting.WinForms.ReportViewer (the Report Viewer control), which is
' not to be had here. pruebas_code places one on its form and calls RefreshReport; this is a plain
' control that repaints itself.
Namespace Global.Microsoft.Reporting.WinForms

    Public Class ReportViewer
        Inherits UserControl

        Public Sub RefreshReport()
            Refresh()
        End Sub

    End Class

End Namespace
