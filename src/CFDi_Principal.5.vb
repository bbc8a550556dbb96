' Runs the main form's background file jobs and its company and workstation maintenance. One
' BackgroundWorker serves three jobs, chosen by OP_CFD.subproceso: 1 downloads and validates the
' certificate and folio lists, 2 uploads and 3 backs up. Timer3 and Timer4 poll their folders, set
' subproceso, turn themselves off and start the worker, and RunWorkerCompleted turns the matching
' timer back on, so subproceso must not change while a job runs. The link handlers add, repoint or
' remove company connection strings in matEmpresas and delete workstation rows, and several of
' them end the process so the change applies on restart. cancela_cfd marks an invoice cancelled,
' builds its PDF and sends copies to mail, print, backup and client folders.
Imports JaldaRel.General
Imports System.IO

Partial Public Class CFDi_Principal
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs on the worker thread and branches on subproceso, which the caller sets before
    ''' RunWorkerAsync. In case 1 any exception skips the remaining steps, so the timestamp is
    ''' written only when both downloads and both validations finish.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Select Case OP_CFD.subproceso
            Case 1 'descargar certificados
                Try
                    Dim archivo_origen_certificados As String
                    Dim archivo_origen_folios As String
                    Dim archivo_destino As String
                    archivo_origen_certificados = obtenervalorsistema("dirCertificados")
                    archivo_origen_folios = obtenervalorsistema("dirFolios")
                    archivo_destino = obtenervalorsistema("dirRutaCertificados")
                    ' The arguments are address, destination, empty user name and password, no
                    ' progress UI, a 10000 ms connection timeout and overwrite. The file name is
                    ' appended straight to dirRutaCertificados, so that value must end with a path
                    ' separator: "C:\cfd\" gives C:\cfd\cer.txt.
                    My.Computer.Network.DownloadFile(archivo_origen_certificados, archivo_destino & "cer.txt", "", "", False, 10000, True)
                    My.Computer.Network.DownloadFile(archivo_origen_folios, archivo_destino & "fol.txt", "", "", False, 10000, True)
                    OP_CFD.valida_cers()
                    OP_CFD.valida_fols()
                    ' MMM writes the month's short name in the current culture, so the stored text
                    ' depends on the machine's regional settings. HH is the 24-hour clock.
                    establecervalorsistema("ultimaActualizacionCertificados", Format(Now(), "yyyy-MMM-dd HH:mm:ss"))
                Catch ex As Exception

                End Try
            Case 2 'subir archivos
                OP_CFD.subirArchivos(False)
            Case 3 'respaldar archivos
                OP_CFD.respaldarArchivos(False)
        End Select
    End Sub


    ''' <summary>
    ''' Runs on the UI thread once DoWork returns, including after a failure. It hides the progress
    ''' display and re-enables the timer for the job that just ran, reading the same subproceso that
    ''' DoWork used. This is what restarts polling, because Timer3 and Timer4 turn themselves off
    ''' before they start a job.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ProgressBar1.Visible = False
        Label32.Visible = False
        Select Case OP_CFD.subproceso
            Case 1 'descargar certificados
                Timer2.Enabled = True
            Case 2 'subir archivos
                Timer3.Enabled = True
            Case 3 'respaldar archivos
                Timer4.Enabled = True
        End Select
    End Sub


    ''' <summary>
    ''' Starts an upload when ruta5 holds any XML or PDF file. The IsBusy check is needed because
    ''' the three jobs share one worker, and calling RunWorkerAsync while it is busy throws. The
    ''' checks stop at the first pattern that matches. If ruta5 does not exist, GetFiles throws, the
    ''' Catch absorbs it and the timer keeps ticking.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Dim dirInfo As DirectoryInfo = Nothing
        If BackgroundWorker1.IsBusy Then Exit Sub
        Try
            dirInfo = New DirectoryInfo(ruta5)
            Dim aFiles As FileInfo() = dirInfo.GetFiles("*.XML")
            ' Count on the array is the LINQ extension. Any match jumps straight to the start-up
            ' block.
            If aFiles.Count > 0 Then GoTo inicio
            aFiles = dirInfo.GetFiles("*.PDF")
            If aFiles.Count > 0 Then GoTo inicio
            ' Names match by case on Linux; the program's own copies end in .xml and .pdf.
            aFiles = dirInfo.GetFiles("*.xml")
            If aFiles.Count > 0 Then GoTo inicio
            aFiles = dirInfo.GetFiles("*.pdf")
            If aFiles.Count > 0 Then GoTo inicio
        Catch ex As Exception

        End Try
        ' Reached when no pattern matched or the folder could not be read.
        GoTo salir
