''' <summary>
''' The web replica's database (valorsistema cadenaWEB): LocalizaDB's prompt without the company
''' name and RFC. Returns the MySQL connection string, or "" when cancelled.
''' </summary>
Public Class LocalizaWEB
    Inherits LocalizaDB

    Public Overloads Function PromptUser() As String
        Dim sTemp As String
        Label6.Visible = False : TextBox6.Visible = False : Label7.Visible = False : TextBox7.Visible = False
        sTemp = MyBase.PromptUser(50)
        If InStr(1, sTemp, ";rfc", CompareMethod.Text) > 0 Then sTemp = Strings.Left(sTemp, InStr(1, sTemp, ";rfc", CompareMethod.Text) - 1)
        Return sTemp
    End Function
End Class
