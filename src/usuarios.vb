Imports MySql.Data.MySqlClient

''' <summary>
''' Edits one row of the usuarios table in a modal dialog. agregar sets usuarioId to 0 and empties
''' the fields, while editar loads them from the row with the given Id. Both then call abrir, which
''' clears the password boxes, shows the form and returns True only if it closes with OK.
''' Button1_Click validates the input and writes usuario, nombre and bloqueado. As a separate update
''' it then stores the clave derived from the row's Id, and it sets DialogResult to OK only after
''' everything succeeds.
''' </summary>
Public Class usuarios

    'Usuario del sistema. La clave se guarda como cifrarContraseña del Id y la contraseña, que es
    'lo que compara el inicio de sesión; por eso un usuario nuevo se inserta antes de fijar su clave.

    Private usuarioId As Integer

    Public Function agregar() As Boolean
        ' Zero marks a new user: Button1_Click then inserts instead of updating, and always sets
        ' the clave, even from an empty password.
        usuarioId = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        CheckBox1.Checked = False
        Return abrir()
    End Function

    Public Function editar(ByVal id As Integer) As Boolean
        On Error GoTo error1
        ' If no row has this Id, Rows(0) throws, which jumps to error1 and returns False without
        ' showing the dialog.
        Dim rw As DataRow = MySqlHelper.ExecuteDataset(ipcfdDB, "SELECT * FROM usuarios WHERE Id = @id", New MySqlParameter("@id", id)).Tables(0).Rows(0)
        usuarioId = id
        TextBox1.Text = rw("usuario").ToString
        TextBox2.Text = rw("nombre").ToString
        CheckBox1.Checked = CBool(rw("bloqueado"))
        Return abrir()
error1:
        errorLocal("Se generó un error al leer el registro del usuario.", Err.GetException)
        Return False
    End Function

    Private Function abrir() As Boolean
        ' The password boxes always start empty, so saving an edit without typing a password keeps
        ' the stored clave.
        TextBox3.Text = ""
        TextBox4.Text = ""
        Return ShowDialog() = Windows.Forms.DialogResult.OK
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo error1

        If Trim(TextBox1.Text) = "" Or Trim(TextBox2.Text) = "" Then
            MsgBox("El usuario y el nombre son datos requeridos.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox3.Text <> TextBox4.Text Then
            MsgBox("La contraseña y su confirmación no coinciden.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox3.Focus()
            Exit Sub
        End If
        ' The login reads the first row with the typed usuario, so it must be unique.
        If MySqlHelper.ExecuteScalar(ipcfdDB, "SELECT Id FROM usuarios WHERE usuario = @u AND Id <> @id", New MySqlParameter("@u", Trim(TextBox1.Text)), New MySqlParameter("@id", usuarioId)) IsNot Nothing Then
            MsgBox("Ya existe un usuario con el mismo nombre de usuario, no es posible registrarlo.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        Dim nuevo As Boolean = (usuarioId = 0)
        Dim campos As String = "usuarios SET usuario = @u, nombre = @n, bloqueado = @b"
        ' One parameter array serves both statements; the INSERT text names no @id, so that
        ' parameter only matters to the UPDATE.
        Dim valores() As MySqlParameter = {New MySqlParameter("@u", Trim(TextBox1.Text)), New MySqlParameter("@n", Trim(TextBox2.Text)), New MySqlParameter("@b", If(CheckBox1.Checked, 1, 0)), New MySqlParameter("@id", usuarioId)}
        If nuevo Then
            MySqlHelper.ExecuteNonQuery(ipcfdDB, "INSERT INTO " & campos, valores)
            usuarioId = CInt(MySqlHelper.ExecuteScalar(ipcfdDB, "SELECT LAST_INSERT_ID()"))
        Else
            MySqlHelper.ExecuteNonQuery(ipcfdDB, "UPDATE " & campos & " WHERE Id = @id", valores)
        End If
        ' When editing, an empty password keeps the current one.
        If nuevo Or TextBox3.Text <> "" Then
            MySqlHelper.ExecuteNonQuery(ipcfdDB, "UPDATE usuarios SET clave = @c WHERE Id = @id", New MySqlParameter("@c", cifrarContraseña(CStr(usuarioId), TextBox3.Text)), New MySqlParameter("@id", usuarioId))
        End If

        ' Setting DialogResult closes the modal form so abrir returns True; any error above
        ' reaches errorLocal and leaves the form open.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Exit Sub

error1:
        errorLocal("Se generó un error al tratar de guardar el registro del usuario, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

End Class
