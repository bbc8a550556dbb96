Imports System.Windows.Forms

''' <summary>
''' The settings hub's dialogs, each through its own handlers, on a company database of
''' its own (jr_conf_*, BaseDatos) whose station folders are under the temporary folder.
''' </summary>
Public Class Configuracion
    Implements IDisposable

    ''' <summary>
    ''' Station root for the current test. Preparar deletes and recreates it, so files from an
    ''' earlier run cannot satisfy a File.Exists check. Tests build subfolder paths by plain
    ''' concatenation onto it.
    ''' </summary>
    Private carpeta As String
    Private ReadOnly dialogos As New Dialogos
    ''' <summary>
    ''' Default form instances. Setting a member to Nothing, as the tests do before reopening a
    ''' dialog, makes the next access build a fresh form instead of reusing one that still holds
    ''' earlier input.
    ''' </summary>
    Private ReadOnly Formas As JaldaRel.My.MyProject.MyForms = JaldaRel.My.MyProject.Forms

    ''' <summary>
    ''' Every test calls this first, because the forms read General's shared state: the station
    ''' name, ruta_raiz, the license mode and the loaded company. The final assertion shows
    ''' empresa.mensajes if loading fails.
    ''' </summary>
    Private Sub Preparar(ByVal nombre As String)
        BaseDatos.Crear(nombre)
        carpeta = BaseDatos.Carpeta(nombre)
        If Directory.Exists(carpeta) Then Directory.Delete(carpeta, True)
        Directory.CreateDirectory(carpeta)
        ' The root path and station name are in place before empresa.cargar runs below.
        General.establecervalorsistema(BaseDatos.Estacion, "ruta_raiz", carpeta)
        General.nom_estacion = BaseDatos.Estacion
        General.licenciaActual.Modo = "NORMAL"
        Assert.True(General.empresa.cargar(BaseDatos.Estacion), General.empresa.mensajes)
    End Sub

    ''' <summary>
    ''' Runs both statements and single-value queries; callers compare the returned value directly
    ''' or convert it with CInt.
    ''' </summary>
    Private Function Sql(ByVal texto As String) As Object
        Return General.ejecutarSQLregresar(texto)
    End Function

    ''' <summary>
    ''' Runs after each test. Open forms are copied to a list before hiding them, so the loop does
    ''' not walk Application.OpenForms while it changes, and the shared database connection is
    ''' closed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        dialogos.Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Hide()
        Next
        General.ipcfdDB.Close()
    End Sub

    <Fact>
    Public Sub EmpresaYSucursalAgregarEditarMostrar()
        Preparar("jr_conf_empresa")
        ' Leaves only the branch added through the dialog, so the count check and the single-value
        ' SELECTs see exactly one row.
        Sql("DELETE FROM sucursales")
        ' Only set in memory. The last assertion shows that saving the form writes it out with all
        ' four decimals.
        General.empresa.cfd_iva = 66.6667D ' a two-thirds VAT withholding
        Dim f = Formas.CFDI_datos_empresa
        f.Show()
        ' The same handler serves both the add dialog and the edit dialog. It appends rather than
        ' assigns, so an empty add gives "Matriz" and the edit, which opens with "Matriz" loaded,
        ' gives "MatrizMatriz".
        dialogos.AlAbrir = Sub(d)
                               Dim s = CType(d, Sucursales)
                               s.TextBox1.Text &= "Matriz"
                               s.TextBox3.Text = "Reforma"
                               s.Button7.PerformClick()
                               ' If Button7 leaves the result at None, for example after a
                               ' validation message, Abort closes the modal dialog so the test
                               ' cannot hang.
                               If s.DialogResult = DialogResult.None Then s.DialogResult = DialogResult.Abort
                           End Sub
        f.Button18.PerformClick()
        Assert.True(1 = f.ListView2.Items.Count, dialogos.Todo)
        f.ListView2.Items(0).Selected = True
        ' Forces the edit to open a new Sucursales instead of the one left from the add.
        Formas.Sucursales = Nothing
        f.Button17.PerformClick()
        ' "Matriz" from the add plus "Matriz" appended by the edit handler.
        Assert.Equal("MatrizMatriz", Sql("SELECT nombre FROM sucursales"))
        Assert.Equal("Reforma", Sql("SELECT d_calle FROM sucursales"))
        Dim visto As String = ""
        ' Records the name shown and whether the save button is visible, then cancels. The
        ' expected "False" means Button15 opens the dialog without Button7.
        dialogos.AlAbrir = Sub(d)
                               visto = CType(d, Sucursales).TextBox1.Text & CType(d, Sucursales).Button7.Visible.ToString
                               d.DialogResult = DialogResult.Cancel
                           End Sub
        Formas.Sucursales = Nothing
        f.ListView2.Items(0).Selected = True
        f.Button15.PerformClick()
        Assert.Equal("MatrizMatrizFalse", visto)
        f.TextBox5.Text = "601"
        f.Button7.PerformClick()
        ' The regime is read without a station, as a company-wide value, unlike the per-station
        ' mail and FTP settings below.
        Assert.Equal("601", General.obtenervalorsistema("regimen_fiscal"))
        Assert.Equal(66.6667D, CDec(General.obtenervalorsistema("cfd_iva")))
    End Sub

    <Fact>
    Public Sub EstacionSeGuardaYSeLeeAlConectar()
        Preparar("jr_conf_estacion")
        Dim f = Formas.CFDI_estacion
        f.Show()
        f.TextBox4.Text = carpeta & "raiz/"
        f.TextBox6.Text = carpeta & "pdf/"
        ' Index 0 picks the first entry. The suc_Id check below expects it to be the branch whose
        ' Id the single-value query returns.
        f.ComboBox1.SelectedIndex = 0
        f.CheckBox1.Checked = False
        f.Button7.PerformClick()
        ' A fresh clase_sucursal loads from the database, so these checks prove the values were
        ' saved, not just held by the form.
        Dim leida As New clase_sucursal With {.nombreEstacion = BaseDatos.Estacion}
        leida.cargar()
        Assert.Equal(carpeta & "raiz/", leida.ruta_raiz)
        Assert.Equal(carpeta & "pdf/", leida.salida_PDF)
        Assert.False(leida.organizarCarpetas)
        Assert.Equal(CInt(Sql("SELECT Id FROM sucursales")), leida.suc_Id)
        ' Saving also creates an Upload folder under the new root.
        Assert.True(Directory.Exists(carpeta & "raiz/Upload"))
    End Sub

    <Fact>
    Public Sub CorreoDePruebaLlegaAlServidorSmtp()
        Preparar("jr_conf_correo")
        ' A local SMTP server that keeps the received text, disposed by the Using block.
        Using servidor = ServidorLocal.Smtp()
            Dim f = Formas.CFDI_correo
            f.Show()
            f.TextBox11.Text = "Facturación"
            f.TextBox12.Text = "facturas@prueba.example"
            f.TextBox13.Text = "127.0.0.1"
            f.TextBox16.Text = CStr(servidor.Puerto)
            f.TextBox17.Text = "Asunto de prueba"
            f.CheckBox6.Checked = False
            ' Button12 sends the test message; the success text is checked in the dialog output.
            f.Button12.PerformClick()
            Assert.Contains("ha sido enviado", dialogos.Todo)
            f.Button7.PerformClick()
            Assert.Equal("127.0.0.1", General.obtenervalorsistema(BaseDatos.Estacion, "mailServer"))
            Assert.Equal(CStr(servidor.Puerto), General.obtenervalorsistema(BaseDatos.Estacion, "mailPuerto"))
            ' Delivery may finish after the dialog closes, so the server text is polled every 100
            ' ms for up to 10 seconds before the final check.
            Dim limite = Now.AddSeconds(10)
            Do Until servidor.Texto.Contains("Asunto de prueba") OrElse Now > limite
                Threading.Thread.Sleep(100)
            Loop
            Assert.Contains("Asunto de prueba", servidor.Texto)
        End Using
    End Sub

    <Fact>
    Public Sub SubirAhoraAlFtpYContrasenaErronea()
        Preparar("jr_conf_ftp")
        Dim sitio As String = carpeta & "ftp/"
        ' A local FTP server whose files land under sitio.
        Using servidor = ServidorLocal.Ftp(sitio)
            Dim f = Formas.CFDI_FTP
            f.Show()
            f.TextBox4.Text = "ftp://127.0.0.1:" & servidor.Puerto & "/"
            f.TextBox8.Text = "jaldarel"
            f.TextBox6.Text = "mala"
            ' Saving first with the wrong password, and checking ftpUsuario, shows the upload
            ' below uses the stored settings.
            f.Button7.PerformClick()
            Assert.Equal("jaldarel", General.obtenervalorsistema(BaseDatos.Estacion, "ftpUsuario"))
            ' A file in ruta5 for the upload to send.
            File.WriteAllText(General.ruta5 & "A_1.xml", "<a/>")
            ' Shown again after each save so the upload button is clicked on a displayed form.
            f.Show()
            f.Button9.PerformClick()
            Assert.Contains("No fue posible subir", dialogos.Todo)
            ' A failed login must not leave the file on the server.
            Assert.False(File.Exists(sitio & "A_1.xml"))

            ' Second attempt with the matching password; the same file must now arrive.
            f.TextBox6.Text = "jaldarel"
            f.Button7.PerformClick()
            f.Show()
            f.Button9.PerformClick()
            Assert.Contains("completa", dialogos.Todo)
            Assert.True(File.Exists(sitio & "A_1.xml"))
        End Using
    End Sub

    <Fact>
    Public Sub ReglaDeImpresionConImpresora()
        Preparar("jr_conf_pref")
        Dim impresoras = Drawing.Printing.PrinterSettings.InstalledPrinters
        ' The rule dialog needs at least one installed printer. The rule is then expected to name
        ' the first one.
        Assert.True(impresoras.Count > 0, "no hay impresoras instaladas (CUPS)")
        Dim f = Formas.Preferencias
        f.Show()
        f.TabControl1.SelectedTab = f.TabPage2
        f.CheckBox3.Checked = True
        ' Button1 opens the printer picker; Button7 accepts its current choice.
        dialogos.AlAbrir = Sub(d) CType(d, Impresoras).Button7.PerformClick()
        f.Button1.PerformClick()
        f.TextBox19.Text = "a"
        f.NumericUpDown1.Value = 2
        f.Button13.PerformClick()
        ' The rule is saved for this station with series A and two copies, as typed on the form.
        Assert.Equal(impresoras(0), Sql("SELECT impresora FROM reglasimpresion WHERE serie = 'A' AND copias = 2 AND estacion = '" & BaseDatos.Estacion & "'"))
        ' The saved rule is also loaded into the in-memory matImpresoras table.
        Assert.Equal(impresoras(0), General.matImpresoras(1, 3))
    End Sub

    <Fact>
    Public Sub CargarCsdYRechazarContrasenaErronea()
        Preparar("jr_conf_csd")
        ' Resolved against the working directory, where the test certificate and key are expected.
        Dim csd As String = Path.GetFullPath("csd/")
        Dim f = Formas.CFDI_cargar_certificado
        f.Show()
        f.TextBox1.Text = csd & "csd_prueba.cer"
        f.TextBox2.Text = csd & "csd_prueba.key"
        f.TextBox3.Text = "equivocada"
        f.Button7.PerformClick()
        Assert.Contains("No es posible abrir la llave privada", dialogos.Todo)
        ' A key that cannot be opened must leave the certificate number unsaved.
        Assert.Equal("", General.obtenervalorsistema("sello_numero"))

        f.TextBox3.Text = "12345678a"
        f.Button7.PerformClick()
        Assert.Equal("30001000000300023708", General.obtenervalorsistema("sello_numero"))
        Dim guardado As Byte() = Nothing
        ' Fills guardado ByRef and returns whether the value was found; the stored key must match
        ' the file byte for byte.
        Assert.True(General.obtenervalorarchivo("sys_empresa", "sello_key", guardado))
        Assert.Equal(File.ReadAllBytes(csd & "csd_prueba.key"), guardado)
        Assert.True(General.empresa.sello_hasta > Now)
        ' Sealing with the number just loaded must produce a non-empty seal.
        Assert.NotEqual("", OP_CFD.sellar("||cadena||", General.empresa.sello_numero))
    End Sub

    <Fact>
    Public Sub RespaldoEnCarpetaCopiaElArchivo()
        Preparar("jr_conf_respaldo")
        Dim destino As String = carpeta & "respaldo/"
        Directory.CreateDirectory(destino)
        Dim f = Formas.Respaldos
        ' mostrar opens Respaldos modally, so the handler fills in the captured form f while it is
        ' open.
        dialogos.AlAbrir = Sub(d)
                               f.ComboBox1.SelectedItem = "XML"
                               f.TextBox1.Text = destino
                               f.Button2.PerformClick()
                               f.CheckBox1.Checked = True
                               f.Button7.PerformClick()
                           End Sub
        f.mostrar()
        ' Stored as the text "True" and also applied to the in-memory flag.
        Assert.Equal("True", General.obtenervalorsistema("activarRespaldos"))
        Assert.True(General.activarRespaldos)
        ' A file in ruta6 for respaldarArchivos to copy into the configured destination.
        File.WriteAllText(General.ruta6 & "A_7.XML", "<a/>")
        OP_CFD.respaldarArchivos(False)
        Assert.True(File.Exists(destino & "A_7.XML"))
    End Sub

    <Fact>
    Public Sub FormatoPdfYDatosCbbSeLeenDeNuevo()
        Preparar("jr_conf_pdf")
        ' Each dialog gets its own handler, set just before the mostrar call that opens it.
        dialogos.AlAbrir = Sub(d)
                               Dim p = CType(d, CFDi_FormatoPDF)
                               p.ComboBox1.SelectedItem = "Estado de Cuenta"
                               p.TextBox2.Text = "Tel. 555 0100"
                               p.Button7.PerformClick()
                           End Sub
        Formas.CFDi_FormatoPDF.mostrar()
        dialogos.AlAbrir = Sub(d)
                               Dim c = CType(d, CBBdatos)
                               c.TextBox1.Text = "778899"
                               c.DateTimePicker1.Value = New Date(2012, 3, 4)
                               c.Button7.PerformClick()
                           End Sub
        Formas.CBBdatos.mostrar()
        ' Both dialogs' values are read back through a fresh station load.
        Dim leida As New clase_sucursal With {.nombreEstacion = BaseDatos.Estacion}
        leida.cargar()
        Assert.Equal("Estado de Cuenta", leida.pdf_formato)
        Assert.Equal("Tel. 555 0100", leida.pdf_renglon2)
        Assert.Equal("778899", leida.CBBnumAprobacion)
        ' CDate makes the comparison independent of how the property holds the date.
        Assert.Equal(New Date(2012, 3, 4), CDate(leida.CBBfechaAprobacion))
    End Sub

    <Fact>
    Public Sub CertificadosAgregarEditarMostrar()
        Preparar("jr_conf_certs")
        General.dbRFC = "AAA010101AAA"
        ' A user reaches the list from the main window: Administración, then its link in that panel.
        Dim principal = Formas.CFDi_Principal
        principal.Show()
        ' Clic is called on the class. Opening the Administración panel is what should bring
        ' LinkLabel22 into view.
        Dialogos.Clic(principal.LinkLabel6)
        Dim enlace = principal.LinkLabel22
        Assert.True(enlace.Visible)
        ' Checks that the link's screen rectangle falls inside the main window's client area, not
        ' just that Visible is set.
        Assert.True(principal.ClientRectangle.Contains(principal.RectangleToClient(enlace.RectangleToScreen(enlace.ClientRectangle))))
        Dim abierta As Form = Nothing
        dialogos.AlAbrir = Sub(d)
                               abierta = d
                               d.DialogResult = DialogResult.Cancel
                           End Sub
        Dialogos.Clic(enlace)
        Dim f = Formas.CFDi_certificados
        ' The list the link opened must be the default instance used below.
        Assert.Same(f, abierta)
        principal.Close()
        f.Show()
        dialogos.AlAbrir = Sub(d)
                               Dim m = CType(d, CFDi_modCertificados)
                               m.TextBox1.Text = "30001000000300023708"
                               m.Button7.PerformClick()
                               ' Abort closes the dialog if saving left no result, so the count
                               ' check reports the dialog text instead of hanging.
                               If m.DialogResult = DialogResult.None Then m.DialogResult = DialogResult.Abort
                           End Sub
        f.ActAdd.PerformClick()
        Assert.True(f.ListView1.Items.Count = 1, dialogos.Todo)
        ' A newly added certificate shows "NO VALIDADO" in the fourth column.
        Assert.Equal("NO VALIDADO", f.ListView1.Items(0).SubItems(3).Text)
        f.ListView1.Items(0).Selected = True
        Formas.CFDi_modCertificados = Nothing
        dialogos.AlAbrir = Sub(d)
                               ' Choosing the Activo state and saving must show "ACTIVO" in the
                               ' list.
                               CType(d, CFDi_modCertificados).ComboBox1.SelectedItem = EvroTo.EstadosCertificados.Activo
                               CType(d, CFDi_modCertificados).Button7.PerformClick()
                           End Sub
        f.Button1.PerformClick()
        Assert.Equal("ACTIVO", f.ListView1.Items(0).SubItems(3).Text)
        Dim numero As String = ""
        dialogos.AlAbrir = Sub(d)
                               numero = CType(d, CFDi_modCertificados).TextBox1.Text
                               d.DialogResult = DialogResult.Cancel
                           End Sub
        f.ListView1.Items(0).Selected = True
        Formas.CFDi_modCertificados = Nothing
        ' Button4 opens the dialog with the selected certificate's number loaded; the handler only
        ' reads it.
        f.Button4.PerformClick()
        Assert.Equal("30001000000300023708", numero)
    End Sub

    <Fact>
    Public Sub ReporteMensualConEmitidaYCancelada()
        Preparar("jr_conf_reporte")
        ' Given in lower case; the file name below shows it written in upper case.
        General.dbRFC = "aaa010101aaa"
        Sql("INSERT INTO facturas SET serie = 'A', folio = 1, fecha = '2011-03-05 10:20:30', R_rfc = 'XAXX010101000', anoAprobacion = 2011, noAprobacion = 123, total = 116, tipoDeComprobante = 'ingreso', Estado = 1")
        ' LAST_INSERT_ID ties this tax to the first invoice, giving 16.00 in its row.
        Sql("INSERT INTO traslados SET idFactura = LAST_INSERT_ID(), impuesto = 'IVA', importe = 16")
        Sql("INSERT INTO facturas SET serie = 'A', folio = 2, fecha = '2011-02-20 09:00:00', fechaCancelacion = '2011-03-07 12:00:00', R_rfc = 'XAXX010101000', anoAprobacion = 2011, noAprobacion = 123, total = 58, tipoDeComprobante = 'egreso', Estado = 0")
        Sql("INSERT INTO facturas SET serie = 'VACIO', folio = 3, fecha = '2011-02-21 09:00:00', fechaCancelacion = '2011-03-08 12:00:00', R_rfc = 'XAXX010101000', anoAprobacion = 2011, noAprobacion = 123, total = 58, tipoDeComprobante = 'egreso', Estado = 0")
        Dim f = Formas.ReporteMensual
        f.Show()
        f.TextBox4.Text = carpeta
        ' Index 2 yields month 03 in the file name, "1" + "AAA010101AAA" + "03" + "2011". It also
        ' yields the March report: invoice 1, issued in March, plus invoices 2 and 3, issued in
        ' February and cancelled in March.
        f.ComboBox1.SelectedIndex = 2
        f.NumericUpDown1.Value = 2011
        f.Button1.PerformClick()
        Assert.Contains("generado", dialogos.Todo)
        Dim lineas = File.ReadAllLines(carpeta & "1AAA010101AAA032011.txt")
        ' Each row has approval year and number joined (2011 and 123 give 2011123), day-first
        ' dates, two-decimal amounts, status and the type's initial. Series VACIO is written as an
        ' empty field.
        Assert.Equal({"|XAXX010101000|A|1|2011123|05/03/2011 10:20:30|116.00|16.00|1|I||||",
                      "|XAXX010101000|A|2|2011123|20/02/2011 09:00:00|58.00|0.00|0|E||||",
                      "|XAXX010101000||3|2011123|21/02/2011 09:00:00|58.00|0.00|0|E||||"}, lineas)
    End Sub

    <Fact>
    Public Sub LicenciaConFirmaQueNoVerifica()
        Preparar("jr_conf_licencia")
        Dim firma As String = Convert.ToBase64String(New Byte(255) {})
        ' The license is placed in memory on the company rather than read from a file.
        General.empresa.licencia_archivo = Text.Encoding.UTF8.GetBytes(
            "<Licencia><LicenciaPara>OTRA EMPRESA</LicenciaPara><Signature xmlns=""http://www.w3.org/2000/09/xmldsig#""><SignedInfo>" &
            "<CanonicalizationMethod Algorithm=""http://www.w3.org/TR/2001/REC-xml-c14n-20010315"" /><SignatureMethod Algorithm=""http://www.w3.org/2000/09/xmldsig#rsa-sha1"" />" &
            "<Reference URI=""""><Transforms><Transform Algorithm=""http://www.w3.org/2000/09/xmldsig#enveloped-signature"" /></Transforms>" &
            "<DigestMethod Algorithm=""http://www.w3.org/2000/09/xmldsig#sha1"" /><DigestValue>AAAAAAAAAAAAAAAAAAAAAAAAAAA=</DigestValue></Reference></SignedInfo>" &
            "<SignatureValue>" & firma & "</SignatureValue></Signature></Licencia>")
        ' ExaminarLicencia's result replaces the mode set in Preparar.
        General.licenciaActual = General.ExaminarLicencia(General.LicenciasSeries)
        Assert.Equal(General.EstatusLicencia.FirmaNoValida, General.licenciaActual.Estatus)
        Dim estado As String = ""
        dialogos.AlAbrir = Sub(d)
                               ' Reads the two status labels joined; the expected value shows
                               ' Label6 holds "---".
                               estado = CType(d, Licencia).Label4.Text & CType(d, Licencia).Label6.Text
                               d.DialogResult = DialogResult.Cancel
                           End Sub
        Formas.Licencia.mostrar()
        Assert.Equal("Estado de licencia: La firma no es válida, el archivo de licencia ha sido alterado.---", estado)
    End Sub
End Class