inicio:
        Label32.Text = "Uploading..."
        Label32.Visible = True
        ProgressBar1.Visible = True
        ' Must be set before RunWorkerAsync, because DoWork and RunWorkerCompleted both branch on
        ' it.
        OP_CFD.subproceso = 2
        ' Turned off so it cannot fire again during the upload. RunWorkerCompleted turns it back
        ' on.
        Timer3.Enabled = False
        BackgroundWorker1.RunWorkerAsync()
salir:
    End Sub


    ''' <summary>
    ''' Saves the chosen mode as 1, 2 or 3 in the cfd_automatio setting, then sets up the form to
    ''' match. Timer1 runs in automatic and traditional modes and is stopped in manual mode. Only
    ''' manual mode enables TextBox3, Button4, Button5 and their labels. The final Else covers every
    ''' case in which neither RadioButton1 nor RadioButton2 is checked.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton1.Checked Then My.Settings.cfd_automatio = 1
        If RadioButton2.Checked Then My.Settings.cfd_automatio = 2
        If RadioButton3.Checked Then My.Settings.cfd_automatio = 3
        My.Settings.Save()

        If RadioButton1.Checked Then
            'Modo Automático
            Timer1.Enabled = True
            PictureBox1.Visible = True
            PictureBox2.Visible = False
            PictureBox3.Visible = False
            NotifyIcon1.Text = "El programa está ejecutándose en modo AUTOMÁTICO."
            Label19.Enabled = True
            Label31.Enabled = False
            Label20.Enabled = False
            Label21.Enabled = False
            TextBox3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
        ElseIf RadioButton2.Checked Then
            'Modo Manual
            Timer1.Enabled = False
            PictureBox1.Visible = False
            PictureBox2.Visible = True
            PictureBox3.Visible = False
            NotifyIcon1.Text = "El programa está ejecutándose en modo MANUAL."
            Label19.Enabled = False
            Label31.Enabled = False
            Label20.Enabled = True
            Label21.Enabled = True
            TextBox3.Enabled = True
            Button4.Enabled = True
            Button5.Enabled = True
        Else
            'Modo Tradicional
            Timer1.Enabled = True
            PictureBox1.Visible = False
            PictureBox2.Visible = False
            PictureBox3.Visible = True
            NotifyIcon1.Text = "El programa está ejecutándose en modo TRADICIONAL."
            Label19.Enabled = False
            Label31.Enabled = True
            Label20.Enabled = False
            Label21.Enabled = False
            TextBox3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Enter (Chr(13)) moves focus along a fixed chain: TextBox4 to TextBox5 to CheckBox1. The key
    ''' is not marked handled, so normal processing still runs.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox5.Focus()
        End If
    End Sub


    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        If e.KeyChar = Chr(13) Then
            CheckBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The same Enter chain for the second group: TextBox7 to TextBox6 to CheckBox2.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox6.Focus()
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If e.KeyChar = Chr(13) Then
            CheckBox2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' End stops the application at once, without the usual form closing sequence.
    ''' </summary>
    Private Sub LinkLabel23_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel23.LinkClicked
        End
    End Sub

    Private Sub LinkLabel11_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel11.LinkClicked
        usuariosLista.cargar()
    End Sub

    Private Sub LinkLabel24_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel24.LinkClicked
        cambioClave.cargar()
    End Sub

    Private Sub LinkLabel25_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        crearDB.cargar()
    End Sub

    ''' <summary>
    ''' The label's text doubles as the panel state. Editing either arrow string in one place only
    ''' breaks the toggle.
    ''' </summary>
    Private Sub LinkLabel27_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel27.LinkClicked
        If LinkLabel27.Text = "Opciones   /\" Then
            Panel3.Visible = True
            LinkLabel27.Text = "Opciones   \/"
        Else
            Panel3.Visible = False
            LinkLabel27.Text = "Opciones   /\"
        End If
    End Sub

    Private Sub LinkLabel25_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel25.LinkClicked
        crearDB.cargar()
    End Sub

    ''' <summary>
    ''' Adds a new company connection. Slot 50 of matEmpresas is cleared and passed to the prompt as
    ''' a working slot, and an empty result from the prompt means the user cancelled.
    ''' </summary>
    Private Sub LinkLabel26_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel26.LinkClicked
        matEmpresas(50) = ""
        sostenerTransac = Nothing

        Dim str_conexion As String
        Dim abrirBaseDatos2 As Boolean = False

        str_conexion = LocalizaDB.PromptUser(50)
        If str_conexion = "" Then Exit Sub

        abrirBaseDatos2 = True
inicio:
        Try
            If ipcfdDB.State = ConnectionState.Open Then ipcfdDB.Close()
            ' Only the part before ";rfc" is used to connect. InStr is 1-based and compares
            ' without case here. For "server=x;database=y;rfc=A" it returns 20, so Substring(0,
            ' 19) gives "server=x;database=y". If ";rfc" is missing, InStr returns 0, Substring(0,
            ' -1) throws, and the outer Catch offers to re-enter the connection.
            ipcfdDB.ConnectionString = str_conexion.Substring(0, InStr(str_conexion, ";rfc", CompareMethod.Text) - 1)
            ipcfdDB.Open()

            'leemos el tipo de sistema de la màquina que està conectada
            Dim maquinaTipo As String = ""
            ' Checks that the connected database matches this build. "cfd" accepts cfd_tipo 0 or
            ' 1, and "cfdi" accepts 10 or 11. A mismatch or a failed read sets "error", which is
            ' then thrown so the outer retry logic handles it.
            Try
                maquinaTipo = obtenervalorsistema("cfd_tipo")
                If compilacion = "cfd" Then
                    If Not maquinaTipo = "1" And Not maquinaTipo = "0" Then
                        MsgBox("Conexión a la base de datos, pero la empresa que quiere registrar NO maneja CFD", MsgBoxStyle.Exclamation, nombrePrograma)
                        maquinaTipo = "error"
                    End If
                End If

                If compilacion = "cfdi" Then
                    If Not maquinaTipo = "11" And Not maquinaTipo = "10" Then
                        MsgBox("Conexión a la base de datos, pero la empresa que quiere registrar NO maneja CFDi", MsgBoxStyle.Exclamation, nombrePrograma)
                        maquinaTipo = "error"
                    End If
                End If
            Catch ex As Exception
                MsgBox("La prueba de la conexión a la base de datos falló, revise la información requerida.", MsgBoxStyle.Exclamation, nombrePrograma)
                maquinaTipo = "error"
            End Try

            If maquinaTipo = "error" Then
                Throw New ApplicationException("Error")
            End If

        Catch ex As Exception
            ' Retry loop: it asks whether to re-enter the connection, prompts again and jumps back
            ' to inicio. The loop ends on a successful connection, a No answer or an empty prompt
            ' result.
            errorGeneral("Conectar a la base de datos", ex)
            If MsgBox("La conexión a la base de datos pudo haber fallado debido a una configuración inválida. ¿Desea cambiar la configuración  de la base de datos ahora?", MsgBoxStyle.Question + vbYesNo, nombrePrograma) <> MsgBoxResult.Yes Then Exit Sub

            str_conexion = LocalizaDB.PromptUser(50)
            If str_conexion = "" Then Exit Sub
            abrirBaseDatos2 = True

            GoTo inicio
        End Try

        ' Every path that reaches this point has set abrirBaseDatos2 to True. The string is stored
        ' in the next free slot, maxEmpresas + 1, the count goes up, the list is saved and the
        ' process ends, because the new company is only loaded on restart.
        If abrirBaseDatos2 = True Then
            matEmpresas(maxEmpresas + 1) = str_conexion
            maxEmpresas += 1
            guardarEmpresas()
            MsgBox("La empresa se ha agregado con éxito. Para que los cambios tengan efecto es necesario re-inicar el sistema. El sistema se cerrará al hacer clic en el botón Aceptar.", MsgBoxStyle.Information, nombrePrograma)
            End
        End If
    End Sub

    ''' <summary>
    ''' Replaces the connection string of the company selected in ComboBox1. It does nothing when no
    ''' companies exist. The current company is closed first, and the selected item supplies the
    ''' slot index for both the prompt and the save. It uses the same retry loop as adding a company
    ''' but does not end the process.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If maxEmpresas = 0 Then Exit Sub
        sostenerTransac = Nothing

        Dim str_conexion As String
        Dim abrirBaseDatos2 As Boolean = False

        'cerramos la empresa actual si es que hay una
        cerrarEmpresa()

        str_conexion = LocalizaDB.PromptUser(CInt(CType(ComboBox1.SelectedItem, ListItemData)))
        If str_conexion = "" Then Exit Sub

        abrirBaseDatos2 = True
