' Lets the logged-in user, identified by logId, replace their own password. cargar clears the
' three boxes and opens the dialog modally. Button1_Click then checks the current password against
' the usuarios row, checks the confirmation, and writes the new value.
Imports MySql.Data.MySqlClient

Public Class cambioClave

    'El usuario de la sesión cambia su propia contraseña, comprobando antes la actual como lo hace
    'el inicio de sesión.

    Public Sub cargar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label43.Text = "Usuario: " & logNombre & ". Escriba su contraseña actual y dos veces la nueva."
        ShowDialog()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo error1

        ' A NULL clave reads as "", as at login.
        If obtenerTextoDB(MySqlHelper.ExecuteScalar(ipcfdDB, "SELECT clave FROM usuarios WHERE Id = @id", New MySqlParameter("@id", logId))) <> cifrarContraseña(CStr(logId), TextBox1.Text) Then
            MsgBox("La contraseña actual no es válida.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox1.Focus()
            TextBox1.SelectAll()
            Exit Sub
        End If
        If TextBox2.Text <> TextBox3.Text Then
            MsgBox("La contraseña nueva y su confirmación no coinciden.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox2.Focus()
            Exit Sub
        End If

        MySqlHelper.ExecuteNonQuery(ipcfdDB, "UPDATE usuarios SET clave = @c WHERE Id = @id", New MySqlParameter("@c", cifrarContraseña(CStr(logId), TextBox2.Text)), New MySqlParameter("@id", logId))
        MsgBox("Su contraseña ha sido cambiada.", MsgBoxStyle.Information, nombrePrograma)
        ' Setting DialogResult closes the modal dialog; every failed check exits without it, so
        ' the dialog stays open for another try.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Exit Sub

error1:
        errorLocal("Se generó un error al tratar de cambiar la contraseña, revise que la base de datos esté disponible.", Err.GetException)
    End Sub

End Class
