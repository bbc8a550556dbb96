Imports System.Reflection
Imports MySql.Data.MySqlClient

''' <summary>The main window as the program starts it: login panel, company and station lists, login key.</summary>
Public Class Principal

    <Fact>
    Public Sub ArrancaConLaVentanaPrincipalSinEmpresas()
        Global.JaldaRel.My.MySettings.Default.conexionDB = ""
        Dim app = Global.JaldaRel.My.MyProject.Application
        Dim privado = BindingFlags.NonPublic Or BindingFlags.Instance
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
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ListaLasEmpresasDeLaConfiguracionYLasEstacionesDeLaGuardada()
        Using cn As New MySqlConnection("server=127.0.0.1;user id=jaldarel;password=jaldarel")
            cn.Open()
            For Each orden In {"DROP DATABASE IF EXISTS jr_mw_principal", "CREATE DATABASE jr_mw_principal",
                             "CREATE TABLE jr_mw_principal.valorsistemaestacion (estacion varchar(50), nombreValor varchar(50), datosValor text)",
                             "INSERT INTO jr_mw_principal.valorsistemaestacion VALUES ('CAJA2','upload','0'), ('CAJA1','upload','0'), ('CAJA1','replica','0')"}
                Call New MySqlCommand(orden, cn).ExecuteNonQuery()
            Next
        End Using
        Dim s = Global.JaldaRel.My.MySettings.Default
        s.conexionDB = "server=127.0.0.1;user id=jaldarel;password=jaldarel;database=jr_mw_ninguna;rfc=XAXX010101000;empresa=Empresa Norte|" &
                       "server=127.0.0.1;user id=jaldarel;password=jaldarel;database=jr_mw_principal;rfc=AAA010101AAA; Empresa = Empresa Sur|"
        s.empresa = "Empresa Sur"
        s.estacion = ""
        Dim f = Global.JaldaRel.My.MyProject.Forms.CFDi_Principal
        Try
            f.Show()
            Assert.Equal({"Empresa Norte", "Empresa Sur"}, f.ComboBox1.Items.Cast(Of Object).Select(Function(x) x.ToString()))
            Assert.Equal("Empresa: Empresa Sur", f.Label44.Text)
            Assert.Equal({"CAJA1", "CAJA2"}, f.ComboBox2.Items.Cast(Of Object).Select(Function(x) x.ToString()))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LaClaveDeUsuarioEsElHmacDelIdEnHexSinCeros()
        ' usuarios.clave as the login compares it: HMAC-SHA1 keyed by Id & "IPC", each byte in hex with no
        ' leading zero, first 20 characters. Id 1 with an empty password is the default administrator.
        Assert.Equal("B992BBDA32AB2BED43E3", General.cifrarContraseña("1", ""))
        Assert.Equal("466A32669494013DDF4A", General.cifrarContraseña("2", "jaldarel"))
    End Sub
End Class
