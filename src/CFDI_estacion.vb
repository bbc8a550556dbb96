''' <summary>
''' Shows the current station's folder settings and the list of branches, lets the user pick
''' folders, and on save writes the choices back into the shared empresa object. Saving also derives
''' the working folder paths, creates the folders that are missing and points the main window's file
''' watchers at them. On load, mostrar copies the stored values into the controls and then calls
''' refreshList to fill the branch combo with ListItemData entries. The folder buttons only change
''' textboxes, so nothing is stored until the save handler runs.
''' </summary>
Public Class CFDI_estacion
    ''' <summary>
    ''' Holds the query text; only refreshList sets it.
    ''' </summary>
    Private textoSQL As String
    Private Sub CFDI_estacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mostrar()
    End Sub
    ''' <summary>
    ''' Label12 only displays the station name, and the save handler never writes it back;
    ''' refreshList queries the database on each call.
    ''' </summary>
    Private Sub mostrar()
        TextBox4.Text = empresa.Sucursal.ruta_raiz
        TextBox6.Text = empresa.Sucursal.salida_PDF
        TextBox5.Text = empresa.Sucursal.salida_XML
        Label12.Text = empresa.Sucursal.nombreEstacion
        CheckBox1.Checked = empresa.Sucursal.organizarCarpetas
        refreshList()
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Any error from the dialog is skipped silently, which leaves the textbox unchanged.
        On Error Resume Next
        Me.FolderBrowserDialog1.Description = "Seleccione una carpeta"
        If Me.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The trailing backslash is needed because the save handler builds subfolders by plain
            ' concatenation; picking C:\CFDI gives C:\CFDI\, and later C:\CFDI\Upload\.
            TextBox4.Text = Me.FolderBrowserDialog1.SelectedPath + "\"
        Else
            Exit Sub
        End If
        Exit Sub
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        On Error Resume Next
        Me.FolderBrowserDialog1.Description = "Seleccione una carpeta"
        If Me.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox6.Text = Me.FolderBrowserDialog1.SelectedPath + "\"
        Else
            Exit Sub
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        On Error Resume Next
        Me.FolderBrowserDialog1.Description = "Seleccione una carpeta"
        If Me.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox5.Text = Me.FolderBrowserDialog1.SelectedPath + "\"
        Else
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the combo from every row of sucursales, with each item carrying the row's nombre
    ''' and Id; on failure it reports through errorLocal and still disposes the table.
    ''' </summary>
    Private Sub refreshList()
        Dim tablaDatos As DataTable = Nothing

        Try
            textoSQL = "SELECT * FROM sucursales"
            tablaDatos = General.crearTablaDatos(textoSQL)
            ComboBox1.Items.Clear()
            For Each renglon As DataRow In tablaDatos.Rows
                ComboBox1.Items.Add(New ListItemData( _
                            renglon.Item("nombre").ToString, _
                              CInt(renglon.Item("Id").ToString) _
                              ))
            Next
            ' If no item equals the stored suc_Id, IndexOf returns -1 and the combo is left with
            ' no selection.
            ComboBox1.SelectedIndex = ComboBox1.Items.IndexOf(empresa.Sucursal.suc_Id)
            tablaDatos.Dispose() : tablaDatos = Nothing
        Catch ex As Exception
            errorLocal("Se generó un error en la búsqueda de registros.", ex)
            ' The inner Try keeps a failure while disposing from escaping the handler.
            Try
                If tablaDatos IsNot Nothing Then
                    tablaDatos.Dispose() : tablaDatos = Nothing
                End If
            Catch ex2 As Exception
            End Try
        End Try
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            empresa.Sucursal.ruta_raiz = TextBox4.Text
            empresa.Sucursal.salida_PDF = TextBox6.Text
            empresa.Sucursal.salida_XML = TextBox5.Text
            empresa.Sucursal.organizarCarpetas = CheckBox1.Checked
            empresa.Sucursal.suc_Id = CInt(CType(ComboBox1.SelectedItem, ListItemData))
            ' The fiscal branch is loaded for the chosen Id before the demo check, so for the demo
            ' company the serie "DEMO" overrides whatever the load set.
            empresa.sucursal_fiscal.cargar(empresa.Sucursal.suc_Id)

            If empresa.razonSocial = "EMPRESA DEMO" Then
                empresa.sucursal_fiscal.serie = "DEMO" : empresa.Sucursal.modo_prueba = True
            Else
                empresa.Sucursal.modo_prueba = False
            End If

            ' ruta5 and ruta6 are built from the root first; ruta1 is then reassigned, so Hecho,
            ' Error and Tradicional sit under EntradaERP. For example, C:\CFDI\ gives
            ' C:\CFDI\Upload\ and C:\CFDI\EntradaERP\Hecho\.
            ruta1 = empresa.Sucursal.ruta_raiz
            ruta5 = ruta1 & "Upload\"
            ruta6 = ruta1 & "Backup\"
            ruta1 = ruta1 & "EntradaERP\"
            ruta2 = ruta1 & "Hecho\"
            ruta3 = ruta1 & "Error\"
            ruta4 = ruta1 & "Tradicional\"

            ' Upload and Backup are created in every mode, but the EntradaERP tree is created only
            ' when the license mode is not NORMAL.
            If Not My.Computer.FileSystem.DirectoryExists(ruta5) Then
                My.Computer.FileSystem.CreateDirectory(ruta5)
            End If

            If Not My.Computer.FileSystem.DirectoryExists(ruta6) Then
                My.Computer.FileSystem.CreateDirectory(ruta6)
            End If

            If licenciaActual.Modo <> "NORMAL" Then
                If Not My.Computer.FileSystem.DirectoryExists(ruta1) Then
                    My.Computer.FileSystem.CreateDirectory(ruta1)
                End If
                If Not My.Computer.FileSystem.DirectoryExists(ruta2) Then
                    My.Computer.FileSystem.CreateDirectory(ruta2)
                End If
                If Not My.Computer.FileSystem.DirectoryExists(ruta3) Then
                    My.Computer.FileSystem.CreateDirectory(ruta3)
                End If
                If Not My.Computer.FileSystem.DirectoryExists(ruta4) Then
                    My.Computer.FileSystem.CreateDirectory(ruta4)
                End If
            End If
            ' Watchers are repointed only for these four tipo values, and watchers 1 to 4 only
            ' outside NORMAL mode, matching the folders created above; any other tipo keeps its
            ' earlier watcher paths.
            If empresa.tipo = "CFDI_FAC" Or empresa.tipo = "CFDI_REC" Then
                CFDi_Principal.FileSystemWatcher5.Path = ruta5
                If licenciaActual.Modo <> "NORMAL" Then
                    CFDi_Principal.FileSystemWatcher1.Path = ruta1
                    CFDi_Principal.FileSystemWatcher2.Path = ruta2
                    CFDi_Principal.FileSystemWatcher3.Path = ruta3
                    CFDi_Principal.FileSystemWatcher4.Path = ruta4
                End If
            End If
            If empresa.tipo = "CFD_FAC" Or empresa.tipo = "CFD_REC" Then
                CFDi_Principal.FileSystemWatcher5.Path = ruta5
                If licenciaActual.Modo <> "NORMAL" Then
                    CFDi_Principal.FileSystemWatcher1.Path = ruta1
                    CFDi_Principal.FileSystemWatcher2.Path = ruta2
                    CFDi_Principal.FileSystemWatcher3.Path = ruta3
                    CFDi_Principal.FileSystemWatcher4.Path = ruta4
                End If
            End If
            ' This line is reached only when every step succeeds. On an exception the message is
            ' shown instead, though settings already assigned to empresa.Sucursal stay changed.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            MsgBox("Existe un error al tratar de registrar la información, revise su conexión a la base de datos.", MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click

    End Sub
End Class
