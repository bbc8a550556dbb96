' Shows the current license state in a modal dialog and lets the user load a new license file or
' fall back to the demo license. mostrar copies the series table from General and then fills the
' form. mostrarLicencia reads General.licenciaActual each time it runs. Loading a license and
' withdrawing it both store new bytes in General.empresa.licencia_archivo and then end the
' program, so the change takes effect on the next start.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO

Public Class Licencia
    ''' <summary>
    ''' Series table with bounds 0..20 by 0..3. Only rows from 1 and columns 1 to 3 are read:
    ''' series, then two folio values.
    ''' </summary>
    Dim seriesLic(20, 3) As String

    Public Sub mostrar()
        ' The series must be in place before mostrarLicencia runs, because its loop reads this
        ' array.
        seriesLic = General.LicenciasSeries
        Call mostrarLicencia()
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Every label is reset to "---" and the list is cleared first, so a repeated call shows
    ''' nothing from a previous license.
    ''' </summary>
    Private Sub mostrarLicencia()
        'indicador para mostrar infomación de la empresa
        Dim mostrarInfo As Boolean = False

        ' Red is the default. Only the LicenciaValida case turns it green.
        Label1.BackColor = Color.Red
        Label6.Text = "---"
        Label8.Text = "---"
        Label9.Text = "---"
        Label11.Text = "---"
        Label13.Text = "---"
        Label4.Text = "Estado de Licencia: Sin evaluar"
        ListView1.Items.Clear()
        LinkLabel1.Text = ""

        'Evaluando el estatus de la licencia
        Select Case General.licenciaActual.Estatus
            ' For a corrupt file, a missing file or a bad signature, mostrarInfo stays False, so
            ' the detail labels keep their "---" placeholders.
            Case General.EstatusLicencia.ArchivoLicenciaCorrupto
                Label4.Text = "Estado de licencia: El archivo de licencia está corrupto o es inválido."
            Case General.EstatusLicencia.ArchivoLicenciaFaltante
                Label4.Text = "Estado de licencia: No se encuentra el archivo de licencia."
            Case General.EstatusLicencia.FirmaNoValida
                Label4.Text = "Estado de licencia: La firma no es válida, el archivo de licencia ha sido alterado."
            Case General.EstatusLicencia.AunNoLicenciada
                Label4.Text = "Estado de licencia: Aún no licenciada."
                mostrarInfo = True
            Case General.EstatusLicencia.LicenciaExpirada
                Label4.Text = "Estado de licencia: Licencia expirada."
                mostrarInfo = True
            Case General.EstatusLicencia.VersionNoCoincidente
                Label4.Text = "Estado de licencia: La versión del producto no coincide."
                mostrarInfo = True
            Case General.EstatusLicencia.LicenciaValida
                Label4.Text = "Estado de licencia: Licencia válida."
                mostrarInfo = True
                Label1.BackColor = Color.ForestGreen
        End Select

        'Mostrar información solo en casos especiales
        If mostrarInfo = True Then
            Label6.Text = General.licenciaActual.Licenciatario
            ' The format gives a two-digit day, the full month name and a four-digit year,
            ' separated by " - ".
            Label8.Text = Format(General.licenciaActual.FechaLicencia, "dd - MMMM - yyyy")
            Label9.Text = Format(General.licenciaActual.FechaExpiracion, "dd - MMMM - yyyy")
            Label11.Text = General.licenciaActual.NumeroSerie
            Label13.Text = General.licenciaActual.RFC

            'Mostrando las series y folios
            Dim renglon As Integer = 1
            ' Rows are added until the first empty series cell. In VB a Nothing string also equals
            ' "", so unfilled rows stop the loop too.
            Do While seriesLic(renglon, 1) <> ""
                'agregando un renglon
                With ListView1.Items.Add(seriesLic(renglon, 1))
                    .SubItems.Add(seriesLic(renglon, 2))
                    .SubItems.Add(seriesLic(renglon, 3))
                End With
                renglon += 1
            Loop
            'determinando el ancho de la columna
            ListView1.Columns(0).Width = 73
            ListView1.Columns(1).Width = 90
            ListView1.Columns(2).Width = 90
            'Informacion del distribuidor
            LinkLabel1.Text = General.licenciaActual.D_Empresa & vbLf & _
            "Tels.: " & General.licenciaActual.D_Telefono & vbLf & _
            "E-mail: " & General.licenciaActual.D_Email & vbLf & _
            "WEB: " & General.licenciaActual.D_Web & vbLf
        End If
    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        'seleeccionando el archivo de la licencia
        OpenFileDialog1.DefaultExt = "lic"
        OpenFileDialog1.Filter = "Licencias (*.lic)|*.LIC|Todos los archivos (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Title = "Seleccione el archivo de la licencia"
        OpenFileDialog1.Multiselect = False
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        'solicitando confirmación para modificar el archivo de licencia
        If MsgBox("¿Desea aplicar los cambios en la licencia actual? " & _
            "Al dar clic en el botón Aceptar el programa se cerrará, " & _
            "se verán aplicados los cambios cuando inice el programa nuevame" & _
            "nte.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, General.nombrePrograma) <> MsgBoxResult.Yes Then Exit Sub

        'actualizando la licencia
        General.empresa.licencia_archivo = System.IO.File.ReadAllBytes(OpenFileDialog1.FileName)
        ' The bytes just read are examined again, so the form is refreshed with the new status
        ' before the program ends.
        General.licenciaActual = General.ExaminarLicencia(General.LicenciasSeries)

        'Mostrando la información
        Call mostrarLicencia()
        End
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The mail client opens with a mailto link to the distributor's address. The distributor's
        ' web value is then passed to the system's default handler.
        System.Diagnostics.Process.Start("mailto:" & General.licenciaActual.D_Email)
        System.Diagnostics.Process.Start(General.licenciaActual.D_Web)
    End Sub

    Private Sub Licencia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Setting DialogResult on a form shown with ShowDialog closes it, so Escape acts
                ' as Cancel.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        If MsgBox("¿Desea retirar la licencia de uso? Al dar clic en el botón Aceptar el programa se cerrará, " & _
           "se verán aplicados los cambios cuando inice el programa nuevamente.", _
           MsgBoxStyle.Question + MsgBoxStyle.YesNo, General.nombrePrograma) <> MsgBoxResult.Yes Then Exit Sub

        Dim licenciademo As Byte() = Nothing
        ' The stored license is replaced only when the demo license value can be read from
        ' sys_empresa. The program ends after confirmation in either case.
        If General.obtenervalorarchivo("sys_empresa", "licencia_demo", licenciademo) Then
            General.empresa.licencia_archivo = licenciademo
        End If
        End
    End Sub
End Class
