Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

''' <summary>Company databases: create one, its connection entries, log in to it, upgrade it.</summary>
Public Class Empresas
    ''' <summary>
    ''' Shared handle on the program's settings; every test here reads or writes the saved company
    ''' list, conexionDB, through it, so a value one test leaves stays visible to the next.
    ''' </summary>
    Private Shared ReadOnly Ajustes As JaldaRel.My.MySettings = JaldaRel.My.MySettings.Default


    ''' <summary>
    ''' Opens its own server-level connection with no database selected, so it can drop a database
    ''' or query information_schema whatever the program's connection points at; it returns the
    ''' first column of the first row.
    ''' </summary>
    Private Shared Function Escalar(sql As String) As Object
        Using cnn As New MySqlConnection("server=127.0.0.1;user id=jaldarel;password=jaldarel;port=3306")
            cnn.Open()
            Return New MySqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>Fills a connection dialog (LocalizaDB or crearDB) as a user would and accepts it.</summary>
    Private Shared Sub Llenar(f As Form, clave As String, db As String, empresa As String)
        Dim t = Function(n As String) CType(f.Controls(n), TextBox)
        t("TextBox1").Text = "127.0.0.1" : t("TextBox3").Text = "jaldarel" : t("TextBox4").Text = clave
        t("TextBox5").Text = db : t("TextBox6").Text = empresa
        If f.Controls.ContainsKey("TextBox8") Then t("TextBox8").Text = BaseDatos.Estacion
        ' The accept is posted to the form's message queue, so it runs after Llenar and the
        ' Dialogos tick that called it have returned, once the dialog is in its modal loop.
        f.BeginInvoke(New Action(AddressOf CType(f.Controls("Button1"), Button).PerformClick))
    End Sub

    <Fact>
    Public Sub CrearEmpresaDesdeLaVentanaPrincipal()
        ' Dropping the database first makes creation start from nothing; emptying conexionDB lets
        ' the final check compare the whole saved list, which must then hold just the new entry.
        Escalar("DROP DATABASE IF EXISTS jr_empresa_crear")
        Ajustes.conexionDB = ""
        Dim p = JaldaRel.My.MyProject.Forms.CFDi_Principal
        p.Show()
        Using d As New Dialogos With {.AlAbrir = Sub(f) Llenar(f, "jaldarel", "jr_empresa_crear", "Empresa Norte")}
            Dialogos.Clic(p.LinkLabel25)
            Assert.Contains("La empresa se ha creado con éxito", d.Todo)
        End Using
        ' Expected table count is the number of "CREATE TABLE" occurrences in the schema script:
        ' three statements split into four pieces, minus one gives 3. Both sides are Long because
        ' MySQL's COUNT(*) comes back as a 64-bit integer.
        Assert.Equal(CLng(BaseDatos.Esquema().Split({"CREATE TABLE"}, StringSplitOptions.None).Length - 1), CLng(Escalar("SELECT COUNT(*) FROM information_schema.tables WHERE table_schema = 'jr_empresa_crear'")))
        ' Each saved entry is a connection string extended with rfc and empresa and closed by "|".
        Assert.Equal("server=127.0.0.1;user id=jaldarel;password=jaldarel;persist security info=false;database=jr_empresa_crear;port=3306;rfc=;empresa=Empresa Norte|", Ajustes.conexionDB)
        Assert.Equal("Empresa Norte", p.ComboBox1.Text)
        Assert.Equal(BaseDatos.Estacion, p.ComboBox2.Text)
        p.Close()
    End Sub

    ''' <summary>
    ''' Add (LinkLabel26; its first try has a wrong password, which the retry loop refuses), edit
    ''' (LinkLabel1) and remove (LinkLabel28). Adding and removing end the program right after saving
    ''' the list: the test stops them there, at My.Settings' SettingsSaving.
    ''' </summary>
    <Fact>
    Public Sub AgregarEditarYQuitarConexion()
        BaseDatos.Crear("jr_empresa_conexion")
        Dim p = JaldaRel.My.MyProject.Forms.CFDi_Principal
        p.Show()
        ' While detener is True, the SettingsSaving handler throws, so adding or removing stops
        ' right after the list is written.
        Dim detener As Boolean = True
        Dim guardar As System.Configuration.SettingsSavingEventHandler = Sub(s, e)
                                                                          If detener Then Throw New OperationCanceledException()
                                                                      End Sub
        ' One entry per LocalizaDB opening, in order: a wrong password, its retry, then the edit's
        ' values (password, company name).
        Dim entradas As New Queue(Of String())({({"mala", "Sucursal Sur"}), ({"jaldarel", "Sucursal Sur"}), ({"jaldarel", "Empresa Editada"})})
        Dim l = JaldaRel.My.MyProject.Forms.LocalizaDB
        Dim mostrar As EventHandler = Sub(s, e)
                                          ' Peek and Dequeue read the same entry, because
                                          ' arguments are evaluated left to right. VisibleChanged
                                          ' also fires when the dialog hides; the Visible check
                                          ' fills it only when it shows.
                                          If l.Visible Then Llenar(l, entradas.Peek()(0), "jr_empresa_conexion", entradas.Dequeue()(1))
                                      End Sub
        AddHandler Ajustes.SettingsSaving, guardar
        AddHandler l.VisibleChanged, mostrar
        Try
            Using d As New Dialogos With {.Respuesta = DialogResult.Yes}
                ' Clic calls the handler by reflection, so the OperationCanceledException thrown
                ' at the save arrives wrapped in TargetInvocationException.
                Assert.Throws(Of TargetInvocationException)(Sub() Dialogos.Clic(p.LinkLabel26))
                Assert.Contains("Access denied", d.Todo)
                ' The new entry is appended after the existing one, and the rejected "mala" try
                ' added nothing.
                Assert.EndsWith(";empresa=jr_empresa_conexion|server=127.0.0.1;user id=jaldarel;password=jaldarel;persist security info=false;database=jr_empresa_conexion;port=3306;rfc=;empresa=Sucursal Sur|", Ajustes.conexionDB)
                detener = False
                Dialogos.Clic(p.LinkLabel1)
                ' The edited entry keeps its first place and now carries an rfc as well as the new
                ' name.
                Assert.StartsWith("server=127.0.0.1;user id=jaldarel;password=jaldarel;persist security info=false;database=jr_empresa_conexion;port=3306;rfc=AAA010101AAA;empresa=Empresa Editada|", Ajustes.conexionDB)
                detener = True
                Assert.Throws(Of TargetInvocationException)(Sub() Dialogos.Clic(p.LinkLabel28))
                ' Removing leaves exactly one entry, so one "|".
                Assert.EndsWith(";empresa=Sucursal Sur|", Ajustes.conexionDB)
                Assert.Equal(1, Ajustes.conexionDB.Count(Function(c) c = "|"c))
            End Using
        Finally
            ' Handlers come off in Finally because the settings object and the LocalizaDB default
            ' instance outlive this test.
            RemoveHandler Ajustes.SettingsSaving, guardar
            RemoveHandler l.VisibleChanged, mostrar
            p.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The new company's Administrador (empty password, "Entrar con usuario por default"): with no
    ''' licence the login stops at the licence check; with the licence state the test sets, it gets in.
    ''' </summary>
    <Fact>
    Public Sub IniciarSesionComoAdministrador()
        BaseDatos.Crear("jr_empresa_sesion")
        Dim p = JaldaRel.My.MyProject.Forms.CFDi_Principal
        p.Show()
        Using d As New Dialogos
            Dialogos.Clic(p.LinkLabel57)
            ' With no licence state set, the first try only shows the login error, and Label92
            ' stays hidden.
            Assert.Contains("Error de Inicio de sesión", d.Todo)
            Assert.False(p.Label92.Visible)
            General.licenciaActual = New General.DetalleArchivoLicencia With {.Estatus = General.EstatusLicencia.LicenciaValida, .Modo = "NORMAL", .SSPId = "CFDI", .RFC = "AAA010101AAA", .Licenciatario = "EMPRESA DEMO"}
            Dialogos.Clic(p.LinkLabel57)
            Assert.True(p.Label92.Visible)
            Assert.Contains("Administrador", p.Label4.Text)
        End Using
        p.Close()
    End Sub

    ''' <summary>
    ''' Builds a current database, runs deshacer to take away what the migration adds, and sets
    ''' versionBaseDatos back to the old number. It then invokes the private migration method on a
    ''' fresh CFDi_Principal and requires True. The Using disposes that form.
    ''' </summary>
    Private Shared Sub Migrar(nombre As String, version As String, deshacer As String, migracion As String)
        BaseDatos.Crear(nombre)
        General.ejecutarSQL(deshacer & "; UPDATE valorsistema SET datosValor = '" & version & "' WHERE nombreValor = 'versionBaseDatos'")
        Using p As New CFDi_Principal
            Assert.True(CBool(GetType(CFDi_Principal).GetMethod(migracion, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(p, Nothing)))
        End Using
    End Sub

    <Fact>
    Public Sub MigrarDe2a3()
        Migrar("jr_empresa_v2", "2", "DROP TABLE producto, linea, sublinea1, sublinea2, familia, subfamilia1, subfamilia2, subfamilia3, marca, unidad, metododepago, moneda; " &
            "ALTER TABLE facturas DROP COLUMN TipoCambio, DROP COLUMN Moneda, DROP COLUMN LugarExpedicion, DROP COLUMN NumCtaPago, DROP COLUMN FolioFiscalOrigin, DROP COLUMN SerieFolioFiscalOrig, DROP COLUMN FechaFolioFiscalOrig, DROP COLUMN MontoFolioFiscalOrig; " &
            "ALTER TABLE conceptos DROP COLUMN descuento, DROP COLUMN tasa, DROP COLUMN impuesto", "migrarv2")
        Assert.Equal("3", General.obtenervalorsistema("versionBaseDatos"))
        ' The sixth warehouse is read by its name, as the other nine are.
        Assert.Equal(0L, CLng(General.ejecutarSQLregresar("SELECT COUNT(ALMACEN6) + COUNT(ALMACEN10) FROM producto")))
    End Sub

    <Fact>
    Public Sub MigrarDe31a32()
        Migrar("jr_empresa_v31", "3.1", "DROP TABLE saldo, extras; ALTER TABLE facturas DROP COLUMN email, DROP COLUMN email_pdf, DROP COLUMN email_xml, DROP COLUMN email_ambos, DROP COLUMN email_ocultos", "migrarv3_1")
        Assert.Equal("3.2", General.obtenervalorsistema("versionBaseDatos"))
        ' The query fails unless every column and both tables exist. The subquery counts the cross
        ' join of saldo and extras, which is 0 when either table is empty.
        Assert.Equal(0L, CLng(General.ejecutarSQLregresar("SELECT COUNT(email) + COUNT(email_pdf) + COUNT(email_xml) + COUNT(email_ambos) + COUNT(email_ocultos) + (SELECT COUNT(*) FROM saldo, extras) FROM facturas")))
    End Sub

    <Fact>
    Public Sub MigrarDe32a33()
        Migrar("jr_empresa_v32", "3.2", "ALTER TABLE producto DROP COLUMN datosExt, DROP COLUMN codeBar, DROP COLUMN descExt", "migrarv3_2")
        Assert.Equal("3.3", General.obtenervalorsistema("versionBaseDatos"))
        Assert.Equal(0L, CLng(General.ejecutarSQLregresar("SELECT COUNT(datosExt) + COUNT(codeBar) + COUNT(descExt) FROM producto")))
        ' A first run that stopped after adding datosExt: the next start adds the other two.
        Using New Dialogos
            ' Only codeBar and descExt are dropped this time, so datosExt is already present when
            ' the migration runs; Dialogos answers any message box that rerun shows.
            Migrar("jr_empresa_v32", "3.2", "ALTER TABLE producto DROP COLUMN codeBar, DROP COLUMN descExt", "migrarv3_2")
        End Using
        Assert.Equal("3.3", General.obtenervalorsistema("versionBaseDatos"))
    End Sub
End Class
