Imports MySql.Data.MySqlClient

''' <summary>
''' The owning customer is set by agregar from the caller or by cargar from the row, and it is
''' written back on every save, so a contact stays with its customer.
''' </summary>
Public Class Contactos

    'Contacto de un cliente (clienteId 0 = contacto interno): quién recibe el PDF y el XML.

    Private contactoId As Integer
    Private clienteId As Integer

    Public Function agregar(ByVal idCliente As Integer) As Boolean
        ' contactoId 0 makes Button1 insert a new row.
        contactoId = 0
        clienteId = idCliente
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        ' A new contact receives both the PDF and the XML unless unchecked.
        CheckBox1.Checked = True
        CheckBox2.Checked = True
        Return abrir(True) = Windows.Forms.DialogResult.OK
    End Function

    Public Function editar(ByVal id As Integer) As Boolean
        If Not cargar(id) Then Return False
        Return abrir(True) = Windows.Forms.DialogResult.OK
    End Function

    Public Sub mostrar(ByVal id As Integer)
        If cargar(id) Then abrir(False)
    End Sub

    ''' <summary>
    ''' A disabled GroupBox1 and a hidden Button1 give the read-only view that mostrar uses.
    ''' </summary>
    Private Function abrir(ByVal editable As Boolean) As DialogResult
        GroupBox1.Enabled = editable
        Button1.Visible = editable
        Return ShowDialog()
    End Function

    Private Function cargar(ByVal id As Integer) As Boolean
        On Error GoTo error1
        ' Rows(0) raises an error when no contact has this Id; On Error sends it to error1, so
        ' cargar returns False and the dialog never opens.
        Dim rw As DataRow = MySqlHelper.ExecuteDataset(ipcfdDB, "SELECT * FROM contactoscliente WHERE Id = @id", New MySqlParameter("@id", id)).Tables(0).Rows(0)
        contactoId = id
        ' The owner comes from the stored row, so an edited contact is saved under the same
        ' customer.
        clienteId = CInt(rw("clienteId"))
        TextBox1.Text = rw("nombre").ToString
        TextBox2.Text = rw("apellidos").ToString
        TextBox3.Text = rw("correo").ToString
        ' The stored flags, written as 1 or 0 by Button1, become the check boxes.
        CheckBox1.Checked = CBool(rw("enviarCorreo"))
        CheckBox2.Checked = CBool(rw("enviarXML"))
        ' Returning here keeps a successful load from reaching error1.
        Return True
error1:
        errorLocal("Se generó un error al leer el registro del contacto.", Err.GetException)
        Return False
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo error1

        ' Only the name and the email are required; the surname may be left empty.
        If Trim(TextBox1.Text) = "" Or Trim(TextBox3.Text) = "" Then
            MsgBox("El nombre y el correo electrónico del contacto son datos requeridos.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        Dim campos As String = "contactoscliente SET clienteId = @cli, nombre = @n, apellidos = @a, correo = @c, enviarCorreo = @pdf, enviarXML = @xml"
        ' The check boxes are stored as 1 or 0, which cargar reads back with CBool.
        Dim valores() As MySqlParameter = {New MySqlParameter("@cli", clienteId), New MySqlParameter("@n", Trim(TextBox1.Text)), New MySqlParameter("@a", Trim(TextBox2.Text)), New MySqlParameter("@c", Trim(TextBox3.Text)), New MySqlParameter("@pdf", If(CheckBox1.Checked, 1, 0)), New MySqlParameter("@xml", If(CheckBox2.Checked, 1, 0)), New MySqlParameter("@id", contactoId)}
        ' Id 0 inserts; otherwise the row with contactoId is updated, with its customer rewritten
        ' to the same value.
        If contactoId = 0 Then
            MySqlHelper.ExecuteNonQuery(ipcfdDB, "INSERT INTO " & campos, valores)
        Else
            MySqlHelper.ExecuteNonQuery(ipcfdDB, "UPDATE " & campos & " WHERE Id = @id", valores)
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' Leaving here keeps the success path from falling into error1.
        Exit Sub

error1:
        errorLocal("Se generó un error al tratar de guardar el registro del contacto, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

End Class
