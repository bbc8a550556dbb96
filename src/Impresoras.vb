''' <summary>
''' Printer picker: lists the printers installed on this machine.
''' </summary>
Public Class Impresoras

    ''' <summary>
    ''' Returns the chosen printer's name, or "" when the dialog is cancelled.
    ''' </summary>
    Public Function seleccionar_impresora() As String
        ListBox1.Items.Clear()
        For Each impresora As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            ListBox1.Items.Add(impresora)
        Next
        If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0

        If ShowDialog() = Windows.Forms.DialogResult.OK And ListBox1.SelectedIndex <> -1 Then
            Return ListBox1.SelectedItem.ToString
        End If
        Return ""
    End Function

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Button7.PerformClick()
    End Sub
End Class