inicio:
        Try
            If ipcfdDB.State = ConnectionState.Open Then ipcfdDB.Close()
            ipcfdDB.ConnectionString = str_conexion.Substring(0, InStr(str_conexion, ";rfc", CompareMethod.Text) - 1)
            ipcfdDB.Open()

            'leemos el tipo de sistema de la màquina que està conectada
            Dim maquinaTipo As String = ""
            Try
                maquinaTipo = obtenervalorsistema("cfd_tipo")
                If compilacion = "cfd" Then
                    If Not maquinaTipo = "1" And Not maquinaTipo = "0" Then
                        MsgBox("Conexión a la base de datos, pero la empresa que quiere registrar NO maneja CFD", MsgBoxStyle.Exclamation, nombrePrograma)
                        maquinaTipo = "error"
                    End If
                End If

                If compilacion = "cfdi" Then
                    If Not maquinaTipo = "11" And Not maquinaTipo = "10" Then
                        MsgBox("Conexión a la base de datos, pero la empresa que quiere registrar NO maneja CFDi", MsgBoxStyle.Exclamation, nombrePrograma)
                        maquinaTipo = "error"
                    End If
                End If
            Catch ex As Exception
                MsgBox("La prueba de la conexión a la base de datos falló, revise la información requerida.", MsgBoxStyle.Exclamation, nombrePrograma)
                maquinaTipo = "error"
            End Try

            If maquinaTipo = "error" Then
                Throw New ApplicationException("Error")
            End If

        Catch ex As Exception
            errorGeneral("Conectar a la base de datos", ex)
            If MsgBox("La conexión a la base de datos pudo haber fallado debido a una configuración inválida. ¿Desea cambiar la configuración  de la base de datos ahora?", MsgBoxStyle.Question + vbYesNo, nombrePrograma) <> MsgBoxResult.Yes Then Exit Sub

            str_conexion = LocalizaDB.PromptUser(CInt(CType(ComboBox1.SelectedItem, ListItemData)))
            If str_conexion = "" Then Exit Sub
            abrirBaseDatos2 = True

            GoTo inicio
        End Try

        If abrirBaseDatos2 = True Then
            ' Overwrites the selected slot in place, so the indexes of the other companies do not
            ' change.
            matEmpresas(CInt(CType(ComboBox1.SelectedItem, ListItemData))) = str_conexion
            guardarEmpresas()
        End If

        ' Closes the connection that was opened only to test the new settings.
        cerrarEmpresa()
    End Sub


    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Labels treat & as a mnemonic prefix, so each & is doubled to show literally: "A&B" is
        ' displayed as A&B and B is not underlined. cargarEstaciones then reloads the workstation
        ' list for this company.
        Label44.Text = "Empresa: " & Replace(ComboBox1.SelectedItem.ToString, "&", "&&")
        cargarEstaciones()
    End Sub

    ''' <summary>
    ''' Removes only the stored reference: the slot is blanked rather than removed, so the other
    ''' companies keep their indexes. The company's database is untouched. The process ends so the
    ''' configuration reloads.
    ''' </summary>
    Private Sub LinkLabel28_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel28.LinkClicked
        If maxEmpresas = 0 Then
            MsgBox("No hay empresas con una referencia de conexión actualmente.", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If

        If MsgBox("¿Realmente desea eliminar la referencia a la conexión de la empresa: " & ComboBox1.SelectedItem.ToString & "? La infomración de la empresa en la base de datos no se modifica. Si selecciona eliminarla, el programa se cerrará para reiniciar la configuración de la estación.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, nombrePrograma) = MsgBoxResult.Yes Then
            matEmpresas(CInt(CType(ComboBox1.SelectedItem, ListItemData))) = ""
            guardarEmpresas()
            End
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Label45.Text = "Estación: " & ComboBox2.SelectedItem.ToString
    End Sub

    Private Sub LinkLabel29_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel29.LinkClicked
        cerrarEmpresa()
    End Sub

    Private Sub LinkLabel30_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel30.LinkClicked
        ' A workstation name is required. agregarEstacion reports success as a Boolean, and the
        ' field is cleared only on success.
        If TextBox8.Text = "" Then
            MsgBox("Es necesario escribir un nombre que identifique a la estación de trabajo.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox8.Focus()
            Exit Sub
        End If

        If agregarEstacion(TextBox8.Text) Then
            TextBox8.Text = ""
            MsgBox("La estación de trabajo ha sido creada con los valores por defecto. Puede empezar a configurarla en otro equipo o re-iniciar el sistema para poder configurarla en este equipo.", MsgBoxStyle.Information, nombrePrograma)
        Else
            MsgBox("No fué posible agregar la estación de trabajo, revise la configuración del sistema, que no esté repetido el nombre de la estación y la conexión a la base de datos.", MsgBoxStyle.Exclamation, nombrePrograma)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the add link so the user can confirm with the keyboard.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        If e.KeyChar = Chr(13) Then
            LinkLabel30.Focus()
        End If
    End Sub

    Private Sub LinkLabel31_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel31.LinkClicked
        ' Counts distinct workstation names in valorsistemaestacion. Deleting is refused when the
        ' count is 1 or less, because the company needs at least one workstation.
        Dim maquinasConfiguradas As Integer = CInt(ejecutarSQLregresar("SELECT COUNT(DISTINCT estacion) FROM valorsistemaestacion "))
        If maquinasConfiguradas <= 1 Then
            MsgBox("No es posible eliminar la estación de trabajo actual debido a que es la única registrada para la empresa. Para operar, el sistema necesita al menos una estacíón configurada.", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If

        If MsgBox("¿Está seguro de eliminar la configuración de trabajo de la estación actual: " & nom_estacion & "? El sistema se cerrará si elige eliminarla.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, nombrePrograma) = MsgBoxResult.Yes Then
            ' Matching is case-insensitive because both sides are uppercased. Backslashes and
            ' quotes are doubled for the SQL literal: "CAJA'1\A" becomes 'CAJA''1\\A'. The process
            ' then ends, since this workstation's settings no longer exist.
            ejecutarSQL("DELETE FROM valorsistemaestacion WHERE UCASE(estacion) = '" & nom_estacion.ToUpper.Replace("\", "\\").Replace("'", "''") & "'")
            End
        End If
    End Sub

    Private Sub LinkLabel32_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel32.LinkClicked
        Licencia.mostrar()
    End Sub

    Private Sub LinkLabel33_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel33.LinkClicked
        Respaldos.mostrar()
    End Sub


    ''' <summary>
    ''' The same polling as Timer3, but for ruta6 and job 3 (backup). It also picks up the
    ''' cancellation PDFs that cancela_cfd copies into ruta6.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Dim dirInfo As DirectoryInfo = Nothing

        If BackgroundWorker1.IsBusy Then Exit Sub
        Try
            dirInfo = New DirectoryInfo(ruta6)
            Dim aFiles As FileInfo() = dirInfo.GetFiles("*.XML")
            If aFiles.Count > 0 Then GoTo inicio
            aFiles = dirInfo.GetFiles("*.PDF")
            If aFiles.Count > 0 Then GoTo inicio
            ' Names match by case on Linux; the program's own copies end in .xml and .pdf.
            aFiles = dirInfo.GetFiles("*.xml")
            If aFiles.Count > 0 Then GoTo inicio
            aFiles = dirInfo.GetFiles("*.pdf")
            If aFiles.Count > 0 Then GoTo inicio
        Catch ex As Exception

        End Try
        GoTo salir
