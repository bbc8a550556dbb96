' Signs a text string with the company's RSA private key, checks the local certificate and folio
' list files against the company and branch settings, and sends invoice and cancellation e-mail.
' actualizarCertificados downloads cer.txt and fol.txt into the folder named by
' dirRutaCertificados. valida_cers, valida_fols and valida_fols2 read those same files, so the
' files must be downloaded before validation can succeed. validaFolios and validaFolios2 only
' consult flags and ranges already loaded on the branch object. The obtener* functions build
' recipient strings of "nombre apellidos<correo>;" entries, which enviarCorreo splits on ';'
' before queuing the message asynchronously; correo_enviado disposes the message and client once
' the send completes.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Net.Mail

Partial Module OP_CFD
    ''' <summary>
    ''' Flattens text onto one line: every pipe, tab, vertical tab, form feed and line break becomes
    ''' a space, the ends are trimmed, and runs of spaces collapse to one, so the result never
    ''' contains a | character.
    ''' </summary>
    Private Function texto_co(ByVal cadena As String) As String
        cadena = cadena.Replace("|", " ")
        cadena = cadena.Replace(vbTab, " ")
        cadena = cadena.Replace(vbVerticalTab, " ")
        ' vbCrLf is replaced before vbCr and vbLf, so a CRLF pair becomes one space rather than
        ' two.
        cadena = cadena.Replace(vbCrLf, " ")
        cadena = cadena.Replace(vbCr, " ")
        cadena = cadena.Replace(vbLf, " ")
        cadena = cadena.Replace(vbFormFeed, " ")
        cadena = Trim(cadena)
        Dim a As Integer = 50000
        ' Repeats the double-space replacement until the length stops changing, and does nothing
        ' for an empty string. Example: "a |" & vbCrLf & " b" becomes "a    b" (length 6), then "a
        ' b" (4), then "a b" (3); the next pass leaves 3, so the loop ends.
        While a <> cadena.Length And cadena.Length > 0
            a = cadena.Length
            cadena = cadena.Replace("  ", " ")
        End While
        Return cadena
    End Function

    ''' <summary>
    ''' Loads the encrypted private key bytes and password stored on General.empresa, signs the
    ''' UTF-8 bytes of cadena_o with RSA and SHA-1, and returns the signature in Base64. Any failure
    ''' returns an empty string instead of throwing.
    ''' </summary>
    Public Function sellar(ByVal cadena_o As String, ByVal certificadoNum As String) As String
        Try
            ' cadenaError is set before any work, so a caller that receives "" can report this
            ' message.
            cadenaError = "El registro del certificado puede estar corrupto, registre nuevamente un certificado válido."

            Dim llave As Byte() = General.empresa.sello_key
            Dim contrasena As String = General.empresa.sello_pwd
            Dim ss As New System.Security.SecureString
            ss.Clear()
            ' The password is copied character by character into a SecureString because
            ' DecodeEncryptedPrivateKeyInfo takes the password in that form.
            For Each c As Char In contrasena.ToCharArray
                ss.AppendChar(c)
            Next

            Dim llavepriv As System.Security.Cryptography.RSACryptoServiceProvider
            llavepriv = JavaScience.opensslkey.DecodeEncryptedPrivateKeyInfo(llave, ss)

            ' A decoded key with size 0 is treated as unusable, giving the same empty result as an
            ' exception.
            If llavepriv.KeySize = 0 Then
                Return ""
            End If

            Dim rsaprov As New System.Security.Cryptography.SHA1CryptoServiceProvider
            ' RSACryptoServiceProvider.SignData hashes the bytes with the given SHA-1 provider and
            ' produces a PKCS#1 v1.5 signature.
            Dim bSignature As Byte() = llavepriv.SignData(System.Text.Encoding.UTF8.GetBytes(cadena_o), rsaprov)

            Dim str As String = Convert.ToBase64String(bSignature)

            Return str
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Earlier signing path: it looks up the certificate row by number, reads the key file from the
    ''' path stored in rutaLlave, and signs the same way as sellar. It disposes the DataTable on
    ''' every exit path.
    ''' </summary>
    Public Function sellar_old(ByVal cadena_o As String, ByVal certificadoNum As String) As String
        ' Quotes are doubled to keep the number inside the SQL literal. Because LIKE is used, a %
        ' or _ in certificadoNum acts as a wildcard.
        Dim certificados As DataTable = crearTablaDatos("SELECT * FROM dbcertificados WHERE numero LIKE '" & Replace(certificadoNum, "'", "''") & "'")

        Dim str As String
        Try
            cadenaError = "No es posible encontrar la ruta del archivo de llave privada .key"
            ' Only the first matching row is used, since every path inside the loop returns.
            For Each filas As DataRow In certificados.Rows
                Dim byteArchivo As Byte()
                byteArchivo = System.IO.File.ReadAllBytes(filas.Item("rutaLlave").ToString)

                Dim contrasena As String = filas.Item("contrasena").ToString

                Dim ss As New System.Security.SecureString
                ss.Clear()
                For Each c As Char In contrasena.ToCharArray
                    ss.AppendChar(c)
                Next

                Dim llavepriv As System.Security.Cryptography.RSACryptoServiceProvider
                llavepriv = JavaScience.opensslkey.DecodeEncryptedPrivateKeyInfo(byteArchivo, ss)

                If llavepriv.KeySize = 0 Then
                    certificados.Dispose()
                    certificados = Nothing
                    Return ""
                End If

                Dim rsaprov As New System.Security.Cryptography.SHA1CryptoServiceProvider
                Dim bSignature As Byte() = llavepriv.SignData(System.Text.Encoding.UTF8.GetBytes(cadena_o), rsaprov)

                str = Convert.ToBase64String(bSignature)

                certificados.Dispose()
                certificados = Nothing
                Return str
            Next

            ' No matching certificate row yields an empty string.
            certificados.Dispose()
            certificados = Nothing
            Return ""
        Catch ex As Exception
            certificados.Dispose()
            certificados = Nothing
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Reads cer.txt, keeps lines containing the company RFC, and returns True only when a line
    ''' with the company's certificate number has status A, passes the date checks, and the stored
    ''' validity window includes the current moment.
    ''' </summary>
    Public Function valida_cers() As Boolean
        Dim cer As New System.IO.StreamReader(obtenervalorsistema("dirRutaCertificados") & "cer.txt")

        Dim rfc As String = empresa.rfc.ToUpper
        ' The first line is read and discarded before the loop, so it is never checked for the
        ' RFC.
        Dim a As String = cer.ReadLine

        Dim num_a As Integer = 50
        ' The array spans indexes 0 to 50 in each direction, and row 0 and column 0 are never
        ' filled. A 51st matching line raises an out-of-range exception, which the Finally lets
        ' propagate after the reader is closed.
        Dim listado_certificados(num_a, 5)
        Dim num_certificados As Integer = 0

        Try
        While cer.EndOfStream = False
            a = cer.ReadLine
            ' Contains is a substring test, so the RFC can appear anywhere in the line.
            If a.Contains(rfc) = True Then
                num_certificados = num_certificados + 1
                listado_certificados(num_certificados, 1) = GetSubStr(a, "|", 4)
                ' Fixed columns: characters 0 to 19 are the certificate number, 21 to 39 and 41 to
                ' 59 are the two dates, and positions 20 and 40 are skipped.
                listado_certificados(num_certificados, 2) = a.Substring(0, 20)
                listado_certificados(num_certificados, 3) = a.Substring(21, 19)
                listado_certificados(num_certificados, 4) = a.Substring(41, 19)
                listado_certificados(num_certificados, 5) = GetSubStr(a, "|", 5)
            End If
        End While
        Finally
        cer.Close()
        cer.Dispose()
        End Try

        ' 3 means "no decision". Each matching row may overwrite the value, so the last qualifying
        ' line wins; for example, an R line after an A line turns the result back to False.
        Dim sel_cer As Integer = 3
        For i As Integer = 1 To num_certificados
            If listado_certificados(i, 2).ToString.ToUpper = empresa.sello_numero.ToString.ToUpper Then
                ' CDate parses both date columns with the current culture, so a value it cannot
                ' parse throws out of the function.
                If CDate(listado_certificados(i, 3)) >= empresa.sello_desde And CDate(listado_certificados(i, 4)) >= empresa.sello_hasta Then
                    If listado_certificados(i, 5).ToString.ToUpper = "R" Then
                        sel_cer = 0
                    ElseIf listado_certificados(i, 5).ToString.ToUpper = "A" And empresa.sello_desde < Now And empresa.sello_hasta > Now Then
                        sel_cer = 1
                    End If
                End If
            End If
        Next

        If sel_cer = 1 Then
            'certificado valido
            Return True
        Else
            'no existe el certificado
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True when any line of fol.txt containing the company RFC matches all five configured
    ''' fields of the branch's main folio range: approval number, approval year, serie, first folio
    ''' and last folio.
    ''' </summary>
    Public Function valida_fols() As Boolean
        ' Any error, including a missing file or more than 50 matching lines, jumps to hubo_error
        ' and yields False. The success path returns before reaching that label.
        On Error GoTo hubo_error
        Dim fols As New System.IO.StreamReader(obtenervalorsistema("dirRutaCertificados") & "fol.txt")
        Dim rfc As String = empresa.rfc.ToUpper
        ' The first line is skipped, as in valida_cers.
        Dim a As String = fols.ReadLine

        Dim num_a As Integer = 50
        Dim listado_folios(num_a, 6)
        Dim num_folios As Integer = 0

        While fols.EndOfStream = False
            a = fols.ReadLine
            If a.Contains(rfc) = True Then
                num_folios = num_folios + 1
                listado_folios(num_folios, 1) = GetSubStr(a, "|", 1)
                listado_folios(num_folios, 2) = GetSubStr(a, "|", 2)
                listado_folios(num_folios, 3) = GetSubStr(a, "|", 3)
                listado_folios(num_folios, 4) = GetSubStr(a, "|", 4)
                ' An empty serie field is stored as "VACIO", so it matches only when the
                ' upper-cased configured serie is "VACIO".
                If listado_folios(num_folios, 4).ToString = "" Then
                    listado_folios(num_folios, 4) = "VACIO"
                End If
                listado_folios(num_folios, 5) = GetSubStr(a, "|", 5)
                listado_folios(num_folios, 6) = GetSubStr(a, "|", 6)
            End If
        End While
        fols.Close()
        fols.Dispose()

        Dim sel_folio As Integer = 3
        For i As Integer = 1 To num_folios
            ' The first and last folio fields are upper-cased, but the configured values are
            ' compared as plain ToString. Numeric text matches either way.
            If listado_folios(i, 2).ToString.ToUpper = empresa.Sucursal.cfd_noAprobacion.ToString.ToUpper And listado_folios(i, 3).ToString.ToUpper = empresa.Sucursal.cfd_anoAprobacion.ToString.ToUpper _
            And listado_folios(i, 4).ToString.ToUpper = empresa.sucursal_fiscal.serie.ToUpper And listado_folios(i, 5).ToString.ToUpper = empresa.Sucursal.cfd_inicial.ToString _
            And listado_folios(i, 6).ToString.ToUpper = empresa.Sucursal.cfd_final.ToString Then
                sel_folio = 1
            End If
        Next

        If sel_folio = 1 Then
            'folio valido
            Return True
        Else
            'no existe el folio
            Return False
        End If

' The error handler switches to Resume Next so that disposing a possibly half-built reader cannot
' raise a second error.
hubo_error:
        On Error Resume Next
        If fols IsNot Nothing Then fols.Dispose()
        Return False
    End Function

    ''' <summary>
    ''' Same check as valida_fols, but against the second range (the cfd2_* fields) and the serieNC
    ''' serie.
    ''' </summary>
    Public Function valida_fols2() As Boolean
        On Error GoTo hubo_error
        Dim fols As New System.IO.StreamReader(obtenervalorsistema("dirRutaCertificados") & "fol.txt")
        Dim rfc As String = empresa.rfc.ToUpper
        Dim a As String = fols.ReadLine

        Dim num_a As Integer = 50
        Dim listado_folios(num_a, 6)
        Dim num_folios As Integer = 0

        While fols.EndOfStream = False
            a = fols.ReadLine
            If a.Contains(rfc) = True Then
                num_folios = num_folios + 1
                listado_folios(num_folios, 1) = GetSubStr(a, "|", 1)
                listado_folios(num_folios, 2) = GetSubStr(a, "|", 2)
                listado_folios(num_folios, 3) = GetSubStr(a, "|", 3)
                listado_folios(num_folios, 4) = GetSubStr(a, "|", 4)
                If listado_folios(num_folios, 4).ToString = "" Then
                    listado_folios(num_folios, 4) = "VACIO"
                End If
                listado_folios(num_folios, 5) = GetSubStr(a, "|", 5)
                listado_folios(num_folios, 6) = GetSubStr(a, "|", 6)
            End If
        End While
        fols.Close()
        fols.Dispose()

        Dim sel_folio As Integer = 3
        For i As Integer = 1 To num_folios
            If listado_folios(i, 2).ToString.ToUpper = empresa.Sucursal.cfd2_noAprobacion.ToString.ToUpper And listado_folios(i, 3).ToString.ToUpper = empresa.Sucursal.cfd2_anoAprobacion.ToString.ToUpper _
            And listado_folios(i, 4).ToString.ToUpper = empresa.Sucursal.serieNC.ToUpper And listado_folios(i, 5).ToString.ToUpper = empresa.Sucursal.cfd2_inicial.ToString _
            And listado_folios(i, 6).ToString.ToUpper = empresa.Sucursal.cfd2_final.ToString Then
                sel_folio = 1
            End If
        Next

        If sel_folio = 1 Then
            'folio valido
            Return True
        Else
            'no existe el folio
            Return False
        End If

hubo_error:
        On Error Resume Next
        If fols IsNot Nothing Then fols.Dispose()
        Return False
    End Function

    ''' <summary>
    ''' Overwrites the local cer.txt and fol.txt with fresh copies from the configured sources, then
    ''' returns the branch's validar_cfd result. Any download error returns False without
    ''' validating.
    ''' </summary>
    Public Function actualizarCertificados() As Boolean
        Try
            Dim rutaCert As String = obtenervalorsistema("dirCertificados")
            Dim rutaFol As String = obtenervalorsistema("dirFolios")
            Dim rutaLocal As String = obtenervalorsistema("dirRutaCertificados")
            ' Arguments: empty user name and password, show a progress dialog, 10000 ms timeout,
            ' and overwrite any existing file.
            My.Computer.Network.DownloadFile(rutaCert, rutaLocal & "cer.txt", "", "", True, 10000, True)
            My.Computer.Network.DownloadFile(rutaFol, rutaLocal & "fol.txt", "", "", True, 10000, True)
            ' Runs only after both downloads succeed, so validation sees the new files.
            Return General.empresa.Sucursal.validar_cfd()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Accepts a folio only when the branch's main range is marked valid and the folio lies within
    ''' the inclusive bounds. With cfd_inicial 1 and cfd_final 100, folio 100 passes and folio 101
    ''' fails.
    ''' </summary>
    Public Function validaFolios(ByVal serie As String, ByVal folio As Integer, ByVal prueba As Boolean, ByVal fecha As Date) As Boolean
        On Error GoTo hubo_error
        If General.empresa.Sucursal.cfd_valido = False Then
            Return False
        End If
        If folio < General.empresa.Sucursal.cfd_inicial Or folio > General.empresa.Sucursal.cfd_final Then
            Return False
        End If

        Return True
hubo_error:
        Return False
    End Function

    ''' <summary>
    ''' Same inclusive range check as validaFolios, applied to the cfd2 range and its validity flag.
    ''' </summary>
    Public Function validaFolios2(ByVal serie As String, ByVal folio As Integer, ByVal prueba As Boolean, ByVal fecha As Date) As Boolean
        On Error GoTo hubo_error
        If General.empresa.Sucursal.cfd2_valido = False Then
            Return False
        End If
        If folio < General.empresa.Sucursal.cfd2_inicial Or folio > General.empresa.Sucursal.cfd2_final Then
            Return False
        End If

        Return True
