''' <summary>
''' Editor of one row of dbcertificados: number, RFC, state, validity, and the path and password of
''' the private key (read by sellar_old). agregar and editar return True when the row was written.
''' </summary>
Public Class CFDi_modCertificados

    ' 0 while adding a new certificate.
    Private Id As Integer

    ''' <summary>
    ''' Id 0 makes Button7 write an INSERT. The RFC starts as dbRFC, the state as NoValidado, and
    ''' the validity runs from today to the same day two years later.
    ''' </summary>
    Public Function agregar() As Boolean
        Id = 0
        preparar()
        TextBox1.Text = ""
        TextBox2.Text = dbRFC
        ' The match works because preparar fills the combo with the enum values themselves, not
        ' their texts.
        ComboBox1.SelectedItem = EvroTo.EstadosCertificados.NoValidado
        DateTimePicker1.Value = Today
        DateTimePicker2.Value = Today.AddYears(2)
        TextBox3.Text = ""
        TextBox4.Text = ""
        habilitar(True)
        Return ShowDialog() = Windows.Forms.DialogResult.OK
    End Function

    ''' <summary>
    ''' The parameter Id hides the field; cargar copies it into the field, so the save runs an
    ''' UPDATE on that row.
    ''' </summary>
    Public Function editar(ByVal Id As Integer) As Boolean
        cargar(Id)
        habilitar(True)
        Return ShowDialog() = Windows.Forms.DialogResult.OK
    End Function

    ''' <summary>
    ''' Same load as editar, but habilitar(False) locks the fields and the result is ignored.
    ''' </summary>
    Public Sub mostrar(ByVal Id As Integer)
        cargar(Id)
        habilitar(False)
        ShowDialog()
    End Sub

    Private Sub preparar()
        ComboBox1.Items.Clear()
        ' The items are the enum values, so the combo shows their names, and CInt on SelectedItem
        ' gives back the number.
        For Each estado As EvroTo.EstadosCertificados In [Enum].GetValues(GetType(EvroTo.EstadosCertificados))
            ComboBox1.Items.Add(estado)
        Next
    End Sub

    Private Sub cargar(ByVal num As Integer)
        Id = num
        preparar()
        Try
            ' num is an Integer, so the appended text is a number. When no row matches, the loop
            ' runs zero times and the fields keep what they held.
            Dim tabla As DataTable = crearTablaDatos("SELECT * FROM dbcertificados WHERE Id = " & num.ToString)
            For Each r As DataRow In tabla.Rows
                TextBox1.Text = obtenerTextoDB(r("numero"))
                TextBox2.Text = obtenerTextoDB(r("rfc"))
                ' The stored integer is cast back to the enum so that it matches an item of the
                ' combo.
                ComboBox1.SelectedItem = CType(obtenerEnteroDB(r("estado")), EvroTo.EstadosCertificados)
                ' CDate raises on a value that is not a date, and the Catch reports it with the
                ' fields only partly loaded.
                DateTimePicker1.Value = CDate(r("desde"))
                DateTimePicker2.Value = CDate(r("hasta"))
                TextBox3.Text = obtenerTextoDB(r("rutaLlave"))
                TextBox4.Text = obtenerTextoDB(r("contrasena"))
            Next
            tabla.Dispose()
        Catch ex As Exception
            errorLocal("Se generó un error al leer el registro del certificado.", ex)
        End Try
    End Sub

    ' Show opens the same fields read-only and without the Aceptar button.
    Private Sub habilitar(ByVal editable As Boolean)
        ' Button1 is the key file picker, so read-only mode also blocks choosing a key.
        For Each control As Control In New Control() {TextBox1, TextBox2, ComboBox1, DateTimePicker1, DateTimePicker2, TextBox3, Button1, TextBox4}
            control.Enabled = editable
        Next
        Button7.Visible = editable
        ' IIf returns Object, which is converted to the button text.
        Button6.Text = IIf(editable, "Cancelar", "Cerrar")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OpenFileDialog1.Filter = "Llave privada (*.key)|*.key|Todos los archivos (*.*)|*.*"
        OpenFileDialog1.Title = "Seleccione el archivo de la llave privada"
        OpenFileDialog1.Multiselect = False
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then TextBox3.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If Trim(TextBox1.Text) = "" Then
            MsgBox("Escriba el número del certificado.", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If
        Try
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("", ipcfdDB)
            ' One statement for both cases: MySQL accepts INSERT INTO … SET as well as UPDATE …
            ' SET, so Id 0 inserts and any other Id updates that row.
            cmd.CommandText = IIf(Id = 0, "INSERT INTO", "UPDATE") & " dbcertificados SET numero = ?numero, rfc = ?rfc, estado = ?estado, " & _
                "desde = ?desde, hasta = ?hasta, rutaLlave = ?rutaLlave, contrasena = ?contrasena" & IIf(Id = 0, "", " WHERE Id = ?Id")
            cmd.Parameters.AddWithValue("?numero", Trim(TextBox1.Text))
            cmd.Parameters.AddWithValue("?rfc", Trim(TextBox2.Text).ToUpper)
            ' CInt of the selected enum value stores its number, 0 to 4.
            cmd.Parameters.AddWithValue("?estado", CInt(ComboBox1.SelectedItem))
            cmd.Parameters.AddWithValue("?desde", DateTimePicker1.Value)
            cmd.Parameters.AddWithValue("?hasta", DateTimePicker2.Value)
            cmd.Parameters.AddWithValue("?rutaLlave", TextBox3.Text)
            cmd.Parameters.AddWithValue("?contrasena", TextBox4.Text)
            ' ?Id is added in both cases; only the UPDATE text uses it.
            cmd.Parameters.AddWithValue("?Id", Id)
            cmd.ExecuteNonQuery()
            ' OK closes the dialog, so agregar and editar return True only after the statement has
            ' run.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            errorLocal("Se generó un error al tratar de grabar el registro del certificado, revise la información y que la base de datos esté disponible.", ex)
        End Try
    End Sub
End Class

Namespace EvroTo
    ''' <summary>
    ''' State of a row of dbcertificados. cfdi_valida_cers writes 1 for a certificate of the
    ''' company's RFC and 3 for any other, and leaves 4 alone.
    ''' </summary>
    Public Enum EstadosCertificados
        ''' <summary>
        ''' These numbers are what the estado column stores, so renumbering them would change the
        ''' meaning of existing rows.
        ''' </summary>
        Revocado = 0
        Activo = 1
        NoValidado = 2
        Invalido = 3
        Prueba = 4
    End Enum
End Namespace
