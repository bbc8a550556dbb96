''' <summary>
''' Runs a settings window whose menu of nine link labels switches which of nine stacked panels is
''' visible, each panel summarizing one area and offering a button that opens the matching editing
''' dialog. On load every panel is moved onto p_licencia's rectangle, the status labels are filled
''' from the shared General.empresa object, the current license and the selected company's
''' connection string, and the company-data panel is shown first. Each menu click hides all panels
''' through ocultar, shows one, records its number in seleccion and resets link colours through
''' fondo_menu. The hover handlers read seleccion to choose link colours, and dialog buttons re-read
''' their status label once the dialog returns.
''' </summary>
Public Class ajustes
    ''' <summary>
    ''' Connection string of the company chosen in the main window, fetched on load only to build
    ''' the database label.
    ''' </summary>
    Private cad_conexion As String
    ''' <summary>
    ''' Number of the menu entry currently shown: 1 LinkLabel3 company data, 2 LinkLabel4
    ''' certificate, 3 LinkLabel5 PDF, 4 LinkLabel2 station, 5 LinkLabel1 license, 6 LinkLabel6
    ''' mail, 7 LinkLabel9 preferences, 8 LinkLabel7 backups, 9 LinkLabel8 internet; a new entry
    ''' needs its number in both its click handler and its hover pair.
    ''' </summary>
    Private seleccion As Integer


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Assigning DialogResult closes a window opened with ShowDialog and hands OK back to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Same menu pattern as every other link: hide all panels, show this one, and store 5 so
        ' the hover handlers treat this link as the selected entry.
        ocultar()
        p_licencia.Visible = True
        LinkLabel1.BackColor = Color.SteelBlue
        seleccion = 5
        fondo_menu()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Label16 and Label17 are rebuilt right after Licencia.mostrar returns, so a license
        ' loaded there shows up here.
        Licencia.mostrar()
        status_licencia()
    End Sub

    Private Sub ajustes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Every panel starts hidden; only the company-data panel is made visible near the end of
        ' this handler.
        ocultar()

        ' p_licencia's bounds are the reference rectangle that the other panels copy, which is why
        ' showing one panel after ocultar looks like a page switch.
        p_licencia.Top = 73
        p_licencia.Left = 203
        p_licencia.Width = 378
        p_licencia.Height = 376

        p_pdf.Location = p_licencia.Location
        p_pdf.Size = p_licencia.Size

        p_certificado.Location = p_licencia.Location
        p_certificado.Size = p_licencia.Size

        p_respaldos.Location = p_licencia.Location
        p_respaldos.Size = p_licencia.Size

        p_preferencias.Location = p_licencia.Location
        p_preferencias.Size = p_preferencias.Size

        p_datos_empresa.Location = p_licencia.Location
        p_datos_empresa.Size = p_licencia.Size

        p_estacion.Location = p_licencia.Location
        p_estacion.Size = p_licencia.Size

        p_correo.Location = p_licencia.Location
        p_correo.Size = p_licencia.Size

        p_internet.Location = p_licencia.Location
        p_internet.Size = p_licencia.Size

        ' Both status texts are computed from the current shared state before the window appears.
        status_certificado()
        status_licencia()

        Label20.Text = General.empresa.Sucursal.nombreEstacion

        ' The index into General.matEmpresas is the integer value of the item selected in
        ' CFDi_Principal.ComboBox1, so the label describes whichever company is picked there.
        cad_conexion = General.matEmpresas(CInt(CType(CFDi_Principal.ComboBox1.SelectedItem, ListItemData)))
        Label24.Text = GetDBDisplayText(cad_conexion)
        'CONEXION Y EMPRESA

        If Trim(General.empresa.Sucursal.mailFrom) = "" Then
            ' Shown when the sender address is empty or only spaces; Button9_Click repeats this
            ' exact check after the mail dialog closes.
            Label27.Text = "No configurada"
        Else
            Label27.Text = General.empresa.Sucursal.mailFrom
        End If

        If Trim(General.empresa.Sucursal.ftp) = "" Then
            ' Same blank test for the FTP setting, repeated by Button10_Click after the FTP
            ' dialog.
            Label25.Text = "No configurado"
        Else
            Label25.Text = General.empresa.Sucursal.ftp
        End If

        ' Opens on the company-data entry with seleccion 1, the same state a click on LinkLabel3
        ' produces.
        p_datos_empresa.Visible = True
        fondo_menu()
        LinkLabel3.BackColor = Color.SteelBlue
        seleccion = 1
        fondo_menu()
    End Sub

    ''' <summary>
    ''' Builds "server\database" from a connection string by scanning its ';'-separated pieces for
    ''' SERVER and DATABASE keys; any other key is ignored, and the order of the two keys in the
    ''' string does not change the result.
    ''' </summary>
    Private Function GetDBDisplayText(ByVal connectionString As String) As String


        Dim cad As String = ""
        Dim sust As String
        Dim contenido As String
        Dim pi As Integer

        ' The loop runs one more time than the number of semicolons, so a string with no ';' is
        ' still read as a single piece.
        For pi = 1 To CountSubStr(connectionString, ";") + 1
            sust = GetSubStr(connectionString, ";", pi)
            contenido = Trim(GetSubStr(sust, "=", 2))
            ' The key is upper-cased with all spaces removed, so "server", " Server " and "Data
            ' Base" still match SERVER or DATABASE.
            sust = Replace(UCase(Trim(GetSubStr(sust, "=", 1))), " ", "")
            ' Server goes in front and database after, each adding the backslash only when the
            ' other is already there: "Database=ventas;Server=srv1" gives "ventas", then
            ' "\ventas", then "srv1\ventas", the same as the reverse order.
            If sust = "SERVER" Then
                If cad <> "" Then
                    cad = "\" & cad
                End If
                cad = contenido & cad
            ElseIf sust = "DATABASE" Then
                If cad <> "" Then
                    cad = cad & "\"
                End If
                cad = cad & contenido
            End If
        Next

        ' When neither key supplied text the label reads "No Especificada" instead of being empty.
        If cad = "" Or cad = "\" Then
            cad = "No Especificada"
        End If

        Return cad

    End Function

    ''' <summary>
    ''' Three outcomes: an empty seal number means no certificate, an end date earlier than now
    ''' means expired, anything else is valid; the date uses full month names upper-cased.
    ''' </summary>
    Private Sub status_certificado()
        If Trim(General.empresa.sello_numero) = "" Then
            Me.Label9.Text = "NO EXISTE CERTIFICADO"
            Me.Label10.Text = ""
            Me.Label11.Text = "Capture su certificado"
        ElseIf General.empresa.sello_hasta < Now Then
            Me.Label9.Text = "CERTIFICADO INVÁLIDO"
            Me.Label10.Text = "# de certificado: " & General.empresa.sello_numero
            Me.Label11.Text = "Vigente hasta: " & Format(General.empresa.sello_hasta, "dd-MMMM-yyyy HH:mm:ss").ToUpper
        Else
            Me.Label9.Text = "CERTIFICADO VIGENTE"
            Me.Label10.Text = "# de certificado: " & General.empresa.sello_numero
            Me.Label11.Text = "Vigente hasta: " & Format(General.empresa.sello_hasta, "dd-MMMM-yyyy HH:mm:ss").ToUpper
        End If
    End Sub

    Private Sub status_licencia()
        ' Each known license status gets a Spanish message; a status not listed leaves Label16
        ' with its previous text.
        Select Case licenciaActual.Estatus
            Case EstatusLicencia.ArchivoLicenciaCorrupto
                Me.Label16.Text = "El archivo de licencia está corrupto o es inválido."
            Case EstatusLicencia.ArchivoLicenciaFaltante
                Me.Label16.Text = "No se encuentra el archivo de licencia."
            Case EstatusLicencia.FirmaNoValida
                Me.Label16.Text = "La firma no es válida, el archivo de licencia ha sido alterado."
            Case EstatusLicencia.AunNoLicenciada
                Me.Label16.Text = "Aún no licenciada."
            Case EstatusLicencia.LicenciaExpirada
                Me.Label16.Text = "Licencia expirada."
            Case EstatusLicencia.VersionNoCoincidente
                Me.Label16.Text = "La versión del producto no coincide."
            Case EstatusLicencia.LicenciaValida
                Me.Label16.Text = "Licencia válida."
        End Select
        ' A license issued to "EMPRESA DEMO" overrides whatever message the status produced.
        If licenciaActual.Licenciatario = "EMPRESA DEMO" Then
            Me.Label16.Text = "Licencia DEMO"
        End If

        Label17.Text = General.empresa.razonSocial

    End Sub

    ''' <summary>
    ''' Hides all nine panels; each menu handler calls it first so only the panel it shows
    ''' afterwards stays visible.
    ''' </summary>
    Private Sub ocultar()
        p_licencia.Visible = False
        p_pdf.Visible = False
        p_certificado.Visible = False
        p_respaldos.Visible = False
        p_preferencias.Visible = False
        p_datos_empresa.Visible = False
        p_estacion.Visible = False
        p_correo.Visible = False
        p_internet.Visible = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        CFDi_FormatoPDF.mostrar()
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        ocultar()
        p_pdf.Visible = True
        LinkLabel5.BackColor = Color.SteelBlue
        seleccion = 3
        fondo_menu()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' ShowDialog blocks until the certificate dialog closes, so the refresh below sees
        ' whatever was loaded there.
        CFDI_cargar_certificado.ShowDialog()
        status_certificado()
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ocultar()
        p_certificado.Visible = True
        LinkLabel4.BackColor = Color.SteelBlue
        seleccion = 2
        fondo_menu()
    End Sub

    Private Sub LinkLabel11_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel11.LinkClicked
        ' Removal needs Yes in the confirmation box; it clears the certificate and key, empties
        ' the number and sets both dates to now, which makes status_certificado report that no
        ' certificate exists.
        If MsgBox("No va a ser posible generar facturas hasta registrar un nuevo certificado. ¿Estas seguro de retirar el certificado de sello digital del sistema?", MsgBoxStyle.YesNo, General.nombrePrograma) = MsgBoxResult.Yes Then
            ' These assignments change General.empresa in memory; nothing in this handler writes
            ' them anywhere else.
            General.empresa.sello_cer = Nothing
            General.empresa.sello_key = Nothing
            General.empresa.sello_numero = ""
            General.empresa.sello_desde = Now
            General.empresa.sello_hasta = Now
            status_certificado()
        End If
    End Sub

    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        ocultar()
        p_respaldos.Visible = True
        LinkLabel7.BackColor = Color.SteelBlue
        seleccion = 8
        fondo_menu()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Respaldos.mostrar()
    End Sub

    Private Sub LinkLabel9_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel9.LinkClicked
        ocultar()
        p_preferencias.Visible = True
        LinkLabel9.BackColor = Color.SteelBlue
        seleccion = 7
        fondo_menu()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Preferencias.ShowDialog()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        CFDI_datos_empresa.ShowDialog()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ocultar()
        ' Unlike the other links, fondo_menu runs both before and after the highlight here.
        p_datos_empresa.Visible = True
        fondo_menu()
        LinkLabel3.BackColor = Color.SteelBlue
        seleccion = 1
        fondo_menu()
    End Sub

    ''' <summary>
    ''' Puts all nine menu links back to the plain DodgerBlue background; the selected colour is
    ''' applied by the hover handlers according to seleccion.
    ''' </summary>
    Private Sub fondo_menu()
        LinkLabel3.BackColor = Color.DodgerBlue
        LinkLabel4.BackColor = Color.DodgerBlue
        LinkLabel5.BackColor = Color.DodgerBlue
        LinkLabel2.BackColor = Color.DodgerBlue
        LinkLabel1.BackColor = Color.DodgerBlue
        LinkLabel6.BackColor = Color.DodgerBlue
        LinkLabel9.BackColor = Color.DodgerBlue
        LinkLabel7.BackColor = Color.DodgerBlue
        LinkLabel8.BackColor = Color.DodgerBlue
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ocultar()
        p_estacion.Visible = True
        LinkLabel2.BackColor = Color.SteelBlue
        seleccion = 4
        fondo_menu()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        CFDI_estacion.ShowDialog()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' After the mail dialog closes, Label27 is rebuilt from the possibly changed sender
        ' address.
        CFDI_correo.ShowDialog()
        If Trim(General.empresa.Sucursal.mailFrom) = "" Then
            Label27.Text = "No configurada"
        Else
            Label27.Text = General.empresa.Sucursal.mailFrom
        End If
    End Sub

    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        ocultar()
        p_correo.Visible = True
        LinkLabel6.BackColor = Color.SteelBlue
        seleccion = 6
        fondo_menu()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub LinkLabel8_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        ocultar()
        p_internet.Visible = True
        LinkLabel8.BackColor = Color.SteelBlue
        seleccion = 9
        fondo_menu()
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' After the FTP dialog closes, Label25 is rebuilt with the same blank test used on load.
        CFDI_FTP.ShowDialog()
        If Trim(General.empresa.Sucursal.ftp) = "" Then
            Label25.Text = "No configurado"
        Else
            Label25.Text = General.empresa.Sucursal.ftp
        End If
    End Sub

    ''' <summary>
    ''' Each link has this MouseLeave and MouseMove pair: the selected link stays SteelBlue, while
    ''' any other shows DeepSkyBlue under the pointer and returns to DodgerBlue when it leaves.
    ''' </summary>
    Private Sub LinkLabel3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel3.MouseLeave
        If seleccion = 1 Then
            LinkLabel3.BackColor = Color.SteelBlue
        Else
            LinkLabel3.BackColor = Color.DodgerBlue
        End If
    End Sub

    ''' <summary>
    ''' Runs on every pointer move over the link, so it also restores the selected colour while the
    ''' pointer rests on it.
    ''' </summary>
    Private Sub LinkLabel3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LinkLabel3.MouseMove
        If seleccion = 1 Then
            LinkLabel3.BackColor = Color.SteelBlue
        Else
            LinkLabel3.BackColor = Color.DeepSkyBlue
        End If
    End Sub

    ''' <summary>
    ''' LinkLabel4 pair, selected when seleccion is 2.
    ''' </summary>
    Private Sub LinkLabel4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel4.MouseLeave
        If seleccion = 2 Then
            LinkLabel4.BackColor = Color.SteelBlue
        Else
            LinkLabel4.BackColor = Color.DodgerBlue
        End If
    End Sub

    Private Sub LinkLabel4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LinkLabel4.MouseMove
        If seleccion = 2 Then
            LinkLabel4.BackColor = Color.SteelBlue
        Else
            LinkLabel4.BackColor = Color.DeepSkyBlue
        End If
    End Sub

    ''' <summary>
    ''' LinkLabel5 pair, selected when seleccion is 3.
    ''' </summary>
    Private Sub LinkLabel5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel5.MouseLeave
        If seleccion = 3 Then
            LinkLabel5.BackColor = Color.SteelBlue
        Else
            LinkLabel5.BackColor = Color.DodgerBlue
        End If
    End Sub

    Private Sub LinkLabel5_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LinkLabel5.MouseMove
        If seleccion = 3 Then
            LinkLabel5.BackColor = Color.SteelBlue
        Else
            LinkLabel5.BackColor = Color.DeepSkyBlue
        End If
    End Sub

    ''' <summary>
    ''' LinkLabel2 pair, selected when seleccion is 4.
    ''' </summary>
    Private Sub LinkLabel2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel2.MouseLeave
        If seleccion = 4 Then
            LinkLabel2.BackColor = Color.SteelBlue
        Else
            LinkLabel2.BackColor = Color.DodgerBlue
        End If
    End Sub

    Private Sub LinkLabel2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LinkLabel2.MouseMove
        If seleccion = 4 Then
            LinkLabel2.BackColor = Color.SteelBlue
        Else
            LinkLabel2.BackColor = Color.DeepSkyBlue
        End If
    End Sub

    ''' <summary>
    ''' LinkLabel1 pair, selected when seleccion is 5.
    ''' </summary>
    Private Sub LinkLabel1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel1.MouseLeave
        If seleccion = 5 Then
            LinkLabel1.BackColor = Color.SteelBlue
        Else
            LinkLabel1.BackColor = Color.DodgerBlue
        End If
    End Sub

    Private Sub LinkLabel1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LinkLabel1.MouseMove
        If seleccion = 5 Then
            LinkLabel1.BackColor = Color.SteelBlue
        Else
            LinkLabel1.BackColor = Color.DeepSkyBlue
        End If
    End Sub

    ''' <summary>
    ''' LinkLabel6 pair, selected when seleccion is 6.
    ''' </summary>
    Private Sub LinkLabel6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel6.MouseLeave
        If seleccion = 6 Then
            LinkLabel6.BackColor = Color.SteelBlue
        Else
            LinkLabel6.BackColor = Color.DodgerBlue
        End If
    End Sub

    Private Sub LinkLabel6_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LinkLabel6.MouseMove
        If seleccion = 6 Then
            LinkLabel6.BackColor = Color.SteelBlue
        Else
            LinkLabel6.BackColor = Color.DeepSkyBlue
        End If
    End Sub

    ''' <summary>
    ''' LinkLabel9 pair, selected when seleccion is 7.
    ''' </summary>
    Private Sub LinkLabel9_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel9.MouseLeave
        If seleccion = 7 Then
            LinkLabel9.BackColor = Color.SteelBlue
        Else
            LinkLabel9.BackColor = Color.DodgerBlue
        End If
    End Sub

    Private Sub LinkLabel9_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LinkLabel9.MouseMove
        If seleccion = 7 Then
            LinkLabel9.BackColor = Color.SteelBlue
        Else
            LinkLabel9.BackColor = Color.DeepSkyBlue
        End If
    End Sub

    ''' <summary>
    ''' LinkLabel7 pair, selected when seleccion is 8.
    ''' </summary>
    Private Sub LinkLabel7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel7.MouseLeave
        If seleccion = 8 Then
            LinkLabel7.BackColor = Color.SteelBlue
        Else
            LinkLabel7.BackColor = Color.DodgerBlue
        End If
    End Sub

    Private Sub LinkLabel7_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LinkLabel7.MouseMove
        If seleccion = 8 Then
            LinkLabel7.BackColor = Color.SteelBlue
        Else
            LinkLabel7.BackColor = Color.DeepSkyBlue
        End If
    End Sub

    ''' <summary>
    ''' LinkLabel8 pair, selected when seleccion is 9, the last menu number.
    ''' </summary>
    Private Sub LinkLabel8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel8.MouseLeave
        If seleccion = 9 Then
            LinkLabel8.BackColor = Color.SteelBlue
        Else
            LinkLabel8.BackColor = Color.DodgerBlue
        End If
    End Sub

    ''' <summary>
    ''' Keeps the internet link SteelBlue while its panel is the one shown.
    ''' </summary>
    Private Sub LinkLabel8_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LinkLabel8.MouseMove
        If seleccion = 9 Then
            LinkLabel8.BackColor = Color.SteelBlue
        Else
            LinkLabel8.BackColor = Color.DeepSkyBlue
        End If
    End Sub

End Class
