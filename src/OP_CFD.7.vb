' Moves finished invoice XML and PDF files out of local folders and records them on a web portal's
' MySQL database. subirArchivos uploads files from General.ruta5 to the FTP address in
' General.ftp. respaldarArchivos copies or uploads files from General.ruta6 to every destination
' listed in General.matRespaldos. actualizaWEB, actualizaWEB2 and actualizaWEB3 each read one PDF
' and one XML, look up the invoice's facturas row by Id with General.crearTablaDatos, build a file
' name from it and insert one XML row and one PDF row through General.ipcfdWEB. genera_archivos
' copies the pair under that name into an Upload folder instead, and Generar_PDF reports failures
' of Genera_PDF_mary.
Partial Module OP_CFD


#Region ":: GENERAR FACTURA DE NOTAS DE VENTA RAPIDA WEB"

    ''' <summary>
    ''' Uploads each XML and PDF in the top level of General.ruta5 and then moves it into the Hecho
    ''' subfolder, overwriting any file of the same name there. A file leaves ruta5 only after its
    ''' upload returned. The first exception ends the whole run with False, and files already moved
    ''' stay in Hecho. ver is passed as UploadFile's showUI flag, with a 10000 ms timeout.
    ''' </summary>
    Public Function subirArchivos(ByVal ver As Boolean) As Boolean
        Dim archivo, archNombre As String
        archNombre = ""
        Try
            ' The destination is built by plain concatenation, so General.ftp must end with a path
            ' separator and ruta5 must end with a backslash. Where the file system matches
            ' patterns case-insensitively, this loop already takes the .XML files and moves them
            ' away, so the next loop finds none.
            For Each archivo In My.Computer.FileSystem.GetFiles(General.ruta5, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.xml")
                archNombre = System.IO.Path.GetFileName(archivo)
                My.Computer.Network.UploadFile(archivo, General.ftp & archNombre, General.ftpUsuario, General.ftpContraseña, ver, 10000)
                My.Computer.FileSystem.MoveFile(archivo, General.ruta5 & "Hecho\" & archNombre, True)
            Next

            For Each archivo In My.Computer.FileSystem.GetFiles(General.ruta5, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.XML")
                archNombre = System.IO.Path.GetFileName(archivo)
                My.Computer.Network.UploadFile(archivo, General.ftp & archNombre, General.ftpUsuario, General.ftpContraseña, ver, 10000)
                My.Computer.FileSystem.MoveFile(archivo, General.ruta5 & "Hecho\" & archNombre, True)
            Next

            ' The PDF pair of loops works like the XML pair, so a file is sent once whatever the
            ' case of its extension.
            For Each archivo In My.Computer.FileSystem.GetFiles(General.ruta5, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.pdf")
                archNombre = System.IO.Path.GetFileName(archivo)
                My.Computer.Network.UploadFile(archivo, General.ftp & archNombre, General.ftpUsuario, General.ftpContraseña, ver, 10000)
                My.Computer.FileSystem.MoveFile(archivo, General.ruta5 & "Hecho\" & archNombre, True)
            Next

            For Each archivo In My.Computer.FileSystem.GetFiles(General.ruta5, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.PDF")
                archNombre = System.IO.Path.GetFileName(archivo)
                My.Computer.Network.UploadFile(archivo, General.ftp & archNombre, General.ftpUsuario, General.ftpContraseña, ver, 10000)
                My.Computer.FileSystem.MoveFile(archivo, General.ruta5 & "Hecho\" & archNombre, True)
            Next
            Return True
        Catch ex As System.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends each XML and then each PDF in General.ruta6 to every backup destination and returns
    ''' False on the first failure. matRespaldos is read from row 1, which leaves row 0 unused.
    ''' Column 1 holds the kind ("XML", "FTPXML", "PDF" or "FTPPDF"), column 2 the folder or FTP
    ''' prefix, and columns 3 and 4 the FTP user and password. The rows must end with a row whose
    ''' column 1 is empty. Without it the index runs past the array and the run returns False.
    ''' </summary>
    Public Function respaldarArchivos(ByVal ver As Boolean) As Boolean
        Dim archivo, archNombre As String
        Dim i As Integer
        archNombre = ""
        Try
            For Each archivo In My.Computer.FileSystem.GetFiles(General.ruta6, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.XML", "*.xml")
                archNombre = System.IO.Path.GetFileName(archivo)
                i = 1
                ' Every row is visited for every file. Rows whose kind belongs to the other file
                ' type are skipped, so one table serves both loops.
                While General.matRespaldos(i, 1) <> ""
                    If General.matRespaldos(i, 1) = "XML" Then
                        My.Computer.FileSystem.CopyFile(archivo, General.matRespaldos(i, 2) & archNombre, True)
                    End If
                    If General.matRespaldos(i, 1) = "FTPXML" Then
                        My.Computer.Network.UploadFile(archivo, General.matRespaldos(i, 2) & archNombre, General.matRespaldos(i, 3), General.matRespaldos(i, 4), ver, 10000)
                    End If
                    i = i + 1
                End While
                ' The source is sent to the recycle bin only after every destination succeeds. A
                ' failure leaves it in ruta6 and stops the run. (Mono's My.Computer.FileSystem.DeleteFile
                ' with these options deletes a folder by that name, so FileIO.FileSystem's is called.)
                Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(archivo, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
            Next

            ' A PDF backup runs only for rows of kind "PDF" or "FTPPDF". Otherwise it follows the
            ' same order as the XML loop: all destinations first, then the recycle-bin delete.
            For Each archivo In My.Computer.FileSystem.GetFiles(General.ruta6, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.PDF", "*.pdf")
                archNombre = System.IO.Path.GetFileName(archivo)
                i = 1
                While General.matRespaldos(i, 1) <> ""
                    If General.matRespaldos(i, 1) = "PDF" Then
                        My.Computer.FileSystem.CopyFile(archivo, General.matRespaldos(i, 2) & archNombre, True)
                    End If
                    If General.matRespaldos(i, 1) = "FTPPDF" Then
                        My.Computer.Network.UploadFile(archivo, General.matRespaldos(i, 2) & archNombre, General.matRespaldos(i, 3), General.matRespaldos(i, 4), ver, 10000)
                    End If
                    i = i + 1
                End While
                Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(archivo, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
            Next

            Return True
        Catch ex As System.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stores the XML and PDF of invoice Id as two rows in the web portal's facturas table and
    ''' returns False, after logging through General.errorLocal, if anything throws. The XML bytes
    ''' are read before the lookup, so a missing file fails before any database work.
    ''' </summary>
    Public Function actualizaWEB(ByVal Id As Long, ByVal arch_pdf As String, ByVal arch_xml As String) As Boolean
        Dim Nombre As String
        Dim numcli, numdoc, serie As String
        serie = ""
        Dim refe1 As String
        Dim sl_tipmov As Integer = 0
        refe1 = ""
        Dim comando As New MySql.Data.MySqlClient.MySqlCommand
        Dim comando2 As New MySql.Data.MySqlClient.MySqlCommand
        Dim qry As String
        qry = ""
        Dim fecha As Date

        'guarda archivos xml y pdf en el portal web
        Try
            Dim archivo As New System.IO.FileStream(arch_xml, IO.FileMode.Open, IO.FileAccess.Read)
            Dim Longitud As Long = archivo.Length
            ' With a zero-length file the bound is -1, which gives an empty array rather than an
            ' error.
            Dim Contenido(Longitud - 1) As Byte
            archivo.Read(Contenido, 0, Longitud)
            archivo.Close()

            qry = "SELECT * FROM facturas" & " WHERE facturas.Id = " & Id
            Dim tabla As DataTable
            Dim renglon As DataRow
            Dim folio As String
            tabla = General.crearTablaDatos(qry)
            ' Each row overwrites the values, so with several rows the last one wins. With no
            ' rows, Nombre stays Nothing and the stored names are just ".XML" and ".PDF".
            For Each renglon In tabla.Rows
                ' A nonzero nCredito makes the movement type 201 and takes the reference from the
                ' credit note. Otherwise the type is 101 and the reference comes from the sale.
                ' Substring(2, 6) needs at least 8 characters, and a shorter value throws and ends
                ' in False.
                If renglon("nCredito").ToString <> "0" Then
                    sl_tipmov = 201
                    refe1 = renglon("nCredito").ToString.Substring(2, 6)
                Else
                    sl_tipmov = 101
                    refe1 = renglon("ventaOriginal").ToString.Substring(2, 6)
                End If
                ' Left-pads the customer number to six digits. For example, "42" becomes
                ' "000000042" and then "000042". A value longer than six digits keeps only its
                ' last six, so "1234567" gives "234567".
                folio = "0000000" & renglon("addNumcli").ToString
                folio = folio.Substring(folio.Length - 6, 6)
                ' For example, folio "000042", ventaOriginal "AB12345678", serie "A", type 101 and
                ' reference "123456" give "000042_AB12345678_A_101_123456". The full serie is used
                ' here even though the serie column receives at most 10 characters.
                Nombre = folio & "_" & renglon("ventaOriginal").ToString & "_" & renglon("serie").ToString & "_" & sl_tipmov & "_" & refe1
                numcli = folio
                numdoc = renglon("ventaOriginal").ToString.Substring(0, 10)
                serie = renglon("serie").ToString
                If serie.Length > 10 Then
                    serie = serie.Substring(0, 10)
                End If
                fecha = renglon("fecha")
            Next
            tabla.Dispose()
            renglon = Nothing

            ' Closing an already open connection first means every call inserts over a freshly
            ' opened connection.
            If General.ipcfdWEB.State = ConnectionState.Open Then
                General.ipcfdWEB.Close()
            End If
            General.ipcfdWEB.Open()
            ' sl_tipmov and fecha are written into the SQL text, with fecha formatted by
            ' General.fechaDB. The other values go in as parameters, including the file bytes in
            ' @contenido.
            qry = "INSERT INTO facturas SET nombre = @nombre, sl_numcli = @sl_numcli, sl_numdoc = @sl_numdoc, serie = @serie, sl_tipmov = " & sl_tipmov & ", sl_refe = @sl_refe, fecha = " & General.fechaDB(fecha) & ", contenido = @contenido, tipo = 'application/octect-stream', enviado = 1"
            comando.Connection = General.ipcfdWEB
            comando.CommandText = qry
            comando.Parameters.AddWithValue("@nombre", Nombre & ".XML")
            comando.Parameters.AddWithValue("@sl_numcli", numcli)
            comando.Parameters.AddWithValue("@sl_numdoc", numdoc)
            comando.Parameters.AddWithValue("@serie", serie)
            comando.Parameters.AddWithValue("@sl_refe", refe1)
            comando.Parameters.AddWithValue("@contenido", Contenido)
            comando.ExecuteNonQuery()

            ' The same variables are reused for the PDF, so the XML bytes are no longer held once
            ' the PDF is read.
            archivo = New System.IO.FileStream(arch_pdf, IO.FileMode.Open, IO.FileAccess.Read)
            Longitud = archivo.Length
            Contenido = New Byte(Longitud - 1) {}
            archivo.Read(Contenido, 0, Longitud)
            archivo.Close()

            ' A second command is used because comando already holds parameters with these same
            ' names.
            comando2.Connection = General.ipcfdWEB
            qry = "INSERT INTO facturas SET nombre = @nombre, sl_numcli = @sl_numcli, sl_numdoc = @sl_numdoc, serie = @serie, sl_tipmov = " & sl_tipmov & ", sl_refe = @sl_refe, fecha = " & General.fechaDB(fecha) & ", contenido = @contenido, tipo = 'application/pdf', enviado = 1"
            comando2.Connection = General.ipcfdWEB
            comando2.CommandText = qry
            comando2.Parameters.AddWithValue("@nombre", Nombre & ".PDF")
            comando2.Parameters.AddWithValue("@sl_numcli", numcli)
            comando2.Parameters.AddWithValue("@sl_numdoc", numdoc)
            comando2.Parameters.AddWithValue("@serie", serie)
            comando2.Parameters.AddWithValue("@sl_refe", refe1)
            comando2.Parameters.AddWithValue("@contenido", Contenido)
            comando2.ExecuteNonQuery()

            comando.Dispose()
            comando = Nothing
            comando2.Dispose()
            comando2 = Nothing
            General.ipcfdWEB.Close()
        Catch ex As Exception
            General.errorLocal("Error al subir los archivos al portal", ex)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Copies the invoice's XML and PDF into General.dir_entrada's Upload folder and touches no
    ''' database. Any failure, in the lookup or in a copy, returns False without logging.
    ''' </summary>
    Public Function genera_archivos(ByVal Id As Long, ByVal arch_pdf As String, ByVal arch_xml As String) As Boolean
        Dim nombre As String
        Dim numcli, numdoc, serie As String
        nombre = ""
        numcli = ""
        numdoc = ""
        serie = ""
        Dim refe1 As String
        Dim sl_tipmov As Integer = 0
        refe1 = ""
        Dim qry As String
        qry = ""
        Dim fecha As Date

        Try
            qry = "SELECT * FROM facturas" & " WHERE facturas.Id = " & Id
            Dim tabla As DataTable
            Dim renglon As DataRow
            Dim folio As String
            tabla = General.crearTablaDatos(qry)
            For Each renglon In tabla.Rows
                If renglon("nCredito").ToString <> "0" Then
                    sl_tipmov = 201
                    refe1 = renglon("nCredito").ToString.Substring(2, 6)
                Else
                    sl_tipmov = 101
                    refe1 = renglon("ventaOriginal").ToString.Substring(2, 6)
                End If
                folio = "0000000" & renglon("addNumcli").ToString
                folio = folio.Substring(folio.Length - 6, 6)
                nombre = folio & "_" & renglon("ventaOriginal").ToString & "_" & renglon("serie").ToString & "_" & sl_tipmov & "_" & refe1
                ' Unlike the portal inserts, this name also carries the invoice date as eight
                ' digits in year, month, day order. For example, "000042_AB12345678_A_101_123456"
                ' gains an underscore and that date.
                nombre &= "_" & Format(renglon("fecha"), "yyyyMMdd")
                numcli = folio
                numdoc = renglon("ventaOriginal").ToString.Substring(0, 10)
                serie = renglon("serie").ToString
                If serie.Length > 10 Then
                    serie = serie.Substring(0, 10)
                End If
                fecha = renglon("fecha")
            Next
            tabla.Dispose()
            renglon = Nothing

            ' Both copies overwrite existing files. If the XML copy succeeds and the PDF copy
            ' throws, the XML copy stays in Upload while the function returns False.
            My.Computer.FileSystem.CopyFile(arch_xml, General.dir_entrada & "Upload\" & nombre & ".xml", True)
            My.Computer.FileSystem.CopyFile(arch_pdf, General.dir_entrada & "Upload\" & nombre & ".pdf", True)

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Does the same as actualizaWEB, but every value, including movement type, date, MIME type and
    ''' sent flag, is a parameter. It also stores the bytes from arch_xml in the .XML row and the
    ''' bytes from arch_pdf in the .PDF row.
    ''' </summary>
    Public Function actualizaWEB3(ByVal Id As Long, ByVal arch_pdf As String, ByVal arch_xml As String) As Boolean
        Dim Nombre As String
        Dim numcli, numdoc, serie As String
        serie = ""
        Dim refe1 As String
        Dim sl_tipmov As Integer = 0
        refe1 = ""
        Dim comando As New MySql.Data.MySqlClient.MySqlCommand
        Dim comando2 As New MySql.Data.MySqlClient.MySqlCommand
        Dim qry As String
        qry = ""
        Dim fecha As Date

        'guarda archivos xml y pdf en el portal web
        Try
            ' Contenido is filled from arch_pdf and ContenidoXml from arch_xml before the lookup.
            Dim archivo As New System.IO.FileStream(arch_pdf, IO.FileMode.Open, IO.FileAccess.Read)
            Dim Longitud As Long = archivo.Length
            Dim Contenido(Longitud - 1) As Byte
            archivo.Read(Contenido, 0, Longitud)
            archivo.Close()
            Dim archivoXml As New System.IO.FileStream(arch_xml, IO.FileMode.Open, IO.FileAccess.Read)
            Dim LongitudXml As Long = archivoXml.Length
            Dim ContenidoXml(LongitudXml - 1) As Byte
            archivoXml.Read(ContenidoXml, 0, LongitudXml)
            archivoXml.Close()

            qry = "SELECT * FROM facturas" & " WHERE facturas.Id = " & Id
            Dim tabla As DataTable
            Dim renglon As DataRow
            Dim folio As String
            tabla = General.crearTablaDatos(qry)
            For Each renglon In tabla.Rows
                If renglon("nCredito").ToString <> "0" Then
                    sl_tipmov = 201
                    refe1 = renglon("nCredito").ToString.Substring(2, 6)
                Else
                    sl_tipmov = 101
                    refe1 = renglon("ventaOriginal").ToString.Substring(2, 6)
                End If
                folio = "0000000" & renglon("addNumcli").ToString
                folio = folio.Substring(folio.Length - 6, 6)
                Nombre = folio & "_" & renglon("ventaOriginal").ToString & "_" & renglon("serie").ToString & "_" & sl_tipmov & "_" & refe1
                numcli = folio
                numdoc = renglon("ventaOriginal").ToString.Substring(0, 10)
                serie = renglon("serie").ToString
                If serie.Length > 10 Then
                    serie = serie.Substring(0, 10)
                End If
                fecha = renglon("fecha")
            Next
            tabla.Dispose()
            renglon = Nothing

            ' The connection is opened only when it is Closed. An open one is reused, and one in
            ' any other state is handed to the command as it is.
            If General.ipcfdWEB.State = ConnectionState.Closed Then
                General.ipcfdWEB.Open()
            End If
            ' The positional VALUES list must follow the table's column order exactly: NULL for
            ' the first column, then the ten parameters.
            qry = "INSERT INTO facturas VALUES(NULL, @nombre, @sl_numcli, @sl_numdoc, @serie, @sl_tipmov, @sl_refe, @fecha, @contenido, @tipo, @enviado)"
            comando.Connection = General.ipcfdWEB
            comando.CommandText = qry
            comando.Parameters.AddWithValue("@nombre", Nombre & ".XML")
            comando.Parameters.AddWithValue("@sl_numcli", numcli)
            comando.Parameters.AddWithValue("@sl_numdoc", numdoc)
            comando.Parameters.AddWithValue("@serie", serie)
            comando.Parameters.AddWithValue("@sl_tipmov", sl_tipmov)
            comando.Parameters.AddWithValue("@sl_refe", refe1)
            comando.Parameters.AddWithValue("@fecha", fecha)
            comando.Parameters.AddWithValue("@contenido", ContenidoXml)
            comando.Parameters.AddWithValue("@tipo", "application/octect-stream")
            comando.Parameters.AddWithValue("@enviado", 1)
            comando.ExecuteNonQuery()

            ' comando2 reuses the same INSERT text, and its own parameter set differs only in
            ' name, content and tipo.
            comando2.Connection = General.ipcfdWEB
            comando2.CommandText = qry
            comando2.Parameters.AddWithValue("@nombre", Nombre & ".PDF")
            comando2.Parameters.AddWithValue("@sl_numcli", numcli)
            comando2.Parameters.AddWithValue("@sl_numdoc", numdoc)
            comando2.Parameters.AddWithValue("@serie", serie)
            comando2.Parameters.AddWithValue("@sl_tipmov", sl_tipmov)
            comando2.Parameters.AddWithValue("@sl_refe", refe1)
            comando2.Parameters.AddWithValue("@fecha", fecha)
            comando2.Parameters.AddWithValue("@contenido", Contenido)
            comando2.Parameters.AddWithValue("@tipo", "application/pdf")
            comando2.Parameters.AddWithValue("@enviado", 1)
            comando2.ExecuteNonQuery()

            comando.Dispose()
            comando = Nothing
            comando2.Dispose()
            comando2 = Nothing
            General.ipcfdWEB.Close()
        Catch ex As Exception
            General.errorLocal("Error al subir los archivos al portal", ex)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Inserts the XML and PDF rows for invoice Id through a single command. On success or failure,
    ''' the Finally block disposes the command and closes the shared connection, and any exception
    ''' inside the Try returns False without logging.
    ''' </summary>
    Public Function actualizaWEB2(ByVal Id As Long, ByVal arch_pdf As String, ByVal arch_xml As String) As Boolean
        Dim qry As String = ""
        Dim qryInsert As String = ""
        Dim tabla As DataTable
        Dim renglon As DataRow
        Dim numcli As String = ""
        Dim refe1 As String = ""
        Dim folio, tipomov, referencia As String
        Dim comando2 As MySql.Data.MySqlClient.MySqlCommand = Nothing

        ' The files are read before the Try, so a missing or locked PDF or XML throws to the caller
        ' instead of returning False.
        Dim archivo As New System.IO.FileStream(arch_pdf, IO.FileMode.Open, IO.FileAccess.Read)
        Dim Longitud As Long = archivo.Length
        Dim Contenido(Longitud - 1) As Byte
        archivo.Read(Contenido, 0, Longitud)
        archivo.Close()
        Dim archivoXml As New System.IO.FileStream(arch_xml, IO.FileMode.Open, IO.FileAccess.Read)
        Dim ContenidoXml(archivoXml.Length - 1) As Byte
        archivoXml.Read(ContenidoXml, 0, archivoXml.Length)
        archivoXml.Close()

        'guarda archivos xml y pdf en el portal web
        Try
            qry = "SELECT * FROM facturas WHERE facturas.Id = " & Id
            ' The XML row is inserted first, then the PDF row under the same name with .PDF.
            tabla = General.crearTablaDatos(qry)
            ' Only the INSERT text built from the last row survives the loop. With no rows numcli
            ' stays "", so CLng throws below and the function returns False.
            For Each renglon In tabla.Rows
                If renglon("nCredito").ToString <> "0" Then
                    tipomov = "201"
                    ' In the credit-note case the whole nCredito value goes into the file name.
                    ' refe1, bound to @sl_refe, is always taken from ventaOriginal in either case.
                    referencia = renglon("nCredito").ToString
                Else
                    tipomov = "101"
                    referencia = renglon("ventaOriginal").ToString.Substring(2, 6)
                End If
                ' Six zeros here rather than seven still leave at least six characters, because
                ' padding a value of n digits gives 6 + n.
                folio = "000000" & renglon("addNumcli").ToString
                folio = folio.Substring(folio.Length - 6, 6)

                ' The name, document number, serie and movement type are written into the SQL text
                ' through General.textoDB or literal quotes. Only the customer number, reference
                ' and file bytes are parameters.
                qryInsert = "INSERT INTO facturas SET nombre = " & General.textoDB(folio & "_" & renglon("ventaOriginal").ToString & "_" & renglon("serie").ToString & "_" & tipomov & "_" & referencia & ".XML") & ", sl_numcli = @sl_numcli, sl_numdoc = " & General.textoDB(renglon("ventaOriginal").ToString.Substring(0, 10)) & ", serie = " & General.textoDB(Left(renglon("serie").ToString, 10)) & ", sl_tipmov = '" & tipomov & "', sl_refe = @sl_refe, fecha = " & General.fechaDB(renglon("fecha")) & ", contenido = @contenido, tipo = 'application/octect-stream', enviado = 1"
                numcli = folio
                refe1 = renglon("ventaOriginal").ToString.Substring(2, 6)
            Next
            tabla.Dispose()
            renglon = Nothing

            If General.ipcfdWEB.State = ConnectionState.Closed Then
                General.ipcfdWEB.Open()
            End If
            comando2 = New MySql.Data.MySqlClient.MySqlCommand(qryInsert, General.ipcfdWEB)
            ' CLng turns the padded folio back into a number, so "000042" is bound as 42.
            comando2.Parameters.AddWithValue("@sl_numcli", CLng(numcli))
            comando2.Parameters.AddWithValue("@sl_refe", refe1)
            comando2.Parameters.AddWithValue("@contenido", ContenidoXml)
            comando2.ExecuteNonQuery()
            ' The PDF statement is derived by text replacement. The name only changes if
            ' General.textoDB's literal ends in ".XML'" directly before ", sl_numcli". Otherwise
            ' the PDF row keeps the .XML name while still getting the PDF MIME type.
            comando2.CommandText = qryInsert.Replace(".XML', sl_numcli", ".PDF', sl_numcli").Replace("application/octect-stream", "application/pdf")
            ' The command's other parameters stay bound from the XML insert, so only the content
            ' needs swapping.
            comando2.Parameters("@contenido").Value = Contenido
            comando2.ExecuteNonQuery()
        Catch ex As Exception
            Return False
        Finally
            If comando2 IsNot Nothing Then
                comando2.Dispose()
            End If
            General.ipcfdWEB.Close()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Calls Genera_PDF_mary with folio and serie, passing serie on by reference. On any exception
    ''' it shows a warning titled with General.nombrePrograma and returns False instead of
    ''' rethrowing.
    ''' </summary>
    Public Function Generar_PDF(ByVal folio As Long, ByRef serie As String) As Boolean
        Try
            Genera_PDF_mary(folio, serie)
            Return True
        Catch ex As Exception
            MsgBox("Error en el proceso de generación de archivo PDF", MsgBoxStyle.Exclamation, General.nombrePrograma)
            Return False
        End Try
    End Function


#End Region


End Module
