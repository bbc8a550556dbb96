''' <summary>
''' Backup destinations (table respaldos) and the company switch activarRespaldos. A folder
''' destination (PDF, XML) keeps the folder in ruta; an FTP one (FTPPDF, FTPXML) keeps
''' "address|user|password", as cargarRespaldos splits it.
''' </summary>
Public Class Respaldos

    Public Sub mostrar()
        ComboBox1.Items.Clear()
        ' The four kinds are fixed here, and the StartsWith("FTP") tests below rely on the prefix
        ' of the FTP kinds.
        ComboBox1.Items.AddRange(New String() {"PDF", "XML", "FTPPDF", "FTPXML"})
        ComboBox1.SelectedIndex = 0
        ' The switch is stored as text, and only the exact value "True", as Button7 writes it,
        ' checks the box.
        CheckBox1.Checked = (obtenervalorsistema("activarRespaldos") = "True")
        refreshRespaldos()
        ShowDialog()
    End Sub

    Private Sub refreshRespaldos()
        Try
            ListBox1.Items.Clear()
            Dim tabla As DataTable = crearTablaDatos("SELECT * FROM respaldos ORDER BY tipo")
            ' Only the address is shown, never the FTP password.
            For Each r As DataRow In tabla.Rows
                ' The row Id travels in ListItemData so the delete can find the row; the first
                ' piece of "address|user|password" is the address, and for a folder it is the
                ' whole path.
                ListBox1.Items.Add(New ListItemData(r("tipo").ToString & "   " & GetSubStr(r("ruta").ToString, "|", 1), r("Id")))
            Next
            tabla.Dispose()
            Label1.Text = ListBox1.Items.Count.ToString & " Registros encontrados"
        Catch ex As Exception
            errorLocal("Se generó un error en la búsqueda de registros.", ex)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.FolderBrowserDialog1.Description = "Seleccione una carpeta"
        If Me.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' A trailing backslash is appended, so stored folders end with a separator.
            TextBox1.Text = Me.FolderBrowserDialog1.SelectedPath + "\"
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' User and password apply only to FTP destinations; folders are chosen with the browser.
        Dim esFTP As Boolean = ComboBox1.Text.StartsWith("FTP")
        TextBox2.Enabled = esFTP
        TextBox3.Enabled = esFTP
        ' Disabled boxes keep their text, but for folder kinds Button2 does not append it.
        Button1.Enabled = Not esFTP
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Trim(TextBox1.Text) = "" Then
            MsgBox("Escriba la carpeta o la dirección del sitio FTP del respaldo.", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If
        Try
            Dim ruta As String = Trim(TextBox1.Text)
            ' Example: host h, user u and password p are stored as "h|u|p"; an empty user or
            ' password still leaves both separators.
            If ComboBox1.Text.StartsWith("FTP") Then ruta &= "|" & TextBox2.Text & "|" & TextBox3.Text
            ' The command runs on the shared connection ipcfdDB, which must already be open.
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("INSERT INTO respaldos SET tipo = ?tipo, ruta = ?ruta", ipcfdDB)
            cmd.Parameters.AddWithValue("?tipo", ComboBox1.Text)
            cmd.Parameters.AddWithValue("?ruta", ruta)
            cmd.ExecuteNonQuery()
            ' The boxes are cleared only after a successful insert, so a failure keeps the entry
            ' for another try.
            TextBox1.Text = ""
            TextBox2.Text = ""
            TextBox3.Text = ""
            refreshRespaldos()
        Catch ex As Exception
            errorLocal("Se generó un error al tratar de ingresar el registro, revise la información y que la base de datos esté disponible.", ex)
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        If MsgBox("¿Realmente quiere eliminar el destino de respaldo " & ListBox1.SelectedItem.ToString & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, nombrePrograma) <> MsgBoxResult.Yes Then Exit Sub
        Try
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("DELETE FROM respaldos WHERE Id = ?Id", ipcfdDB)
            ' ItemData holds the row Id stored by refreshRespaldos.
            cmd.Parameters.AddWithValue("?Id", CType(ListBox1.SelectedItem, ListItemData).ItemData)
            cmd.ExecuteNonQuery()
            refreshRespaldos()
        Catch ex As Exception
            errorLocal("Error al eliminar el registro.", ex)
        End Try
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' The switch is company-wide (valorsistema), where the connect reads it. The list and the
        ' timer take effect at once.
        establecervalorsistema("activarRespaldos", CheckBox1.Checked.ToString)
        General.activarRespaldos = CheckBox1.Checked
        cargarRespaldos()
        CFDi_Principal.Timer4.Enabled = CheckBox1.Checked
        ' Adds and deletes are written as they happen; this button saves only the switch.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
