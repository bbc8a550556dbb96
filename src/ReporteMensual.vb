''' <summary>
''' Lets the user pick a month and year, choose folders for TXT and PDF reports, browse the files
''' already in them and write a pipe-delimited monthly invoice report. cargar presets the previous
''' month, loads both folders through obtenervalorsistema, fills the list and shows the form
''' modally; Button7 saves the folders back with establecervalorsistema and closes the form with OK.
''' refreshArchivos is the one routine that rebuilds ListBox1, and it runs after every folder
''' change, radio toggle and watcher event. crearTXT reads the ComboBox1 index and the
''' NumericUpDown1 year, queries invoices and their customs data, and writes one line per invoice
''' into the TextBox4 folder.
''' </summary>
Public Class ReporteMensual

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        ' Both folders must be non-empty before saving, but their existence is not checked here,
        ' unlike crearTXT, which also requires the TXT folder to exist.
        If TextBox4.Text = "" Or TextBox1.Text = "" Then

            MsgBox("Seleccione una carpeta para los archivos de formato TXT y PDF antes de continuar.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, nombrePrograma)

        Else

            ' The keys "reportesTXT" and "reportesPDF" are the same ones cargar reads back, so the
            ' next cargar starts from these folders.
            establecervalorsistema(nom_estacion, "reportesTXT", TextBox4.Text)
            establecervalorsistema(nom_estacion, "reportesPDF", TextBox1.Text)
            ' Setting OK closes the modal dialog opened by ShowDialog in cargar.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        End If


    End Sub

    ''' <summary>
    ''' Any change in the TXT folder rebuilds the list, even while the PDF option is active, because
    ''' refreshArchivos checks RadioButton1 to decide which folder to read.
    ''' </summary>
    Private Sub FileSystemWatcher1_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher1.Changed

        refreshArchivos()

    End Sub

    Sub cargar()

        ' With Resume Next, a stored folder that is empty or missing makes the FileSystemWatcher
        ' Path assignments throw, and those steps are skipped so the dialog still opens.
        On Error Resume Next


        ' Defaults to the month before the current one: in January that is index 11 of the
        ' previous year. Otherwise the index is Month - 2, so in May (5) the index is 3, which
        ' crearTXT turns back into month 4 by adding 1.
        If Month(Now) = 1 Then
            ComboBox1.SelectedIndex = 11
            NumericUpDown1.Value = (Year(Now) - 1)
        Else
            ComboBox1.SelectedIndex = Month(Now) - 2
            NumericUpDown1.Value = Year(Now)
        End If

        TextBox4.Text = obtenervalorsistema(nom_estacion, "reportesTXT")
        TextBox1.Text = obtenervalorsistema(nom_estacion, "reportesPDF")

        ' Starting on the TXT option makes refreshArchivos list the TXT folder first; if this
        ' changes the value, CheckedChanged also triggers a refresh.
        RadioButton1.Checked = True

        refreshArchivos()

        FileSystemWatcher1.Path = TextBox4.Text
        FileSystemWatcher2.Path = TextBox1.Text

        ' ShowDialog blocks until Button7 sets DialogResult to OK or the form is closed.
        Me.ShowDialog()

        If Me.DialogResult = Windows.Forms.DialogResult.OK Then

           

        Else

        End If

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Resume Next lets an invalid watcher path be skipped without an error message.
        On Error Resume Next
        Dim msgDescription As String = "Seleccione una carpeta"

        FolderBrowserDialog1.Description = msgDescription

        If FolderBrowserDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Return

        ' The trailing backslash is required because Button3_Click and crearTXT build full paths
        ' by plain concatenation of this text and a file name.
        TextBox4.Text = FolderBrowserDialog1.SelectedPath & "\"
        FileSystemWatcher1.Path = TextBox4.Text
        refreshArchivos()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        Dim msgDescription As String = "Seleccione una carpeta"

        FolderBrowserDialog1.Description = msgDescription

        If FolderBrowserDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Return

        ' As with the TXT folder, the backslash is needed by the path concatenation in
        ' Button3_Click.
        TextBox1.Text = FolderBrowserDialog1.SelectedPath & "\"
        FileSystemWatcher2.Path = TextBox1.Text
        refreshArchivos()
    End Sub 

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Try

            ' With no selection there is nothing to open.
            If ListBox1.SelectedIndex = -1 Then Exit Sub

            Dim selectedItemData As ListItemData = ListBox1.SelectedItem

            ' The radio choice picks the folder, and the item's ItemText is the file name that
            ' refreshArchivos put in the list.
            If RadioButton1.Checked Then
                'abrir el archivo TXT
                Process.Start(TextBox4.Text & selectedItemData.ItemText)

            Else
                'abrir el archivo PDF
                Process.Start(TextBox1.Text & selectedItemData.ItemText)

            End If

        Catch ex As Exception

            ' Exceptions from Process.Start, for example a missing file or folder, are reported
            ' through errorLocal instead of escaping the handler.
            errorLocal("Error al tratar de abrir el archivo, revise que la ruta del directorio sea válida.", ex)

        End Try

        ' Resetting to None keeps the modal dialog open after a file is opened.
        Me.DialogResult = Windows.Forms.DialogResult.None

    End Sub

    ''' <summary>
    ''' Rebuilds ListBox1 from the folder chosen by RadioButton1, selects the first entry, shows the
    ''' count in Label8 and enables Button3 only when at least one file was found.
    ''' </summary>
    Private Sub refreshArchivos()

        Dim totalArchivos As Integer = 0

        ' Clearing happens before the Try, so after a listing error the list stays empty while
        ' Label8 and Button3 keep their previous state.
        ListBox1.Items.Clear()

        Try
            If RadioButton1.Checked Then

                Dim objetoDirectorio As New System.IO.DirectoryInfo(TextBox4.Text)

                ' GetFiles with a pattern searches only the top level of the folder, not its
                ' subfolders.
                Dim archivos() As System.IO.FileInfo = objetoDirectorio.GetFiles("*.txt")

                Dim archivo As System.IO.FileInfo

                For Each archivo In archivos
                    ListBox1.Items.Add(New ListItemData(archivo.Name, 1))
                    totalArchivos += 1
                Next

                ' Preselecting index 0 lets Button3 or a double-click open the first file without
                ' the user picking one.
                If ListBox1.Items.Count <> 0 Then ListBox1.SelectedIndex = 0

            Else

                Dim objetoDirectorio As New System.IO.DirectoryInfo(TextBox1.Text)

                ' The second option lists files matching "*.xls" in the TextBox1 folder.
                Dim archivos() As System.IO.FileInfo = objetoDirectorio.GetFiles("*.xls")

                Dim archivo As System.IO.FileInfo

                For Each archivo In archivos
                    ListBox1.Items.Add(New ListItemData(archivo.Name, 1))
                    totalArchivos += 1
                Next

                If ListBox1.Items.Count <> 0 Then ListBox1.SelectedIndex = 0
            End If

            Label8.Text = totalArchivos.ToString & " Archivos encontrados"

            If totalArchivos = 0 Then
                Button3.Enabled = False
            Else
                Button3.Enabled = True
            End If


        Catch ex As Exception
            errorLocal("Error al listar los archivos del directorio, revise que la ruta del directorio seleccionado sea válida.", ex)
        End Try
    End Sub

    Private Sub FileSystemWatcher2_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher2.Changed
        refreshArchivos()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when RadioButton1 becomes checked and when it is cleared, so
    ''' switching to the other option also refreshes the list.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        refreshArchivos()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        ' A double-click reuses Button3's logic, including its selection check and error handling.
        Button3.PerformClick()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

     
        crearTXT()
        ' As in Button3_Click, None keeps the dialog open after the report is written.
        Me.DialogResult = Windows.Forms.DialogResult.None

    End Sub

    ''' <summary>
    ''' Writes the report in two passes over one open stream. The first pass covers invoices whose
    ''' fecha falls in the selected month and year, flagged 1. The second covers invoices cancelled
    ''' in that month, flagged 0. Series beginning with PRUEBA are excluded from both.
    ''' </summary>
    Private Sub crearTXT()

        Dim stream As System.IO.StreamWriter

        Dim RegistroTxt As String

        Dim TablaConceptos As DataTable
        Dim conc As DataRow

        Dim noCuenta As String
        Dim fechaIntegro As String
        Dim aduana As String

        Dim totalisimo As Integer = 0

        ' Only the TXT folder is required here, and it must exist, because the output file is
        ' created in it.
        If TextBox4.Text = "" OrElse Not System.IO.Directory.Exists(TextBox4.Text) Then
            MsgBox("Seleccione una carpeta para los archivos de formato TXT antes de continuar.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, nombrePrograma)
            Exit Sub
        End If

        ' The file name is "1", then the upper-case dbRFC, the two-digit month and the year;
        ' SelectedIndex 3 gives month "04". The writer is created before any query, so an existing
        ' file with this name is overwritten.
        stream = New System.IO.StreamWriter(TextBox4.Text & "1" & dbRFC.ToUpper & Format(ComboBox1.SelectedIndex + 1, "00") & Convert.ToInt32(NumericUpDown1.Value).ToString & ".txt")

        Try

            ' escribir las facturas que no estan canceladas

            Dim TablaFacturas As DataTable = crearTablaDatos("SELECT * FROM facturas WHERE serie NOT LIKE 'PRUEBA%' AND MONTH(fecha) = " & (ComboBox1.SelectedIndex + 1).ToString & " AND YEAR(fecha) = " & Convert.ToInt32(NumericUpDown1.Value).ToString & " ORDER BY folio")

            ' Each line has a leading pipe, then R_rfc, serie, folio, anoAprobacion joined with
            ' noAprobacion, fecha, total, IVA, the status flag, the first letter of
            ' tipoDeComprobante, and the customs numbers, dates and aduana, each field closed by a
            ' pipe.
            For Each fact As DataRow In TablaFacturas.Rows

                totalisimo += 1

                RegistroTxt = "|"

                RegistroTxt &= fact("R_rfc").ToString & "|"

                ' A null serie or the marker "VACIO" leaves the field empty, so the line reads
                ' "|RFC||folio|".
                If Not IsDBNull(fact("serie")) Then
                    If fact("serie").ToString <> "VACIO" Then
                        RegistroTxt &= fact("serie").ToString
                    End If
                End If

                RegistroTxt &= "|" & fact("folio").ToString & "|"

                RegistroTxt &= fact("anoAprobacion").ToString & "" & fact("noAprobacion").ToString & "|"

                RegistroTxt &= Format(fact("fecha"), "dd/MM/yyyy HH:mm:ss") & "|"

                ' When addenda is 1, the currency decides the amounts; if addcurrency is neither
                ' MXN nor USD, no total or IVA field is written for that line.
                If CType(fact("addenda"), Integer) = 1 Then
                    If fact("addcurrency").ToString = "MXN" Then
                        RegistroTxt &= Format(CType(fact("total"), Decimal), "#0.00") & "|"

                        Try
                            ' IVA is the sum of importe in traslados for this invoice where
                            ' impuesto matches 'IVA'. Any exception from the lookup or the Decimal
                            ' conversion writes 0.00 instead.
                            RegistroTxt &= Format(CType(ejecutarSQLregresar("SELECT SUM(importe) AS timporte FROM traslados WHERE idFactura = " & fact("Id").ToString & " AND impuesto LIKE 'IVA'"), Decimal), "#0.00") & "|"
                        Catch ex As Exception
                            RegistroTxt &= "0.00|"
                        End Try

                    End If
                    If fact("addcurrency").ToString = "USD" Then
                        ' USD amounts are multiplied by addcurrencyFunction: a total of 100.00 at
                        ' 17.5 becomes 1750.00, and IVA of 16.00 becomes 280.00.
                        RegistroTxt &= Format((CType(fact("total"), Decimal) * CType(fact("addcurrencyFunction"), Decimal)), "#0.00") & "|"
                        Try
                            RegistroTxt &= Format((CType(ejecutarSQLregresar("SELECT SUM(importe) AS timporte FROM traslados WHERE idFactura = " & fact("Id").ToString & " AND impuesto LIKE 'IVA'"), Decimal) * CType(fact("addcurrencyFunction"), Decimal)), "#0.00") & "|"
                        Catch ex As Exception
                            RegistroTxt &= "0.00|"
                        End Try
                    End If
                Else
                    ' "#0.00" keeps at least one integer digit and two decimals, so 5 becomes 5.00
                    ' and 0.5 becomes 0.50.
                    RegistroTxt &= Format(CType(fact("total"), Decimal), "#0.00") & "|"
                    Try
                        RegistroTxt &= Format(CType(ejecutarSQLregresar("SELECT SUM(importe) AS timporte FROM traslados WHERE idFactura = " & fact("Id").ToString & " AND impuesto LIKE 'IVA'"), Decimal), "#0.00") & "|"
                    Catch ex As Exception
                        RegistroTxt &= "0.00|"
                    End Try
                End If

                ' This pass does not filter on Estado, so an invoice issued and cancelled in the
                ' same month appears here with 1 and again with 0 in the second pass.
                RegistroTxt &= "1|"

                ' Substring(0, 1) throws on an empty tipoDeComprobante, which ends the whole
                ' report through the outer Catch.
                RegistroTxt &= fact("tipoDeComprobante").ToString.Substring(0, 1).ToUpper & "|"

                ' These are reset for each invoice so customs data does not carry over from the
                ' previous one.
                noCuenta = ""
                fechaIntegro = ""
                aduana = ""

                ' The join returns every customs record of every concept belonging to this
                ' invoice.
                TablaConceptos = crearTablaDatos("SELECT informacionaduanera.numero, informacionaduanera.fecha, informacionaduanera.aduana  FROM informacionaduanera, conceptos WHERE conceptos.idfactura = " & fact("Id").ToString & " AND informacionaduanera.idConceptos = conceptos.Id ")
                'detectar todas las informaciones aduaneras (numero, fecha, aduana)
                'y concatenarlas (fecha con todos los formatos Ej.- 01/02/2009)

                For Each conc In TablaConceptos.Rows
                    noCuenta &= conc("numero").ToString & ","
                    fechaIntegro &= Format(conc("fecha"), "dd/MM/yyyy") & ","
                    aduana &= conc("aduana").ToString & ","
                Next

                ' Each row appends a comma to all three strings together, so checking noCuenta
                ' alone is enough to trim the final comma from each: "A,B," becomes "A,B". With no
                ' rows, all three stay empty and the line ends in "|||".
                If noCuenta.Length > 0 Then
                    noCuenta = noCuenta.Substring(0, noCuenta.Length - 1)
                    fechaIntegro = fechaIntegro.Substring(0, fechaIntegro.Length - 1)
                    aduana = aduana.Substring(0, aduana.Length - 1)
                End If

                'aqui se genera la linea de integracion al txt
                RegistroTxt = RegistroTxt & noCuenta & "|" & fechaIntegro & "|" & aduana & "|"

                stream.WriteLine(RegistroTxt)

            Next

            ' escribir los canceladas

            TablaFacturas = crearTablaDatos("SELECT * FROM facturas WHERE serie NOT LIKE 'PRUEBA%' AND MONTH(fechaCancelacion) = " & (ComboBox1.SelectedIndex + 1).ToString & " AND YEAR(fechaCancelacion) = " & Convert.ToInt32(NumericUpDown1.Value).ToString & " AND Estado = 0 ORDER BY folio")

            ' This pass repeats the same layout for invoices whose fechaCancelacion falls in the
            ' period and whose Estado is 0.
            For Each fact As DataRow In TablaFacturas.Rows

                totalisimo += 1

                RegistroTxt = "|"

                RegistroTxt = RegistroTxt & fact("R_rfc").ToString & "|"

                If Not IsDBNull(fact("serie")) Then
                    If fact("serie").ToString <> "VACIO" Then
                        RegistroTxt = RegistroTxt & fact("serie").ToString
                    End If
                End If

                RegistroTxt = RegistroTxt & "|" & fact("folio").ToString & "|"

                RegistroTxt = RegistroTxt + fact("anoAprobacion").ToString + fact("noAprobacion").ToString & "|"

                RegistroTxt = RegistroTxt & Format(fact("fecha"), "dd/MM/yyyy HH:mm:ss") & "|"

                If CType(fact("addenda"), Integer) = 1 Then
                    If fact("addcurrency").ToString = "MXN" Then
                        RegistroTxt &= Format(CType(fact("total"), Decimal), "#0.00") & "|"
                        Try
                            RegistroTxt &= Format(CType(ejecutarSQLregresar("SELECT SUM(importe) AS timporte FROM traslados WHERE idFactura = " & fact("Id").ToString & " AND impuesto LIKE 'IVA'"), Decimal), "#0.00") & "|"
                        Catch ex As Exception
                            RegistroTxt &= "0.00|"
                        End Try
                    End If
                    If fact("addcurrency").ToString = "USD" Then
                        RegistroTxt &= Format((CType(fact("total"), Decimal) * CType(fact("addcurrencyFunction"), Decimal)), "#0.00") & "|"
                        Try
                            RegistroTxt &= Format((CType(ejecutarSQLregresar("SELECT SUM(importe) AS timporte FROM traslados WHERE idFactura = " & fact("Id").ToString & " AND impuesto LIKE 'IVA'"), Decimal) * CType(fact("addcurrencyFunction"), Decimal)), "#0.00") & "|"
                        Catch ex As Exception
                            RegistroTxt &= "0.00|"
                        End Try
                    End If
                Else
                    RegistroTxt &= Format(CType(fact("total"), Decimal), "#0.00") & "|"

                    Try
                        RegistroTxt &= Format(CType(ejecutarSQLregresar("SELECT SUM(importe) AS timporte FROM traslados WHERE idFactura = " & fact("Id").ToString & " AND impuesto LIKE 'IVA'"), Decimal), "#0.00") & "|"
                    Catch ex As Exception
                        RegistroTxt &= "0.00|"
                    End Try
                End If

                ' Flag 0 marks lines from the cancelled pass.
                RegistroTxt &= "0|"

                RegistroTxt = RegistroTxt & fact("tipoDeComprobante").ToString.Substring(0, 1).ToUpper & "|"

                noCuenta = ""
                fechaIntegro = ""
                aduana = ""

                TablaConceptos = crearTablaDatos("SELECT informacionaduanera.numero, informacionaduanera.fecha, informacionaduanera.aduana  FROM informacionaduanera, conceptos WHERE conceptos.idfactura = " & fact("Id").ToString & " AND informacionaduanera.idConceptos = conceptos.Id ")
                'detectar todas las informaciones aduaneras (numero, fecha, aduana)
                'y concatenarlas (fecha con todos los formatos Ej.- 01/02/2009)

                For Each conc In TablaConceptos.Rows
                    noCuenta = noCuenta & conc("numero").ToString & ","
                    fechaIntegro = fechaIntegro & Format(conc("fecha"), "dd/MM/yyyy") & ","
                    aduana = aduana & conc("aduana").ToString & ","
                Next

                If noCuenta.Length > 0 Then
                    noCuenta = noCuenta.Substring(0, noCuenta.Length - 1)
                    fechaIntegro = fechaIntegro.Substring(0, fechaIntegro.Length - 1)
                    aduana = aduana.Substring(0, aduana.Length - 1)
                End If

                'aqui se genera la linea de integracion al txt
                RegistroTxt = RegistroTxt & noCuenta & "|" & fechaIntegro & "|" & aduana & "|"

                stream.WriteLine(RegistroTxt)

            Next

            ' totalisimo counts lines from both passes. When it is zero, the stream is closed but
            ' the empty file created above stays in the folder.
            If totalisimo = 0 Then
                MsgBox("No existen registros en este periodo para generar el archivo.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                stream.Close()
                stream.Dispose()
                Exit Sub
            End If

            stream.Close()
            stream.Dispose()
            stream = Nothing
            TablaFacturas.Dispose()
            TablaFacturas = Nothing

            MsgBox("Archivo de reporte mensual generado.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, nombrePrograma)

        Catch ex As Exception
            ' On any failure the stream is closed, so the lines written before the error remain in
            ' the file.
            errorLocal("Se generó un error al tratar de crear el archivo de texto del reporte mensual.", Err.GetException)
            stream.Close()
            stream.Dispose()
        End Try

    End Sub

    Private Sub ReporteMensual_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
