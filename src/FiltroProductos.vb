Public Class FiltroProductos

    ''' <summary>
    ''' Asks for the search criteria and returns what ListaProductos appends to "SELECT * FROM
    ''' producto": "" for all the products or on cancel, else " WHERE …", where * stands for any
    ''' text (the caller turns it into %). Each typed value is searched anywhere in its column.
    ''' </summary>
    Public Function PromptUser() As String
        If Me.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return ""
        Dim x As String = ""
        If Trim(TextBox1.Text) <> "" Then x = x & " AND CLAVE LIKE " & textoDB("*" & Trim(TextBox1.Text) & "*")
        If Trim(TextBox2.Text) <> "" Then x = x & " AND DESCRIPCION LIKE " & textoDB("*" & Trim(TextBox2.Text) & "*")
        If x = "" Then Return ""
        Return " WHERE" & x.Substring(4) & " ORDER BY CLAVE"
    End Function

End Class
