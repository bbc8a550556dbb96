Imports System.Reflection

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
        BaseDatos.Crear("jr_mw_principal")
        Assert.True(General.agregarEstacion("CAJA0"))
        Dim s = Global.JaldaRel.My.MySettings.Default
        s.conexionDB = BaseDatos.Entrada("jr_mw_ninguna") & "|" & BaseDatos.Entrada("jr_mw_principal").Replace(";empresa=", "; Empresa = ") & "|"
        s.empresa = "jr_mw_principal"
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
        Assert.Equal("466A32669494013DDF4A", General.cifrarContraseña("2", "jaldarel"))
    End Sub
End Class
