' Drives the main form's sign-in, switches which content panel is visible, generates PDF or XML on
' demand for an invoice picked by serie and folio, manages the tray icon, and polls an input
' folder for XML files on a timer. Sign-in reads the MySQL table usuarios through ipcfdDB and
' fills the log* fields. The PDF and XML handlers first look up a facturas Id, then call a
' generator chosen by licenciaActual.Modo and empresa.tipo, then act on the file path left in
' archivo_pdf or archivo_xml. Timer1_Tick routes each file it takes from ruta1 into ruta2, ruta3
' or a subfolder, depending on the outcome of loading, saving and processing.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Xml.XPath
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.Net.Mail

Partial Public Class CFDi_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stops all five timers, hides the three status pictures, marks the title as not started and
    ''' closes ipcfdDB; On Error Resume Next lets every step run even if an earlier one fails, such
    ''' as closing a connection that is already closed.
    ''' </summary>
    Private Sub cerrarEmpresa()
        On Error Resume Next
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer3.Enabled = False
        Timer4.Enabled = False
        Timer5.Enabled = False
        PictureBox1.Visible = False
        PictureBox2.Visible = False
        PictureBox3.Visible = False
        Me.Text = "Programa evroTo   *** SIN INICAR OPERACION ***"
        ipcfdDB.Close()
    End Sub
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo errores
        Dim dat1 As MySqlDataReader
        Dim sql1, clave As String
        If Trim(TextBox1.Text) = "" Then
            MsgBox("Para iniciar una sesión, es necesario que ingrese un usuario válido.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox1.Focus()
            TextBox1.SelectAll()
            Exit Sub
        End If
        ' Reconnects when either the connection string stored in matEmpresas for the selected
        ' company or the selected station differs from the current one, so changing either combo
        ' forces cerrarEmpresa and then conectarEmpresa; an empty ComboBox2 selection makes
        ' ToString fail and jumps to errores.
        If Not (cadenaActualConexion = matEmpresas(CInt(CType(ComboBox1.SelectedItem, ListItemData)))) Or Not (nom_estacion = ComboBox2.SelectedItem.ToString) Then
            cerrarEmpresa()
            conectarEmpresa()
        End If
        ' Even when nothing changed, the connection may have been closed earlier, for example by
        ' cerrarEmpresa, so it is reopened before querying.
        If Not (ipcfdDB.State = ConnectionState.Open) Then
            conectarEmpresa()
        End If
        ' The typed user name is passed through textoDB before being concatenated into the query.
        sql1 = "SELECT * FROM usuarios WHERE usuarios.usuario = " & textoDB(TextBox1.Text)
        dat1 = CrearLector(sql1)
        ' An unknown user and a wrong password get the same message; only the focus differs, going
        ' back to the user box here and to the password box below.
        If Not dat1.Read Then
            MsgBox("El nombre de usuario o la contraseña no es válida, ingrese datos de sesión válidos", MsgBoxStyle.Exclamation, nombrePrograma)
            dat1.Close()
            dat1 = Nothing
            TextBox1.Focus()
            TextBox1.SelectAll()
            Exit Sub
        Else
            ' A NULL clave becomes an empty string, so the comparison below compares two strings.
            If IsDBNull(dat1("clave")) Then
                clave = ""
            Else
                clave = dat1("clave")
            End If
            ' The typed password is processed by cifrarContraseña together with the row's Id, and
            ' the result must equal the stored clave exactly.
            If clave = cifrarContraseña(CStr(dat1("Id")), TextBox2.Text) Then
                ' The block flag is checked only after the password matches, so only correct
                ' credentials reveal that the account is blocked.
                If dat1("bloqueado") = 1 Then
                    MsgBox("El nombre de usuario ha sido bloqueado por el Administrador del sistema.", MsgBoxStyle.Exclamation, nombrePrograma)
                    dat1.Close()
                    dat1 = Nothing
                    TextBox2.Text = ""
                    TextBox1.Focus()
                    TextBox1.SelectAll()
                    Exit Sub
                Else
                    ' Every field is copied before the reader is closed, because the reader's
                    ' columns can't be read once it is closed.
                    logId = dat1("id")
                    logNombre = dat1("nombre")
                    logUsuario = dat1("usuario")
                    logGrupoId = dat1("grupoId")
                    dat1.Close()
                    dat1 = Nothing
                    Label4.Text = "Bienvenido " & logNombre
                    TextBox1.Text = ""
                    TextBox2.Text = ""
                    Label92.Visible = True
                    mostrarPaneles()
                    ' If the embedded browser's page title starts with INCO (compared in upper
                    ' case), the web panel replaces the panels that mostrarPaneles just showed.
                    If WebBrowser1.DocumentTitle.ToString.ToUpper.StartsWith("INCO") Then
                        panelesInvisibles()
                        PanelWEB.Visible = True
                        borrarSombra()
                    End If
                End If
            Else
                MsgBox("El nombre de usuario o la contraseña no es válida, ingrese datos de sesión válidos", MsgBoxStyle.Exclamation, nombrePrograma)
                dat1.Close()
                dat1 = Nothing
                TextBox2.Focus()
                TextBox2.SelectAll()
                Exit Sub
            End If
        End If
        Exit Sub
errores:
        ' Reports the failure, then closes the reader under Resume Next, since the error may have
        ' happened before the reader existed or after it was closed.
        errorGeneral("Error de Inicio de sesión", Err.GetException)
        On Error Resume Next
        If Not dat1 Is Nothing Then
            dat1.Close()
            dat1 = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Stacks panelOpciones 3 pixels below panelPrincipal's height: a collapsed panelPrincipal of
    ''' 30 gives a Top of 33, and an expanded one of 150 gives 153.
    ''' </summary>
    Private Sub ordenarPaneles()
        panelOpciones.Top = 3 + panelPrincipal.Height
    End Sub

    ''' <summary>
    ''' The link text itself holds the state: Ocultar collapses the panel to 30 and switches the
    ''' text to Mostrar, and any other text expands the panel to 150.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        If (LinkLabel2.Text = "Ocultar") Then
            panelPrincipal.Height = 30
            LinkLabel2.Text = "Mostrar"
        Else
            panelPrincipal.Height = 150
            LinkLabel2.Text = "Ocultar"
        End If
        ordenarPaneles()
    End Sub

    ''' <summary>
    ''' Same toggle for panelOpciones; its Top depends only on panelPrincipal, but the layout is
    ''' recomputed anyway.
    ''' </summary>
    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        If (LinkLabel7.Text = "Ocultar") Then
            panelOpciones.Height = 30
            LinkLabel7.Text = "Mostrar"
        Else
            panelOpciones.Height = 150
            LinkLabel7.Text = "Ocultar"
        End If
        ordenarPaneles()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        CFDi_About.ShowDialog()
    End Sub

    ''' <summary>
    ''' Panel switching pattern used by the link handlers: hide every panel, show one, clear
    ''' highlights, shade the clicked link, and place a marker label 14 pixels above it.
    ''' </summary>
    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        panelesInvisibles()
        PanelAyuda.Visible = True
        borrarSombra()
        LinkLabel4.BackColor = Color.WhiteSmoke
        Label47.Top = LinkLabel4.Top - 14
        Label47.Visible = True
    End Sub
    ''' <summary>
    ''' Hides all nine content panels, so that only the panel a caller shows afterwards is visible.
    ''' </summary>
    Private Sub panelesInvisibles()
        PanelAyuda.Visible = False
        PanelLogin.Visible = False
        PanelOpManuales.Visible = False
        PanelMantenimiento.Visible = False
        PanelProcesos.Visible = False
        PanelReportes.Visible = False
        PanelVentas.Visible = False
        PanelAutomatizacionSQL.Visible = False
        PanelWEB.Visible = False
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter moves focus to the password box; Handled keeps the text box from processing the
        ' key itself.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Enter moves focus to the sign-in button without clicking it, so a second Enter activates
        ' the button.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            Button1.Focus()
        End If
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ' In CBB mode the XML controls (link, checkbox, serie and folio boxes and their labels)
        ' are hidden, which leaves only PDF generation on this panel.
        If licenciaActual.Modo = "CBB" Then
            LinkLabel9.Visible = False
            CheckBox2.Visible = False
            Label37.Visible = False
            Label38.Visible = False
            Label29.Visible = False
            Label81.Visible = False
            TextBox7.Visible = False
            TextBox6.Visible = False
        Else
            LinkLabel9.Visible = True
            CheckBox2.Visible = True
            Label37.Visible = True
            Label38.Visible = True
            Label29.Visible = True
            Label81.Visible = True
            TextBox7.Visible = True
            TextBox6.Visible = True
        End If

        ' Both serie boxes start with the fiscal branch's serie, and the folio boxes start empty.
        TextBox4.Text = empresa.sucursal_fiscal.serie
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = empresa.sucursal_fiscal.serie

        panelesInvisibles()
        PanelOpManuales.Visible = True
        borrarSombra()
        LinkLabel3.BackColor = Color.WhiteSmoke
        Label48.Top = LinkLabel3.Top - 14
        Label48.Visible = True
    End Sub

    Private Sub LinkLabel8_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        Try
            ' When CheckBox1 is ticked, the user must choose a destination first; cancelling the
            ' dialog aborts before any lookup.
            If CheckBox1.Checked = True Then
                SaveFileDialog1.DefaultExt = "PDF"
                SaveFileDialog1.InitialDirectory = "C:/"
                SaveFileDialog1.Filter = "Archivo PDF (*.pdf)|*.PDF|Todos los archivos (*.*)|*.*"
                SaveFileDialog1.FilterIndex = 1
                SaveFileDialog1.Title = "Escriba el nombre del archivo a generar."
                If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
                    Exit Sub
                End If
            End If
            Dim Id_factura As Integer
            Dim tran As String
            ' In CBB mode the match is by folio only; CFDI companies also need proceso 0, 3 or 4
            ' and a matching serie; CFD companies need folio and serie. Any other tipo leaves
            ' Id_factura at 0, which fails the check below. A non-numeric folio makes CInt throw,
            ' and the Catch shows the generic message.
            If licenciaActual.Modo = "CBB" Then
                Id_factura = ejecutarSQLregresar("SELECT * FROM facturas WHERE folio = " & CInt(TextBox5.Text))
            Else
                If (empresa.tipo = "CFDI_FAC" Or empresa.tipo = "CFDI_REC") Then
                    Id_factura = ejecutarSQLregresar("SELECT * FROM facturas WHERE (proceso = 3 or proceso = 4 or proceso = 0) and folio = " & CInt(TextBox5.Text) & " and serie LIKE " & textoDB(TextBox4.Text.ToUpper))
                End If
                If (empresa.tipo = "CFD_FAC" Or empresa.tipo = "CFD_REC") Then
                    Id_factura = ejecutarSQLregresar("SELECT * FROM facturas WHERE folio = " & CInt(TextBox5.Text) & " and serie LIKE " & textoDB(TextBox4.Text.ToUpper))
                End If
            End If

            If Id_factura <= 0 Then
                MsgBox("Existe un error al tratar de generar el archivo PDF. Revise que la serie y el folio corresponden a un CFDi válido.", MsgBoxStyle.Exclamation, nombrePrograma)
                Exit Sub
            End If

            ' Records whose sello holds COTIZACIÓN or PEDIDO get the quotation generators instead;
            ' in CBB mode no generator runs for them.
            tran = ejecutarSQLregresar("SELECT sello FROM facturas WHERE Id = " & Id_factura).ToString
            ' Cleared before generation, so that any non-empty value afterwards comes from this
            ' run and aborts with that text.
            pasarela_error = ""
            If tran <> "COTIZACIÓN" And tran <> "PEDIDO" Then
                If licenciaActual.Modo = "CBB" Then
                    generaPDFcbb(Id_factura, "")
                Else
                    If (empresa.tipo = "CFDI_FAC" Or empresa.tipo = "CFDI_REC") Then
                        generaPDFcfdi(Id_factura, "")
                    End If
                    If (empresa.tipo = "CFD_FAC" Or empresa.tipo = "CFD_REC") Then
                        generaPDFcfd(Id_factura, "")
                    End If
                End If
            ElseIf licenciaActual.Modo <> "CBB" Then
                If (empresa.tipo = "CFDI_FAC" Or empresa.tipo = "CFDI_REC") Then
                    generaPDFcfdi_cotiza(Id_factura, "")
                End If
                If (empresa.tipo = "CFD_FAC" Or empresa.tipo = "CFD_REC") Then
                    generaPDFcfd_cotiza(Id_factura, "")
                End If
            End If
            If Not pasarela_error = "" Then
                MsgBox(pasarela_error, MsgBoxStyle.Exclamation, nombrePrograma)
                Exit Sub
            End If

            ' Opens the PDF with the system's default handler only when pdf_mostrarPDF is False.
            If Not empresa.Sucursal.pdf_mostrarPDF Then
                System.Diagnostics.Process.Start(archivo_pdf)
            End If

            If CheckBox1.Checked = True Then
                ' Copies with overwrite enabled; the generated file also stays where it was
                ' written.
                My.Computer.FileSystem.CopyFile(archivo_pdf, SaveFileDialog1.FileName, True)
                MsgBox("El archivo PDF del Documento ha sido generado en la ruta: " & SaveFileDialog1.FileName, MsgBoxStyle.Information, nombrePrograma)
            Else
                MsgBox("El archivo PDF del Documento ha sido generado en la ruta: " & empresa.Sucursal.salida_PDF, MsgBoxStyle.Information, nombrePrograma)
            End If
            TextBox4.Text = ""
            TextBox5.Text = ""
            TextBox4.Focus()
        Catch ex As Exception
            MsgBox("Existe un error al tratar de generar el archivo PDF. Revise que la serie y el folio corresponden a un CFDi válido.", MsgBoxStyle.Exclamation, nombrePrograma)
        End Try
    End Sub

    Private Sub LinkLabel9_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel9.LinkClicked
        Try
            If CheckBox2.Checked = True Then
                SaveFileDialog1.DefaultExt = "XML"
                SaveFileDialog1.InitialDirectory = "C:/"
                SaveFileDialog1.Filter = "Archivo XML (*.xml)|*.XML|Todos los archivos (*.*)|*.*"
                SaveFileDialog1.FilterIndex = 1
                SaveFileDialog1.Title = "Escriba el nombre del archivo a generar."
                If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
                    Exit Sub
                End If
            End If
            Dim Id_factura As Integer
            Dim serie As String

            ' CFD records must have estado 1 and are built by Generar_XML_CFD with an empty serie
            ' and 01. Every other tipo requires proceso 3 and uses generaXMLcfdi. When a generator
            ' returns False, nothing is opened and no message is shown.
            If empresa.tipo = "CFD_FAC" Or empresa.tipo = "CFD_REC" Then
                serie = ""
                Id_factura = ejecutarSQLregresar("SELECT * FROM facturas WHERE estado = 1 and folio = " & CInt(TextBox6.Text) & " and serie LIKE " & textoDB(TextBox7.Text.ToUpper))
                If Id_factura <= 0 Then
                    MsgBox("Existe un error al tratar de generar el archivo XML. Revise que la serie y el folio corresponden a un CFD válido y que no esté previamente cancelado.", MsgBoxStyle.Exclamation, nombrePrograma)
                    Exit Sub
                End If
                If Generar_XML_CFD(Id_factura, serie, "01") Then
                    System.Diagnostics.Process.Start(archivo_xml)
                    If CheckBox2.Checked = True Then
                        My.Computer.FileSystem.CopyFile(archivo_xml, SaveFileDialog1.FileName, True)
                        MsgBox("El archivo XML del CFDi ha sido generado en la ruta: " & SaveFileDialog1.FileName, MsgBoxStyle.Information, nombrePrograma)
                    Else
                        MsgBox("El archivo XML del CFDi ha sido generado en la ruta: " & archivo_xml, MsgBoxStyle.Information, nombrePrograma)
                    End If
                    ' After a CFD file only the folio is cleared, so the serie stays for the next
                    ' request; the CFDI branch below clears both boxes.
                    TextBox6.Text = ""
                    TextBox6.Focus()
                End If
            Else
                Id_factura = ejecutarSQLregresar("SELECT * FROM facturas WHERE proceso = 3 and folio = " & CInt(TextBox6.Text) & " and serie LIKE " & textoDB(TextBox7.Text.ToUpper))
                If Id_factura <= 0 Then
                    MsgBox("Existe un error al tratar de generar el archivo XML. Revise que la serie y el folio corresponden a un CFDi válido.", MsgBoxStyle.Exclamation, nombrePrograma)
                    Exit Sub
                End If
                If generaXMLcfdi(Id_factura) Then
                    System.Diagnostics.Process.Start(archivo_xml)
                    If CheckBox2.Checked = True Then
                        My.Computer.FileSystem.CopyFile(archivo_xml, SaveFileDialog1.FileName, True)
                        MsgBox("El archivo XML del CFDi ha sido generado en la ruta: " & SaveFileDialog1.FileName, MsgBoxStyle.Information, nombrePrograma)
                    Else
                        MsgBox("El archivo XML del CFDi ha sido generado en la ruta: " & archivo_xml, MsgBoxStyle.Information, nombrePrograma)
                    End If
                    TextBox6.Text = ""
                    TextBox7.Text = ""
                    TextBox7.Focus()
                End If
            End If
        Catch ex As Exception
            MsgBox("Existe un error al tratar de generar el archivo XML. Revise que la serie y el folio corresponden a un CFDi válido.", MsgBoxStyle.Exclamation, nombrePrograma)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the balloon, double-clicking the tray icon or choosing Mostrar all show the form
    ''' again and restore it from the minimized state.
    ''' </summary>
    Private Sub NotifyIcon1_BalloonTipClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon1.BalloonTipClicked
        Me.Show()
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Show()
        Me.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' Minimizing hides the form from the taskbar, leaving only the tray icon, and shows a balloon
    ''' with a 2 millisecond timeout, which the system raises to its own minimum display time.
    ''' </summary>
    Private Sub Principal_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Visible = False
            NotifyIcon1.ShowBalloonTip(2, nombrePrograma, NotifyIcon1.Text, ToolTipIcon.Info)
        End If
    End Sub

    ''' <summary>
    ''' End stops the process at once, without raising the form's closing events.
    ''' </summary>
    Private Sub SalirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripMenuItem.Click
        End
    End Sub

    Private Sub MostrarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MostrarToolStripMenuItem.Click
        Me.Show()
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub ACercaDeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ACercaDeToolStripMenuItem.Click
        ' Any failure while showing the About dialog is ignored.
        On Error Resume Next
        CFDi_About.ShowDialog()
    End Sub

    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        ' Exactly one of LinkLabel22 and LinkLabel48 is visible, chosen by whether the mode is
        ' CBB.
        If licenciaActual.Modo = "CBB" Then
            LinkLabel22.Visible = False
            LinkLabel48.Visible = True
        Else
            LinkLabel22.Visible = True
            LinkLabel48.Visible = False
        End If

        panelesInvisibles()
        PanelMantenimiento.Visible = True
        borrarSombra()
        LinkLabel6.BackColor = Color.WhiteSmoke
        Label48.Top = LinkLabel6.Top - 14
        Label48.Visible = True
    End Sub

    Private Sub LinkLabel10_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel10.LinkClicked
        CFDi_Mantenimiento.ShowDialog()
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        panelesInvisibles()
        ' The sales panel starts with the fiscal branch's serie in TextBox9.
        TextBox9.Text = empresa.sucursal_fiscal.serie
        PanelVentas.Visible = True
        borrarSombra()
        LinkLabel5.BackColor = Color.WhiteSmoke
        Label47.Top = LinkLabel5.Top - 14
        Label47.Visible = True
    End Sub

    ''' <summary>
    ''' Puts the chosen file's path in TextBox3; the errores label sits just before End Sub, so a
    ''' failure simply ends the handler with nothing reported.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        On Error GoTo errores
        OpenFileDialog1.DefaultExt = "xml"
        OpenFileDialog1.InitialDirectory = "c:/"
        OpenFileDialog1.Filter = "XML Files (*.xml)|*.xml|All Files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Title = "Selecione el archivo a importar"
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If
        TextBox3.Text = OpenFileDialog1.FileName
errores:
    End Sub

    ''' <summary>
    ''' Mode comes from the radio buttons. RadioButton3 moves every top-level XML in ruta1 into its
    ''' Tradicional subfolder. RadioButton2 returns at once and leaves the timer state as it is.
    ''' Otherwise one file is processed. The timer is stopped while files are handled, and the
    ''' balloon text is saved and restored around each notice.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim archivo As String = ""
        Dim msgtooltip As String
        Dim foldID As Integer
        Dim serie As String

        serie = ""
        Dim COLUMNA_ERROR As Integer

        If RadioButton3.Checked Then
            Timer1.Enabled = False
            For Each archivo In My.Computer.FileSystem.GetFiles(ruta1, FileIO.SearchOption.SearchTopLevelOnly, "*.XML", "*.xml")
                My.Computer.FileSystem.MoveFile(archivo, ruta1 & "Tradicional\" & IO.Path.GetFileName(archivo), True)
                msgtooltip = NotifyIcon1.BalloonTipText
                NotifyIcon1.BalloonTipText = "Impresión TRADICIONAL"
                NotifyIcon1.ShowBalloonTip(2)
                NotifyIcon1.BalloonTipText = msgtooltip
            Next
            Timer1.Enabled = True
            Exit Sub
        ElseIf RadioButton2.Checked Then
            Exit Sub
        Else
            Try
                ' Comprobar si hay archivos en la carpeta de archivos de entrada para generar el CFDi
                Timer1.Enabled = False
                ' Every path inside this loop ends in GoTo noencontrado, so a tick handles only
                ' the first file returned; the remaining files wait for later ticks.
                For Each archivo In My.Computer.FileSystem.GetFiles(ruta1, FileIO.SearchOption.SearchTopLevelOnly, "*.XML", "*.xml")

                    ' numCliente and serie are reset for each file, so values from a previous file
                    ' don't carry over.
                    numCliente = ""
                    serie = ""
                    If Not cargar_XML(archivo, foldID) Then
                        ' Throwing sends control to the Catch, which moves the file to ruta3.
                        Throw New ArgumentException("Error al importar los datos del ERP ElleNex")
                    End If
                    ' A foldID of -88 after cargar_XML moves the file into ruta1's Error subfolder
                    ' and warns that the document must also be cancelled in this program.
                    If foldID = -88 Then
                        My.Computer.FileSystem.MoveFile(archivo, ruta1 & "Error\" & IO.Path.GetFileName(archivo), True)
                        msgtooltip = NotifyIcon1.BalloonTipText
                        NotifyIcon1.BalloonTipText = "Se canceló un documento en el ERP, recuerde cancelarlo en el módulo de Facturación Electrónica."
                        NotifyIcon1.ShowBalloonTip(2)
                        NotifyIcon1.BalloonTipText = msgtooltip
                        GoTo noencontrado
                    End If

                    ' -1 means guardar_XML stores the data and supplies the record Id in
                    ' COLUMNA_ERROR; any other foldID is used as the Id directly.
                    If foldID = -1 Then
                        If Not guardar_XML(COLUMNA_ERROR) Then
                            Throw New ArgumentException("Error al guardar los datos del ERP ElleNex")
                        End If
                    Else
                        COLUMNA_ERROR = foldID
                    End If

                    ' A positive foldID regenerates the XML and PDF for that Id, prints when
                    ' imprimirPDF is set, and moves the file to ruta2 without calling
                    ' procesar_sql.
                    If foldID > 0 Then
                        generaXMLcfdi(COLUMNA_ERROR)
                        generaPDFcfdi(COLUMNA_ERROR, "")

                        serie = ejecutarSQLregresar("SELECT serie FROM facturas WHERE Id = " & COLUMNA_ERROR).ToString
                        If empresa.Sucursal.imprimirPDF Then
                            ImprimePDF(archivo_pdf, serie)
                        End If

                        msgtooltip = NotifyIcon1.BalloonTipText
                        NotifyIcon1.BalloonTipText = "Copia del CFDi generada"
                        NotifyIcon1.ShowBalloonTip(2)
                        NotifyIcon1.BalloonTipText = msgtooltip

                        My.Computer.FileSystem.MoveFile(archivo, ruta2 & IO.Path.GetFileName(archivo), True)
                        GoTo noencontrado
                    End If

                    ' Reached for -1 and for foldID 0 or other negative values; for example,
                    ' foldID 0 gives COLUMNA_ERROR 0 for procesar_sql. Success moves the file to
                    ' ruta2 and failure moves it to ruta3.
                    If procesar_sql(COLUMNA_ERROR) Then
                        My.Computer.FileSystem.MoveFile(archivo, ruta2 & IO.Path.GetFileName(archivo), True)
                        GoTo noencontrado
                    Else
                        My.Computer.FileSystem.MoveFile(archivo, ruta3 & IO.Path.GetFileName(archivo), True)
                        GoTo noencontrado
                    End If

                Next archivo


noencontrado:


            Catch ex As Exception

                ' The file being handled when the exception occurred is moved to ruta3, so the
                ' next tick does not pick it up again.
                msgtooltip = NotifyIcon1.BalloonTipText
                NotifyIcon1.BalloonTipText = "Error en la lectura de archivos, no se generó el CFD"
                NotifyIcon1.ShowBalloonTip(2)
                NotifyIcon1.BalloonTipText = msgtooltip
                My.Computer.FileSystem.MoveFile(archivo, ruta3 & IO.Path.GetFileName(archivo), True)

            End Try
        End If

        ' Polling restarts after processing or an error unless RadioButton2 is now checked, in
        ' which case the timer stays stopped.
        If RadioButton2.Checked = True Then
            Timer1.Enabled = False
        Else
            Timer1.Enabled = True
        End If
    End Sub

End Class
