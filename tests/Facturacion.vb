Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Capture of invoices, quotes, orders and credit notes in Factura (and of CBB invoices in FacturaCBB)
''' as a user does it: the dialogs the forms open are answered by Contestar.
''' </summary>
Public Class Facturacion
    Implements IDisposable
    ''' <summary>
    ''' Field initializers run before the constructor body, so this holds the culture from before
    ''' the switch to es-MX; Dispose puts it back.
    ''' </summary>
    Private ReadOnly cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
    ''' <summary>
    ''' The folder is kept with "/" for the test's own file checks and turned into "\" wherever the
    ''' program stores it.
    ''' </summary>
    Private ReadOnly salida As String = Path.Combine(Path.GetTempPath(), "jr_factura_salida") & "/"
    ''' <summary>
    ''' Each item is read twice: ListaProductos peeks its clave, and the Partidas dialog that
    ''' follows dequeues it. Enqueue order must therefore match the order in which lines are added.
    ''' </summary>
    Private ReadOnly lineas As New Queue(Of String())       ' clave, cantidad, descuento (and descripcion, precio of a free line)
    Private temporal As String()                            ' razonSocial, rfc of the one-off customer
    Private guion As Action(Of Form)                        ' what the user does in Factura / FacturaCBB

    Public Sub New()
        ' The program's dates and amounts are written and read back in its country's culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-MX")
        ServicioLocal.Iniciar()
        BaseDatos.Crear("jr_factura")
        ' An empty output folder means the file checks can only see files this test wrote.
        If Directory.Exists(salida) Then Directory.Delete(salida, True)
        Directory.CreateDirectory(salida)
        For Each nombre In {"salida_XML", "salida_PDF", "dir_entrada"}
            establecervalorsistema(BaseDatos.Estacion, nombre, salida.Replace("/", "\"))
        Next
        establecervalorsistema(BaseDatos.Estacion, "mostrarPDF", "False")
        establecervalorarchivo("sys_empresa", "sello_cer", File.ReadAllBytes("csd/csd_prueba.cer"))
        establecervalorarchivo("sys_empresa", "sello_key", File.ReadAllBytes("csd/csd_prueba.key"))
        establecervalorsistema("sello_pwd", "12345678a")
        establecervalorsistema("sello_numero", "30001000000300023708")
        ' An expiry one year after today keeps the certificate in force whatever day the tests
        ' run.
        establecervalorsistema("sello_hasta", Today.AddYears(1).ToString("yyyy-MM-dd"))
        ' Seeds customer 2, which ListaClientes picks, and two products taxed at 16 and 11 that
        ' the expected amounts below use, plus the CEDULAR local withholding at 1.
        ejecutarSQL("UPDATE sucursales SET d_calle='JUAREZ', d_municipio='MONTERREY', d_estado='NUEVO LEON', d_pais='MEXICO', d_codigoPostal='64000', e_municipio='MONTERREY', e_estado='NUEVO LEON', e_pais='MEXICO';" &
            "INSERT INTO clientes SET numcli=1, razonSocial='PUBLICO EN GENERAL', rfc='XAXX010101000', d_pais='MEXICO', tipoRazonSocial='FISICA';" &
            "INSERT INTO clientes SET numcli=2, razonSocial='FERRETERA DEL NORTE SA DE CV', rfc='FNO010101AB1', d_calle='HIDALGO', d_municipio='MONTERREY', d_estado='NUEVO LEON', d_pais='MEXICO', tipoRazonSocial='MORAL';" &
            "INSERT INTO producto SET CLAVE='TOR-1', DESCRIPCION='TORNILLO DE ACERO', U_USO='PZ', PRECIO1=10, IMPUESTO=16;" &
            "INSERT INTO producto SET CLAVE='FLE-1', DESCRIPCION='FLETE EN ZONA FRONTERIZA', U_USO='SERV', PRECIO1=100, IMPUESTO=11;" &
            "INSERT INTO catimplocal SET tipo='RETENCION', nombre='CEDULAR', tasa=1")
        Assert.True(empresa.cargar(BaseDatos.Estacion))
        ' The RFC is set after cargar, which would otherwise overwrite it; the output files are
        ' named with it (Usuario_A_1.xml).
        empresa.rfc = ServicioLocal.Usuario
        empresa.razonSocial = "EMPRESA DE PRUEBA SA DE CV"
        dir_entrada = salida.Replace("/", "\")
        ' The licence state a signed licence would give: series A and NC, folios 1 to 100.
        licenciaActual = New DetalleArchivoLicencia With {.Estatus = EstatusLicencia.LicenciaValida, .RFC = ServicioLocal.Usuario, .Modo = "SQL",
            .FechaLicencia = Today.AddYears(-1), .FechaExpiracion = Today.AddYears(1), .SenderId = ServicioLocal.Usuario, .SSP = ServicioLocal.Clave, .FileType = "XML"}
        LicenciasSeries(1, 1) = "A" : LicenciasSeries(1, 2) = "1" : LicenciasSeries(1, 3) = "100"
        ' Column 1 holds the series, 2 the first folio and 3 the last. Row 3's series is set
        ' empty, so only rows 1 and 2 carry series.
        LicenciasSeries(2, 1) = "NC" : LicenciasSeries(2, 2) = "1" : LicenciasSeries(2, 3) = "100" : LicenciasSeries(3, 1) = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Threading.Thread.CurrentThread.CurrentCulture = cultura
    End Sub

    ''' <summary>Calls a handler of the form, as a click on its control does.</summary>
    Private Shared Sub Clic(f As Form, manejador As String)
        ' Invokes the handler with a Nothing sender and Nothing arguments, so it must take two
        ' parameters. An exception it throws reaches the caller wrapped in
        ' TargetInvocationException.
        f.GetType().GetMethod(manejador, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Nothing, Nothing})
        ' The dialogs are default instances: a new one for the next time, so that Dialogos sees it open.
        With Global.JaldaRel.My.MyProject.Forms
            ' Setting a My.Forms default instance to Nothing makes the next access create a new
            ' form.
            .FiltroClientes = Nothing : .ListaClientes = Nothing : .FiltroProductos = Nothing : .ListaProductos = Nothing : .Partidas = Nothing
        End With
    End Sub

    ''' <summary>The user's answer to each dialog the capture opens.</summary>
    Private Sub Contestar(f As Form)
        ' Select Case True takes the first Case whose type test holds.
        Select Case True
            Case TypeOf f Is Factura, TypeOf f Is FacturaCBB
                ' The script is posted to the form's queue, so it runs inside the capture window's
                ' modal loop rather than in the Dialogos tick that detected the window.
                f.BeginInvoke(Sub() guion(f))
            Case TypeOf f Is FiltroClientes, TypeOf f Is FiltroProductos
                f.DialogResult = DialogResult.Cancel    ' no filter: the whole catalog
            Case TypeOf f Is ListaClientes
                With DirectCast(f, ListaClientes)
                    ' Picks customer 2 by its exact text; it is the R_rfc FNO010101AB1 checked
                    ' later.
                    .ListBox1.SelectedIndex = .ListBox1.FindStringExact("FERRETERA DEL NORTE SA DE CV")
                    .Button6.PerformClick()
                End With
            Case TypeOf f Is ListaProductos
                With DirectCast(f, ListaProductos)
                    ' Peek only: the entry stays queued for the Partidas dialog that follows.
                    .ListView1.FindItemWithText(lineas.Peek()(0)).Selected = True
                    .Button5.PerformClick()
                End With
            Case TypeOf f Is Partidas
                With DirectCast(f, Partidas)
                    Dim p = lineas.Dequeue()
                    .TextBox4.Text = p(1)
                    .TextBox6.Text = p(2)
                    ' In a single-line If, every colon-separated statement depends on the
                    ' condition, so only five-field (free line) entries set both the description
                    ' and the price.
                    If p.Length > 3 Then .TextBox3.Text = p(3) : .TextBox5.Text = p(4)
                    .Button2.PerformClick()
                End With
            Case TypeOf f Is ClienteTemporal
                With DirectCast(f, ClienteTemporal)
                    .TextBox1.Text = temporal(0)
                    .TextBox2.Text = temporal(1)
                    .Button1.PerformClick()
                End With
            Case TypeOf f Is CFDI_estadoCuenta
                With DirectCast(f, CFDI_estadoCuenta)
                    ' Adds an extra of 250, then sets an anticipo of 500; the saldo row below
                    ' reflects both.
                    .TextBox1.Text = "MANIOBRAS" : .TextBox2.Text = "250" : .TextBox3.Text = "DESCARGA EN BODEGA"
                    .Button1.PerformClick()
                    .TextBox4.Text = "500"
                    .Button2.PerformClick()
                End With
            Case TypeOf f Is datosAdicionales
                With DirectCast(f, datosAdicionales)
                    .TextBox1.Text = "OC-4512" : .TextBox2.Text = "CREDITO 30 DIAS"
                    .Button1.PerformClick()
                End With
            Case Else
                ' Any other modal form is cancelled, so an unexpected dialog cannot hold the
                ' capture open.
                f.DialogResult = DialogResult.Cancel
        End Select
    End Sub

    ''' <summary>Opens the capture with the main window's link (35 invoice, 59 quote, 60 order, 61 credit note).</summary>
    Private Function Capturar(enlace As Integer) As Dialogos
        Dim formas = Global.JaldaRel.My.MyProject.Forms
        ' Each capture gets new Factura and FacturaCBB instances instead of a form a previous
        ' capture left.
        formas.Factura = Nothing : formas.FacturaCBB = Nothing
        Dim d As New Dialogos With {.AlAbrir = AddressOf Contestar}
        ' Whatever happens, the capture ends within a minute.
        Dim reloj As New Timer With {.Interval = 60000, .Enabled = True}
        ' Closing every open form ends whatever modal loops are running, so the Clic below returns
        ' and the test fails on its asserts instead of hanging.
        AddHandler reloj.Tick, Sub() Application.OpenForms.Cast(Of Form).ToList().ForEach(Sub(x) x.Close())
        Try
            ' For example, 35 calls LinkLabel35_LinkClicked on the main window; the capture runs
            ' inside this call.
            Clic(formas.CFDi_Principal, "LinkLabel" & enlace & "_LinkClicked")
        Finally
            reloj.Dispose()
            ' Dispose only stops the timer, so the returned Dialogos still holds every recorded
            ' text for the asserts.
            d.Dispose()
        End Try
        Return d
    End Function

    Private Shared Function Filas(sql As String) As DataRowCollection
        Return crearTablaDatos(sql).Rows
    End Function

    <Fact>
    Public Sub FacturaCFDIDeUnClienteDelCatalogo()
        lineas.Enqueue({"TOR-1", "3", "0"})
        lineas.Enqueue({"FLE-1", "2", "20"})
        guion = Sub(v)
                    Dim fa = DirectCast(v, Factura)
                    ' LinkLabel2 is clicked twice, once for each queued line. The currency is USD
                    ' at 17.50, and 210.00 is entered in TextBox3, the base of the local
                    ' withholding. Button3 accepts the capture.
                    Clic(fa, "Button1_Click")
                    Clic(fa, "LinkLabel2_LinkClicked")
                    Clic(fa, "LinkLabel2_LinkClicked")
                    fa.ComboBox2.SelectedIndex = fa.ComboBox2.FindStringExact("USD")
                    fa.TextBox8.Text = "17.50"
                    Clic(fa, "LinkLabel5_LinkClicked")
                    fa.TextBox3.Text = "210.00"
                    Clic(fa, "Button5_Click")
                    Clic(fa, "LinkLabel7_LinkClicked")
                    Clic(fa, "LinkLabel8_LinkClicked")
                    fa.TextBox2.Text = "compras@example.com"
                    fa.Button3.PerformClick()
                End Sub
        Dim d = Capturar(35)

        Assert.Contains("GENERACION DE CFDI", d.Todo)
        Dim f = Filas("SELECT * FROM facturas")(0)
        ' 3 x 10.00 at 16 % and 2 x 100.00 less 20.00 at 11 %; 1 % local withholding on 210.00.
        Assert.Equal({"A", "1", "FNO010101AB1", "USD", "17.50", "210.000000", "24.600000", "232.500000", "0.000000", "2.100000", "OC-4512", "CREDITO 30 DIAS", "ingreso"},
                     {f("serie"), f("folio"), f("R_rfc"), f("moneda"), f("TipoCambio"), f("subTotal"), f("iva"), f("total"), f("I_totalImpuestosRetenidos"), f("totalDeRetenciones"), f("addOrdcli"), f("condicionesDePago"), f("tipoDeComprobante")}.Select(Function(x) x.ToString()))
        Assert.NotEmpty(f("UUID").ToString())
        Dim id = f("Id")
        ' Only rows with an amount are compared. For FLE-1, 2 × 100 less 20 gives 180, and 180 ×
        ' 11 % gives 19.80.
        Assert.Equal({"TOR-1 3.000000 30.000000 16.000000 4.800000 0.000000", "FLE-1 2.000000 180.000000 11.000000 19.800000 20.000000"},
                     Filas("SELECT * FROM conceptos WHERE importe > 0 AND idfactura = " & id).Cast(Of DataRow).Select(Function(c) String.Join(" ", c("noIdentificacion"), c("cantidad"), c("importe"), c("tasa"), c("impuesto"), c("descuento"))))
        Assert.Equal({"16.000000 4.800000", "11.000000 19.800000"}, Filas("SELECT * FROM traslados WHERE idFactura = " & id).Cast(Of DataRow).Select(Function(t) t("tasa").ToString() & " " & t("importe").ToString()))
        Dim l = Filas("SELECT * FROM impuestoslocales WHERE factura = " & id)(0)
        Assert.Equal("RETENCION CEDULAR 2.100000", String.Join(" ", l("tipo"), l("nombre"), l("importe")))
        Dim s = Filas("SELECT * FROM saldo WHERE facturaId = " & id)(0)
        ' Total 232.50 + 250 = 482.50. Saldo 482.50 − 500 = −17.50, negative because the anticipo
        ' exceeds the total.
        Assert.Equal("232.500000 250.000000 482.500000 500.000000 -17.500000", String.Join(" ", s("cfdi"), s("extras"), s("total"), s("anticipo"), s("saldo")))
        Assert.Equal("MANIOBRAS", Filas("SELECT * FROM extras WHERE facturaId = " & id)(0)("descripcion"))
        ' The stamped XML carries no federal withholding (the local one goes in its complement) and the PDF is written.
        Dim cfdi As New System.Xml.XmlDocument
        cfdi.Load(salida & ServicioLocal.Usuario & "_A_1.xml")
        ' GetAttribute returns an empty string when the attribute is absent, which is what this
        ' expects.
        Assert.Empty(CType(cfdi.GetElementsByTagName("cfdi:Impuestos")(0), System.Xml.XmlElement).GetAttribute("totalImpuestosRetenidos"))
        Assert.True(File.Exists(salida & ServicioLocal.Usuario & "_A_1.pdf"))
    End Sub

    <Fact>
    Public Sub CotizacionYPedidoConSuPDF()
        For Each doc In {New With {.enlace = 59, .serie = "COT", .sello = "COTIZACIÓN"}, New With {.enlace = 60, .serie = "PED", .sello = "PEDIDO"}}
            ' 580 including 16 % IVA gives a subtotal of 580 / 1.16 = 500, checked below.
            lineas.Enqueue({"", "1", "0", "INSTALACION DE EQUIPO", "580"})    ' price with IVA (the station default)
            guion = Sub(v)
                        Clic(v, "LinkLabel4_LinkClicked")
                        DirectCast(v, Factura).Button3.PerformClick()
                    End Sub
            Capturar(doc.enlace)

            Dim f = Filas("SELECT * FROM facturas WHERE serie = '" & doc.serie & "'")(0)
            Assert.Equal({doc.sello, "500.000000", "580.000000"}, {f("sello").ToString(), f("subTotal").ToString(), f("total").ToString()})
            ' archivo_pdf is stored with "\"; it is turned back into "/" here, and the path is
            ' shown if the check fails.
            Assert.True(File.Exists(OP_CFD.archivo_pdf.Replace("\", "/")), OP_CFD.archivo_pdf)
        Next
    End Sub

    <Fact>
    Public Sub NotaDeCreditoEsUnEgreso()
        lineas.Enqueue({"TOR-1", "1", "0"})
        guion = Sub(v)
                    Clic(v, "LinkLabel2_LinkClicked")
                    DirectCast(v, Factura).Button3.PerformClick()
                End Sub
        Assert.Contains("GENERACION DE CFDI", Capturar(61).Todo)
        Dim f = Filas("SELECT * FROM facturas")(0)
        ' Link 61 draws on the NC series from the licence, and the row is an egreso.
        Assert.Equal({"NC", "egreso"}, {f("serie").ToString(), f("tipoDeComprobante").ToString()})
        Assert.NotEmpty(f("UUID").ToString())
    End Sub

    <Fact>
    Public Sub ClienteTemporalConRfcDeLongitudErroneaNoSeGuarda()
        ' An 11-character RFC; the save must refuse it, with a message naming R_rfc.
        temporal = {"JUAN PEREZ", "PEPJ8001011"}
        lineas.Enqueue({"TOR-1", "1", "0"})
        guion = Sub(v)
                    Clic(v, "Button2_Click")
                    Clic(v, "LinkLabel2_LinkClicked")
                    DirectCast(v, Factura).Button3.PerformClick()
                    ' Closing the form after the refused accept lets the capture return without
                    ' waiting for the one-minute timer.
                    v.Close()
                End Sub
        Assert.Contains("R_rfc", Capturar(35).Todo)
        ' No row means the refused capture wrote nothing.
        Assert.Equal(0L, CLng(ejecutarSQLregresar("SELECT COUNT(*) FROM facturas")))
    End Sub

    <Fact>
    Public Sub FacturaCBBConDosPartidas()
        ' The CBB mode setup comes before the capture; Capturar(35) then opens FacturaCBB, which
        ' Contestar also hands the script.
        licenciaActual.Modo = "CBB"
        cfd_tipo = "10"
        objSucursal.cargar(1)
        establecervalorsistema("SSF01", "A")
        dbRFC = ServicioLocal.Usuario : dbRazonSocial = "EMPRESA DE PRUEBA SA DE CV"
        lineas.Enqueue({"TOR-1", "4", "0"})
        lineas.Enqueue({"FLE-1", "1", "0"})
        guion = Sub(v)
                    Clic(v, "LinkLabel2_LinkClicked")
                    Clic(v, "LinkLabel2_LinkClicked")
                    DirectCast(v, FacturaCBB).Button3.PerformClick()
                End Sub
        Assert.Contains("GENERACION DE CBB", Capturar(35).Todo)
        Dim id = Filas("SELECT * FROM facturas")(0)("Id")
        ' Importe is cantidad × valorUnitario: 4 × 10 = 40 and 1 × 100 = 100. The traslados are 40
        ' × 16 % = 6.40 and 100 × 11 % = 11.00.
        Assert.Equal({"TOR-1 PZ 4.000000 10.000000 40.000000", "FLE-1 SERV 1.000000 100.000000 100.000000"},
                     Filas("SELECT * FROM conceptos WHERE idfactura = " & id).Cast(Of DataRow).Select(Function(c) String.Join(" ", c("noIdentificacion"), c("unidad"), c("cantidad"), c("valorUnitario"), c("importe"))))
        Assert.Equal({"16.000000 6.400000", "11.000000 11.000000"}, Filas("SELECT * FROM traslados WHERE idFactura = " & id).Cast(Of DataRow).Select(Function(t) t("tasa").ToString() & " " & t("importe").ToString()))
        Assert.True(File.Exists(OP_CFD.archivo_pdf.Replace("\", "/")), OP_CFD.archivo_pdf)
    End Sub
End Class
