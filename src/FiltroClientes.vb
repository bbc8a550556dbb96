Public Class FiltroClientes

    ''' <summary>
    ''' Asks for the search criteria and returns what ListaClientes appends to "SELECT * FROM
    ''' clientes": "" for all the customers or on cancel, else " WHERE …", where * stands for any
    ''' text (the caller turns it into %). Each typed value is searched anywhere in its column.
    ''' </summary>
    Public Function PromptUser() As String
        If Me.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return ""
        Dim x As String = ""
        If Trim(TextBox1.Text) <> "" Then x = x & " AND razonSocial LIKE " & textoDB("*" & Trim(TextBox1.Text) & "*")
        If Trim(TextBox2.Text) <> "" Then x = x & " AND rfc LIKE " & textoDB("*" & Trim(TextBox2.Text) & "*")
        If x = "" Then Return ""
        Return " WHERE" & x.Substring(4) & " ORDER BY razonSocial"
    End Function

End Class
