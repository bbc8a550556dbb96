''' <summary>
''' An About dialog that fills its labels when it loads, using the application version and the
''' shared licenciaActual object. Its link labels open mail or web targets through the system shell.
''' The load handler and the LinkLabel5 handler turn the license status into the same Label3 text.
''' LinkLabel5 first calls Licencia.mostrar and then reads the status again. Every handler reads
''' licenciaActual directly, so it must be populated before this form is shown.
''' </summary>
Public Class CFDi_About
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The mailto: URI is handed to the shell, which opens the default mail client with D_Email
        ' as the recipient.
        System.Diagnostics.Process.Start("mailto:" & licenciaActual.D_Email)
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' D_Web goes to the shell unchanged, so it must be a target the shell can open, such as a
        ' full web address.
        System.Diagnostics.Process.Start(licenciaActual.D_Web)
    End Sub
    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim y As System.Version = My.Application.Info.Version
        Label2.Text = "Versión " & y.Major & "." & y.Minor & "." & y.Build & "." & y.Revision & " Revisión " & y.Revision
        y = Nothing

        ' Each listed status gets a fixed two-line message, with vbCr as the break. Only
        ' LicenciaValida reads the licensee, serial number and RFC. Any unlisted status leaves
        ' Label3 as it was.
        Select Case licenciaActual.Estatus
            Case EstatusLicencia.ArchivoLicenciaCorrupto : Label3.Text = "Licencia:" & vbCr & "El archivo de licencia está corrupto o es inválido."
            Case EstatusLicencia.ArchivoLicenciaFaltante : Label3.Text = "Licencia:" & vbCr & "No se encuentra el archivo de licencia."
            Case EstatusLicencia.FirmaNoValida : Label3.Text = "Licencia:" & vbCr & "La firma no es válida, el archivo de licencia ha sido alterado."
            Case EstatusLicencia.AunNoLicenciada : Label3.Text = "Licencia:" & vbCr & "Aún no licenciada."
            Case EstatusLicencia.LicenciaExpirada : Label3.Text = "Licencia:" & vbCr & "Licencia expirada."
            Case EstatusLicencia.VersionNoCoincidente : Label3.Text = "Licencia:" & vbCr & "La versión del producto no coincide."
            Case EstatusLicencia.LicenciaValida
                Label3.Text = "Licencia válida para:" & vbCr & licenciaActual.Licenciatario & vbCr & "Serie: " & licenciaActual.NumeroSerie & " (" & licenciaActual.RFC & ")."
        End Select

        ' LinkLabel1 and LinkLabel2 only display these values; their click handlers read
        ' licenciaActual again when clicked.
        TextBox1.Text = licenciaActual.D_Empresa
        Label7.Text = "Tels. " & licenciaActual.D_Telefono
        LinkLabel1.Text = "E-mail: " & licenciaActual.D_Email
        LinkLabel2.Text = "Web: " & licenciaActual.D_Web

        ' Modo is matched against three exact strings; any other value leaves Label1 unchanged.
        Select Case licenciaActual.Modo
            Case "NORMAL" : Label1.Text = General.nombrePrograma & " (workstation)"
            Case "XML" : Label1.Text = General.nombrePrograma & " (motor XML)"
            Case "SQL" : Label1.Text = General.nombrePrograma & " (motor SQL)"
        End Select

    End Sub
    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        ' The status mapping below runs after this call returns, so Label3 shows whatever status
        ' licenciaActual holds at that point.
        Licencia.mostrar()

        ' This duplicates the mapping in About_Load, so a new status value must be added in both
        ' places.
        Select Case licenciaActual.Estatus
            Case EstatusLicencia.ArchivoLicenciaCorrupto : Label3.Text = "Licencia:" & vbCr & "El archivo de licencia está corrupto o es inválido."
            Case EstatusLicencia.ArchivoLicenciaFaltante : Label3.Text = "Licencia:" & vbCr & "No se encuentra el archivo de licencia."
            Case EstatusLicencia.FirmaNoValida : Label3.Text = "Licencia:" & vbCr & "La firma no es válida, el archivo de licencia ha sido alterado."
            Case EstatusLicencia.AunNoLicenciada : Label3.Text = "Licencia:" & vbCr & "Aún no licenciada."
            Case EstatusLicencia.LicenciaExpirada : Label3.Text = "Licencia:" & vbCr & "Licencia expirada."
            Case EstatusLicencia.VersionNoCoincidente : Label3.Text = "Licencia:" & vbCr & "La versión del producto no coincide."
            Case EstatusLicencia.LicenciaValida
                Label3.Text = "Licencia válida para:" & vbCr & licenciaActual.Licenciatario & vbCr & "Serie: " & licenciaActual.NumeroSerie & " (" & licenciaActual.RFC & ")."
        End Select
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        System.Diagnostics.Process.Start("http://www.nova.example")
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ' This support address is fixed, unlike LinkLabel1, which takes its address from
        ' licenciaActual.D_Email.
        System.Diagnostics.Process.Start("mailto:soporte@nova.example")
    End Sub
End Class
