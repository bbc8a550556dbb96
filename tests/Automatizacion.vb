Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports MySql.Data.MySqlClient

''' <summary>
''' The automatic engines of the main window, through its own timers' handlers: the file engine
''' (Timer1, Button5) on ERP files in EntradaERP\, and the database engine (Timer5) on facturas rows
''' with proceso 10; stamped by the local certification service.
''' </summary>
Public Class Automatizacion
    Implements IDisposable

    ''' <summary>
    ''' Test root under the temp folder, ending in a separator, as BaseDatos.Carpeta builds it. The
    ''' constructor wipes it and points salida_XML, salida_PDF and dir_entrada at it, so the tests
    ''' below expect stamped files, PDFs and the Upload, Backup and customer subfolders directly
    ''' under it.
    ''' </summary>
    Private ReadOnly raiz As String = BaseDatos.Carpeta("jr_auto")
    ''' <summary>
    ''' The program's default instance of the main window, shared by every test. Its handlers are
    ''' private, so each engine is driven by reflection through Llamar, and its timers and the
    ''' General globals keep their state from one test to the next.
    ''' </summary>
    Private ReadOnly principal As CFDi_Principal = Global.JaldaRel.My.MyProject.Forms.CFDi_Principal
    ''' <summary>
    ''' The culture in force before the constructor switches to es-MX, saved here so Dispose can put
    ''' it back on the same thread.
    ''' </summary>
    Private ReadOnly cultura As CultureInfo = Thread.CurrentThread.CurrentCulture

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each one starts on a newly created jr_auto
    ''' database and an empty folder. The order matters: Crear must open General.ipcfdDB before any
    ''' establecervalorsistema call writes a setting, and empresa.cargar runs last so it loads the
    ''' values written above.
    ''' </summary>
    Public Sub New()
        ' The ERP's dates are read day first, as on the Mexican Windows the program is made for.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-MX")
        BaseDatos.Crear("jr_auto")
        ' Deleted and created again, so files left by an earlier test cannot make the Carpeta
        ' assertions pass or fail.
        If Directory.Exists(raiz) Then Directory.Delete(raiz, True)
        Directory.CreateDirectory(raiz)
        nom_estacion = BaseDatos.Estacion
        ' The station's folders as a user writes them (Windows style; MONO_IOMAP maps them).
        For Each nombre In {"salida_XML", "salida_PDF", "dir_entrada"}
            establecervalorsistema(nom_estacion, nombre, raiz.Replace("/", "\"))
        Next
        establecervalorsistema(nom_estacion, "mostrarPDF", "False")
        establecervalorsistema("SSF01", "A") ' the serie of the ERP's branch 01
        ' The test certificate, its key, the key's password and the certificate number, stored in
        ' the company's sealing settings for the engines that sign.
        establecervalorarchivo("sys_empresa", "sello_cer", File.ReadAllBytes("csd/csd_prueba.cer"))
        establecervalorarchivo("sys_empresa", "sello_key", File.ReadAllBytes("csd/csd_prueba.key"))
        establecervalorsistema("sello_pwd", "12345678a")
        establecervalorsistema("sello_numero", "30001000000300023708")
        ' Every test starts with an XML licence. The database-engine tests call Licencia("SQL")
        ' before modos, so that modos sees the licence mode it must act on.
        Licencia("XML")
        Assert.True(empresa.cargar(nom_estacion))
        ' Set after empresa.cargar, so the global input folder ends up as raiz written with
        ' backslashes, the same as the station setting.
        dir_entrada = raiz.Replace("/", "\")
    End Sub

    ''' <summary>The licence state a signed licence would give: mode modo, serie A folios 1 to 100.</summary>
    Private Sub Licencia(modo As String)
        ' Writes licenciaActual directly in place of reading a signed licence file. SenderId and
        ' SSP take the local service's user and password, so a stamp goes to ServicioLocal.
        licenciaActual = New DetalleArchivoLicencia With {.Estatus = EstatusLicencia.LicenciaValida, .RFC = "EPR120101KJ3", .Modo = modo,
            .Licenciatario = "EMPRESA DE PRUEBA SA DE CV", .FechaLicencia = Today.AddYears(-1), .FechaExpiracion = Today.AddYears(1),
            .SenderId = ServicioLocal.Usuario, .SSP = ServicioLocal.Clave, .FileType = "XML"}
        ' Row 1 of LicenciasSeries licenses serie A from folio 1 to 100. Row 2's serie is cleared,
        ' and folio 101 in MotorDeBaseDeDatos then fails the licence check.
        LicenciasSeries(1, 1) = "A" : LicenciasSeries(1, 2) = "1" : LicenciasSeries(1, 3) = "100" : LicenciasSeries(2, 1) = ""
    End Sub

    Private Sub Llamar(metodo As String, ParamArray argumentos As Object())
        ' GetMethod returns Nothing for a wrong or renamed name, which shows up here as a
        ' NullReferenceException. Any exception thrown inside the handler arrives wrapped in a
        ' TargetInvocationException.
        GetType(CFDi_Principal).GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(principal, argumentos)
    End Sub

    Private Sub Tick(temporizador As String)
        ' Calls the handler directly with a null sender, so each call runs exactly one pass of the
        ' engine, whatever the timer's interval and whether it is enabled.
        Llamar(temporizador & "_Tick", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>An ERP sale in the CFD v2 layout the file engine reads: branch 01, sale number venta, conceptos equal lines.</summary>
    Private Function ArchivoERP(nombre As String, venta As Integer, Optional conceptos As Integer = 1) As String
        ' The file engine reads its files from ruta1. The assertions below show where it sends
        ' them: ruta2 for stamped files, ruta3 for broken ones, ruta4 for files moved in
        ' traditional mode.
        Dim archivo = ruta1 & nombre
        ' The folio attribute is the branch 01 followed by the six-digit sale number, so sale 7
        ' gives "01000007", which is stored as ventaOriginal. subTotal and total stay 100 and 116
        ' whatever conceptos is; only the count of Concepto lines changes.
        File.WriteAllText(archivo, "<Comprobante xmlns=""http://www.sat.gob.mx/cfd/2"" folio=""01" & venta.ToString("000000") & """ fecha=""" & Now.ToString("yyyy-MM-ddTHH:mm:ss") & """ " &
            "formaDePago=""PAGO EN UNA SOLA EXHIBICION"" metodoDePago=""EFECTIVO"" subTotal=""100"" total=""116"" tipoDeComprobante=""ingreso"">" &
            "<Emisor><DomicilioFiscal calle=""JUAREZ"" municipio=""MONTERREY"" estado=""NUEVO LEON"" pais=""MEXICO"" codigoPostal=""64000""/><ExpedidoEn pais=""MEXICO""/></Emisor>" &
            "<Receptor rfc=""XAXX010101000"" nombre=""PUBLICO EN GENERAL""><Domicilio pais=""MEXICO""/></Receptor>" &
            "<Conceptos>" & String.Concat(Enumerable.Repeat("<Concepto cantidad=""2"" unidad=""PZ"" descripcion=""TORNILLO"" valorUnitario=""50"" importe=""100""/>", conceptos)) & "</Conceptos>" &
            "<Impuestos totalImpuestosTrasladados=""16""><Traslados><Traslado impuesto=""IVA"" tasa=""16"" importe=""16""/></Traslados></Impuestos></Comprobante>")
        Return archivo
    End Function

    Private Function Carpeta(ruta As String) As String()
        ' Returns file names only, sorted, so they can be compared with fixed arrays whatever
        ' order the file system gives. Subfolders are not listed.
        Return Directory.GetFiles(ruta).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    <Fact>
    Public Sub MotorDeArchivosAutomaticoYTradicional()
        Llamar("modos", 1) ' automatic, as the connection chooses it for an XML licence
        Assert.True(principal.RadioButton1.Checked)
        ' One file with 100 lines; the count of 100 conceptos rows for folio 1 is checked further
        ' down.
        ArchivoERP("venta1.xml", 1, 100)
        ArchivoERP("venta2.XML", 2)
        ' Truncated XML; it is expected in ruta3 and never in the facturas table.
        File.WriteAllText(ruta1 & "roto.XML", "<Comprobante")
        ' Message boxes that the engine raises during the ticks are answered by Dialogos, so no
        ' tick waits for a user.
        Using dialogos As New Dialogos
            For i = 1 To 3 ' one file per tick
                Tick("Timer1")
            Next
        End Using

        ' The folios follow the order the files were taken in: venta1 became folio 1, which is why
        ' folio 1 carries the 100 conceptos.
        Assert.Equal({"venta1.xml", "venta2.XML"}, Carpeta(ruta2))
        Assert.Equal({"roto.XML"}, Carpeta(ruta3))
        Dim facturas = crearTablaDatos("SELECT folio, proceso, ventaOriginal FROM facturas ORDER BY folio").Rows
        Assert.Equal(2, facturas.Count)
        For Each fila As DataRow In facturas
            ' proceso 3 is the stamped state, the same one the database engine leaves. Each XML is
            ' named RFC_serie_folio.xml in salida_XML, which is raiz.
            Assert.Equal(3, CInt(fila("proceso")))
            Assert.True(File.Exists(raiz & "EPR120101KJ3_A_" & fila("folio").ToString & ".xml"))
        Next
        Assert.Equal(1, CInt(ejecutarSQLregresar("SELECT COUNT(*) FROM conceptos c JOIN facturas f ON c.idfactura = f.Id WHERE f.folio = 2")))
        Assert.Equal(100, CInt(ejecutarSQLregresar("SELECT COUNT(*) FROM conceptos c JOIN facturas f ON c.idfactura = f.Id WHERE f.folio = 1")))

        ' Traditional: the file is moved untouched, nothing is stamped.
        Llamar("modos", 3)
        ' The text is read before the tick so it can be compared byte for byte with the moved
        ' file.
        Dim texto = File.ReadAllText(ArchivoERP("venta3.XML", 3))
        Tick("Timer1")
        Assert.Equal(texto, File.ReadAllText(ruta4 & "venta3.XML"))
        ' Still 2 rows: traditional mode adds nothing to facturas.
        Assert.Equal(2, CInt(ejecutarSQLregresar("SELECT COUNT(*) FROM facturas")))

        ' The folder viewer lists each folder.
        principal.RadioButton5.Checked = True
        ' Checking a radio button refills ListBox1 from the matching folder. This list is sorted
        ' here because the order of its items is not checked.
        Assert.Equal({"venta1.xml", "venta2.XML"}, principal.ListBox1.Items.Cast(Of Object).Select(Function(x) x.ToString()).OrderBy(Function(x) x))
        principal.RadioButton7.Checked = True
        Assert.Equal({"venta3.XML"}, principal.ListBox1.Items.Cast(Of Object).Select(Function(x) x.ToString()))
    End Sub

    <Fact>
    Public Sub UnArchivoElegidoEnModoManual()
        ' Manual mode: Button5 processes the path typed in TextBox3, and no timer picks up files.
        Llamar("modos", 2)
        Assert.True(principal.Button5.Enabled)
        principal.TextBox3.Text = ArchivoERP("venta7.XML", 7)
        Using dialogos As New Dialogos
            Llamar("Button5_Click", Nothing, EventArgs.Empty)
            ' The manual run must finish without any message box.
            Assert.Empty(dialogos.Textos)
        End Using
        Assert.Equal({"venta7.XML"}, Carpeta(ruta2))
        ' '01000007' is the folio attribute that ArchivoERP wrote for sale 7.
        Assert.Equal(3, CInt(ejecutarSQLregresar("SELECT proceso FROM facturas WHERE ventaOriginal = '01000007'")))
    End Sub

    ''' <summary>A row an outside ERP left waiting for the database engine (proceso 10), for customer 7.</summary>
    Private Function Factura(folio As Integer) As Integer
        ' Fills every emitter and receiver field a stamp needs. addNumcli '7' ties the row to the
        ' customer with numcli 7 used in DespuesDelDocumentoCorreoImpresionYCopias, and proceso=10
        ' marks the row as waiting for the engine.
        Dim comando As New MySqlCommand("INSERT INTO facturas SET serie='A', folio=@folio, fecha=NOW(), tipoDeComprobante='ingreso', formaDePago='PAGO EN UNA SOLA EXHIBICION', " &
            "metodoDePago='EFECTIVO', LugarExpedicion='MONTERREY, NUEVO LEON', subTotal=100, total=116, I_totalImpuestosTrasladados=16, moneda='MXN', " &
            "E_rfc='EPR120101KJ3', E_nombre='EMPRESA DE PRUEBA SA DE CV', E_UF_calle='JUAREZ', E_UF_municipio='MONTERREY', E_UF_estado='NUEVO LEON', " &
            "E_UF_pais='MEXICO', E_UF_codigoPostal='64000', E_EE_pais='MEXICO', RegimenFiscal='REGIMEN GENERAL DE LEY', R_rfc='XAXX010101000', " &
            "R_nombre='PUBLICO EN GENERAL', R_DM_pais='MEXICO', addNumcli='7', proceso=10", ipcfdDB)
        comando.Parameters.AddWithValue("@folio", folio)
        comando.ExecuteNonQuery()
        ' LastInsertedId is read before comando is replaced, because both child inserts need it.
        Dim id = CInt(comando.LastInsertedId)
        ' Two statements in one command, both bound to the same @id parameter.
        comando = New MySqlCommand("INSERT INTO conceptos SET idfactura=@id, cantidad=2, unidad='PZ', descripcion='TORNILLO', valorUnitario=50, importe=100; " &
            "INSERT INTO traslados SET idFactura=@id, impuesto='IVA', tasa=16, importe=16", ipcfdDB)
        comando.Parameters.AddWithValue("@id", id)
        comando.ExecuteNonQuery()
        Return id
    End Function

    <Fact>
    Public Sub MotorDeBaseDeDatos()
        Licencia("SQL")
        Llamar("modos", 1)
        Assert.True(principal.Timer5.Enabled)
        Dim ids = {Factura(1), Factura(2), Factura(101)} ' the licence covers folios 1 to 100
        For i = 1 To 3 ' one row per tick
            Tick("Timer5")
        Next
        ' Rows are read by Id in the order of ids, so the rows correspond to folios 1, 2 and 101.
        Dim filas = ids.Select(Function(id) crearTablaDatos("SELECT proceso, notas FROM facturas WHERE Id = " & id).Rows(0)).ToArray()
        ' Folio 101 is outside the licensed range 1 to 100, so its row is not stamped: it gets
        ' proceso 11 and a licence note in notas.
        Assert.Equal({3, 3, 11}, filas.Select(Function(f) CInt(f("proceso"))))
        Assert.Contains("validación de su licencia", filas(2)("notas").ToString)
        ' The PDF lands in salida_PDF, which is raiz, and is named like the XML.
        Assert.True(File.Exists(raiz & "EPR120101KJ3_A_2.pdf"))
    End Sub

    ''' <summary>
    ''' Waits (10 s at most) until cumple holds, running the window's events (mail is sent and background
    ''' jobs end through them); the test's own synchronization context is put back after.
    ''' </summary>
    Private Sub Esperar(cumple As Func(Of Boolean))
        ' The context is saved before the window's events run, so it can be put back whatever
        ' context those events leave installed on this thread.
        Dim contexto = SynchronizationContext.Current
        Dim limite = Now.AddSeconds(10)
        ' Polls every 50 ms. The 10 second limit stops a missing mail or a job that never ends
        ' from hanging the run, and the final Assert then reports it as a failure.
        While Not cumple() AndAlso Now < limite
            Windows.Forms.Application.DoEvents()
            Thread.Sleep(50)
        End While
        SynchronizationContext.SetSynchronizationContext(contexto)
        Assert.True(cumple())
    End Sub

    <Fact>
    Public Sub DespuesDelDocumentoCorreoImpresionYCopias()
        Licencia("SQL")
        Llamar("modos", 1)
        ' Customer 7 and its contacts: PDF and XML, PDF only, XML only.
        ejecutarSQL("INSERT INTO clientes SET Id = 5, numcli = 7, nombre = 'CLIENTE', razonSocial = 'CLIENTE SA', rfc = 'XAXX010101000'; " &
            "INSERT INTO contactoscliente (clienteId, nombre, apellidos, correo, enviarCorreo, enviarXML) VALUES " &
            "(5, 'Ana', 'Lopez', 'ana@cliente.mx', 1, 1), (5, 'Beto', 'Diaz', 'beto@cliente.mx', 1, 0), (5, 'Caro', 'Ruiz', 'caro@cliente.mx', 0, 1); " &
            "INSERT INTO reglasimpresion (serie, copias, impresora, estacion) VALUES ('A', 2, 'Caja HP', 'CAJA1'), ('B', 1, 'Otra', 'CAJA1')")
        ' rutaAcrobat points at ImpresoraLocal.exe. The assertion below reads one file per printed
        ' copy in this folder. The folder is cleared first so only this test's copies are counted.
        Dim impresiones = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "impresiones")
        If Directory.Exists(impresiones) Then Directory.Delete(impresiones, True)
        ' The local SMTP server collects every message in Texto. All mail checks happen inside the
        ' Using block, before the server is disposed.
        Using smtp = ServidorLocal.Smtp()
            ' The station's settings as the connection loads them.
            With empresa.Sucursal
                .mailServer = "127.0.0.1" : .mailPuerto = smtp.Puerto.ToString : .mailFrom = "facturas@empresa.mx" : .imprimirPDF = True
            End With
            pEnviarCorreo = True : pAdjuntarFolio = True : activarRespaldos = True : organizaCarpetas = True
            rutaAcrobat = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ImpresoraLocal.exe")
            ' Loads the reglasimpresion rows inserted above into the program, so the rule for
            ' serie A is known when the document is printed.
            cargarreglasimpresion()
            Factura(1)
            Using dialogos As New Dialogos
                Tick("Timer5")
            End Using

            ' Each of the three contacts gets one message. With this data, enviarCorreo decides
            ' whether the PDF is attached and enviarXML whether the XML is: the contact with (1,0)
            ' gets the PDF only and the one with (0,1) gets the XML only.
            Esperar(Function() Regex.Matches(smtp.Texto, "END MESSAGE").Count = 3)
            ' The part before the first marker holds no message. Single fails if an address
            ' appears in no message or in more than one.
            Dim correos = smtp.Texto.Split({"MESSAGE FOLLOWS"}, StringSplitOptions.None)
            For Each esperado In {"ana@cliente.mx pdf xml", "beto@cliente.mx pdf", "caro@cliente.mx xml"}
                Dim partes = esperado.Split(" "c)
                Dim correo = correos.Single(Function(c) c.Contains(partes(0)))
                Assert.Contains("Factura A 1", correo)
                ' Comparing booleans checks both that an expected attachment is present and that
                ' an unwanted one is absent.
                Assert.Equal(partes.Contains("pdf"), correo.Contains("EPR120101KJ3_A_1.pdf"))
                Assert.Equal(partes.Contains("xml"), correo.Contains("EPR120101KJ3_A_1.xml"))
            Next
        End Using
        ' Two copies for the rule of serie A, none for B.
        Esperar(Function() Directory.Exists(impresiones) AndAlso Directory.GetFiles(impresiones).Length = 2)
        ' Each copy file holds the PDF path, as the global archivo_pdf left it, and the rule's
        ' printer, separated by a tab.
        Assert.All(Directory.GetFiles(impresiones), Sub(f) Assert.Equal(archivo_pdf & vbTab & "Caja HP", File.ReadAllText(f)))
        ' Upload, Backup and the customer-number folder 7 under raiz each get both files.
        For Each copia In {"Upload", "Backup", "7"}
            Assert.Equal({"EPR120101KJ3_A_1.pdf", "EPR120101KJ3_A_1.xml"}, Carpeta(raiz & copia))
        Next
    End Sub

    <Fact>
    Public Sub SubeLosArchivosDeUploadAlFtp()
        Dim sitio = raiz & "ftp/"
        Using ftp = ServidorLocal.Ftp(sitio)
            ' The station's FTP settings as the connection loads them.
            General.ftp = "ftp://127.0.0.1:" & ftp.Puerto & "/" : ftpUsuario = "jaldarel" : ftpContraseña = "jaldarel"
            ' ruta5 holds the files waiting to be uploaded.
            File.WriteAllText(ruta5 & "EPR120101KJ3_A_1.xml", "<cfdi/>")
            File.WriteAllText(ruta5 & "EPR120101KJ3_A_1.pdf", "%PDF")
            Tick("Timer3")
            ' Timer3 turning Enabled again is read as the sign that the background upload has
            ' ended.
            Esperar(Function() principal.Timer3.Enabled) ' the upload ended
        End Using
        ' The server's root gets both files with their content. The files then move into ruta5's
        ' Hecho folder. Carpeta lists files only, so Hecho itself does not keep ruta5 from
        ' counting as empty.
        Assert.Equal({"EPR120101KJ3_A_1.pdf", "EPR120101KJ3_A_1.xml"}, Carpeta(sitio))
        Assert.Equal("<cfdi/>", File.ReadAllText(sitio & "EPR120101KJ3_A_1.xml"))
        Assert.Equal({"EPR120101KJ3_A_1.pdf", "EPR120101KJ3_A_1.xml"}, Carpeta(ruta5 & "Hecho"))
        Assert.Empty(Carpeta(ruta5))
    End Sub

    ' The web portal (a database of its own) gets the document's XML and PDF, each with its content.
    <Fact>
    Public Sub SubeElXmlYElPdfAlPortal()
        ' The portal database is made on the same local server through the company connection, and
        ' the portal connection opens it next.
        Call New MySqlCommand("DROP DATABASE IF EXISTS jr_portal; CREATE DATABASE jr_portal; CREATE TABLE jr_portal.facturas (Id INT AUTO_INCREMENT PRIMARY KEY, nombre VARCHAR(100), sl_numcli BIGINT, " &
            "sl_numdoc VARCHAR(20), serie VARCHAR(10), sl_tipmov VARCHAR(5), sl_refe VARCHAR(20), fecha DATE, contenido LONGBLOB, tipo VARCHAR(50), enviado INT)", ipcfdDB).ExecuteNonQuery()
        Assert.True(conectarWEB("server=127.0.0.1;user id=jaldarel;password=jaldarel;port=3306;database=jr_portal"))
        ejecutarSQL("INSERT INTO facturas SET serie = 'A', folio = 1, ventaOriginal = '0100001234', addNumcli = '77', nCredito = '0', fecha = '2013-05-02 10:20:30'")
        File.WriteAllText(raiz & "A_1.xml", "<cfdi/>")
        File.WriteAllText(raiz & "A_1.pdf", "%PDF")
        ' MAX(Id) is the row just inserted, the only row in this test's newly made database.
        Assert.True(OP_CFD.actualizaWEB2(CLng(ejecutarSQLregresar("SELECT MAX(Id) FROM facturas")), raiz & "A_1.pdf", raiz & "A_1.xml"))
        ' The name starts with addNumcli padded to six digits (77 gives 000077) and then
        ' ventaOriginal. The XML row comes first, then the PDF row, each with the type string
        ' exactly as stored.
        Assert.Equal({"000077_0100001234_A_101_000012.XML application/octect-stream <cfdi/>", "000077_0100001234_A_101_000012.PDF application/pdf %PDF"},
            crearTablaDatos("SELECT CONCAT_WS(' ', nombre, tipo, CAST(contenido AS CHAR)) FROM jr_portal.facturas ORDER BY Id").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Sub

    <Fact>
    Public Sub RespaldaLosArchivosDeBackupEnCarpetaYFtp()
        Dim sitio = raiz & "ftp/"
        Using ftp = ServidorLocal.Ftp(sitio)
            ' Folder targets for XML and for PDF, and two FTP targets written as
            ' "url|user|password", both on the same local site.
            Dim comando As New MySqlCommand("INSERT INTO respaldos (tipo, ruta) VALUES ('XML', @xml), ('PDF', @pdf), ('FTPXML', @ftp), ('FTPPDF', @ftp)", ipcfdDB)
            comando.Parameters.AddWithValue("@xml", raiz & "xml/")
            comando.Parameters.AddWithValue("@pdf", raiz & "pdf/")
            comando.Parameters.AddWithValue("@ftp", "ftp://127.0.0.1:" & ftp.Puerto & "/|jaldarel|jaldarel")
            comando.ExecuteNonQuery()
            activarRespaldos = True
            ' Read after activarRespaldos is set, so the targets just inserted are loaded.
            cargarRespaldos()
            File.WriteAllText(ruta6 & "EPR120101KJ3_A_1.xml", "<cfdi/>")
            File.WriteAllText(ruta6 & "EPR120101KJ3_A_1.pdf", "%PDF")
            Tick("Timer4")
            Esperar(Function() principal.Timer4.Enabled) ' the backup ended
        End Using
        ' Each folder target gets only its own type. The FTP site gets both, and ruta6 is left
        ' empty.
        Assert.Equal({"EPR120101KJ3_A_1.xml"}, Carpeta(raiz & "xml"))
        Assert.Equal({"EPR120101KJ3_A_1.pdf"}, Carpeta(raiz & "pdf"))
        Assert.Equal({"EPR120101KJ3_A_1.pdf", "EPR120101KJ3_A_1.xml"}, Carpeta(sitio))
        Assert.Empty(Carpeta(ruta6))
    End Sub

    ''' <summary>
    ''' Runs after every test. It turns off the four timers so the shared window cannot fire them
    ''' later, clears the after-document switches, and puts back the culture the constructor
    ''' replaced.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each reloj In {principal.Timer1, principal.Timer3, principal.Timer4, principal.Timer5}
            reloj.Enabled = False
        Next
        pEnviarCorreo = False : pAdjuntarFolio = False : activarRespaldos = False : organizaCarpetas = False
        Thread.CurrentThread.CurrentCulture = cultura
    End Sub
End Class