inicio:
        Label32.Text = "Backup..."
        Label32.Visible = True
        ProgressBar1.Visible = True
        ' Set before starting the worker so that DoWork and RunWorkerCompleted both take the
        ' backup branch.
        OP_CFD.subproceso = 3
        Timer4.Enabled = False
        BackgroundWorker1.RunWorkerAsync()
salir:
    End Sub

    Private Sub LinkLabel35_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel35.LinkClicked
        ' Opens a new CBB-mode invoice when the licence is in that mode; otherwise it opens
        ' Factura with argument 1.
        If licenciaActual.Modo = "CBB" Then
            FacturaCBB.nueva()
        Else
            Factura.nueva(1)
        End If
    End Sub

    ''' <summary>
    ''' Cancels the invoice given by the series in TextBox9 and the folio in NumericUpDown1. The
    ''' series goes through LIKE, so % or _ typed by the user act as wildcards and more than one row
    ''' can come back. Rows are processed in turn, but an already cancelled row or a No answer ends
    ''' the whole routine.
    ''' </summary>
    Private Sub cancela_cfd()
        Dim sqlbusqueda As String = ""
        Dim dt As DataTable
        Dim dr As DataRow


        Try
            sqlbusqueda = "SELECT Id, serie, folio, R_nombre, total, Estado, addNumcli FROM facturas WHERE serie LIKE '" & TextBox9.Text.Replace("\", "\\").Replace("'", "''") & "' and folio = " & NumericUpDown1.Value
            dt = crearTablaDatos(sqlbusqueda)
            If dt.Rows.Count = 0 Then
                MsgBox("La factura no esta registrada.", MsgBoxStyle.Exclamation, nombrePrograma)
                Exit Sub
            End If
            For Each dr In dt.Rows
                If CInt(dr("Estado")) = 0 Then
                    MsgBox("La factura ya se ecuentra cancelada.", MsgBoxStyle.Exclamation, nombrePrograma)
                    Exit Sub
                Else
                    If MsgBox("¿Confirma que desea cancelar la factura " & dr("serie").ToString & "-" & dr("folio").ToString & " a nombre de " & dr("R_nombre").ToString & " por un importe total de " & Format(dr("total"), "$ #,##0.00") & "?", MsgBoxStyle.YesNo, nombrePrograma) = MsgBoxResult.No Then Exit Sub

                    ' The database is updated before the PDF is built or sent, so a later failure
                    ' still leaves the invoice cancelled.
                    sqlbusqueda = "UPDATE facturas SET Estado = 0, fechaCancelacion = " & fechaTiempoDB(Now) & " WHERE Id = " & CInt(dr.Item("Id"))
                    ejecutarSQL(sqlbusqueda)

                    Dim idFactura As Long = CLng(dr.Item("Id"))

                    'empezamos el proceso de cancelacion
                    Dim verificacion As Boolean
                    Dim sError As String = ""
                    ' A failed PDF build only shows a warning; the routine then goes on with the
                    ' file named in OP_CFD.archivo_pdf.
                    verificacion = OP_CFDI.generaPDFcfd(idFactura, sError)
                    If Not verificacion Then
                        MsgBox("Se generó un error al crear el archivo PDF de la cancelación,el CFD está cancelado pero no se envió ningún correo electrónico, necesitará enviar los correos electrónicos de forma manual. " & pasarela_error, MsgBoxStyle.Exclamation, nombrePrograma)
                    End If

                    ' A null addNumcli becomes "", which later skips the per-client folder copy.
                    If Not IsDBNull(dr.Item("addNumcli")) Then
                        numCliente = dr.Item("addNumcli").ToString
                    Else
                        numCliente = ""
                    End If

                    ' The file name is taken as piece (backslash count + 1) of the PDF path. For
                    ' C:\a\b.pdf that is piece 3, b.pdf, placed under the branch's Upload folder.
                    Dim archivo_adjunto As String = empresa.Sucursal.ruta_raiz & "Upload\" & GetSubStr(OP_CFD.archivo_pdf, "\", CountSubStr(OP_CFD.archivo_pdf, "\") + 1)

                    ' Overwrite is True, so cancelling again replaces an earlier copy with the
                    ' same name.
                    My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, archivo_adjunto, True)

                    If empresa.Sucursal.enviarCorreo = True Then
                        ' Sends one message to recipient list 1 and a separate one to list 2, both
                        ' with the same attachment and invoice number.
                        OP_CFD.enviarCorreoCancelacion(archivo_adjunto, "", OP_CFD.obtenerDestinatarios(CInt(dr.Item("Id")), 1), "", OP_CFD.obtenerNumFactura(CInt(dr.Item("Id"))))
                        OP_CFD.enviarCorreoCancelacion(archivo_adjunto, "", OP_CFD.obtenerDestinatarios(CInt(dr.Item("Id")), 2), "", OP_CFD.obtenerNumFactura(CInt(dr.Item("Id"))))
                    End If

                    If empresa.Sucursal.imprimirPDF = True Then
                        Call OP_CFD.ImprimePDF(OP_CFD.archivo_pdf, dr("SERIE").ToString)
                    End If
                    If activarRespaldos = True Then
                        ' The backup copy goes to ruta6, where Timer4 later detects it and starts
                        ' job 3.
                        My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, ruta6 & GetSubStr(OP_CFD.archivo_pdf, "\", CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)
                    End If

                    If organizaCarpetas And numCliente <> "" Then
                        ' With folder organisation on, a copy goes to a subfolder of salida_PDF
                        ' named after the client number. salida_PDF must end with a separator.
                        My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, empresa.Sucursal.salida_PDF & numCliente & "\" & GetSubStr(OP_CFD.archivo_pdf, "\", CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)
                    End If

                    MsgBox("La factura ha sido cancelada.", MsgBoxStyle.Information, nombrePrograma)
                    ' Resets the folio input after each successful cancellation.
                    NumericUpDown1.Value = 1
                End If
            Next

        Catch ex As Exception
            ' Any failure ends up here. Steps already done, including the Estado update, are not
            ' undone.
            errorLocal("Error en el proceso", ex)
        End Try
    End Sub

End Class