hubo_error:
        Return False
    End Function

    ''' <summary>
    ''' Builds a message from the branch mail settings, adds ';'-separated To and Bcc addresses plus
    ''' up to two attachments, and queues it with SendAsync. True means the message was queued, not
    ''' delivered. Errors are logged through errorLocal and return False.
    ''' </summary>
    Public Function enviarCorreo(ByVal archivo1 As String, ByVal archivo2 As String, ByVal destino As String, Optional ByVal cco As String = "", Optional ByVal subjectExtra As String = "") As Boolean
        Try
            Dim i As Integer
            Dim valor As String
            If destino = "" Then
                Return False
            End If
            Dim smtp As New SmtpClient
            smtp.Host = General.empresa.Sucursal.mailServer
            ' mailEspera is multiplied by 10000 to get milliseconds, so a value of 3 gives a 30000
            ' ms (30 s) timeout.
            smtp.Timeout = General.empresa.Sucursal.mailEspera * 10000
            smtp.Port = CInt(General.empresa.Sucursal.mailPuerto)
            smtp.Credentials = New System.Net.NetworkCredential(General.empresa.Sucursal.mailUsuario, General.empresa.Sucursal.mailPassword)
            smtp.EnableSsl = General.empresa.Sucursal.mailAutenticacion
            Dim correo As New MailMessage
            ' Each segment between semicolons becomes one MailAddress. A segment that MailAddress
            ' cannot parse throws a FormatException, which the Catch turns into False.
            For i = 1 To General.CountSubStr(destino, ";")
                valor = General.GetSubStr(destino, ";", i)
                correo.To.Add(New MailAddress(valor))
            Next
            If cco <> "" Then
                For i = 1 To General.CountSubStr(cco, ";")
                    valor = General.GetSubStr(cco, ";", i)
                    correo.Bcc.Add(New MailAddress(valor))
                Next
            End If
            If archivo1 <> "" Then
                correo.Attachments.Add(New Attachment(archivo1))
            End If
            If archivo2 <> "" Then
                correo.Attachments.Add(New Attachment(archivo2))
            End If
            correo.From = New MailAddress(General.empresa.Sucursal.mailFrom, General.empresa.Sucursal.mailFromDisplay)
            correo.Subject = General.empresa.Sucursal.mailSubject & subjectExtra
            correo.Body = General.empresa.Sucursal.mailBody
            ' The message is passed as the user state so correo_enviado can dispose it, and the
            ' attachment files it holds open, after the async send finishes.
            AddHandler smtp.SendCompleted, AddressOf correo_enviado
            smtp.SendAsync(correo, correo)
            Return True
        Catch ex As Exception
            errorLocal("Error al enviar el correo electrónico", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Cancellation variant: it takes server settings from module-level mail fields rather than the
    ''' branch object, uses a fixed subject prefix and body, and returns False on error without
    ''' logging.
    ''' </summary>
    Public Function enviarCorreoCancelacion(ByVal archivo1 As String, ByVal archivo2 As String, ByVal destino As String, Optional ByVal cco As String = "", Optional ByVal subjectExtra As String = "") As Boolean
        Try
            Dim i As Integer
            Dim valor As String
            If destino = "" Then Return False
            Dim smtp As New SmtpClient
            smtp.Host = mailServer
            smtp.Timeout = CInt(mailEspera) * 10000
            smtp.Port = CInt(mailPuerto)
            smtp.EnableSsl = mailAutenticacion
            smtp.Credentials = New System.Net.NetworkCredential(mailUsuario, mailPassword)
            Dim correo As New MailMessage
            For i = 1 To General.CountSubStr(destino, ";")
                valor = GetSubStr(destino, ";", i)
                correo.To.Add(New MailAddress(valor))
            Next
            If cco <> "" Then
                For i = 1 To General.CountSubStr(cco, ";")
                    valor = GetSubStr(cco, ";", i)
                    correo.Bcc.Add(New MailAddress(valor))
                Next
            End If
            If archivo1 <> "" Then
                correo.Attachments.Add(New Attachment(archivo1))
            End If
            If archivo2 <> "" Then
                correo.Attachments.Add(New Attachment(archivo2))
            End If
            correo.From = New MailAddress(mailFrom, mailFromDisplay)
            correo.Subject = "Aviso de cancelación de CFD " & subjectExtra
            correo.Body = " Estimado cliente, se le informa que en nuestro sistema, se ha cancelado un comprobante fiscal digital a su nombre, se adjunta el archivo correspondiente a la cacelación."
            AddHandler smtp.SendCompleted, AddressOf correo_enviado
            smtp.SendAsync(correo, correo)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs when SendAsync completes, successfully or not, and disposes both the message (with its
    ''' attachments) and the SmtpClient that sent it.
    ''' </summary>
    Private Sub correo_enviado(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        CType(e.UserState, MailMessage).Dispose()
        CType(sender, SmtpClient).Dispose()
    End Sub

    ''' <summary>
    ''' Collects recipients for invoice Id by joining contactoscliente to clientes and facturas,
    ''' then appends the contacts with clienteId = 0, which are added for every invoice.
    ''' </summary>
    Public Function obtenerDestinatarios(ByVal Id As Long, ByVal modo As Integer) As String
        Try
            Dim strQuery As String = ""
            ' modo picks the flag pair: 1 means enviarCorreo=1 and enviarXML=1, 2 means 1 and 0,
            ' and 3 means 0 and 1. Any other value leaves strQuery empty.
            Select Case modo
                Case 1
                    strQuery = "SELECT contactoscliente.correo, contactoscliente.nombre, contactoscliente.apellidos FROM contactoscliente, clientes, facturas WHERE contactoscliente.enviarCorreo = 1 and contactoscliente.enviarXML = 1 and contactoscliente.clienteId = clientes.Id and clientes.numcli = facturas.addNumcli and facturas.Id = " & Id
                Case 2
                    strQuery = "SELECT contactoscliente.correo, contactoscliente.nombre, contactoscliente.apellidos FROM contactoscliente, clientes, facturas WHERE contactoscliente.enviarCorreo = 1 and contactoscliente.enviarXML = 0 and contactoscliente.clienteId = clientes.Id and clientes.numcli = facturas.addNumcli and facturas.Id = " & Id
                Case 3
                    strQuery = "SELECT contactoscliente.correo, contactoscliente.nombre, contactoscliente.apellidos FROM contactoscliente, clientes, facturas WHERE contactoscliente.enviarCorreo = 0 and contactoscliente.enviarXML = 1 and contactoscliente.clienteId = clientes.Id and clientes.numcli = facturas.addNumcli and facturas.Id = " & Id
            End Select
            Dim contactos As DataTable = crearTablaDatos(strQuery)
            Dim contacto As DataRow
            Dim destinatarios As String = ""
            For Each contacto In contactos.Rows
                ' Each contact adds an entry of the form "nombre apellidos<correo>;", so the
                ' string always ends with a semicolon when it is not empty.
                destinatarios = destinatarios & contacto("nombre").ToString & " " & contacto("apellidos").ToString & "<" & contacto("correo").ToString & ">;"
            Next
            ' The second query uses the same flag pair as the first, so both parts of the list
            ' follow the same modo.
            Select Case modo
                Case 1
                    strQuery = "SELECT correo, nombre, apellidos FROM contactoscliente WHERE clienteId = 0 and enviarCorreo = 1 and enviarXML = 1"
                Case 2
                    strQuery = "SELECT correo, nombre, apellidos FROM contactoscliente WHERE clienteId = 0 and enviarCorreo = 1 and enviarXML = 0"
                Case 3
                    strQuery = "SELECT correo, nombre, apellidos FROM contactoscliente WHERE clienteId = 0 and enviarCorreo = 0 and enviarXML = 1"
            End Select
            contactos = crearTablaDatos(strQuery)
            For Each contacto In contactos.Rows
                destinatarios = destinatarios & contacto("nombre").ToString & " " & contacto("apellidos").ToString & "<" & contacto("correo").ToString & ">;"
            Next

            contactos.Dispose()
            contacto = Nothing

            Return destinatarios
        Catch ex As Exception
            errorLocal("Se generó un error al extraer las direcciones de correo electrónico de los destinatarios.", ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same as obtenerDestinatarios, but Id is matched directly against contactoscliente.clienteId
    ''' instead of being resolved through an invoice.
    ''' </summary>
    Public Function obtenerDestinatariosCliente(ByVal Id As Long, ByVal modo As Integer) As String
        Try
            Dim strQuery As String = ""
            Select Case modo
                Case 1
                    strQuery = "SELECT contactoscliente.correo, contactoscliente.nombre, contactoscliente.apellidos FROM contactoscliente WHERE contactoscliente.enviarCorreo = 1 and contactoscliente.enviarXML = 1 and contactoscliente.clienteId = " & Id
                Case 2
                    strQuery = "SELECT contactoscliente.correo, contactoscliente.nombre, contactoscliente.apellidos FROM contactoscliente WHERE contactoscliente.enviarCorreo = 1 and contactoscliente.enviarXML = 0 and contactoscliente.clienteId = " & Id
                Case 3
                    strQuery = "SELECT contactoscliente.correo, contactoscliente.nombre, contactoscliente.apellidos FROM contactoscliente WHERE contactoscliente.enviarCorreo = 0 and contactoscliente.enviarXML = 1 and contactoscliente.clienteId = " & Id
            End Select
            Dim contactos As DataTable = crearTablaDatos(strQuery)
            Dim contacto As DataRow
            Dim destinatarios As String = ""
            For Each contacto In contactos.Rows
                destinatarios = destinatarios & contacto("nombre").ToString & " " & contacto("apellidos").ToString & "<" & contacto("correo").ToString & ">;"
            Next
            Select Case modo
                Case 1
                    strQuery = "SELECT correo, nombre, apellidos FROM contactoscliente WHERE clienteId = 0 and enviarCorreo = 1 and enviarXML = 1"
                Case 2
                    strQuery = "SELECT correo, nombre, apellidos FROM contactoscliente WHERE clienteId = 0 and enviarCorreo = 1 and enviarXML = 0"
                Case 3
                    strQuery = "SELECT correo, nombre, apellidos FROM contactoscliente WHERE clienteId = 0 and enviarCorreo = 0 and enviarXML = 1"
            End Select
            contactos = crearTablaDatos(strQuery)
            For Each contacto In contactos.Rows
                destinatarios = destinatarios & contacto("nombre").ToString & " " & contacto("apellidos").ToString & "<" & contacto("correo").ToString & ">;"
            Next
            contactos.Dispose()
            contacto = Nothing

            Return destinatarios
        Catch ex As Exception
            errorLocal("Se generó un error al extraer las direcciones de correo electrónico de los destinatarios.", ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds Bcc recipients from contacts with both flags set whose client's RFC matches dbRFC
    ''' case-insensitively. The lookup depends on dbRFC, not on Id, and no clienteId = 0 contacts
    ''' are added.
    ''' </summary>
    Public Function obtenerDestOcultos(ByVal Id As Long) As String
        Try
            ' Quotes in dbRFC are doubled to keep it inside the SQL literal, and UCase on both
            ' sides makes the LIKE comparison case-insensitive.
            Dim strQuery As String = "SELECT contactoscliente.correo, contactoscliente.nombre, contactoscliente.apellidos FROM contactoscliente, clientes WHERE contactoscliente.enviarCorreo = 1 and contactoscliente.enviarXML = 1 and contactoscliente.clienteId = clientes.Id and UCase(clientes.rfc) like UCase('" & Replace(dbRFC, "'", "''") & "')"
            Dim contactos As DataTable = crearTablaDatos(strQuery)
            Dim contacto As DataRow
            Dim destinatarios As String = ""
            For Each contacto In contactos.Rows
                destinatarios = destinatarios & contacto("nombre").ToString & " " & contacto("apellidos").ToString & "<" & contacto("correo").ToString & ">;"
            Next
            contactos.Dispose()
            contacto = Nothing

            Return destinatarios
        Catch ex As Exception
            errorLocal("Se generó un error al extraer las direcciones de correo electrónico de los destinatarios.", ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Runs two scalar queries and returns " Factura &lt;serie&gt; &lt;folio&gt;". For serie A and
    ''' folio 15 it gives " Factura A 15". The leading space suits subjectExtra, which enviarCorreo
    ''' appends with no separator.
    ''' </summary>
    Public Function obtenerNumFactura(ByVal Id As Long) As String
        Try
            Return " Factura " & ejecutarSQLregresar("SELECT serie FROM facturas WHERE Id = " & Id.ToString).ToString & " " & ejecutarSQLregresar("SELECT folio FROM facturas WHERE Id = " & Id.ToString).ToString
        Catch ex As Exception
            errorLocal("Se generó un error al extraer el número de folio de la factura.", ex)
            Return ""
        End Try
    End Function

End Module
