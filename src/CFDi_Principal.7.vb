' Serves two roles: event handlers on the main form and a company-settings class. Most handlers
' open a fixed web address, show the distributor's details from licenciaActual, or hand off to
' another screen's cargar, mostrar or nueva routine; one ends the program and one opens the
' ajustes dialog. clase_empresa caches fiscal settings in private fields. Every property setter
' except sello_cer_txt writes the new value to storage at once. cargar fills the fields from
' storage and goes through the setters only for missing or invalid values, so those defaults are
' written back.
Imports System.Data.OleDb
Imports System
Imports System.Web
Imports System.Security.Cryptography

Partial Public Class CFDi_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Process.Start hands the fixed address to the shell, which opens it in the default browser;
    ''' the plain links below work the same way.
    ''' </summary>
    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click
        System.Diagnostics.Process.Start("www.sat.gob.mx")
    End Sub

    Private Sub LinkLabel42_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel42.LinkClicked
        System.Diagnostics.Process.Start("http://windows.microsoft.com/es-MX/internet-explorer/downloads/ie")
    End Sub

    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        System.Diagnostics.Process.Start("http://www.sat.gob.mx/sitio_internet/asistencia_contribuyente/principiantes/comprobantes_fiscales/66_20106.html")
    End Sub

    Private Sub LinkLabel43_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel43.LinkClicked
        Try
            ' Both launches share one Try. If licenciaActual is Nothing or the web address fails
            ' to open, the mail link is never tried and the same notice is shown.
            System.Diagnostics.Process.Start(licenciaActual.D_Web)
            System.Diagnostics.Process.Start("mailto:" & licenciaActual.D_Email)
        Catch ex As Exception
            MsgBox("No existe información de su distribuidor o no ha cargado la licencia del sistema.", MsgBoxStyle.Exclamation, nombrePrograma)
        End Try
    End Sub

    Private Sub LinkLabel44_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel44.LinkClicked
        Try
            ' A Nothing licenciaActual or an empty or invalid Web2 also ends in the notice instead
            ' of an unhandled exception.
            System.Diagnostics.Process.Start(licenciaActual.Web2)
        Catch ex As Exception
            MsgBox("No existe información de su distribuidor o no ha cargado la licencia del sistema.", MsgBoxStyle.Exclamation, nombrePrograma)
        End Try
    End Sub

    Private Sub LinkLabel45_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel45.LinkClicked
        System.Diagnostics.Process.Start("http://www.teamviewer.com/es/index.aspx")
    End Sub

    Private Sub LinkLabel46_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel46.LinkClicked
        System.Diagnostics.Process.Start("http://www.sat.gob.mx/sitio_internet/e_sat/comprobantes_fiscales/15_6547.html")
    End Sub

    ''' <summary>
    ''' End stops the whole process at once, so FormClosing and similar handlers are not raised.
    ''' </summary>
    Private Sub LinkLabel47_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel47.LinkClicked
        End
    End Sub

    Private Sub Label92_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label92.Click
        ' panelesInvisibles runs before the check and borrarSombra after both branches, so both
        ' run on every click.
        panelesInvisibles()


        ' The test is made on the page already loaded, before any navigation. When that title does
        ' not begin with the given letters, the browser is sent to the home address and the
        ' warning shows on this same click. The panel appears only on a later click, once the
        ' loaded title matches. ToUpper makes the prefix test case-insensitive.
        If Not WebBrowser1.DocumentTitle.ToString.ToUpper.StartsWith("INCO") Then                                          'Cargando página web
            WebBrowser1.Url = New Uri("http://www.proveedor.example/home/")

            WebBrowser1.Refresh()

            MsgBox("No es posible ejecutar la función de HOME, revise su conexión a Internet.", MsgBoxStyle.Exclamation, nombrePrograma)
        Else
            PanelWEB.Visible = True
        End If

        borrarSombra()
    End Sub

    ''' <summary>
    ''' This handler and those below only delegate to another screen's load or show routine. They
    ''' pass nothing in and read no result.
    ''' </summary>
    Private Sub LinkLabel48_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel48.LinkClicked
        CBBdatos.mostrar()
    End Sub

    Private Sub LinkLabel49_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel49.LinkClicked
        catMoneda.cargar()
    End Sub

    Private Sub LinkLabel50_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel50.LinkClicked
        catUnidad.cargar()
    End Sub

    Private Sub LinkLabel51_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel51.LinkClicked
        catMetodo.cargar()
    End Sub

    Private Sub LinkLabel52_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel52.LinkClicked
        catMarca.cargar()
    End Sub

    Private Sub LinkLabel53_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel53.LinkClicked
        catLinea.cargar()
    End Sub

    Private Sub LinkLabel54_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel54.LinkClicked
        catFamilias.cargar()
    End Sub

    Private Sub LinkLabel55_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel55.LinkClicked
        ListaProductos.mostrar()
    End Sub

    Private Sub LinkLabel56_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel56.LinkClicked
        catImpuestosLocales.cargar()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' ShowDialog blocks this form until ajustes is closed.
        ajustes.ShowDialog()
    End Sub

    Private Sub PanelLogin_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelLogin.Paint

    End Sub

    Private Sub Label35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label35.Click

    End Sub

    Private Sub LinkLabel57_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel57.LinkClicked
        ' Fills both boxes, then fires Button1's own Click handler, so the same code as a manual
        ' press runs with these values and an empty second box.
        TextBox1.Text = "Administrador"
        TextBox2.Text = ""
        Button1.PerformClick()
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click

    End Sub

    Private Sub LinkLabel58_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel58.LinkClicked
        ReporteMensual.cargar()
    End Sub

    Private Sub LinkLabel59_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel59.LinkClicked
        ' Only the argument (2, 3 or 4) tells these three links apart. Its meaning is defined
        ' inside Factura.nueva.
        Factura.nueva(2)
    End Sub

    Private Sub LinkLabel60_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel60.LinkClicked
        Factura.nueva(3)

    End Sub

    Private Sub LinkLabel61_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel61.LinkClicked
        Factura.nueva(4)
    End Sub
End Class

Public Class clase_empresa
    ''' <summary>
    ''' Collects status text from cargar: the branch's own messages, a note when no fiscal branch
    ''' record exists, and an error prefix on failure.
    ''' </summary>
    Public mensajes As String
    Public Sucursal As New clase_sucursal
    Public sucursal_fiscal As New ssucursal
    Public razonSocial As String
    Public rfc As String
    Public version As String

    ''' <summary>
    ''' Getters return only these cached fields and never read storage, so a value is current only
    ''' after cargar or a setter has run.
    ''' </summary>
    Private P_regimen_fiscal As String
    Private P_sello_cer() As Byte
    Private P_sello_key() As Byte
    Private P_sello_pwd As String
    Private P_sello_numero As String
    Private P_sello_desde As Date
    Private P_sello_hasta As Date

    ''' <summary>
    ''' Has no storage of its own; cargar derives it from the certificate bytes on each load.
    ''' </summary>
    Private P_sello_cer_txt As String

    Private P_licencia_archivo() As Byte

    Private P_cfd_isr As Decimal
    Private P_cfd_iva As Decimal

    Private P_tipo As String
    Public Property regimen_fiscal() As String
        Get
            Return P_regimen_fiscal
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            P_regimen_fiscal = value
            ' Each setter caches first and persists second, so the in-memory value has already
            ' changed even if the persistence call throws.
            establecervalorsistema("regimen_fiscal", value)
        End Set
    End Property
    Public Property sello_cer() As Byte()
        Get
            Return P_sello_cer
        End Get
        Set(ByVal value() As Byte)
            P_sello_cer = value
            ' Byte arrays are persisted through establecervalorarchivo, with the sys_empresa table
            ' name and a column name; text values go through establecervalorsistema, with a key
            ' alone.
            establecervalorarchivo("sys_empresa", "sello_cer", value)

        End Set
    End Property
    Public Property sello_key() As Byte()
        Get
            Return P_sello_key
        End Get
        Set(ByVal value() As Byte)
            P_sello_key = value
            establecervalorarchivo("sys_empresa", "sello_key", value)
        End Set
    End Property
    Public Property sello_pwd() As String
        Get
            Return P_sello_pwd
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            P_sello_pwd = value
            establecervalorsistema("sello_pwd", value)
        End Set
    End Property
    Public Property sello_numero() As String
        Get
            Return P_sello_numero
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            P_sello_numero = value
            establecervalorsistema("sello_numero", value)
        End Set
    End Property
    Public Property sello_desde() As Date
        Get
            Return P_sello_desde
        End Get
        Set(ByVal value As Date)
            If Not IsDate(value) Then value = CDate("01-01-2001")
            P_sello_desde = value
            ' The date is stored as text via ToString, which uses the current culture. cargar
            ' reads it back with IsDate and an implicit conversion, which also parse under the
            ' current culture.
            establecervalorsistema("sello_desde", value.ToString)
        End Set
    End Property
    Public Property sello_hasta() As Date
        Get
            Return P_sello_hasta
        End Get
        Set(ByVal value As Date)
            If Not IsDate(value) Then value = CDate("01-01-2001")
            P_sello_hasta = value
            establecervalorsistema("sello_hasta", value.ToString)
        End Set
    End Property

    Public Property sello_cer_txt() As String
        Get
            Return P_sello_cer_txt
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            ' Unlike the other setters, this one only updates the cache.
            P_sello_cer_txt = value
        End Set
    End Property
    Public Property licencia_archivo() As Byte()
        Get
            Return P_licencia_archivo
        End Get
        Set(ByVal value() As Byte)
            P_licencia_archivo = value
            establecervalorarchivo("sys_empresa", "licencia_archivo", value)
        End Set
    End Property
    Public Property cfd_isr() As Decimal
        Get
            Return P_cfd_isr
        End Get
        Set(ByVal value As Decimal)
            P_cfd_isr = value
            ' Decimal.ToString follows the current culture's decimal separator, and cargar's
            ' IsNumeric check reads the value back under that same culture.
            establecervalorsistema("cfd_isr", value.ToString)
        End Set
    End Property
    Public Property cfd_iva() As Decimal
        Get
            Return P_cfd_iva
        End Get
        Set(ByVal value As Decimal)
            P_cfd_iva = value
            establecervalorsistema("cfd_iva", value.ToString)
        End Set
    End Property
    Public Property tipo() As String
        Get
            Return P_tipo
        End Get
        Set(ByVal value As String)
            ' Nothing also compares equal to "" in VB, so this setter never stores an empty tipo;
            ' it substitutes CFDI_FAC.
            If value = "" Then value = "CFDI_FAC"
            P_tipo = value
            establecervalorsistema("tipo", value)
        End Set
    End Property

    ''' <summary>
    ''' Returns True when every step completes and False if any step throws. After a False, fields
    ''' set before the failure keep their new values.
    ''' </summary>
    Public Function cargar(ByVal nomEstacion As String) As Boolean
        Dim valor As String = ""
        Dim arch() As Byte = Nothing

        Try
            ' The version is reset to 3.2 on every load, not read from storage.
            version = "3.2"
            mensajes = ""
            ' The station name must be set before Sucursal.cargar. sucursal_fiscal can only load
            ' after that, because it uses Sucursal.suc_Id.
            Sucursal.nombreEstacion = nomEstacion   'Carga la estación 
            Sucursal.cargar()                       'Carga la sucursal actual
            mensajes = Sucursal.mensajes       'Carga mensajes de la sucursal

            sucursal_fiscal.cargar(Sucursal.suc_Id)

            ' A missing fiscal branch (Id 0) only adds a note to mensajes; loading continues and
            ' can still return True.
            If sucursal_fiscal.Id = 0 Then
                mensajes = mensajes & " - No existe el registro de la sucursal, seleccione una sucursal para manejar con esta estación"
            End If

            ' Each setting follows one pattern. A usable stored value goes straight into the
            ' private field with no write-back; otherwise the default goes through the property,
            ' so the setter persists it too.
            valor = obtenervalorsistema("regimen_fiscal")   'Regimen fiscal
            If valor <> "" Then
                P_regimen_fiscal = valor
            Else
                ' The defaults "-" and " " are non-empty, so if read back unchanged they pass this
                ' same <> "" test on the next load.
                regimen_fiscal = "-"
            End If

            ' arch is reused for all three file reads, and each branch uses it only when its own
            ' read reports success.
            If obtenervalorarchivo("sys_empresa", "sello_cer", arch) Then  'Sello Cer
                P_sello_cer = arch
            Else
                sello_cer = Nothing
            End If

            If obtenervalorarchivo("sys_empresa", "sello_key", arch) Then  'Sello key
                P_sello_key = arch
            Else
                sello_key = Nothing
            End If

            valor = obtenervalorsistema("sello_pwd")   'Sello key contraseña
            If valor <> "" Then
                P_sello_pwd = valor
            Else
                sello_pwd = " "
            End If

            valor = obtenervalorsistema("sello_numero")   'Sello número
            If valor <> "" Then
                P_sello_numero = valor
            Else
                sello_numero = " "
            End If

            valor = obtenervalorsistema("sello_desde")  'Sello Desde
            If IsDate(valor) Then
                P_sello_desde = valor
            Else
                ' The string becomes a Date on assignment, with 01-01-2001 read under the current
                ' culture. The setter then stores that date as text.
                sello_desde = "01-01-2001"
            End If

            valor = obtenervalorsistema("sello_hasta")  'Sello hasta
            If IsDate(valor) Then
                P_sello_hasta = valor
            Else
                sello_hasta = "01-01-2001"
            End If

            ' Must run after the certificate bytes are loaded. IsArray is False for Nothing, and
            ' an empty array gives an empty Base64 string, so both cases leave a single space.
            ' Example: bytes 1, 2, 3 give AQID.
            If IsArray(P_sello_cer) Then
                valor = Convert.ToBase64String(P_sello_cer)
                If valor <> "" Then
                    P_sello_cer_txt = valor
                Else
                    sello_cer_txt = " "
                End If
            Else
                sello_cer_txt = " "
            End If

            If obtenervalorarchivo("sys_empresa", "licencia_archivo", arch) Then  'licencia Archivo
                P_licencia_archivo = arch
            Else
                licencia_archivo = Nothing
            End If

            valor = obtenervalorsistema("cfd_isr")
            ' IsNumeric guards the implicit string-to-Decimal conversion. For a non-numeric value,
            ' such as an empty string, the rate becomes 0 and 0 is written back.
            If IsNumeric(valor) Then
                P_cfd_isr = valor
            Else
                cfd_isr = 0
            End If

            valor = obtenervalorsistema("cfd_iva")
            If IsNumeric(valor) Then
                P_cfd_iva = valor
            Else
                cfd_iva = 0
            End If

            valor = obtenervalorsistema("tipo")
            If valor <> "" Then
                P_tipo = valor
            Else
                tipo = "CFDI_FAC"
            End If

        Catch ex As Exception
            ' The error text goes in front of the existing messages, so notes gathered earlier are
            ' kept after it.
            mensajes = "Error al inicar la operación de la empresa. " & mensajes
            Return False
        End Try

        Return True
    End Function


End Class
