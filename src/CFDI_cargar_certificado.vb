''' <summary>
''' Registers the company's seal certificate (CSD): the certificate (.cer), its private key (.key)
''' and the key's password go to empresa.sello_*, where the seal reads them. The key must open
''' with the password and belong to the certificate; the number and validity are read from the
''' certificate.
''' </summary>
Public Class CFDI_cargar_certificado

    Private Sub CFDI_cargar_certificado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Label4.Text = ""
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        TextBox1.Text = seleccionar("Certificado (*.cer)|*.cer|Todos los archivos (*.*)|*.*", "Seleccione el archivo del certificado", TextBox1.Text)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox2.Text = seleccionar("Llave privada (*.key)|*.key|Todos los archivos (*.*)|*.*", "Seleccione el archivo de la llave privada", TextBox2.Text)
    End Sub

    Private Function seleccionar(ByVal filtro As String, ByVal titulo As String, ByVal actual As String) As String
        OpenFileDialog1.Filter = filtro
        OpenFileDialog1.Title = titulo
        OpenFileDialog1.Multiselect = False
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then Return OpenFileDialog1.FileName
        Return actual
    End Function

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim cer(), llave() As Byte
        Dim certificado As System.Security.Cryptography.X509Certificates.X509Certificate2
        Try
            cer = System.IO.File.ReadAllBytes(TextBox1.Text)
            certificado = New System.Security.Cryptography.X509Certificates.X509Certificate2(cer)
        Catch ex As Exception
            MsgBox("No es posible leer el certificado, seleccione el archivo .cer que le entregó el SAT.", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End Try

        ' The key opens only with its password; a wrong password gives no key.
        Dim llavepriv As System.Security.Cryptography.RSACryptoServiceProvider = Nothing
        Try
            llave = System.IO.File.ReadAllBytes(TextBox2.Text)
            Dim ss As New System.Security.SecureString
            For Each c As Char In TextBox3.Text.ToCharArray
                ss.AppendChar(c)
            Next
            llavepriv = JavaScience.opensslkey.DecodeEncryptedPrivateKeyInfo(llave, ss)
        Catch ex As Exception
            llavepriv = Nothing
        End Try
        If llavepriv Is Nothing Then
            MsgBox("No es posible abrir la llave privada, revise el archivo .key y la contraseña.", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If

        ' The key belongs to the certificate when both hold the same modulus.
        Dim publica As System.Security.Cryptography.RSA = certificado.PublicKey.Key
        If Convert.ToBase64String(publica.ExportParameters(False).Modulus) <> Convert.ToBase64String(llavepriv.ExportParameters(False).Modulus) Then
            MsgBox("La llave privada no corresponde al certificado.", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If

        ' The SAT certificate number is the serial number read as text: each byte is a digit.
        Dim numero As String = ""
        Dim serie As String = certificado.SerialNumber
        For i As Integer = 0 To serie.Length - 2 Step 2
            numero &= Chr(Convert.ToInt32(serie.Substring(i, 2), 16))
        Next

        Try
            General.empresa.sello_cer = cer
            General.empresa.sello_cer_txt = Convert.ToBase64String(cer)
            General.empresa.sello_key = llave
            General.empresa.sello_pwd = TextBox3.Text
            General.empresa.sello_numero = numero
            General.empresa.sello_desde = certificado.NotBefore
            General.empresa.sello_hasta = certificado.NotAfter
            Label4.Text = "# de certificado: " & numero & vbCrLf & "Vigente del " & Format(certificado.NotBefore, "dd-MMM-yyyy") & " al " & Format(certificado.NotAfter, "dd-MMM-yyyy")
            MsgBox("Certificado registrado: " & numero & ".", MsgBoxStyle.Information, nombrePrograma)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            errorLocal("Se generó un error al registrar el certificado, revise su conexión a la base de datos.", ex)
        End Try
    End Sub
End Class
