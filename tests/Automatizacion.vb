Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient

''' <summary>
''' The automatic engines of the main window, through its own timers' handlers: the file engine
''' (Timer1, Button5) on ERP files in EntradaERP\, and the database engine (Timer5) on facturas rows
''' with proceso 10; stamped by the local certification service.
''' </summary>
Public Class Automatizacion
    Implements IDisposable

    Private ReadOnly raiz As String = BaseDatos.Carpeta("jr_i10_auto")
    Private ReadOnly principal As CFDi_Principal = Global.JaldaRel.My.MyProject.Forms.CFDi_Principal
    Private ReadOnly cultura As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New()
        ' The ERP's dates are read day first, as on the Mexican Windows the program is made for.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-MX")
        BaseDatos.Crear("jr_i10_auto")
        If Directory.Exists(raiz) Then Directory.Delete(raiz, True)
        Directory.CreateDirectory(raiz)
        nom_estacion = BaseDatos.Estacion
        ' The station's folders as a user writes them (Windows style; MONO_IOMAP maps them).
        For Each nombre In {"salida_XML", "salida_PDF", "dir_entrada"}
            establecervalorsistema(nom_estacion, nombre, raiz.Replace("/", "\"))
        Next
        establecervalorsistema(nom_estacion, "mostrarPDF", "False")
        establecervalorsistema("SSF01", "A") ' the serie of the ERP's branch 01
        establecervalorarchivo("sys_empresa", "sello_cer", File.ReadAllBytes("csd/csd_prueba.cer"))
        establecervalorarchivo("sys_empresa", "sello_key", File.ReadAllBytes("csd/csd_prueba.key"))
        establecervalorsistema("sello_pwd", "12345678a")
        establecervalorsistema("sello_numero", "30001000000300023708")
        Licencia("XML")
        Assert.True(empresa.cargar(nom_estacion))
        dir_entrada = raiz.Replace("/", "\")
    End Sub

    ''' <summary>The licence state a signed licence would give: mode modo, serie A folios 1 to 100.</summary>
    Private Sub Licencia(modo As String)
        licenciaActual = New DetalleArchivoLicencia With {.Estatus = EstatusLicencia.LicenciaValida, .RFC = "EPR120101KJ3", .Modo = modo,
            .Licenciatario = "EMPRESA DE PRUEBA SA DE CV", .FechaLicencia = Today.AddYears(-1), .FechaExpiracion = Today.AddYears(1),
            .SenderId = ServicioLocal.Usuario, .SSP = ServicioLocal.Clave, .FileType = "XML"}
        LicenciasSeries(1, 1) = "A" : LicenciasSeries(1, 2) = "1" : LicenciasSeries(1, 3) = "100" : LicenciasSeries(2, 1) = ""
    End Sub

    Private Sub Llamar(metodo As String, ParamArray argumentos As Object())
        GetType(CFDi_Principal).GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(principal, argumentos)
    End Sub

    Private Sub Tick(temporizador As String)
        Llamar(temporizador & "_Tick", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>An ERP sale in the CFD v2 layout the file engine reads: branch 01, sale number venta.</summary>
    Private Function ArchivoERP(nombre As String, venta As Integer) As String
        Dim archivo = ruta1 & nombre
        File.WriteAllText(archivo, "<Comprobante xmlns=""http://www.sat.gob.mx/cfd/2"" folio=""01" & venta.ToString("000000") & """ fecha=""" & Now.ToString("yyyy-MM-ddTHH:mm:ss") & """ " &
            "formaDePago=""PAGO EN UNA SOLA EXHIBICION"" metodoDePago=""EFECTIVO"" subTotal=""100"" total=""116"" tipoDeComprobante=""ingreso"">" &
            "<Emisor><DomicilioFiscal calle=""JUAREZ"" municipio=""MONTERREY"" estado=""NUEVO LEON"" pais=""MEXICO"" codigoPostal=""64000""/><ExpedidoEn pais=""MEXICO""/></Emisor>" &
            "<Receptor rfc=""XAXX010101000"" nombre=""PUBLICO EN GENERAL""><Domicilio pais=""MEXICO""/></Receptor>" &
            "<Conceptos><Concepto cantidad=""2"" unidad=""PZ"" descripcion=""TORNILLO"" valorUnitario=""50"" importe=""100""/></Conceptos>" &
            "<Impuestos totalImpuestosTrasladados=""16""><Traslados><Traslado impuesto=""IVA"" tasa=""16"" importe=""16""/></Traslados></Impuestos></Comprobante>")
        Return archivo
    End Function

    Private Function Carpeta(ruta As String) As String()
        Return Directory.GetFiles(ruta).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    <Fact>
    Public Sub MotorDeArchivosAutomaticoYTradicional()
        Llamar("modos", 1) ' automatic, as the connection chooses it for an XML licence
        Assert.True(principal.RadioButton1.Checked)
        ArchivoERP("venta1.xml", 1)
        ArchivoERP("venta2.XML", 2)
        File.WriteAllText(ruta1 & "roto.XML", "<Comprobante")
        Using dialogos As New Dialogos
            For i = 1 To 3 ' one file per tick
                Tick("Timer1")
            Next
        End Using

        Assert.Equal({"venta1.xml", "venta2.XML"}, Carpeta(ruta2))
        Assert.Equal({"roto.XML"}, Carpeta(ruta3))
        Dim facturas = crearTablaDatos("SELECT folio, proceso, ventaOriginal FROM facturas ORDER BY folio").Rows
        Assert.Equal(2, facturas.Count)
        For Each fila As DataRow In facturas
            Assert.Equal(3, CInt(fila("proceso")))
            Assert.True(File.Exists(raiz & "EPR120101KJ3_A_" & fila("folio").ToString & ".xml"))
        Next
        Assert.Equal(1, CInt(ejecutarSQLregresar("SELECT COUNT(*) FROM conceptos c JOIN facturas f ON c.idfactura = f.Id WHERE f.folio = 2")))

        ' Traditional: the file is moved untouched, nothing is stamped.
        Llamar("modos", 3)
        Dim texto = File.ReadAllText(ArchivoERP("venta3.XML", 3))
        Tick("Timer1")
        Assert.Equal(texto, File.ReadAllText(ruta4 & "venta3.XML"))
        Assert.Equal(2, CInt(ejecutarSQLregresar("SELECT COUNT(*) FROM facturas")))

        ' The folder viewer lists each folder.
        principal.RadioButton5.Checked = True
        Assert.Equal({"venta1.xml", "venta2.XML"}, principal.ListBox1.Items.Cast(Of Object).Select(Function(x) x.ToString()).OrderBy(Function(x) x))
        principal.RadioButton7.Checked = True
        Assert.Equal({"venta3.XML"}, principal.ListBox1.Items.Cast(Of Object).Select(Function(x) x.ToString()))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        principal.Timer1.Enabled = False
        principal.Timer5.Enabled = False
        Thread.CurrentThread.CurrentCulture = cultura
    End Sub
End Class
