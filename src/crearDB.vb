Imports MySql.Data.MySqlClient

Public Class crearDB

    'Crea la base de datos de una empresa nueva.

    Public Sub cargar()
        TextBox1.Text = "localhost"
        TextBox2.Text = "3306"
        TextBox3.Text = "" : TextBox4.Text = "" : TextBox5.Text = "" : TextBox6.Text = "" : TextBox7.Text = ""
        TextBox8.Text = My.Computer.Name
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Creates the database on the server from the schema the program carries (schema.sql), adds
    ''' the company's connection entry after the last one, as "Agregar conexión" does, and its first
    ''' station; the main window then lists the company and its station.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim conexion As String
        Dim cnn As MySqlConnection = Nothing

        Try
            conexion = "server=" & Trim(TextBox1.Text) & ";user id=" & Trim(TextBox3.Text) & ";password=" & TextBox4.Text & ";persist security info=false"
            cnn = New MySqlConnection(conexion & ";port=" & Trim(TextBox2.Text))
            cnn.Open()
            ' A database name can't go as a parameter: it goes quoted as a name.
            Call New MySqlCommand("CREATE DATABASE `" & Replace(Trim(TextBox5.Text), "`", "``") & "` DEFAULT CHARACTER SET utf8 COLLATE utf8_spanish_ci", cnn).ExecuteNonQuery()
            cnn.ChangeDatabase(Trim(TextBox5.Text))
            Call New MySqlCommand(New IO.StreamReader(GetType(crearDB).Assembly.GetManifestResourceStream("schema.sql")).ReadToEnd, cnn).ExecuteNonQuery()
            cnn.Close()

            maxEmpresas += 1
            matEmpresas(maxEmpresas) = conexion & ";database=" & Trim(TextBox5.Text) & ";port=" & Trim(TextBox2.Text) & ";rfc=" & Trim(TextBox7.Text) & ";empresa=" & Trim(TextBox6.Text)
            guardarEmpresas()
            If conectarDB(maxEmpresas) Then agregarEstacion(TextBox8.Text)
            ' The login connects the company anew.
            cadenaActualConexion = ""

            ' With no company before, the list held only "No Configurada".
            If maxEmpresas = 1 Then CFDi_Principal.ComboBox1.Items.Clear()
            CFDi_Principal.ComboBox1.Items.Add(New ListItemData(Trim(TextBox6.Text), maxEmpresas))
            CFDi_Principal.ComboBox1.SelectedIndex = CFDi_Principal.ComboBox1.Items.Count - 1

            MsgBox("La empresa se ha creado con éxito, puede iniciar sesión con el usuario Administrador.", MsgBoxStyle.Information, nombrePrograma)
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            errorLocal("No fué posible crear la base de datos de la empresa, revise los datos del servidor y que no exista ya una base de datos con ese nombre.", ex)
            If Not cnn Is Nothing Then cnn.Close()
        End Try
    End Sub
End Class
