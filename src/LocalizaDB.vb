Public Class LocalizaDB

    'Pide los datos de conexión a la base de datos de una empresa.

    ''' <summary>
    ''' Shows the entry of matEmpresas(index) (an empty slot shows the defaults) and returns it as
    ''' "connection string;rfc=RFC;empresa=name", or "" when cancelled. The caller tests it.
    ''' </summary>
    Public Function PromptUser(ByVal index As Integer) As String
        Dim x As Integer
        Dim myvar, myval As String

        TextBox1.Text = "localhost"
        TextBox2.Text = "3306"
        TextBox3.Text = "" : TextBox4.Text = "" : TextBox5.Text = "" : TextBox6.Text = "" : TextBox7.Text = ""

        ' Same key=value reading as cargarEmpresas.
        For x = 1 To CountSubStr(matEmpresas(index) & "", ";") + 1
            myvar = GetSubStr(matEmpresas(index), ";", x)
            myval = Trim(GetSubStr(myvar, "=", 2))
            Select Case Replace(UCase(Trim(GetSubStr(myvar, "=", 1))), " ", "")
                Case "SERVER" : TextBox1.Text = myval
                Case "PORT" : TextBox2.Text = myval
                Case "USERID" : TextBox3.Text = myval
                Case "PASSWORD" : TextBox4.Text = myval
                Case "DATABASE" : TextBox5.Text = myval
                Case "EMPRESA" : TextBox6.Text = myval
                Case "RFC" : TextBox7.Text = myval
            End Select
        Next

        If Me.ShowDialog() <> DialogResult.OK Then Return ""

        Return "server=" & Trim(TextBox1.Text) & ";user id=" & Trim(TextBox3.Text) & ";password=" & TextBox4.Text & ";persist security info=false;database=" & Trim(TextBox5.Text) & ";port=" & Trim(TextBox2.Text) & ";rfc=" & Trim(TextBox7.Text) & ";empresa=" & Trim(TextBox6.Text)
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
