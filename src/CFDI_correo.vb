''' <summary>
''' Edits the branch's outgoing-mail settings and sends a test message with them. On load, mostrar
''' copies each setting from General.empresa.Sucursal into the controls, and Button7 writes the
''' edited values back to the same fields and sets the dialog result to OK. Button12 sends a test
''' message through either a fixed host (when CheckBox1 is checked) or the host, port, credentials,
''' SSL flag and timeout typed into the form. TrackBar1 counts ten-second steps: Label41 shows them
''' as minutes and seconds, and they also set the SMTP timeout.
''' </summary>
Public Class CFDI_correo

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click

        ' Trimming writes back into the boxes, so the trimmed values are also what Button7 later
        ' saves.
        TextBox12.Text = Trim(TextBox12.Text)
        TextBox13.Text = Trim(TextBox13.Text)
        TextBox14.Text = Trim(TextBox14.Text)

        Try
            ' Checked path uses only the fixed host with the client's default port, with no
            ' credentials or timeout taken from the form.
            If CheckBox1.Checked = True Then
                Dim YourMailMessage As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage()
                Dim TestMailMessage As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage()
                'Set the properties for the mail message
                TestMailMessage.To.Add(TextBox12.Text)
                ' Sender and recipient are the same address, so the test arrives in the configured
                ' account's own inbox.
                TestMailMessage.From = New System.Net.Mail.MailAddress(TextBox12.Text, TextBox11.Text)
                TestMailMessage.Subject = TextBox17.Text

                TestMailMessage.Body = TextBox18.Text

                ' Only this path marks the body as HTML; the other path sends it as plain text by
                ' default.
                TestMailMessage.IsBodyHtml = True
                TestMailMessage.Priority = System.Net.Mail.MailPriority.Normal
                'Create new Smtp Client
                Dim smtpMail As New System.Net.Mail.SmtpClient()
                'Identify the mail server from which you want to send your mail.
                smtpMail.Host = "mail.cantv.net"
                smtpMail.Send(TestMailMessage)
                TestMailMessage.Dispose()
                TestMailMessage = Nothing
                MsgBox("El correo electrónico de prueba ha sido enviado a la dirección electrónica: " & TextBox12.Text & ", revise la información del mensaje en la bandeja de entrada.", MsgBoxStyle.Information)
            Else
                Using smtpMail As New System.Net.Mail.SmtpClient()
                smtpMail.Host = TextBox13.Text
                ' Each trackbar step is 10 seconds, so a value of 14 gives a timeout of 140000 ms,
                ' matching the "2 minutos 20 segundos" label.
                smtpMail.Timeout = TrackBar1.Value * 10000
                ' CInt throws on an empty or non-numeric port, and the outer Catch reports it.
                smtpMail.Port = CInt(TextBox16.Text)
                smtpMail.Credentials = New System.Net.NetworkCredential(TextBox14.Text, TextBox15.Text)
                smtpMail.EnableSsl = CheckBox6.Checked
                Dim TestMailMessage As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage()
                ' Finally disposes the message even when Send fails; the exception then reaches
                ' the outer Catch.
                Try
                TestMailMessage.To.Add(TextBox12.Text)
                TestMailMessage.From = New System.Net.Mail.MailAddress(TextBox12.Text, TextBox11.Text)
                TestMailMessage.Subject = TextBox17.Text
                TestMailMessage.Body = TextBox18.Text
                smtpMail.Send(TestMailMessage)
                Finally
                TestMailMessage.Dispose()
                End Try
                TestMailMessage = Nothing

                MsgBox("El correo electrónico de prueba ha sido enviado a la dirección electrónica: " & TextBox12.Text & ", revise la información del mensaje en la bandeja de entrada.", MsgBoxStyle.Information)
                End Using
            End If
        Catch ex As Exception
            General.errorLocal("Error al enviar el correo electrónico, revise la configuración.", ex)
        End Try

    End Sub

    Private Sub CFDI_correo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mostrar()
    End Sub
    Private Sub mostrar()
        TextBox11.Text = General.empresa.Sucursal.mailFromDisplay
        TextBox12.Text = General.empresa.Sucursal.mailFrom
        TextBox13.Text = General.empresa.Sucursal.mailServer
        TextBox14.Text = General.empresa.Sucursal.mailUsuario
        TextBox15.Text = General.empresa.Sucursal.mailPassword
        TextBox16.Text = General.empresa.Sucursal.mailPuerto
        TrackBar1.Value = General.empresa.Sucursal.mailEspera
        ' Value \ 6 gives whole minutes and Value Mod 6 the remaining ten-second steps, e.g. 14
        ' gives 2 minutes and 20 seconds.
        Label41.Text = (TrackBar1.Value \ 6).ToString & " minutos " & ((TrackBar1.Value Mod 6) * 10).ToString & " segundos"
        TextBox17.Text = General.empresa.Sucursal.mailSubject
        TextBox18.Text = General.empresa.Sucursal.mailBody
        CheckBox6.Checked = General.empresa.Sucursal.mailAutenticacion
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        Label41.Text = (TrackBar1.Value \ 6).ToString & " minutos " & ((TrackBar1.Value Mod 6) * 10).ToString & " segundos"
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            TextBox12.Text = Trim(TextBox12.Text)
            TextBox13.Text = Trim(TextBox13.Text)
            TextBox14.Text = Trim(TextBox14.Text)

            Me.DialogResult = Windows.Forms.DialogResult.OK

            General.empresa.Sucursal.mailFromDisplay = TextBox11.Text
            General.empresa.Sucursal.mailFrom = TextBox12.Text
            General.empresa.Sucursal.mailServer = TextBox13.Text
            General.empresa.Sucursal.mailUsuario = TextBox14.Text
            General.empresa.Sucursal.mailPassword = TextBox15.Text
            ' The port is stored as the raw text and is only converted with CInt when a test is
            ' sent.
            General.empresa.Sucursal.mailPuerto = TextBox16.Text
            General.empresa.Sucursal.mailEspera = TrackBar1.Value
            General.empresa.Sucursal.mailSubject = TextBox17.Text
            General.empresa.Sucursal.mailBody = TextBox18.Text
            General.empresa.Sucursal.mailAutenticacion = CheckBox6.Checked
        Catch ex As Exception
            MsgBox("Existe un error al grabar la información, revise la conexión a la base de datos.", MsgBoxStyle.Exclamation, General.nombrePrograma)
        End Try

    End Sub
End Class
