' Loads configuration values into this maintenance form's controls, lets the user edit them, and
' writes them back as stored system values and shared globals. On load, PopulateCurrentValues
' reads each key through obtenervalorsistema, some calls with nom_estacion as an extra first
' argument, and fills the text boxes, check boxes, series list and branch list. SaveFormData
' reverses that path with establecervalorsistema and copies the same texts into the globals. It
' also switches the main window's Timer3 and repoints its five FileSystemWatcher paths at folders
' under the input directory. refreshSeries and refreshList rebuild their lists from the
' valorsistema and sucursales tables after each change, and the test buttons use the current
' unsaved control values.
Imports System.IO

Partial Public Class C_Mantenimiento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' textoSQL holds the query built by refreshList; cad_conexion holds the connection string of
    ''' the company selected in the main window, set by PopulateCurrentValues and checked by
    ''' ValidateFormData.
    ''' </summary>
    Dim textoSQL, cad_conexion As String

    ''' <summary>
    ''' Writes every edited control back with establecervalorsistema and mirrors it into the
    ''' matching global, so the rest of the program sees the new values without reloading. Under On
    ''' Error Resume Next, execution continues past any failing step and the function returns True
    ''' in every case.
    ''' </summary>
    Private Function SaveFormData() As Boolean

        On Error Resume Next

        ' Because errors resume at the next line, the end of the function is always reached, so
        ' the cursor set here is restored there.
        Me.Cursor = Cursors.WaitCursor

        'guardar los campos editados
        establecervalorsistema("dbRazonSocial", (TextBox5.Text))
        establecervalorsistema("dbRFC", (TextBox9.Text))

        ' The ISR and IVA spinners are saved only when cfd_tipo is "1", the same case in which
        ' PopulateCurrentValues makes them visible.
        If cfd_tipo = "1" Then
            establecervalorsistema("cfd_isr", NumericUpDown2.Value.ToString)
            establecervalorsistema("cfd_iva", NumericUpDown3.Value.ToString)
        End If

        'actualizar variables globales
        dbRazonSocial = TextBox5.Text
        dbRFC = TextBox9.Text


        establecervalorsistema(nom_estacion, "dir_entrada", TextBox1.Text)
        establecervalorsistema(nom_estacion, "destino_PDF", TextBox2.Text)
        establecervalorsistema(nom_estacion, "destino_XML", TextBox3.Text)

        ' Concatenating an empty string gives these globals a String even if the text were
        ' Nothing.
        destino_PDF = TextBox2.Text & ""
        destino_XML = TextBox3.Text & ""
        dir_entrada = TextBox1.Text & ""


        establecervalorsistema(nom_estacion, "logoEmpresa", TextBox7.Text)
        establecervalorsistema(nom_estacion, "logoExtra", TextBox10.Text)

        logoEmpresa = TextBox7.Text
        logoExtra = TextBox10.Text

        establecervalorsistema(nom_estacion, "mailFromDisplay", TextBox11.Text)
        establecervalorsistema(nom_estacion, "mailFrom", TextBox12.Text)
        establecervalorsistema(nom_estacion, "mailServer", TextBox13.Text)
        establecervalorsistema(nom_estacion, "mailUsuario", TextBox14.Text)
        establecervalorsistema(nom_estacion, "mailPassword", TextBox15.Text)
        establecervalorsistema(nom_estacion, "mailPuerto", TextBox16.Text)
        ' The raw TrackBar value is stored, not seconds; each step counts as ten seconds in the
        ' label and timeout formulas, so 15 means 2 minutes 30 seconds.
        establecervalorsistema(nom_estacion, "mailEspera", (TrackBar1.Value).ToString)
        establecervalorsistema(nom_estacion, "mailSubject", TextBox17.Text)
        establecervalorsistema(nom_estacion, "mailBody", TextBox18.Text)
        ' Boolean.ToString gives "True" or "False", which PopulateCurrentValues later assigns
        ' straight back to Checked through implicit String-to-Boolean conversion.
        establecervalorsistema(nom_estacion, "mailAutenticacion", CheckBox6.Checked.ToString)

        mailFromDisplay = TextBox11.Text
        mailFrom = TextBox12.Text
        mailServer = TextBox13.Text
        mailUsuario = TextBox14.Text
        mailPassword = TextBox15.Text
        mailPuerto = TextBox16.Text
        mailEspera = TrackBar1.Value.ToString
        mailSubject = TextBox17.Text
        mailBody = TextBox18.Text
        mailAutenticacion = CheckBox6.Checked


        ' controlSeries, portalCFDs and the FTP keys are written without nom_estacion, unlike the
        ' mail, folder and logo keys above.
        establecervalorsistema("controlSeries", CheckBox2.Checked.ToString)

        establecervalorsistema("portalCFDs", TextBox20.Text)

        establecervalorsistema("ftp", TextBox4.Text)
        establecervalorsistema("ftpUsuario", TextBox8.Text)
        establecervalorsistema("ftpContraseña", TextBox6.Text)

        ' The upload flag has no global; it is applied by switching Timer3 below, while replica
        ' and organizaCarpetas are mirrored into globals.
        establecervalorsistema(nom_estacion, "upload", CheckBox5.Checked.ToString)
        establecervalorsistema(nom_estacion, "replica", CheckBox4.Checked.ToString)
        rreplica = CheckBox4.Checked
        establecervalorsistema(nom_estacion, "organizaCarpetas", CheckBox7.Checked.ToString)
        organizaCarpetas = CheckBox7.Checked

        ' Timer3 on the main window is enabled exactly when upload is checked, so the change takes
        ' effect immediately rather than on restart.
        If (CheckBox5.Checked = True) Then
            CFDi_Principal.Timer3.Enabled = True
        Else
            CFDi_Principal.Timer3.Enabled = False
        End If

        ' The selected branch item is a ListItemData built in refreshList with the branch number;
        ' its conversion to Integer supplies the number that is stored.
        establecervalorsistema(nom_estacion, "sucursal", CInt(CType(ComboBox1.SelectedItem, ListItemData)).ToString)
        ' objSucursal is reloaded from the value just stored, not from the combo directly, so it
        ' matches what the next load will read.
        objSucursal.cargar(obtenervalorsistema(nom_estacion, "sucursal"))

        My.Settings.Save()

        ' The five watched paths are rebuilt from the stored dir_entrada by plain concatenation,
        ' so it must end in a backslash; for "C:\CFD\" the done folder becomes "C:\CFD\Hecho\".
        ' The folder buttons append that backslash.
        ruta1 = obtenervalorsistema(nom_estacion, "dir_entrada")
        ruta2 = obtenervalorsistema(nom_estacion, "dir_entrada") & "Hecho\"
        ruta3 = obtenervalorsistema(nom_estacion, "dir_entrada") & "Error\"
        ruta4 = obtenervalorsistema(nom_estacion, "dir_entrada") & "Tradicional\"
        ruta5 = obtenervalorsistema(nom_estacion, "dir_entrada") & "Upload\"

        ' FileSystemWatcher.Path throws ArgumentException for a folder that does not exist; under
        ' Resume Next that watcher then keeps its previous path.
        CFDi_Principal.FileSystemWatcher1.Path = ruta1
        CFDi_Principal.FileSystemWatcher2.Path = ruta2
        CFDi_Principal.FileSystemWatcher3.Path = ruta3
        CFDi_Principal.FileSystemWatcher4.Path = ruta4
        CFDi_Principal.FileSystemWatcher5.Path = ruta5

        Me.Cursor = Cursors.Default

        Return True

    End Function

    ''' <summary>
    ''' All controls are filled from stored values before the form is shown.
    ''' </summary>
    Private Sub Mantenimiento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopulateCurrentValues()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

    ''' <summary>
    ''' Builds a "server\database" label from a connection string by scanning its ";"-separated
    ''' pieces. Each key is compared in upper case with spaces removed, and only SERVER and DATABASE
    ''' are used. SERVER is prepended and DATABASE appended, so pieces Server=srv1 and Database=cfd
    ''' give srv1\cfd in either order, and a database alone gives cfd.
    ''' </summary>
    Private Function GetDBDisplayText(ByVal connectionString As String) As String

        Dim sSalida As String
        Dim i As Integer
        Dim s As String
        Dim ss As String
        Dim sss As String

        sSalida = ""

        ' CountSubStr returns the number of separators, so adding one visits every piece,
        ' including an empty one after a trailing ";".
        For i = 1 To CountSubStr(connectionString, ";") + 1

            s = GetSubStr(connectionString, ";", i)
            ss = Trim(GetSubStr(s, "=", 2))
            sss = Replace(UCase(Trim(GetSubStr(s, "=", 1))), " ", "")

            If sss = "SERVER" Then
                If sSalida <> "" Then
                    sSalida = "\" & sSalida
                End If
                sSalida = ss & sSalida
            ElseIf sss = "DATABASE" Then
                If sSalida <> "" Then
                    sSalida = sSalida & "\"
                End If
                sSalida = sSalida & ss
            End If

        Next i

        ' Falls back to the fixed text when no name was collected or only the separator remains.
        If sSalida = "" Or sSalida = "\" Then
            sSalida = "No Especificada"
        End If

        Return sSalida

    End Function

    ''' <summary>
    ''' Fills the controls from stored values, then rebuilds the series and branch lists;
    ''' refreshList runs last so the branch combo is filled before its selection is set.
    ''' </summary>
    Private Sub PopulateCurrentValues()

        TextBox5.Text = obtenervalorsistema("dbRazonSocial")
        TextBox9.Text = obtenervalorsistema("dbRFC")

        ' For any value other than "0" or "1", the spinners keep their designer visibility.
        Select Case cfd_tipo
            Case "0" 'es innovaxis
                Label67.Visible = False
                Label68.Visible = False
                NumericUpDown2.Visible = False
                NumericUpDown3.Visible = False

            Case "1" 'es Openfact

                Label67.Visible = True
                Label68.Visible = True
                NumericUpDown2.Visible = True
                NumericUpDown3.Visible = True

                ' A missing or non-numeric stored value makes CInt throw, and a number outside the
                ' spinner's range makes Value throw; the catch shows 0 and stores "0" so the next
                ' load succeeds.
                Try
                    NumericUpDown2.Value = CInt(obtenervalorsistema("cfd_isr"))
                Catch ex As Exception
                    NumericUpDown2.Value = 0
                    establecervalorsistema("cfd_isr", "0")
                End Try

                Try
                    NumericUpDown3.Value = CInt(obtenervalorsistema("cfd_iva"))
                Catch ex As Exception
                    NumericUpDown3.Value = 0
                    establecervalorsistema("cfd_iva", "0")
                End Try
        End Select


        ' The connection string is taken from matEmpresas at the number carried by the main
        ' window's selected company item.
        cad_conexion = matEmpresas(CInt(CType(CFDi_Principal.ComboBox1.SelectedItem, ListItemData)))

        Label4.Text = GetDBDisplayText(cad_conexion)

        ' cad_conexionWEB is a global that Button5 can replace while the form is open.
        Label10.Text = GetDBDisplayText(cad_conexionWEB)

        TextBox1.Text = obtenervalorsistema(nom_estacion, "dir_entrada")
        TextBox2.Text = obtenervalorsistema(nom_estacion, "destino_PDF")
        TextBox3.Text = obtenervalorsistema(nom_estacion, "destino_XML")
        Label16.Text = nom_estacion

        TextBox7.Text = obtenervalorsistema(nom_estacion, "logoEmpresa")
        TextBox10.Text = obtenervalorsistema(nom_estacion, "logoExtra")

        ' de correo electrónico
        TextBox11.Text = obtenervalorsistema(nom_estacion, "mailFromDisplay")
        TextBox12.Text = obtenervalorsistema(nom_estacion, "mailFrom")
        TextBox13.Text = obtenervalorsistema(nom_estacion, "mailServer")
        TextBox14.Text = obtenervalorsistema(nom_estacion, "mailUsuario")
        TextBox15.Text = obtenervalorsistema(nom_estacion, "mailPassword")
        TextBox16.Text = obtenervalorsistema(nom_estacion, "mailPuerto")
        ' Without a stored value the TrackBar keeps its designer value; a stored one is converted
        ' implicitly from String to Integer.
        If obtenervalorsistema(nom_estacion, "mailEspera") <> "" Then
            TrackBar1.Value = obtenervalorsistema(nom_estacion, "mailEspera")
        End If
        ' value \ 6 gives minutes and (value Mod 6) * 10 gives seconds; 13 shows 2 minutes 10
        ' seconds. TrackBar1_Scroll uses the same formula.
        Label41.Text = (TrackBar1.Value \ 6).ToString & " minutos " & ((TrackBar1.Value Mod 6) * 10).ToString & " segundos"
        TextBox17.Text = obtenervalorsistema(nom_estacion, "mailSubject")
        TextBox18.Text = obtenervalorsistema(nom_estacion, "mailBody")

        ' The stored "True" or "False" text converts implicitly to Boolean; changing Checked fires
        ' CheckBox2_CheckedChanged.
        CheckBox2.Checked = obtenervalorsistema("controlSeries")

        CheckBox6.Checked = obtenervalorsistema(nom_estacion, "mailAutenticacion")


        refreshSeries()
        ' The enable block is repeated because CheckedChanged fires only when the value actually
        ' changes, and Button14 must follow the item count that refreshSeries just loaded.
        If CheckBox2.Checked Then
            ListView1.Enabled = True
            TextBox19.Enabled = True
            NumericUpDown1.Enabled = True
            Button13.Enabled = True
            If ListView1.Items.Count <> 0 Then
                Button14.Enabled = True
            Else
                Button14.Enabled = False
            End If
        Else
            ListView1.Enabled = False
            TextBox19.Enabled = False
            NumericUpDown1.Enabled = False
            Button13.Enabled = False
            Button14.Enabled = False
        End If
        ' Clears the new-series inputs so each add starts from number 1 and an empty series.
        NumericUpDown1.Value = 1
        TextBox19.Text = ""

        TextBox20.Text = obtenervalorsistema("portalCFDs")

        ' de FTP
        TextBox4.Text = obtenervalorsistema("ftp")
        TextBox8.Text = obtenervalorsistema("ftpUsuario")
        TextBox6.Text = obtenervalorsistema("ftpContraseña")

        ' upload and replica are applied only when a value is stored; otherwise the check boxes
        ' keep their designer state.
        If obtenervalorsistema(nom_estacion, "upload") <> "" Then
            CheckBox5.Checked = obtenervalorsistema(nom_estacion, "upload")
        End If
        If obtenervalorsistema(nom_estacion, "replica") <> "" Then
            CheckBox4.Checked = obtenervalorsistema(nom_estacion, "replica")
        End If

        ' de las sucursales
        CheckBox7.Checked = organizaCarpetas

        refreshList()

    End Sub

    ''' <summary>
    ''' Accepts the form only when a database connection string was found; otherwise it warns and
    ''' returns False.
    ''' </summary>
    Private Function ValidateFormData() As Boolean

        If cad_conexion = "" Then
            MsgBox("La conexión a la base de datos se requiere.", _
                   MsgBoxStyle.Exclamation, _
                   nombrePrograma)
            Return False
        End If

        Return True

    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        On Error Resume Next

        FolderBrowserDialog1.Description = "Seleccione una carpeta"
        If FolderBrowserDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

        ' The trailing backslash is required because SaveFormData appends subfolder names directly
        ' to dir_entrada.
        TextBox1.Text = FolderBrowserDialog1.SelectedPath & "\"

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        On Error Resume Next

        FolderBrowserDialog1.Description = "Seleccione una carpeta"
        If FolderBrowserDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

        ' The backslash keeps this path in the same form as the input folder.
        TextBox2.Text = FolderBrowserDialog1.SelectedPath & "\"

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        On Error Resume Next

        FolderBrowserDialog1.Description = "Seleccione una carpeta"
        If FolderBrowserDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

        TextBox3.Text = FolderBrowserDialog1.SelectedPath & "\"

    End Sub

    ''' <summary>
    ''' Keeps the old image and disposes it only after the new one is assigned, so the PictureBox
    ''' never shows a disposed image. Image.FromFile keeps its file locked until disposal, so this
    ''' also frees the previous file. Any load failure, such as an empty or non-image path, clears
    ''' the preview.
    ''' </summary>
    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        Dim anterior As Image = PictureBox1.Image
        Try
            PictureBox1.Image = Image.FromFile(TextBox7.Text)
        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try
        If anterior IsNot Nothing Then
            anterior.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Only an OK result changes TextBox7, and that change fires TextBox7_TextChanged, which
    ''' reloads the preview.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        OpenFileDialog1.DefaultExt = "jpg"
        OpenFileDialog1.FileName = TextBox7.Text
        OpenFileDialog1.Filter = "Imágenes (*.jpg; *.png: *.bmp)|*.JPG;*.PNG;*.BMP|Todos los archivos (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Title = "Seleccione el archivo del logotipo de la empresa"
        OpenFileDialog1.Multiselect = False
        If OpenFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        TextBox7.Text = OpenFileDialog1.FileName

    End Sub

    ''' <summary>
    ''' Only an OK result changes TextBox10, and that change reloads the second preview through
    ''' TextBox10_TextChanged.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        OpenFileDialog1.DefaultExt = "jpg"
        OpenFileDialog1.FileName = TextBox10.Text
        OpenFileDialog1.Filter = "Imágenes (*.jpg; *.png: *.bmp)|*.JPG;*.PNG;*.BMP|Todos los archivos (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Title = "Seleccione el archivo del logotipo de la empresa"
        OpenFileDialog1.Multiselect = False
        If OpenFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        TextBox10.Text = OpenFileDialog1.FileName

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        Dim anterior As Image = PictureBox2.Image
        Try
            PictureBox2.Image = Image.FromFile(TextBox10.Text)
        Catch ex As Exception
            PictureBox2.Image = Nothing
        End Try
        If anterior IsNot Nothing Then
            anterior.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same minutes and seconds formula as PopulateCurrentValues; both must match the
    ''' timeout in Button12_Click, which is ten seconds per step.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll

        Label41.Text = (TrackBar1.Value \ 6).ToString & " minutos " & ((TrackBar1.Value Mod 6) * 10).ToString & " segundos"

    End Sub

    ''' <summary>
    ''' Sends a test message from the sender address to itself using the unsaved control values.
    ''' CheckBox1 chooses between a fixed host without credentials and the configured server, port
    ''' and credentials. Any failure, including a bad address or unreachable host, is reported
    ''' through errorLocal.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click


        Try

            If CheckBox1.Checked = True Then 'envio anonimo

                Dim sMail As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage()

                Dim mmMail As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage()
                'agregamos el destinatario
                mmMail.To.Add(TextBox12.Text)
                'agregamos el remitente
                mmMail.From = New System.Net.Mail.MailAddress(TextBox12.Text, TextBox11.Text)
                mmMail.Subject = TextBox17.Text
                mmMail.Body = TextBox18.Text
                ' Only this branch marks the body as HTML; the configured branch sends it as plain
                ' text.
                mmMail.IsBodyHtml = True
                mmMail.Priority = Net.Mail.MailPriority.Normal
                Dim client As New Net.Mail.SmtpClient
                client.Host = "mail.cantv.net"
                client.Send(mmMail)
                mmMail.Dispose()
                mmMail = Nothing

                MsgBox("El correo electrónico de prueba ha sido enviado a la dirección electrónica: " & TextBox12.Text & ", revise la información del mensaje en la bandeja de entrada.", MsgBoxStyle.Information)

            Else
                Dim Client As New Net.Mail.SmtpClient
                Client.Host = TextBox13.Text
                ' SmtpClient.Timeout is in milliseconds, so each TrackBar step adds 10000; a value
                ' of 6 gives 60000 ms, shown as 1 minutos 0 segundos.
                Client.Timeout = TrackBar1.Value * 10000
                ' The port text converts implicitly to Integer; non-numeric text throws and lands
                ' in the catch below.
                Client.Port = TextBox16.Text
                ' Credentials are always set in this branch, whatever CheckBox6 holds.
                Client.Credentials = New System.Net.NetworkCredential(TextBox14.Text, TextBox15.Text)

                Dim msg As New Net.Mail.MailMessage

                msg.To.Add(TextBox12.Text)

                'agregamos el remitente
                msg.From = New System.Net.Mail.MailAddress(TextBox12.Text, TextBox11.Text)
                msg.Subject = TextBox17.Text
                msg.Body = TextBox18.Text
                Client.Send(msg)
                msg.Dispose()
                msg = Nothing

                MsgBox("El correo electrónico de prueba ha sido enviado a la dirección electrónica: " & TextBox12.Text & ", revise la información del mensaje en la bandeja de entrada.", MsgBoxStyle.Information)

            End If

        Catch ex As Exception
            errorLocal("Error al enviar el correo electrónico, revise la configuración.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' The series inputs are usable only while series control is checked, and deleting also needs
    ''' at least one listed series.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked Then
            ListView1.Enabled = True
            TextBox19.Enabled = True
            NumericUpDown1.Enabled = True
            Button13.Enabled = True
            If ListView1.Items.Count <> 0 Then
                Button14.Enabled = True
            Else
                Button14.Enabled = False
            End If
        Else
            ListView1.Enabled = False
            TextBox19.Enabled = False
            NumericUpDown1.Enabled = False
            Button13.Enabled = False
            Button14.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Lists the series stored as valorsistema rows whose nombreValor starts with "SS", showing the
    ''' name without that prefix and its value in blue. Each item keeps the row Id in Tag for
    ''' Button14_Click. On error the handler at L0 reports it and disposes the table.
    ''' </summary>
    Private Sub refreshSeries()

        Dim dt As DataTable
        Dim dr As DataRow
        Dim li As ListViewItem

        Dim fuente As Font = New Font("Arial", 9, FontStyle.Regular)

        On Error GoTo L0

        dt = crearTablaDatos("SELECT * FROM valorsistema WHERE nombreValor LIKE 'SS%' ORDER BY nombreValor")

        ListView1.Items.Clear()
        For Each dr In dt.Rows
            ' LIKE 'SS%' guarantees at least two characters, so Substring(2) is valid; a row named
            ' SSN03 appears as N03.
            li = ListView1.Items.Add(dr("nombreValor").ToString.Substring(2))
            li.UseItemStyleForSubItems = False
            li.SubItems.Add(dr("datosValor").ToString, Color.Blue, Color.WhiteSmoke, fuente)
            li.Tag = dr("Id")
        Next
        ListView1.Columns(0).Width = 77
        ListView1.Columns(1).Width = 95
        If ListView1.Items.Count = 0 Then
            Button14.Enabled = False
        Else
            Button14.Enabled = True
        End If

        dt.Dispose()
        dt = Nothing
        Exit Sub

L0:
        errorLocal("Se generó un error al buscar las series.", Err.GetException())
        On Error Resume Next
        If Not dt Is Nothing Then
            dt.Dispose()
            dt = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Stores a series under "SSN" or "SSF", depending on CheckBox3, plus the number formatted to
    ''' two digits; CheckBox3 checked with 5 gives key SSN05. Format "00" pads only, so 123 stays
    ''' 123.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click

        If TextBox19.Text = "" Then
            MsgBox("El campo de SERIE es un dato requerido", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox19.Focus()
            Return
        End If

        If CheckBox3.Checked = True Then
            establecervalorsistema("SSN" & Format(Convert.ToInt32(NumericUpDown1.Value), "00"), TextBox19.Text)
        Else
            establecervalorsistema("SSF" & Format(Convert.ToInt32(NumericUpDown1.Value), "00"), TextBox19.Text)
        End If

        ' Reloads so the new key appears in sorted name order, then resets the inputs.
        refreshSeries()
        NumericUpDown1.Value = 1
        TextBox19.Text = ""

    End Sub

    ''' <summary>
    ''' Deletes the selected series row by the Id kept in its Tag, only after a Yes answer, then
    ''' reloads the list; database errors jump to L0.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click

        On Error GoTo L0

        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        If MsgBox("¿Realmente quiere eliminar el registro de la serie " & ListView1.SelectedItems(0).Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, nombrePrograma) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ejecutarSQL("DELETE FROM valorsistema WHERE Id = " & ListView1.SelectedItems(0).Tag.ToString)

        MsgBox("Registro de la serie eliminado.", MsgBoxStyle.Information, nombrePrograma)

        refreshSeries()

        Exit Sub

L0:
        errorLocal("Error al eliminar el registro de la serie.", Err.GetException)

    End Sub

    ''' <summary>
    ''' Runs the upload immediately, with True as the argument, only when a network connection is
    ''' available.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        Try

            If My.Computer.Network.IsAvailable = False Then
                MsgBox("No hay una conexión a la red habilitada.", MsgBoxStyle.Exclamation, nombrePrograma)
                Exit Sub
            End If

            OP_CFD.subirArchivos(True)
            MsgBox("Carga al sitio FTP completa.", MsgBoxStyle.Information, nombrePrograma)
        Catch ex As Exception
            errorLocal("Existe un error al subir los archivos al sitio FTP.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Tests the FTP settings by writing a small file in the current directory, uploading it as
    ''' prueba.txt and deleting the local copy. The name is appended directly to TextBox4, so that
    ''' address must end with "/". If any step throws, the catch reports it and later steps,
    ''' including the delete, do not run.
    ''' </summary>
    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        Try
            If My.Computer.Network.IsAvailable = False Then
                MsgBox("No hay una conexión a la red habilitada.", MsgBoxStyle.Exclamation, nombrePrograma)
                Exit Sub
            End If

            Dim sw As StreamWriter = New StreamWriter(My.Computer.FileSystem.CurrentDirectory & "\prueba.txt")

            sw.WriteLine("Archivo de prueba Uploading..")

            sw.Close()
            sw.Dispose()
            sw = Nothing

            ' showUI True shows the upload progress dialog, and 10000 is the connection timeout in
            ' milliseconds.
            My.Computer.Network.UploadFile(My.Computer.FileSystem.CurrentDirectory & "\prueba.txt", TextBox4.Text & "prueba.txt", TextBox8.Text, TextBox6.Text, True, 10000)

            My.Computer.FileSystem.DeleteFile(My.Computer.FileSystem.CurrentDirectory & "\prueba.txt")

            MsgBox("Envío de archivo al FTP completado, revise el archivo en el sitio FTP.", MsgBoxStyle.Information, nombrePrograma)

        Catch ex As Exception
            errorLocal("Existe un error en la configuración del sitio FTP.", ex)
        End Try

    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        Try

            ' Process.Start opens the text with the shell's default handler, such as the browser
            ' for an http address.
            System.Diagnostics.Process.Start(TextBox20.Text)


        Catch ex As Exception
            errorLocal("No es posible abrir el portal de publicación de CFDs, revise la dirección y su conexión a Internet.", ex)
        End Try

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Try

            ' Process.Start opens the FTP address with the shell's default handler; a failure is
            ' reported below.
            System.Diagnostics.Process.Start(TextBox4.Text)


        Catch ex As Exception
            errorLocal("No es posible abrir el sitio FTP, revise la dirección y su conexión a Internet.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' An empty result from the prompt changes nothing; otherwise the global, label and stored
    ''' cadenaWEB are all updated at once, without waiting for SaveFormData.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim sTemp As String

        sTemp = LocalizaWEB.PromptUser()

        If sTemp = "" Then
            Exit Sub
        Else
            cad_conexionWEB = sTemp
            Label10.Text = GetDBDisplayText(cad_conexionWEB)
            establecervalorsistema("cadenaWEB", cad_conexionWEB)

        End If

    End Sub


    ''' <summary>
    ''' Fills the branch list and the branch combo from the sucursales table in one pass, each combo
    ''' item carrying the name and number. On error it reports, disposes the table and returns,
    ''' swallowing any error from that cleanup.
    ''' </summary>
    Private Sub refreshList()

        Dim dt As DataTable = Nothing
        Dim dr As DataRow
        Dim li As ListViewItem
        Dim i As Integer

        Try
            textoSQL = "SELECT * FROM sucursales"
            ListView2.Items.Clear()
            dt = crearTablaDatos(textoSQL)
            i = 0
            ComboBox1.Items.Clear()
            For Each dr In dt.Rows
                li = ListView2.Items.Add(dr("numero").ToString)
                li.SubItems.Add(dr("nombre").ToString)
                li.Tag = dr("Id")

                ComboBox1.Items.Add(New ListItemData(dr("nombre").ToString, CInt(dr("numero").ToString)))

            Next
            ' IndexOf returns -1 when no item equals objSucursal.numero, and SelectedIndex -1
            ' leaves the combo without a selection.
            ComboBox1.SelectedIndex = ComboBox1.Items.IndexOf(objSucursal.numero)
            ListView2.Columns(0).Width = 41
            ListView2.Columns(1).Width = 235
            ' The branch edit buttons are enabled only when at least one branch is listed.
            If ListView2.Items.Count = 0 Then
                Button15.Enabled = False
                Button16.Enabled = False
                Button17.Enabled = False
            Else
                Button15.Enabled = True
                Button16.Enabled = True
                Button17.Enabled = True

            End If
            Label64.Text = ListView2.Items.Count.ToString & " Registros encontrados"

            dt.Dispose()
            dt = Nothing
        Catch ex As Exception
            errorLocal("Se generó un error en la búsqueda de registros.", ex)
            Try
                If Not dt Is Nothing Then
                    dt.Dispose()
                    dt = Nothing
                End If
                Return
            Catch ex2 As Exception
            End Try
        End Try
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click

        ' The lists are reloaded only when adding a branch reports success.
        If Sucursales.agregar() = True Then
            refreshList()
        End If

    End Sub

End Class
