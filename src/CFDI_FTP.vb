' A dialog for editing and testing the branch's FTP upload settings and the address of its CFDI
' publication portal. When the form loads, mostrar copies the stored values of
' General.empresa.Sucursal into the controls. Button7 writes them back, copies the FTP values into
' the General globals, and turns CFDi_Principal.Timer3 on or off to match the upload check box.
' The other handlers test what is typed: sending one small file, uploading through
' OP_CFD.subirArchivos, or opening an address with the shell.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Math
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports ThoughtWorks.QRCode.Codec

Public Class CFDI_FTP

    ''' <summary>
    ''' Saves the form's values and closes the dialog with OK. Any exception skips the DialogResult
    ''' assignment, so the dialog stays open after the message.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try

            General.empresa.Sucursal.portalCFDs = TextBox20.Text
            General.empresa.Sucursal.ftp = TextBox4.Text
            General.empresa.Sucursal.ftpUsuario = TextBox8.Text
            General.empresa.Sucursal.ftpContraseña = TextBox6.Text
            General.empresa.Sucursal.upload = CheckBox5.Checked
            ' subirArchivos uploads with these globals, so they take the saved values at once.
            General.ftp = TextBox4.Text
            General.ftpUsuario = TextBox8.Text
            General.ftpContraseña = TextBox6.Text

            ' Both branches do the same thing: Timer3 is enabled exactly when the upload box is
            ' checked, whatever compilacion holds.
            If compilacion = "cfdi" Then
                If Not CheckBox5.Checked Then
                    CFDi_Principal.Timer3.Enabled = False
                Else
                    CFDi_Principal.Timer3.Enabled = True
                End If
            Else
                If Not CheckBox5.Checked Then
                    CFDi_Principal.Timer3.Enabled = False
                Else
                    CFDi_Principal.Timer3.Enabled = True
                End If
            End If

            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox("Se generó un error al registrar la información, revise su conexión a la base de datos.", MsgBoxStyle.Exclamation, General.nombrePrograma)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the controls with the same fields, in the same pairing, that Button7 writes back, so
    ''' opening and then saving without edits leaves the settings unchanged.
    ''' </summary>
    Private Sub mostrar()
        '< SUCURSAL PERMANENTE >-------------------------------------------------------------
        TextBox20.Text = General.empresa.Sucursal.portalCFDs
        TextBox4.Text = General.empresa.Sucursal.ftp
        TextBox8.Text = General.empresa.Sucursal.ftpUsuario
        TextBox6.Text = General.empresa.Sucursal.ftpContraseña
        CheckBox5.Checked = General.empresa.Sucursal.upload
    End Sub

    Private Sub CFDI_FTP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.mostrar()

    End Sub

    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        Try
            If My.Computer.Network.IsAvailable Then
                ' Writes a throwaway file named prueba.txt into the current directory. This
                ' handler uses the text boxes directly, so it tests unsaved edits.
                Dim file As System.IO.StreamWriter = New System.IO.StreamWriter(My.Computer.FileSystem.CurrentDirectory & "\prueba.txt")
                file.WriteLine("Archivo de prueba Uploading..")
                file.Close()
                file.Dispose()
                file = Nothing
                ' No progress window: Mono's throws NullReferenceException, which would read as a failed upload.
                My.Computer.Network.UploadFile(My.Computer.FileSystem.CurrentDirectory & "\prueba.txt", TextBox4.Text & "prueba.txt", TextBox8.Text, TextBox6.Text, False, 10000)

                ' This line runs only if the upload succeeded. If the upload throws, the catch
                ' block runs and the local prueba.txt stays on disk.
                My.Computer.FileSystem.DeleteFile(My.Computer.FileSystem.CurrentDirectory & "\prueba.txt")
                MsgBox("Envío de archivo al FTP completado, revise el archivo en el sitio FTP.", MsgBoxStyle.Information, General.nombrePrograma)
            Else
                MsgBox("No hay una conexión a la red habilitada.", MsgBoxStyle.Exclamation, General.nombrePrograma)
            End If
        Catch ex As Exception
            General.errorLocal("Existe un error en la configuración del sitio FTP.", ex)
        End Try

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try

            ' Hands the typed FTP address to the shell's default handler. An empty or malformed
            ' address throws, which the catch block reports.
            Process.Start(TextBox4.Text)
            Exit Sub

        Catch ex As Exception
            General.errorLocal("No es posible abrir el sitio FTP, revise la dirección y su conexión a Internet.", ex)
        End Try

    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Try
            If My.Computer.Network.IsAvailable Then
                ' subirArchivos reports a failed upload by returning False (without the progress
                ' window, as in the test above).
                If OP_CFD.subirArchivos(False) Then
                    MsgBox("Carga al sitio FTP completa.", MsgBoxStyle.Information, General.nombrePrograma)
                Else
                    MsgBox("No fue posible subir los archivos al sitio FTP, revise la dirección, el usuario y la contraseña.", MsgBoxStyle.Exclamation, General.nombrePrograma)
                End If
            Else
                MsgBox("No hay una conexión a la red habilitada.", MsgBoxStyle.Exclamation, General.nombrePrograma)
            End If
        Catch ex As Exception
            General.errorLocal("Existe un error al subir los archivos al sitio FTP.", ex)
        End Try

    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            ' Opens the portal address the same way the FTP link does. A bad address ends up in
            ' the catch block.
            Process.Start(TextBox20.Text)
            Exit Sub

        Catch ex As Exception
            General.errorLocal("No es posible abrir el portal de publicación de CFDIs, revise la dirección y su conexión a Internet.", ex)

        End Try

    End Sub
End Class
