Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports MySql.Data.MySqlClient

''' <summary>
''' Seal, stamping and cancellation of a stored invoice against the local certification service,
''' with the test CSD (csd/: certificate and password-protected key made with openssl).
''' </summary>
Public Class Timbrado
    ''' <summary>
    ''' The trailing "/" lets file names be appended directly, as when the stamped XML is loaded;
    ''' the folder is deleted and recreated in the constructor so no earlier output remains.
    ''' </summary>
    Private ReadOnly salida As String = Path.Combine(Path.GetTempPath(), "jr_timbrado_salida") & "/"
    ''' <summary>
    ''' The form instance whose private procedures the tests invoke by reflection, taken from
    ''' My.Forms so it is the program's default instance.
    ''' </summary>
    Private ReadOnly principal As CFDi_Principal

    Public Sub New()
        ' ServicioLocal.Iniciar runs first so the four service URL settings already point at the
        ' local service before any stamping or cancellation call.
        ServicioLocal.Iniciar()
        BaseDatos.Crear("jr_timbrado")
        If Directory.Exists(salida) Then Directory.Delete(salida, True)
        Directory.CreateDirectory(salida)
        For Each nombre In {"salida_XML", "salida_PDF", "ruta_raiz"}
            ' The folder is stored with backslashes, the same form later given to dir_entrada.
            establecervalorsistema(BaseDatos.Estacion, nombre, salida.Replace("/", "\"))
        Next
        establecervalorsistema(BaseDatos.Estacion, "mostrarPDF", "False")
        ' The CSD as the program keeps it: the files in archivos, password and number in valorsistema.
        establecervalorarchivo("sys_empresa", "sello_cer", File.ReadAllBytes("csd/csd_prueba.cer"))
        establecervalorarchivo("sys_empresa", "sello_key", File.ReadAllBytes("csd/csd_prueba.key"))
        establecervalorsistema("sello_pwd", "12345678a")
        establecervalorsistema("sello_numero", "30001000000300023708")
        principal = Global.JaldaRel.My.MyProject.Forms.CFDi_Principal
        ' The company is loaded after the CSD values are stored; the test stops here if cargar
        ' returns False.
        Assert.True(empresa.cargar(BaseDatos.Estacion))
        dir_entrada = salida.Replace("/", "\")
        ' The licence state a signed licence would give: serie A, folios 1 to 100.
        licenciaActual = New DetalleArchivoLicencia With {.Estatus = EstatusLicencia.LicenciaValida, .RFC = "EPR120101KJ3", .Modo = "SQL",
            .FechaLicencia = Today.AddYears(-1), .FechaExpiracion = Today.AddYears(1), .SenderId = Usuario, .SSP = Clave, .FileType = "XML"}
        ' Row 1 of LicenciasSeries gets serie A with folios 1 to 100 and row 2 an empty serie, so
        ' folio 101 in the theory falls outside what is covered.
        LicenciasSeries(1, 1) = "A" : LicenciasSeries(1, 2) = "1" : LicenciasSeries(1, 3) = "100" : LicenciasSeries(2, 1) = ""
    End Sub

    ''' <summary>A stored invoice waiting in the queue (proceso 10): one concept with IVA.</summary>
    Private Function Factura(folio As Integer) As Integer
        ' The header waits at proceso 10 with totals matching its concept: 2 × 50 = 100 subtotal,
        ' 16% IVA gives 16, total 116.
        Dim sql = "INSERT INTO facturas SET serie='A', folio=@folio, fecha=NOW(), tipoDeComprobante='ingreso', formaDePago='PAGO EN UNA SOLA EXHIBICION', " &
            "metodoDePago='EFECTIVO', LugarExpedicion='MONTERREY, NUEVO LEON', subTotal=100, total=116, I_totalImpuestosTrasladados=16, moneda='MXN', " &
            "E_rfc='EPR120101KJ3', E_nombre='EMPRESA DE PRUEBA SA DE CV', E_UF_calle='JUAREZ', E_UF_municipio='MONTERREY', E_UF_estado='NUEVO LEON', " &
            "E_UF_pais='MEXICO', E_UF_codigoPostal='64000', E_EE_pais='MEXICO', RegimenFiscal='REGIMEN GENERAL DE LEY', R_rfc='XAXX010101000', " &
            "R_nombre='PUBLICO EN GENERAL', R_DM_pais='MEXICO', proceso=10"
        Dim comando As New MySqlCommand(sql, ipcfdDB)
        comando.Parameters.AddWithValue("@folio", folio)
        comando.ExecuteNonQuery()
        ' LastInsertedId is the generated Id that links the concept and tax rows and that Procesar
        ' reads back.
        Dim id = CInt(comando.LastInsertedId)
        ' Both inserts run in one command sharing the @id parameter.
        comando = New MySqlCommand("INSERT INTO conceptos SET idfactura=@id, cantidad=2, unidad='PZ', descripcion='TORNILLO  DE  ACERO', valorUnitario=50, importe=100; " &
            "INSERT INTO traslados SET idFactura=@id, impuesto='IVA', tasa=16, importe=16", ipcfdDB)
        comando.Parameters.AddWithValue("@id", id)
        comando.ExecuteNonQuery()
        Return id
    End Function

    Private Function Procesar(id As Integer) As DataRow
        ' procesar_sql is private, so it is invoked through reflection; the row is then re-read to
        ' see the state it left.
        GetType(CFDi_Principal).GetMethod("procesar_sql", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(principal, {id})
        Return crearTablaDatos("SELECT * FROM facturas WHERE Id = " & id).Rows(0)
    End Function

    <Fact>
    Public Sub TimbraLaFacturaGuardada()
        Dim fila = Procesar(Factura(1))

        ' A successful stamp moves the invoice from proceso 10 to 3 and fills selloSAT.
        Assert.Equal(3, CInt(fila("proceso")))
        Assert.NotEmpty(fila("selloSAT").ToString)
        Dim cfdi As New System.Xml.XmlDocument
        ' The name is built from the issuer RFC, serie and folio, here serie A folio 1.
        cfdi.Load(salida & "EPR120101KJ3_A_1.xml")
        Dim tfd = cfdi.GetElementsByTagName("tfd:TimbreFiscalDigital")(0)
        Assert.Equal(fila("UUID").ToString, tfd.Attributes("UUID").Value)
        ' The seal in the file is the code's cadena original signed with the CSD's key.
        Dim certificado As New X509Certificate2("csd/csd_prueba.cer")
        Dim sello = Convert.FromBase64String(cfdi.DocumentElement.GetAttribute("sello"))
        ' The check hashes the UTF-8 bytes of the stored cadenaOriginal with SHA1, so it passes
        ' only when the XML seal, the stored chain and the test certificate agree.
        Assert.True(CType(certificado.PublicKey.Key, RSACryptoServiceProvider).VerifyData(Text.Encoding.UTF8.GetBytes(fila("cadenaOriginal").ToString), "SHA1", sello))
    End Sub

    <Fact>
    Public Sub CancelaUnaVezLaFacturaTimbrada()
        Dim uuid = Procesar(Factura(2))("UUID").ToString
        ' Serie A and folio 2 go into the form's controls before the cancellation handler is
        ' invoked, matching the invoice just stamped.
        principal.TextBox9.Text = "A"
        principal.NumericUpDown1.Value = 2
        Using dialogos As New Dialogos With {.Respuesta = Windows.Forms.DialogResult.Yes}
            GetType(CFDi_Principal).GetMethod("LinkLabel36_LinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(principal, {Nothing, Nothing})
            Assert.Contains("ha sido cancelado", dialogos.Todo)
        End Using
        ' Looked up by UUID; after cancellation Estado is 0 and proceso 4.
        Dim fila = crearTablaDatos("SELECT Estado, proceso FROM facturas WHERE UUID = '" & uuid & "'").Rows(0)
        Assert.Equal(0, CInt(fila("Estado")))
        Assert.Equal(4, CInt(fila("proceso")))
        ' The service refuses a second cancellation of the same UUID.
        Assert.Equal("El documento ha sido previamente cancelado.", New cancelaCFDiReal(Usuario, Clave).cancelar(uuid))
    End Sub

    ''' <summary>A wrong CSD password, or a folio the licence does not cover, end in proceso 11 with the reason.</summary>
    <Theory>
    <InlineData("otra clave", 3, "sello del documento")>
    <InlineData("12345678a", 101, "validación de su licencia")>
    Public Sub LosErroresQuedanEnProceso11(contraseña As String, folio As Integer, notas As String)
        ' The password is overwritten on empresa after loading, so only sealing fails; with the
        ' right password, folio 101 fails the licence range instead.
        empresa.sello_pwd = contraseña
        Dim fila = Procesar(Factura(folio))

        Assert.Equal(11, CInt(fila("proceso")))
        Assert.Contains(notas, fila("notas").ToString)
    End Sub
End Class
