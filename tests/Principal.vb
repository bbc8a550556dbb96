Imports System.Reflection
Imports System.Windows.Forms
Imports HarmonyLib

''' <summary>The main window as the program starts it: login panel, company and station lists, login key; its session, licence, station, panel and link jobs.</summary>
Public Class Principal


    ''' <summary>
    ''' While it lives, what the code hands to the system is recorded instead of done: Process.Start's
    ''' address goes to Abiertas (nothing is opened, no address is reached), and End throws
    ''' OperationCanceledException instead of ending the test run.
    ''' </summary>
    Private Class Sistema
        Implements IDisposable
        ''' <summary>
        ''' Shared so the static Harmony prefix can write to it; the constructor clears it, so each
        ''' Sistema starts with an empty record and tests compare against exact lists.
        ''' </summary>
        Public Shared ReadOnly Abiertas As New List(Of String)
        ''' <summary>
        ''' The Harmony id names this instance's patches, and Dispose removes exactly the patches
        ''' made under it.
        ''' </summary>
        Private ReadOnly h As New Harmony("jaldarel.pruebas.principal")

        Public Sub New()
            Abiertas.Clear()
            ' Only the Process.Start(String) overload is patched. Harmony passes the address to
            ' the prefix because its parameter is also named fileName.
            h.Patch(GetType(Process).GetMethod("Start", {GetType(String)}), New HarmonyMethod(GetType(Sistema).GetMethod(NameOf(Abrir))))
            ' The VB End statement calls ProjectData.EndApp, so patching it turns End into the
            ' exception from Terminar, and the test host keeps running.
            h.Patch(GetType(CompilerServices.ProjectData).GetMethod("EndApp"), New HarmonyMethod(GetType(Sistema).GetMethod(NameOf(Terminar))))
        End Sub

        Public Shared Function Abrir(fileName As String) As Boolean
            Abiertas.Add(fileName)
            ' A Harmony prefix that returns False skips the original method, so Process.Start is
            ' never run and its caller receives Nothing.
            Return False
        End Function

        Public Shared Sub Terminar()
            ' Because the prefix throws, EndApp's body never runs. The tests below see this
            ' exception wrapped in TargetInvocationException after it passes through
            ' Dialogos.Clic.
            Throw New OperationCanceledException("End")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Must run before the test ends; otherwise Process.Start and End would stay patched
            ' for every later test.
            h.UnpatchAll(h.Id)
        End Sub
    End Class

    ''' <summary>The main window on a new company database, its station the one in use.</summary>
    Private Shared Function Abrir(nombre As String) As CFDi_Principal
        ' The company database is created first, and the station is set before the form is
        ' fetched, so the form loads against that company and station.
        BaseDatos.Crear(nombre)
        General.nom_estacion = BaseDatos.Estacion
        ' My.Forms returns the default instance and makes a new one after the previous one was
        ' closed and disposed, so each test gets a freshly loaded window.
        Dim f = Global.JaldaRel.My.MyProject.Forms.CFDi_Principal
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub ArrancaConLaVentanaPrincipalSinEmpresas()
        ' An empty connection list means no company is configured, which is where both "No
        ' Configurada" labels come from.
        Global.JaldaRel.My.MySettings.Default.conexionDB = ""
        Dim app = Global.JaldaRel.My.MyProject.Application
        Dim privado = BindingFlags.NonPublic Or BindingFlags.Instance
        ' OnCreateMainForm and MainForm are protected on the application object, so reflection is
        ' used to create the main form as startup does, without starting the message loop.
        app.GetType().GetMethod("OnCreateMainForm", privado).Invoke(app, Nothing)
        Dim f As CFDi_Principal = app.GetType().GetProperty("MainForm", privado).GetValue(app)
        ' The other forms write to CFDi_Principal.X: the main form must be that default instance.
        Assert.Same(Global.JaldaRel.My.MyProject.Forms.CFDi_Principal, f)
        Try
            f.Show()
            Assert.True(f.PanelLogin.Visible)
            Assert.Equal("Empresa: No Configurada", f.Label44.Text)
            Assert.Equal("Estación: No Configurada", f.Label45.Text)
        Finally
            ' Closing in Finally disposes the default instance even when an assertion fails, so
            ' the next test does not inherit this window.
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ListaLasEmpresasDeLaConfiguracionYLasEstacionesDeLaGuardada()
        BaseDatos.Crear("jr_mw_principal")
        Assert.True(General.agregarEstacion("CAJA0"))
        Dim s = Global.JaldaRel.My.MySettings.Default
        s.conexionDB = BaseDatos.Entrada("jr_mw_ninguna") & "|" & BaseDatos.Entrada("jr_mw_principal").Replace(";empresa=", "; Empresa = ") & "|"
        s.empresa = "jr_mw_principal"
        ' With no saved station, the station list comes from the saved company rather than the
        ' first entry, jr_mw_ninguna.
        s.estacion = ""
        Dim f = Global.JaldaRel.My.MyProject.Forms.CFDi_Principal
        Try
            f.Show()
            Assert.Equal({"jr_mw_ninguna", "jr_mw_principal"}, f.ComboBox1.Items.Cast(Of Object).Select(Function(x) x.ToString()))
            Assert.Equal("Empresa: jr_mw_principal", f.Label44.Text)
            Assert.Equal({"CAJA0", BaseDatos.Estacion}, f.ComboBox2.Items.Cast(Of Object).Select(Function(x) x.ToString()))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LaClaveDeUsuarioEsElHmacDelIdEnHexSinCeros()
        ' usuarios.clave as the login compares it: HMAC-SHA1 keyed by Id & "IPC", each byte in hex with no
        ' leading zero, first 20 characters. Id 1 with an empty password is the default administrator.
        Assert.Equal("B992BBDA32AB2BED43E3", General.cifrarContraseña("1", ""))
        ' A different Id and a non-empty password give a different key under the same rule.
        Assert.Equal("466A32669494013DDF4A", General.cifrarContraseña("2", "jaldarel"))
    End Sub

    <Fact>
    Public Sub SesionEntrarSalirCerrarEmpresaYTerminar()
        Dim f = Abrir("jr_principal_sesion")
        Try
            Using d As New Dialogos, s As New Sistema
                ' With an empty user, the click stops at the warning before any connection is
                ' made.
                f.Button1.PerformClick()
                Assert.Equal("Para iniciar una sesión, es necesario que ingrese un usuario válido.", d.Todo)
                f.TextBox1.Text = "Administrador" : f.TextBox2.Text = "mala"
                f.Button1.PerformClick() ' the first one connects the company and stops at the licence check
                f.Button1.PerformClick()
                Assert.Equal("El nombre de usuario o la contraseña no es válida, ingrese datos de sesión válidos", d.Textos.Last())
                Assert.False(f.panelPrincipal.Visible)
                f.TextBox1.Text = "Administrador" : f.TextBox2.Text = ""
                f.Button1.PerformClick()
                Assert.Equal("Bienvenido Administrador", f.Label4.Text)
                Assert.True(f.panelPrincipal.Visible)
                ' Button2 logs out: the login panel returns and the main panel hides.
                f.Button2.PerformClick()
                Assert.True(f.PanelLogin.Visible)
                Assert.False(f.panelPrincipal.Visible)
                ' LinkLabel29 closes the company: its connection is closed and the title shows the
                ' not-operating marker, spelled as the program writes it.
                Dialogos.Clic(f.LinkLabel29)
                Assert.Equal(ConnectionState.Closed, General.ipcfdDB.State)
                Assert.EndsWith("*** SIN INICAR OPERACION ***", f.Text)
                ' The three messages are the empty-user warning, the first connecting click's stop
                ' and the bad password. The successful login, the logout and the closing of the
                ' company add none.
                Assert.Equal(3, d.Textos.Count)
                ' LinkLabel23 ends the program; under Sistema the End arrives here as a wrapped
                ' exception.
                Assert.Throws(Of TargetInvocationException)(Sub() Dialogos.Clic(f.LinkLabel23))
            End Using
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' With no licence, or one not signed by the licence key, connecting stops at the licence check
    ''' (the login's error message) and About tells the licence's state.
    ''' </summary>
    <Fact>
    Public Sub LicenciaDetieneLaConexionYAcercaDeMuestraSuEstado()
        Dim f = Abrir("jr_principal_licencia")
        Dim doc As New Xml.XmlDocument
        doc.LoadXml("<Licencia><LicenciaPara>Empresa Norte</LicenciaPara><VersionCubierta>3.3</VersionCubierta></Licencia>")
        ' The licence is validly signed, but with a freshly made RSA key rather than the licence
        ' key. The second pass therefore expects the tampered-signature message, not the
        ' missing-file one.
        Dim firma As New Security.Cryptography.Xml.SignedXml(doc) With {.SigningKey = Security.Cryptography.RSA.Create()}
        ' An empty reference URI with the enveloped transform signs the whole document except the
        ' Signature element appended afterwards.
        Dim referencia As New Security.Cryptography.Xml.Reference("")
        referencia.AddTransform(New Security.Cryptography.Xml.XmlDsigEnvelopedSignatureTransform())
        firma.AddReference(referencia)
        firma.ComputeSignature()
        doc.DocumentElement.AppendChild(doc.ImportNode(firma.GetXml(), True))
        Dim estado As String = Nothing
        Try
            ' Two passes: Nothing leaves the new company's stored licence untouched, and the byte
            ' array replaces it with the signed XML.
            For Each licencia As Byte() In {Nothing, Text.Encoding.UTF8.GetBytes(doc.OuterXml)}
                If licencia IsNot Nothing Then
                    ' The licence file is stored in archivos under station 'sys_empresa' and name
                    ' 'licencia_archivo'; this UPDATE changes that row only.
                    Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("UPDATE archivos SET archivo = @a WHERE estacion = 'sys_empresa' AND nombre = 'licencia_archivo'", General.ipcfdDB)
                    cmd.Parameters.AddWithValue("@a", licencia)
                    cmd.ExecuteNonQuery()
                End If
                ' When About opens, the callback reads its licence label and cancels the dialog,
                ' so the click returns.
                Using d As New Dialogos With {.AlAbrir = Sub(a)
                                                              estado = a.Controls("Label3").Text
                                                              a.DialogResult = DialogResult.Cancel
                                                          End Sub}
                    General.nom_estacion = ""
                    f.TextBox1.Text = "Administrador"
                    f.Button1.PerformClick()
                    Assert.StartsWith("Ha ocurrido un error en la aplicación. Error de Inicio de sesión", d.Todo)
                    Assert.False(f.panelPrincipal.Visible)
                    Dialogos.Clic(f.Button3)
                    Assert.Equal(If(licencia Is Nothing, "Licencia:" & vbCr & "No se encuentra el archivo de licencia.", "Licencia:" & vbCr & "La firma no es válida, el archivo de licencia ha sido alterado."), estado)
                End Using
            Next
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CrearYEliminarEstacion()
        Dim f = Abrir("jr_principal_estaciones")
        Try
            ' Every confirmation the code asks is answered Yes.
            Using d As New Dialogos With {.Respuesta = DialogResult.Yes}, s As New Sistema
                ' Deleting is refused while the company has a single station.
                Dialogos.Clic(f.LinkLabel31)
                Assert.Contains("es la única registrada para la empresa", d.Todo)
                f.TextBox8.Text = "caja2"
                Dialogos.Clic(f.LinkLabel30)
                Assert.Contains("La estación de trabajo ha sido creada con los valores por defecto", d.Todo)
                Assert.Equal("C:\Program Files\Adobe\Reader 9.0\Reader\AcroRd32.exe", General.obtenervalorsistema("CAJA2", "rutaAcrobat"))
                ' The station made by Abrir is CAJA1, and the new one gets its own rows next to
                ' it.
                Assert.Equal("CAJA1,CAJA2", General.ejecutarSQLregresar("SELECT GROUP_CONCAT(DISTINCT estacion ORDER BY estacion) FROM valorsistemaestacion"))
                Assert.Throws(Of TargetInvocationException)(Sub() Dialogos.Clic(f.LinkLabel31))
                Assert.Equal("CAJA2", General.ejecutarSQLregresar("SELECT GROUP_CONCAT(DISTINCT estacion) FROM valorsistemaestacion"))
            End Using
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CadaMenuMuestraSuPanel()
        Global.JaldaRel.My.MySettings.Default.conexionDB = ""
        Dim f = Global.JaldaRel.My.MyProject.Forms.CFDi_Principal
        General.licenciaActual.Modo = "XML"
        Try
            f.Show()
            For Each menu As Tuple(Of LinkLabel, Panel) In {Tuple.Create(f.LinkLabel5, f.PanelVentas), Tuple.Create(f.LinkLabel4, f.PanelAyuda), Tuple.Create(f.LinkLabel6, f.PanelMantenimiento),
                                                             Tuple.Create(f.LinkLabel3, f.PanelOpManuales), Tuple.Create(f.LinkLabel16, f.PanelReportes), Tuple.Create(f.LinkLabel34, f.PanelProcesos)}
                Dialogos.Clic(menu.Item1)
                Assert.True(menu.Item2.Visible, menu.Item1.Text)
                ' Counting all seven panels checks that each menu also hides the login panel and
                ' every other menu panel.
                Assert.Equal(1, {f.PanelVentas, f.PanelAyuda, f.PanelMantenimiento, f.PanelOpManuales, f.PanelReportes, f.PanelProcesos, f.PanelLogin}.Count(Function(p) p.Visible))
            Next
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>The information links hand their addresses to the system; HOME loads its page in the window's browser.</summary>
    <Fact>
    Public Sub LosEnlacesAbrenSusDirecciones()
        Global.JaldaRel.My.MySettings.Default.conexionDB = ""
        Dim f = Global.JaldaRel.My.MyProject.Forms.CFDi_Principal
        ' The distributor's web address and email come from the current licence.
        General.licenciaActual.D_Web = "http://distribuidor.example/" : General.licenciaActual.D_Email = "ventas@distribuidor.example"
        Try
            f.Show()
            Using d As New Dialogos, s As New Sistema
                Dialogos.Clic(f.LinkLabel43)
                ' LinkLabel43 hands over both addresses in this order, the email with a "mailto:"
                ' prefix.
                Assert.Equal({"http://distribuidor.example/", "mailto:ventas@distribuidor.example"}, Sistema.Abiertas)
                For Each enlace As Control In {f.LinkLabel17, f.PictureBox5, f.LinkLabel18, f.PictureBox7, f.LinkLabel19, f.PictureBox8, f.LinkLabel38, f.PictureBox6,
                                               f.LinkLabel39, f.LinkLabel40, f.LinkLabel41, f.LinkLabel42, f.LinkLabel45, f.LinkLabel46}
                    Dim antes = Sistema.Abiertas.Count
                    Dialogos.Clic(enlace)
                    ' Each of these fourteen controls hands exactly one address to Process.Start;
                    ' the Adobe and SAT addresses are among them.
                    Assert.Equal(antes + 1, Sistema.Abiertas.Count)
                Next
                Assert.Contains("http://get.adobe.com/es/reader/", Sistema.Abiertas)
                Assert.Contains("www.sat.gob.mx", Sistema.Abiertas)
                Dialogos.Clic(f.Label92)
                ' Here HOME shows its connection message instead of loading a page.
                Assert.Equal("No es posible ejecutar la función de HOME, revise su conexión a Internet.", d.Todo)
            End Using
        Finally
            f.Close()
        End Try
    End Sub
End Class
