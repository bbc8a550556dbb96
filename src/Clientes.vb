Imports MySql.Data.MySqlClient

''' <summary>
''' clienteId 0 means a customer not yet saved; agregar, editar and mostrar all fill the form first
''' and then open it through abrir.
''' </summary>
Public Class Clientes

    'Cliente del catálogo (clientes); sus contactos se administran con la lista de contactos.

    Private clienteId As Integer

    Public Function agregar() As Boolean
        ' Id 0 makes Button1 insert, and abrir keeps Button3 (contacts) disabled.
        clienteId = 0
        ' Only text boxes placed directly in GroupBox1 are cleared; the number and the type are
        ' set separately below.
        For Each c As Control In GroupBox1.Controls
            If TypeOf c Is TextBox Then c.Text = ""
        Next
        TextBox12.Text = "MÉXICO"
        ComboBox1.SelectedIndex = 0
        ' Se propone el número de cliente siguiente al mayor registrado.
        NumericUpDown1.Value = obtenerEnteroDB(ejecutarSQLregresar("SELECT MAX(numcli) FROM clientes")) + 1
        Return abrir(True) = Windows.Forms.DialogResult.OK
    End Function

    Public Function editar(ByVal id As Integer) As Boolean
        ' A customer that is not found shows a message and returns False without opening the form.
        If Not cargar(id) Then Return False
        Return abrir(True) = Windows.Forms.DialogResult.OK
    End Function

    Public Sub mostrar(ByVal id As Integer)
        If cargar(id) Then abrir(False)
    End Sub

    Private Function abrir(ByVal editable As Boolean) As DialogResult
        ' A disabled GroupBox1 makes every field read-only, and hiding Button1 removes the save.
        GroupBox1.Enabled = editable
        Button1.Visible = editable
        ' Contacts hang on the customer's Id, so they are reachable once the customer is saved.
        Button3.Enabled = editable And clienteId <> 0
        Return ShowDialog()
    End Function

    Private Function cargar(ByVal id As Integer) As Boolean
        Dim c As New objcliente
        If Not c.cargar(id, 1) Then
            MsgBox("No se encontró el registro del cliente.", MsgBoxStyle.Exclamation, nombrePrograma)
            Return False
        End If
        clienteId = id
        NumericUpDown1.Value = c.numcli
        TextBox1.Text = c.razonSocial
        TextBox2.Text = c.nombre
        TextBox3.Text = c.rfc
        ' Any type other than MORAL selects index 0; for example an empty type shows the first
        ' option.
        ComboBox1.SelectedIndex = If(c.tipoRazonSocial = "MORAL", 1, 0)
        TextBox4.Text = c.d_calle
        TextBox5.Text = c.d_noExterior
        TextBox6.Text = c.d_noInterior
        TextBox7.Text = c.d_colonia
        TextBox8.Text = c.d_localidad
        TextBox9.Text = c.d_referencia
        TextBox10.Text = c.d_municipio
        TextBox11.Text = c.d_estado
        TextBox12.Text = c.d_pais
        TextBox13.Text = c.d_codigoPostal
        Return True
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Any runtime error below, database errors included, jumps to error1, where
        ' Err.GetException hands the exception to errorLocal.
        On Error GoTo error1

        ' The invoice needs a receiver RFC of 12 (moral) or 13 (física) characters and a country.
        If Trim(TextBox1.Text) = "" Or Trim(TextBox12.Text) = "" Or Len(Trim(TextBox3.Text)) < 12 Then
            MsgBox("La razón social, el país y el RFC (12 o 13 caracteres) son datos requeridos.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        ' The customer's own row is skipped (Id <> @id), so an edit that keeps its number passes;
        ' for a new customer @id is 0 and every row is compared. ExecuteScalar returns Nothing
        ' when no row matches.
        If MySqlHelper.ExecuteScalar(ipcfdDB, "SELECT Id FROM clientes WHERE numcli = @num AND Id <> @id", New MySqlParameter("@num", NumericUpDown1.Value), New MySqlParameter("@id", clienteId)) IsNot Nothing Then
            MsgBox("Ya existe un cliente con el mismo número, no es posible registrarlo.", MsgBoxStyle.Exclamation, nombrePrograma)
            NumericUpDown1.Focus()
            Exit Sub
        End If

        ' The same SET list serves both statements, since MySQL accepts INSERT INTO … SET.
        Dim campos As String = "clientes SET numcli = @num, razonSocial = @rs, nombre = @n, rfc = @rfc, tipoRazonSocial = @t, d_calle = @d1, d_noExterior = @d2, d_noInterior = @d3, d_colonia = @d4, d_localidad = @d5, d_referencia = @d6, d_municipio = @d7, d_estado = @d8, d_pais = @d9, d_codigoPostal = @d10"
        ' @id is included for both statements, but only the UPDATE refers to it.
        Dim valores() As MySqlParameter = {New MySqlParameter("@num", NumericUpDown1.Value), New MySqlParameter("@rs", Trim(TextBox1.Text)), New MySqlParameter("@n", Trim(TextBox2.Text)), New MySqlParameter("@rfc", Trim(TextBox3.Text)), New MySqlParameter("@t", ComboBox1.Text), _
            New MySqlParameter("@d1", Trim(TextBox4.Text)), New MySqlParameter("@d2", Trim(TextBox5.Text)), New MySqlParameter("@d3", Trim(TextBox6.Text)), New MySqlParameter("@d4", Trim(TextBox7.Text)), New MySqlParameter("@d5", Trim(TextBox8.Text)), _
            New MySqlParameter("@d6", Trim(TextBox9.Text)), New MySqlParameter("@d7", Trim(TextBox10.Text)), New MySqlParameter("@d8", Trim(TextBox11.Text)), New MySqlParameter("@d9", Trim(TextBox12.Text)), New MySqlParameter("@d10", Trim(TextBox13.Text)), New MySqlParameter("@id", clienteId)}
        If clienteId = 0 Then
            MySqlHelper.ExecuteNonQuery(ipcfdDB, "INSERT INTO " & campos, valores)
        Else
            MySqlHelper.ExecuteNonQuery(ipcfdDB, "UPDATE " & campos & " WHERE Id = @id", valores)
        End If

        ' OK closes the form, so agregar and editar return True only after the write.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' Leaving here keeps the success path from falling into error1.
        Exit Sub

error1:
        errorLocal("Se generó un error al tratar de guardar el registro del cliente, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The contacts list works on the customer whose Id is in its hidden Label4; a new instance
        ' leaves the default one on the internal contacts (0).
        Dim lista As New ContactosLocales
        lista.Label4.Text = clienteId.ToString
        lista.Text = "Contactos del cliente"
        lista.InfoText.Text = "Contactos de " & TextBox1.Text
        lista.Label3.Text = "Administre los contactos que reciben los comprobantes del cliente."
        ' The list is loaded only after Label4 holds clienteId, so it reads this customer's
        ' contacts.
        lista.refreshContactos()
        lista.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        lista.Dispose()
    End Sub

End Class
