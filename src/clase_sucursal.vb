' Holds one station's invoicing configuration in memory and keeps it synchronized with a
' persistent key/value store. Every key is scoped by nombreEstacion. Each property getter returns
' its backing field. Each setter first normalizes empty input, then stores the field and writes
' the value through establecervalorsistema, or establecervalorimagen for pictures. cargar reads
' every key back. A stored value goes straight into the backing field without being rewritten,
' while a missing one is replaced by a default assigned through the setter, which also persists
' that default. cargar also builds the working folder tree and points the main form's file
' watchers at it. validar_cfd and validar_cfd2 set the two in-memory validity flags.
Imports System.IO
Imports System.Math
Imports System.Xml.XPath
Imports Microsoft.Web.Services2

Public Class clase_sucursal
    ''' <summary>
    ''' Cleared at the start of cargar and set to a fixed error text only when cargar fails, so
    ''' callers read it after a False return.
    ''' </summary>
    Public mensajes As String
    ''' <summary>
    ''' Scope for every read and write against the store. It must be assigned before cargar or any
    ''' property setter runs, otherwise values are read from and written under whatever station name
    ''' it holds at that moment.
    ''' </summary>
    Public nombreEstacion As String
    'para guardar las propiedades
    Private P_modoPrueba As Boolean
    Private P_logoEmpresa As String
    Private P_logoExtra As String
    Private P_logoPiePagina As String
    Private P_logoPublicidad As String
    Private P_pdf_mostrarPDF As Boolean
    Private P_enviar_Correo As Boolean
    Private P_adjuntar_Folio As Boolean
    Private P_imprimir_PDF As Boolean
    Private P_recordar_Modo As Boolean
    Private P_precios_con_iva As Boolean
    Private P_ruta_Acrobat As String
    ''' <summary>
    ''' The four pictures are never left as Nothing by the setters or by cargar; a 10x10 blank
    ''' Bitmap takes the place of a missing image.
    ''' </summary>
    Private P_pdf_logotipo As System.Drawing.Image
    Private P_pdf_piedepagina As System.Drawing.Image
    Private P_pdf_inferiorizq As System.Drawing.Image
    Private P_pdf_inferiorder As System.Drawing.Image
    ''' <summary>
    ''' Nine free-text lines. The setters and cargar never leave them empty; an empty value becomes
    ''' a single space.
    ''' </summary>
    Private P_pdf_renglon1 As String
    Private P_pdf_renglon2 As String
    Private P_pdf_renglon3 As String
    Private P_pdf_renglon4 As String
    Private P_pdf_renglon5 As String
    Private P_pdf_renglon6 As String
    Private P_pdf_renglon7 As String
    Private P_pdf_renglon8 As String
    Private P_pdf_renglon9 As String
    Private P_pdf_imprimir_ceros As Boolean
    Private P_pdf_imprimir_monoespacio As Boolean
    Private P_pdf_formato As String
    ''' <summary>
    ''' Kept as strings and normalized to "0" when empty, so readers always get a non-empty value
    ''' after cargar or a setter.
    ''' </summary>
    Private CBB_num_aprobacion As String
    Private CBB_fecha_aprobacion As String
    Private CBB_codigo As String
    ''' <summary>
    ''' Output folders. An empty assignment is replaced with a drive root, so these are never empty
    ''' after a setter call.
    ''' </summary>
    Private P_salida_PDF As String
    Private P_salida_XML As String
    Private P_ruta_raiz As String
    'Variables Locales del mail
    Private P_organizarCarpetas As Boolean
    Private P_mailFromDisplay As String
    Private P_mailFrom As String
    Private P_mailServer As String
    Private P_mailUsuario As String
    Private P_mailPassword As String
    Private P_mailPuerto As String
    ''' <summary>
    ''' Only integer among the mail settings. cargar falls back to 10 when the stored text is not
    ''' numeric.
    ''' </summary>
    Private P_mailEspera As Integer
    Private P_mailSubject As String
    Private P_mailBody As String
    Private P_mailAutenticacion As Boolean
    'Portal de descargar
    'Variables locales de FTP
    Private P_portalCFDs As String
    Private P_ftp As String
    Private P_ftpUsuario As String
    Private P_ftpContraseña As String
    Private P_upload As Boolean
    'Calendarizador
    Private P_activarCalendario As Boolean
    'Propiedades de un CFD
    Private P_cfd_noAprobacion As Integer
    Private P_cfd_anoAprobacion As Integer
    Private P_cfd_inicial As Integer
    Private P_cfd_final As Integer
    ''' <summary>
    ''' Unlike almost every other field, this flag is never written to the store. It only reflects
    ''' the last validar_cfd result and is reset to False by cargar.
    ''' </summary>
    Private P_cfd_valido As Boolean
    'Series y folios adicionales
    Private P_serieCotiza As String
    Private P_seriePedido As String
    Private P_serieNC As String
    'Propiedades de un CFD SECUNDARIO
    Private P_cfd2_noAprobacion As Integer
    Private P_cfd2_anoAprobacion As Integer
    Private P_cfd2_inicial As Integer
    Private P_cfd2_final As Integer
    ''' <summary>
    ''' Same in-memory-only rule as P_cfd_valido, driven by validar_cfd2 and reset by cargar.
    ''' </summary>
    Private P_cfd2_valido As Boolean
    'Campos adicionales
    Private P_add_numcli As Boolean
    Private P_add_numcli_titulo As String
    ''' <summary>
    ''' Width values for the three optional header fields. cargar defaults them to 100, 304 and 150
    ''' respectively when the stored text is not numeric.
    ''' </summary>
    Private P_add_numcli_ancho As Integer
    Private P_add_ordcli As Boolean
    Private P_add_ordcli_titulo As String
    Private P_add_ordcli_ancho As Integer
    Private P_add_conpag As Boolean
    Private P_add_conpag_titulo As String
    Private P_add_conpag_ancho As Integer
    ''' <summary>
    ''' Persisted under the key "sucursal", not under a name matching the field.
    ''' </summary>
    Private P_suc_Id As Integer
    'propiedades publicas
    Public Property modo_prueba() As Boolean
        Get
            Return P_modoPrueba
        End Get
        Set(ByVal value As Boolean)
            ' Beyond storing and persisting, this setter also drives the visibility of a label on
            ' the main form, so the form must already exist whenever the property is assigned.
            P_modoPrueba = value
            CFDi_Principal.Label30.Visible = value
            ' Boolean.ToString yields "True" or "False", which CBool in cargar parses back; any
            ' other stored text makes CBool throw and aborts cargar.
            establecervalorsistema(nombreEstacion, "modoPrueba", value.ToString)
        End Set
    End Property
    ''' <summary>
    ''' String properties without a normalization step persist exactly what they are given,
    ''' including an empty string. cargar then treats that stored empty value as missing and
    ''' reapplies the default.
    ''' </summary>
    Public Property logo_Empresa() As String
        Get
            Return P_logoEmpresa
        End Get
        Set(ByVal value As String)
            P_logoEmpresa = value
            establecervalorsistema(nombreEstacion, "logoEmpresa", value)
        End Set
    End Property
    Public Property logo_Extra() As String
        Get
            Return P_logoExtra
        End Get
        Set(ByVal value As String)
            P_logoExtra = value
            establecervalorsistema(nombreEstacion, "logoExtra", value)
        End Set
    End Property
    Public Property logo_PiePagina() As String
        Get
            Return P_logoPiePagina
        End Get
        Set(ByVal value As String)
            P_logoPiePagina = value
            establecervalorsistema(nombreEstacion, "logoPiePagina", value)
        End Set
    End Property
    Public Property logo_Publicidad() As String
        Get
            Return P_logoPublicidad
        End Get
        Set(ByVal value As String)
            P_logoPublicidad = value
            establecervalorsistema(nombreEstacion, "logoPublicidad", value)
        End Set
    End Property
    Public Property pdf_mostrarPDF() As Boolean
        Get
            Return P_pdf_mostrarPDF
        End Get
        Set(ByVal value As Boolean)
            P_pdf_mostrarPDF = value
            establecervalorsistema(nombreEstacion, "mostrarPDF", value.ToString)
        End Set
    End Property
    Public Property enviarCorreo() As Boolean
        Get
            Return P_enviar_Correo
        End Get
        Set(ByVal value As Boolean)
            P_enviar_Correo = value
            establecervalorsistema(nombreEstacion, "enviarCorreo", value.ToString)
        End Set
    End Property
    Public Property adjuntarFolio() As Boolean
        Get
            Return P_adjuntar_Folio
        End Get
        Set(ByVal value As Boolean)
            P_adjuntar_Folio = value
            establecervalorsistema(nombreEstacion, "adjuntarFolio", value.ToString)
        End Set
    End Property
    Public Property imprimirPDF() As Boolean
        Get
            Return P_imprimir_PDF
        End Get
        Set(ByVal value As Boolean)
            P_imprimir_PDF = value
            establecervalorsistema(nombreEstacion, "imprimirPDF", value.ToString)
        End Set
    End Property
    Public Property recordarModo() As Boolean
        Get
            Return P_recordar_Modo
        End Get
        Set(ByVal value As Boolean)
            P_recordar_Modo = value
            establecervalorsistema(nombreEstacion, "recordarModo", value.ToString)
        End Set
    End Property
    Public Property precios_con_iva() As Boolean
        Get
            Return P_precios_con_iva
        End Get
        Set(ByVal value As Boolean)
            P_precios_con_iva = value
            establecervalorsistema(nombreEstacion, "preciosConIva", value.ToString)
        End Set
    End Property
    Public Property rutaAcrobat() As String
        Get
            Return P_ruta_Acrobat
        End Get
        Set(ByVal value As String)
            P_ruta_Acrobat = value
            establecervalorsistema(nombreEstacion, "rutaAcrobat", value)
        End Set
    End Property
    ''' <summary>
    ''' Image setters persist through establecervalorimagen instead of the string store, under the
    ''' keys "logotipo", "piedepagina", "inferiorizq" and "inferiorder".
    ''' </summary>
    Public Property pdf_logotipo() As Image
        Get
            Return P_pdf_logotipo
        End Get
        Set(ByVal value As Image)
            ' A Nothing assignment becomes a blank 10x10 bitmap, so both the field and the stored
            ' image always hold a real picture and readers need no null check.
            If value Is Nothing Then
                value = New Bitmap(10, 10)
            End If
            P_pdf_logotipo = value
            establecervalorimagen(nombreEstacion, "logotipo", value)
        End Set
    End Property
    Public Property pdf_piedepagina() As Image
        Get
            Return P_pdf_piedepagina
        End Get
        Set(ByVal value As Image)
            If value Is Nothing Then
                value = New Bitmap(10, 10)
            End If
            P_pdf_piedepagina = value
            establecervalorimagen(nombreEstacion, "piedepagina", value)
        End Set
    End Property
    Public Property pdf_inferiorizq() As Image
        Get
            Return P_pdf_inferiorizq
        End Get
        Set(ByVal value As Image)
            If value Is Nothing Then
                value = New Bitmap(10, 10)
            End If
            P_pdf_inferiorizq = value
            establecervalorimagen(nombreEstacion, "inferiorizq", value)
        End Set
    End Property
    Public Property pdf_inferiorder() As Image
        Get
            Return P_pdf_inferiorder
        End Get
        Set(ByVal value As Image)
            If value Is Nothing Then
                value = New Bitmap(10, 10)
            End If
            P_pdf_inferiorder = value
            establecervalorimagen(nombreEstacion, "inferiorder", value)
        End Set
    End Property
    ''' <summary>
    ''' All nine line properties share this pattern and persist under the keys "pdfRenglon1" through
    ''' "pdfRenglon9".
    ''' </summary>
    Public Property pdf_renglon1() As String
        Get
            Return P_pdf_renglon1
        End Get
        Set(ByVal value As String)
            ' VB string equality treats Nothing as equal to "", so both Nothing and an empty
            ' string become one space before storage. cargar then sees a non-empty value and keeps
            ' it.
            If value = "" Then value = " "
            P_pdf_renglon1 = value
            establecervalorsistema(nombreEstacion, "pdfRenglon1", value)
        End Set
    End Property
    Public Property pdf_renglon2() As String
        Get
            Return P_pdf_renglon2
        End Get
        Set(ByVal value As String)
            If value = "" Then value = " "
            P_pdf_renglon2 = value
            establecervalorsistema(nombreEstacion, "pdfRenglon2", value)
        End Set
    End Property
    Public Property pdf_renglon3() As String
        Get
            Return P_pdf_renglon3
        End Get
        Set(ByVal value As String)
            If value = "" Then value = " "
            P_pdf_renglon3 = value
            establecervalorsistema(nombreEstacion, "pdfRenglon3", value)
        End Set
    End Property
    Public Property pdf_renglon4() As String
        Get
            Return P_pdf_renglon4
        End Get
        Set(ByVal value As String)
            If value = "" Then value = " "
            P_pdf_renglon4 = value
            establecervalorsistema(nombreEstacion, "pdfRenglon4", value)
        End Set
    End Property
    Public Property pdf_renglon5() As String
        Get
            Return P_pdf_renglon5
        End Get
        Set(ByVal value As String)
            If value = "" Then value = " "
            P_pdf_renglon5 = value
            establecervalorsistema(nombreEstacion, "pdfRenglon5", value)
        End Set
    End Property
    Public Property pdf_renglon6() As String
        Get
            Return P_pdf_renglon6
        End Get
        Set(ByVal value As String)
            If value = "" Then value = " "
            P_pdf_renglon6 = value
            establecervalorsistema(nombreEstacion, "pdfRenglon6", value)
        End Set
    End Property
    Public Property pdf_renglon7() As String
        Get
            Return P_pdf_renglon7
        End Get
        Set(ByVal value As String)
            If value = "" Then value = " "
            P_pdf_renglon7 = value
            establecervalorsistema(nombreEstacion, "pdfRenglon7", value)
        End Set
    End Property
    Public Property pdf_renglon8() As String
        Get
            Return P_pdf_renglon8
        End Get
        Set(ByVal value As String)
            If value = "" Then value = " "
            P_pdf_renglon8 = value
            establecervalorsistema(nombreEstacion, "pdfRenglon8", value)
        End Set
    End Property
    Public Property pdf_renglon9() As String
        Get
            Return P_pdf_renglon9
        End Get
        Set(ByVal value As String)
            If value = "" Then value = " "
            P_pdf_renglon9 = value
            establecervalorsistema(nombreEstacion, "pdfRenglon9", value)
        End Set
    End Property
    Public Property pdf_imprimir_ceros() As Boolean
        Get
            Return P_pdf_imprimir_ceros
        End Get
        Set(ByVal value As Boolean)
            P_pdf_imprimir_ceros = value
            establecervalorsistema(nombreEstacion, "imprimirCeros", value.ToString)
        End Set
    End Property
    Public Property pdf_imprimir_monoespacio() As Boolean
        Get
            Return P_pdf_imprimir_monoespacio
        End Get
        Set(ByVal value As Boolean)
            P_pdf_imprimir_monoespacio = value
            establecervalorsistema(nombreEstacion, "imprimirMonoespacio", value.ToString)
        End Set
    End Property
    Public Property pdf_formato() As String
        Get
            Return P_pdf_formato
        End Get
        Set(ByVal value As String)
            P_pdf_formato = value
            establecervalorsistema(nombreEstacion, "pdf_formato", value.ToString)
        End Set
    End Property
    Public Property CBBfechaAprobacion() As String
        Get
            Return CBB_fecha_aprobacion
        End Get
        Set(ByVal value As String)
            ' Nothing or empty becomes "0", so the stored CBB values are never empty. The same
            ' rule applies to all three CBB properties.
            If value = "" Then value = "0"
            CBB_fecha_aprobacion = value
            establecervalorsistema(nombreEstacion, "CBBfechaAprobacion", value)
        End Set
    End Property
    Public Property CBBnumAprobacion() As String
        Get
            Return CBB_num_aprobacion
        End Get
        Set(ByVal value As String)
            If value = "" Then value = "0"
            CBB_num_aprobacion = value
            establecervalorsistema(nombreEstacion, "CBBnumAprobacion", value)
        End Set
    End Property
    Public Property CBBcodigo() As String
        Get
            Return CBB_codigo
        End Get
        Set(ByVal value As String)
            If value = "" Then value = "0"
            CBB_codigo = value
            establecervalorsistema(nombreEstacion, "CBBcodigo", value)
        End Set
    End Property
    Public Property salida_PDF() As String
        Get
            Return P_salida_PDF
        End Get
        Set(ByVal value As String)
            ' Nothing or empty becomes "C:\". cargar passes a lowercase "c:\" for the same case,
            ' so either spelling may end up stored.
            If value = "" Then value = "C:\"
            P_salida_PDF = value
            establecervalorsistema(nombreEstacion, "salida_PDF", value)
        End Set
    End Property
    Public Property salida_XML() As String
        Get
            Return P_salida_XML
        End Get
        Set(ByVal value As String)
            If value = "" Then value = "C:\"
            P_salida_XML = value
            establecervalorsistema(nombreEstacion, "salida_XML", value)
        End Set
    End Property
    Public Property ruta_raiz() As String
        Get
            Return P_ruta_raiz
        End Get
        Set(ByVal value As String)
            If value = "" Then value = "C:\"
            P_ruta_raiz = value
            ' The root folder is persisted under "dir_entrada". cargar builds the Upload, Backup
            ' and EntradaERP subfolders from this value.
            establecervalorsistema(nombreEstacion, "dir_entrada", value)
        End Set
    End Property
    Public Property organizarCarpetas() As Boolean
        Get
            Return P_organizarCarpetas
        End Get
        Set(ByVal value As Boolean)
            P_organizarCarpetas = value
            ' Stored under "organizaCarpetas", which differs from the property name; cargar reads
            ' the same key.
            establecervalorsistema(nombreEstacion, "organizaCarpetas", value.ToString)
        End Set
    End Property
    Public Property mailFromDisplay() As String
        Get
            Return P_mailFromDisplay
        End Get
        Set(ByVal value As String)
            ' This comparison is true for Nothing as well as for "", so a Nothing assignment is
            ' stored as an empty string. The mail, portal and FTP string setters all share this
            ' step.
            If value = "" Then value = ""
            P_mailFromDisplay = value
            establecervalorsistema(nombreEstacion, "mailFromDisplay", value)
        End Set
    End Property
    Public Property mailFrom() As String
        Get
            Return P_mailFrom
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            P_mailFrom = value
            establecervalorsistema(nombreEstacion, "mailFrom", value)
        End Set
    End Property
    Public Property mailServer() As String
        Get
            Return P_mailServer
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            P_mailServer = value
            establecervalorsistema(nombreEstacion, "mailServer", value)
        End Set
    End Property
    Public Property mailUsuario() As String
        Get
            Return P_mailUsuario
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            P_mailUsuario = value
            establecervalorsistema(nombreEstacion, "mailUsuario", value)
        End Set
    End Property
    Public Property mailPassword() As String
        Get
            Return P_mailPassword
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            P_mailPassword = value
            ' The password is written to the store as the plain string received here, in the same
            ' way as every other setting.
            establecervalorsistema(nombreEstacion, "mailPassword", value)
        End Set
    End Property
    Public Property mailPuerto() As String
        Get
            Return P_mailPuerto
        End Get
        Set(ByVal value As String)
            ' An empty or Nothing port becomes "25". The port stays a string in both the field and
            ' the store.
            If value = "" Then value = "25"
            P_mailPuerto = value
            establecervalorsistema(nombreEstacion, "mailPuerto", value)
        End Set
    End Property
    ''' <summary>
    ''' No range check is applied; any integer, including zero or a negative number, is stored as
    ''' given.
    ''' </summary>
    Public Property mailEspera() As Integer
        Get
            Return P_mailEspera
        End Get
        Set(ByVal value As Integer)
            P_mailEspera = value
            establecervalorsistema(nombreEstacion, "mailEspera", value.ToString)
        End Set
    End Property
    Public Property mailSubject() As String
        Get
            Return P_mailSubject
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            P_mailSubject = value
            establecervalorsistema(nombreEstacion, "mailSubject", value)
        End Set
    End Property
    Public Property mailBody() As String
        Get
            Return P_mailBody
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            P_mailBody = value
            establecervalorsistema(nombreEstacion, "mailBody", value)
        End Set
    End Property
    Public Property mailAutenticacion() As Boolean
        Get
            Return P_mailAutenticacion
        End Get
        Set(ByVal value As Boolean)
            P_mailAutenticacion = value
            establecervalorsistema(nombreEstacion, "mailAutenticacion", value.ToString)
        End Set
    End Property
    Public Property portalCFDs() As String
        Get
            Return P_portalCFDs
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            P_portalCFDs = value
            establecervalorsistema(nombreEstacion, "portalCFDs", value)
        End Set
    End Property
    Public Property ftp() As String
        Get
            Return P_ftp
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            P_ftp = value
            establecervalorsistema(nombreEstacion, "ftp", value)
        End Set
    End Property
    Public Property ftpUsuario() As String
        Get
            Return P_ftpUsuario
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            P_ftpUsuario = value
            establecervalorsistema(nombreEstacion, "ftpUsuario", value)
        End Set
    End Property
    Public Property ftpContraseña() As String
        Get
            Return P_ftpContraseña
        End Get
        Set(ByVal value As String)
            If value = "" Then value = ""
            P_ftpContraseña = value
            establecervalorsistema(nombreEstacion, "ftpContraseña", value)
        End Set
    End Property
    Public Property upload() As Boolean
        Get
            Return P_upload
        End Get
        Set(ByVal value As Boolean)
            P_upload = value
            establecervalorsistema(nombreEstacion, "upload", value.ToString)
        End Set
    End Property
    Public Property activarCalendario() As Boolean
        Get
            Return P_activarCalendario
        End Get
        Set(ByVal value As Boolean)
            P_activarCalendario = value
            establecervalorsistema(nombreEstacion, "activarCalendario", value.ToString)
        End Set
    End Property
    Public Property cfd_noAprobacion() As Integer
        Get
            Return P_cfd_noAprobacion
        End Get
        Set(ByVal value As Integer)
            P_cfd_noAprobacion = value
            establecervalorsistema(nombreEstacion, "cfd_noAprobacion", value.ToString)
        End Set
    End Property
    Public Property cfd_anoAprobacion() As Integer
        Get
            Return P_cfd_anoAprobacion
        End Get
        Set(ByVal value As Integer)
            P_cfd_anoAprobacion = value
            establecervalorsistema(nombreEstacion, "cfd_anoAprobacion", value.ToString)
        End Set
    End Property
    Public Property cfd_inicial() As Integer
        Get
            Return P_cfd_inicial
        End Get
        Set(ByVal value As Integer)
            P_cfd_inicial = value
            establecervalorsistema(nombreEstacion, "cfd_inicial", value.ToString)
        End Set
    End Property
    Public Property cfd_final() As Integer
        Get
            Return P_cfd_final
        End Get
        Set(ByVal value As Integer)
            P_cfd_final = value
            establecervalorsistema(nombreEstacion, "cfd_final", value.ToString)
        End Set
    End Property
    Public Property cfd_valido() As Boolean
        Get
            Return P_cfd_valido
        End Get
        Set(ByVal value As Boolean)
            ' Only the field changes here; nothing is persisted. After a restart, cargar forces
            ' the flag to False until validar_cfd runs again.
            P_cfd_valido = value
        End Set
    End Property
    Public Property suc_Id() As Integer
        Get
            Return P_suc_Id
        End Get
        Set(ByVal value As Integer)
            P_suc_Id = value
            ' The branch id uses the store key "sucursal". cargar reads it with an IsNumeric check
            ' and falls back to 0.
            establecervalorsistema(nombreEstacion, "sucursal", value.ToString)
        End Set
    End Property
    Public Property serieCotiza() As String
        Get
            Return P_serieCotiza
        End Get
        Set(ByVal value As String)
            ' Each series setter swaps an empty value for its own fixed prefix: "COT" here, "PED"
            ' for pedidos and "NC" for serieNC.
            If value = "" Then value = "COT"
            P_serieCotiza = value
            establecervalorsistema(nombreEstacion, "serieCotiza", value)
        End Set
    End Property
    Public Property seriePedido() As String
        Get
            Return P_seriePedido
        End Get
        Set(ByVal value As String)
            If value = "" Then value = "PED"
            P_seriePedido = value
            establecervalorsistema(nombreEstacion, "seriePedido", value)
        End Set
    End Property
    Public Property serieNC() As String
        Get
            Return P_serieNC
        End Get
        Set(ByVal value As String)
            If value = "" Then value = "NC"
            P_serieNC = value
            establecervalorsistema(nombreEstacion, "serieNC", value)
        End Set
    End Property
    Public Property cfd2_noAprobacion() As Integer
        Get
            Return P_cfd2_noAprobacion
        End Get
        Set(ByVal value As Integer)
            P_cfd2_noAprobacion = value
            establecervalorsistema(nombreEstacion, "cfd2_noAprobacion", value.ToString)
        End Set
    End Property
    Public Property cfd2_anoAprobacion() As Integer
        Get
            Return P_cfd2_anoAprobacion
        End Get
        Set(ByVal value As Integer)
            P_cfd2_anoAprobacion = value
            establecervalorsistema(nombreEstacion, "cfd2_anoAprobacion", value.ToString)
        End Set
    End Property
    Public Property cfd2_inicial() As Integer
        Get
            Return P_cfd2_inicial
        End Get
        Set(ByVal value As Integer)
            P_cfd2_inicial = value
            establecervalorsistema(nombreEstacion, "cfd2_inicial", value.ToString)
        End Set
    End Property
    Public Property cfd2_final() As Integer
        Get
            Return P_cfd2_final
        End Get
        Set(ByVal value As Integer)
            P_cfd2_final = value
            establecervalorsistema(nombreEstacion, "cfd2_final", value.ToString)
        End Set
    End Property
    Public Property cfd2_valido() As Boolean
        Get
            Return P_cfd2_valido
        End Get
        Set(ByVal value As Boolean)
            ' As with cfd_valido, the secondary flag exists only in memory and is set by
            ' validar_cfd2 or reset by cargar.
            P_cfd2_valido = value
        End Set
    End Property
    Public Property add_numcli() As Boolean
        Get
            Return P_add_numcli
        End Get
        Set(ByVal value As Boolean)
            P_add_numcli = value
            establecervalorsistema(nombreEstacion, "add_numcli", value.ToString)
        End Set
    End Property
    Public Property add_numcli_titulo() As String
        Get
            Return P_add_numcli_titulo
        End Get
        Set(ByVal value As String)
            ' An empty title is replaced with the default header text. cargar uses the same
            ' default when nothing is stored.
            If value = "" Then value = "N° CLIENTE"
            P_add_numcli_titulo = value
            establecervalorsistema(nombreEstacion, "add_numcli_titulo", value)
        End Set
    End Property
    Public Property add_numcli_ancho() As Integer
        Get
            Return P_add_numcli_ancho
        End Get
        Set(ByVal value As Integer)
            ' The width is persisted as given. Only cargar supplies a default, and only when the
            ' stored text is not numeric.
            P_add_numcli_ancho = value
            establecervalorsistema(nombreEstacion, "add_numcli_ancho", value.ToString)
        End Set
    End Property
    Public Property add_ordcli() As Boolean
        Get
            Return P_add_ordcli
        End Get
        Set(ByVal value As Boolean)
            P_add_ordcli = value
            establecervalorsistema(nombreEstacion, "add_ordcli", value.ToString)
        End Set
    End Property
    Public Property add_ordcli_titulo() As String
        Get
            Return P_add_ordcli_titulo
        End Get
        Set(ByVal value As String)
            If value = "" Then value = "ORDEN DE COMPRA"
            P_add_ordcli_titulo = value
            establecervalorsistema(nombreEstacion, "add_ordcli_titulo", value)
        End Set
    End Property
    Public Property add_ordcli_ancho() As Integer
        Get
            Return P_add_ordcli_ancho
        End Get
        Set(ByVal value As Integer)
            P_add_ordcli_ancho = value
            establecervalorsistema(nombreEstacion, "add_ordcli_ancho", value.ToString)
        End Set
    End Property
    Public Property add_conpag() As Boolean
        Get
            Return P_add_conpag
        End Get
        Set(ByVal value As Boolean)
            P_add_conpag = value
            establecervalorsistema(nombreEstacion, "add_conpag", value.ToString)
        End Set
    End Property
    Public Property add_conpag_titulo() As String
        Get
            Return P_add_conpag_titulo
        End Get
        Set(ByVal value As String)
            If value = "" Then value = "CONDICIONES DE PAGO"
            P_add_conpag_titulo = value
            establecervalorsistema(nombreEstacion, "add_conpag_titulo", value)
        End Set
    End Property
    Public Property add_conpag_ancho() As Integer
        Get
            Return P_add_conpag_ancho
        End Get
        Set(ByVal value As Integer)
            P_add_conpag_ancho = value
            establecervalorsistema(nombreEstacion, "add_conpag_ancho", value.ToString)
        End Set
    End Property
    ''' <summary>
    ''' Loads every setting for nombreEstacion in a fixed sequence and prepares the folder tree and
    ''' watchers. It returns True when the whole sequence completes. Any exception, such as CBool or
    ''' CInt failing on malformed stored text or a directory that cannot be created, stops loading
    ''' at that point, sets mensajes and returns False. Fields read before the failure keep their
    ''' new values, and later ones keep whatever they held before.
    ''' </summary>
    Public Function cargar() As Boolean
        Dim png() As Byte = Nothing
        Try
            ' Cleared first, so a leftover error text from an earlier failed load does not survive
            ' a successful one.
            mensajes = ""
            Dim buff As String

            ' Each setting follows the same pattern: a non-empty stored string is written straight
            ' to the field, which skips the setter and so avoids rewriting the store. Otherwise
            ' the default goes through the property, which persists it, so a first run on a new
            ' station seeds every key.
            buff = obtenervalorsistema(nombreEstacion, "modoPrueba")
            If buff <> "" Then
                ' CBool accepts "True" or "False" as written by the setters. Text such as "yes"
                ' throws and jumps to the Catch block.
                P_modoPrueba = CBool(buff)
                ' Mirrors the side effect of the modo_prueba setter, because the direct field
                ' assignment above bypasses it.
                CFDi_Principal.Label30.Visible = P_modoPrueba
            Else : modo_prueba = True
            End If

            ' The logo path defaults to "c:/" with a forward slash, unlike the output folders
            ' below, which use "c:\".
            buff = obtenervalorsistema(nombreEstacion, "logoEmpresa")
            If buff <> "" Then
                P_logoEmpresa = buff
            Else : logo_Empresa = "c:/"
            End If

            buff = obtenervalorsistema(nombreEstacion, "logoExtra")
            If buff <> "" Then
                P_logoExtra = buff
            Else : logo_Extra = "c:/"
            End If

            buff = obtenervalorsistema(nombreEstacion, "logoPiePagina")
            If buff <> "" Then
                P_logoPiePagina = buff
            Else : logo_PiePagina = "c:/"
            End If

            buff = obtenervalorsistema(nombreEstacion, "logoPublicidad")
            If buff <> "" Then
                P_logoPublicidad = buff
            Else : logo_Publicidad = "c:/"
            End If

            buff = obtenervalorsistema(nombreEstacion, "mostrarPDF")
            If buff <> "" Then
                P_pdf_mostrarPDF = CBool(buff)
            Else : pdf_mostrarPDF = True
            End If

            buff = obtenervalorsistema(nombreEstacion, "enviarCorreo")
            If buff <> "" Then
                P_enviar_Correo = CBool(buff)
            Else : enviarCorreo = True
            End If

            buff = obtenervalorsistema(nombreEstacion, "adjuntarFolio")
            If buff <> "" Then
                P_adjuntar_Folio = CBool(buff)
            Else : adjuntarFolio = True
            End If

            buff = obtenervalorsistema(nombreEstacion, "imprimirPDF")
            If buff <> "" Then
                P_imprimir_PDF = CBool(buff)
            Else : imprimirPDF = True
            End If

            buff = obtenervalorsistema(nombreEstacion, "recordarModo")
            If buff <> "" Then
                P_recordar_Modo = CBool(buff)
            Else : recordarModo = True
            End If

            buff = obtenervalorsistema(nombreEstacion, "preciosConIva")
            If buff <> "" Then
                P_precios_con_iva = CBool(buff)
            Else : precios_con_iva = True
            End If

            buff = obtenervalorsistema(nombreEstacion, "rutaAcrobat")
            If buff <> "" Then
                P_ruta_Acrobat = buff
            Else : rutaAcrobat = "c:/"
            End If

            Dim img As Drawing.Image

            ' Images use obtenervalorimagen and a Nothing check instead of the empty-string test.
            ' A missing picture is replaced by a blank 10x10 bitmap through the setter, which also
            ' stores that bitmap.
            img = obtenervalorimagen(nombreEstacion, "logotipo")
            If Not img Is Nothing Then
                P_pdf_logotipo = img
            Else : pdf_logotipo = New Bitmap(10, 10)
            End If

            img = obtenervalorimagen(nombreEstacion, "piedepagina")
            If Not img Is Nothing Then
                P_pdf_piedepagina = img
            Else : pdf_piedepagina = New Bitmap(10, 10)
            End If

            img = obtenervalorimagen(nombreEstacion, "inferiorizq")
            If Not img Is Nothing Then
                P_pdf_inferiorizq = img
            Else : pdf_inferiorizq = New Bitmap(10, 10)
            End If

            img = obtenervalorimagen(nombreEstacion, "inferiorder")
            If Not img Is Nothing Then
                P_pdf_inferiorder = img
            Else : pdf_inferiorder = New Bitmap(10, 10)
            End If

            ' A stored single space counts as non-empty, so after the first default these lines
            ' are loaded directly on later runs.
            buff = obtenervalorsistema(nombreEstacion, "pdfRenglon1")
            If buff <> "" Then
                P_pdf_renglon1 = buff
            Else : pdf_renglon1 = " "
            End If

            buff = obtenervalorsistema(nombreEstacion, "pdfRenglon2")
            If buff <> "" Then
                P_pdf_renglon2 = buff
            Else : pdf_renglon2 = " "
            End If

            buff = obtenervalorsistema(nombreEstacion, "pdfRenglon3")
            If buff <> "" Then
                P_pdf_renglon3 = buff
            Else : pdf_renglon3 = " "
            End If

            buff = obtenervalorsistema(nombreEstacion, "pdfRenglon4")
            If buff <> "" Then
                P_pdf_renglon4 = buff
            Else : pdf_renglon4 = " "
            End If

            buff = obtenervalorsistema(nombreEstacion, "pdfRenglon5")
            If buff <> "" Then
                P_pdf_renglon5 = buff
            Else : pdf_renglon5 = " "
            End If

            buff = obtenervalorsistema(nombreEstacion, "pdfRenglon6")
            If buff <> "" Then
                P_pdf_renglon6 = buff
            Else : pdf_renglon6 = " "
            End If

            buff = obtenervalorsistema(nombreEstacion, "pdfRenglon7")
            If buff <> "" Then
                P_pdf_renglon7 = buff
            Else : pdf_renglon7 = " "
            End If

            buff = obtenervalorsistema(nombreEstacion, "pdfRenglon8")
            If buff <> "" Then
                P_pdf_renglon8 = buff
            Else : pdf_renglon8 = " "
            End If

            buff = obtenervalorsistema(nombreEstacion, "pdfRenglon9")
            If buff <> "" Then
                P_pdf_renglon9 = buff
            Else : pdf_renglon9 = " "
            End If

            ' These two printing flags default to False when absent, unlike most other booleans
            ' here, which default to True.
            buff = obtenervalorsistema(nombreEstacion, "imprimirCeros")
            If buff <> "" Then
                P_pdf_imprimir_ceros = CBool(buff)
            Else : pdf_imprimir_ceros = False
            End If

            buff = obtenervalorsistema(nombreEstacion, "imprimirMonoespacio")
            If buff <> "" Then
                P_pdf_imprimir_monoespacio = CBool(buff)
            Else : pdf_imprimir_monoespacio = False
            End If

            ' The format name defaults to the literal "Estándar" when nothing is stored, so
            ' downstream comparisons must use that exact accented spelling.
            buff = obtenervalorsistema(nombreEstacion, "pdf_formato")
            If buff <> "" Then
                P_pdf_formato = buff
            Else : pdf_formato = "Estándar"
            End If

            buff = obtenervalorsistema(nombreEstacion, "CBBnumAprobacion")
            If buff <> "" Then
                CBB_num_aprobacion = buff
            Else : Me.CBBnumAprobacion = "0"
            End If

            buff = obtenervalorsistema(nombreEstacion, "CBBcodigo")
            If buff <> "" Then
                CBB_codigo = buff
            Else : Me.CBBcodigo = "0"
            End If

            ' Unlike the other two CBB values, the fallback here is a fixed date string rather
            ' than "0". The setter's "0" substitution never applies to it because the value is not
            ' empty.
            buff = obtenervalorsistema(nombreEstacion, "CBBfechaAprobacion")
            If buff <> "" Then
                CBB_fecha_aprobacion = buff
            Else : Me.CBBfechaAprobacion = "2011/01/01"
            End If

            buff = obtenervalorsistema(nombreEstacion, "salida_PDF")
            If buff <> "" Then
                P_salida_PDF = buff
            Else : salida_PDF = "c:\"
            End If

            buff = obtenervalorsistema(nombreEstacion, "salida_XML")
            If buff <> "" Then
                P_salida_XML = buff
            Else : salida_XML = "c:\"
            End If

            ' The root is read from "dir_entrada". It must be loaded before the folder paths below
            ' are derived from it.
            buff = obtenervalorsistema(nombreEstacion, "dir_entrada")
            If buff <> "" Then
                P_ruta_raiz = buff
            Else : ruta_raiz = "c:\"
            End If

            ' The root is read through empresa.Sucursal, not Me, so the folder tree comes from
            ' that object's ruta_raiz. Example: a root of "C:\Datos\" gives "C:\Datos\Upload\",
            ' "C:\Datos\Backup\", "C:\Datos\EntradaERP\", and under it "Hecho\", "Error\" and
            ' "Tradicional\". Plain concatenation means the root needs a trailing backslash;
            ' "C:\Datos" would give "C:\DatosUpload\".
            ruta1 = empresa.Sucursal.ruta_raiz
            ruta5 = ruta1 & "Upload\"
            ruta6 = ruta1 & "Backup\"
            ' Order matters: ruta5 and ruta6 are taken from the bare root before ruta1 is
            ' extended, and ruta2 to ruta4 are then built under the extended ruta1. Reordering
            ' these lines would nest the folders differently.
            ruta1 = ruta1 & "EntradaERP\"
            ruta2 = ruta1 & "Hecho\"
            ruta3 = ruta1 & "Error\"
            ruta4 = ruta1 & "Tradicional\"

            ' Upload and Backup are created regardless of license mode. CreateDirectory also
            ' creates any missing parent folders.
            If Not My.Computer.FileSystem.DirectoryExists(ruta5) Then
                My.Computer.FileSystem.CreateDirectory(ruta5)
            End If

            If Not My.Computer.FileSystem.DirectoryExists(ruta6) Then
                My.Computer.FileSystem.CreateDirectory(ruta6)
            End If

            ' The EntradaERP tree and its three subfolders are created only when the license mode
            ' is anything other than "NORMAL"; in NORMAL mode only Upload and Backup exist.
            If licenciaActual.Modo <> "NORMAL" Then

                If Not My.Computer.FileSystem.DirectoryExists(ruta1) Then
                    My.Computer.FileSystem.CreateDirectory(ruta1)
                End If

                If Not My.Computer.FileSystem.DirectoryExists(ruta2) Then
                    My.Computer.FileSystem.CreateDirectory(ruta2)
                End If

                If Not My.Computer.FileSystem.DirectoryExists(ruta3) Then
                    My.Computer.FileSystem.CreateDirectory(ruta3)
                End If

                If Not My.Computer.FileSystem.DirectoryExists(ruta4) Then
                    My.Computer.FileSystem.CreateDirectory(ruta4)
                End If

            End If

            ' For the CFDI types, the Upload watcher always gets its path. The four EntradaERP
            ' watchers are set only outside NORMAL mode, matching the folders created above, so a
            ' watcher never points at a directory this method skipped.
            If empresa.tipo = "CFDI_FAC" Or empresa.tipo = "CFDI_REC" Then

                CFDi_Principal.FileSystemWatcher5.Path = ruta5
                If licenciaActual.Modo <> "NORMAL" Then
                    CFDi_Principal.FileSystemWatcher1.Path = ruta1
                    CFDi_Principal.FileSystemWatcher2.Path = ruta2
                    CFDi_Principal.FileSystemWatcher3.Path = ruta3
                    CFDi_Principal.FileSystemWatcher4.Path = ruta4
                End If
            End If

            ' The CFD types get exactly the same watcher setup as the CFDI types. For any other
            ' empresa.tipo value, no watcher path is changed here.
            If empresa.tipo = "CFD_FAC" Or empresa.tipo = "CFD_REC" Then
                CFDi_Principal.FileSystemWatcher5.Path = ruta5
                If licenciaActual.Modo <> "NORMAL" Then
                    CFDi_Principal.FileSystemWatcher1.Path = ruta1
                    CFDi_Principal.FileSystemWatcher2.Path = ruta2
                    CFDi_Principal.FileSystemWatcher3.Path = ruta3
                    CFDi_Principal.FileSystemWatcher4.Path = ruta4
                End If
            End If

            buff = obtenervalorsistema(nombreEstacion, "organizaCarpetas")
            If buff <> "" Then
                P_organizarCarpetas = CBool(buff)
            Else : organizarCarpetas = True
            End If

            buff = obtenervalorsistema(nombreEstacion, "mailFromDisplay")
            If buff <> "" Then
                P_mailFromDisplay = buff
            Else : mailFromDisplay = ""
            End If

            buff = obtenervalorsistema(nombreEstacion, "mailFrom")
            If buff <> "" Then
                P_mailFrom = buff
            Else : mailFrom = ""
            End If

            buff = obtenervalorsistema(nombreEstacion, "mailServer")
            If buff <> "" Then
                P_mailServer = buff
            Else : mailServer = ""
            End If

            buff = obtenervalorsistema(nombreEstacion, "mailUsuario")
            If buff <> "" Then
                P_mailUsuario = buff
            Else : mailUsuario = ""
            End If

            buff = obtenervalorsistema(nombreEstacion, "mailPassword")
            If buff <> "" Then
                P_mailPassword = buff
            Else : mailPassword = ""
            End If

            buff = obtenervalorsistema(nombreEstacion, "mailPuerto")
            If buff <> "" Then
                P_mailPuerto = buff
            Else : mailPuerto = "25"
            End If

            ' Numeric settings use IsNumeric instead of the empty test, so empty, Nothing or
            ' non-numeric text all fall back to the default rather than throwing in CInt.
            buff = obtenervalorsistema(nombreEstacion, "mailEspera")
            If IsNumeric(buff) Then
                ' CInt rounds a fractional value to the nearest even integer, so a stored "12.5"
                ' loads as 12. A number outside the Integer range throws and ends cargar through
                ' the Catch block.
                P_mailEspera = CInt(buff)
            Else : mailEspera = 10
            End If

            buff = obtenervalorsistema(nombreEstacion, "mailSubject")
            If buff <> "" Then
                ' The subject and body get fixed Spanish defaults, while sender, server and
                ' credentials default to empty strings.
                P_mailSubject = buff
            Else : mailSubject = "Entrega de CFDi"
            End If

            buff = obtenervalorsistema(nombreEstacion, "mailBody")
            If buff <> "" Then
                P_mailBody = buff
            Else : mailBody = "Adjunto los archivos del comprobante Fiscal Digital por Internet."
            End If

            buff = obtenervalorsistema(nombreEstacion, "mailAutenticacion")
            If buff <> "" Then
                P_mailAutenticacion = CBool(buff)
            Else : mailAutenticacion = False
            End If

            buff = obtenervalorsistema(nombreEstacion, "portalCFDs")
            If buff <> "" Then
                P_portalCFDs = buff
            Else : portalCFDs = ""
            End If

            buff = obtenervalorsistema(nombreEstacion, "ftp")
            If buff <> "" Then
                P_ftp = buff
            Else : ftp = ""
            End If

            buff = obtenervalorsistema(nombreEstacion, "ftpUsuario")
            If buff <> "" Then
                P_ftpUsuario = buff
            Else : ftpUsuario = ""
            End If

            buff = obtenervalorsistema(nombreEstacion, "ftpContraseña")
            If buff <> "" Then
                P_ftpContraseña = buff
            Else : ftpContraseña = ""
            End If

            buff = obtenervalorsistema(nombreEstacion, "upload")
            If buff <> "" Then
                P_upload = CBool(buff)
            Else : upload = False
            End If

            buff = obtenervalorsistema(nombreEstacion, "activarCalendario")
            If buff <> "" Then
                P_activarCalendario = CBool(buff)
            Else : activarCalendario = False
            End If

            ' The four primary approval and folio range values all default to 0 when missing or
            ' non-numeric. The validity flag is then forced False below, whatever was loaded.
            buff = obtenervalorsistema(nombreEstacion, "cfd_noAprobacion")
            If IsNumeric(buff) Then
                P_cfd_noAprobacion = CInt(buff)
            Else : cfd_noAprobacion = 0
            End If

            buff = obtenervalorsistema(nombreEstacion, "cfd_anoAprobacion")
            If IsNumeric(buff) Then
                P_cfd_anoAprobacion = CInt(buff)
            Else : cfd_anoAprobacion = 0
            End If

            buff = obtenervalorsistema(nombreEstacion, "cfd_inicial")
            If IsNumeric(buff) Then
                P_cfd_inicial = CInt(buff)
            Else : cfd_inicial = 0
            End If

            buff = obtenervalorsistema(nombreEstacion, "cfd_final")
            If IsNumeric(buff) Then
                P_cfd_final = CInt(buff)
            Else : cfd_final = 0
            End If

            'a fuerzas se pone inválida la serie
            cfd_valido = False

            ' The branch id is loaded after the validity flag is reset. Its key "sucursal" matches
            ' the suc_Id setter.
            buff = obtenervalorsistema(nombreEstacion, "sucursal")
            If IsNumeric(buff) Then
                P_suc_Id = CInt(buff)
            Else : suc_Id = 0
            End If

            buff = obtenervalorsistema(nombreEstacion, "serieCotiza")
            If buff <> "" Then
                P_serieCotiza = buff
            Else : serieCotiza = "COT"
            End If

            buff = obtenervalorsistema(nombreEstacion, "seriePedido")
            If buff <> "" Then
                P_seriePedido = buff
            Else : seriePedido = "PED"
            End If

            buff = obtenervalorsistema(nombreEstacion, "serieNC")
            If buff <> "" Then
                P_serieNC = buff
            Else : serieNC = "NC"
            End If

            'cargar el segundo cfd

            buff = obtenervalorsistema(nombreEstacion, "cfd2_noAprobacion")
            ' The secondary approval and folio range uses separate "cfd2_" keys with the same
            ' IsNumeric rule and a default of 0.
            If IsNumeric(buff) Then
                P_cfd2_noAprobacion = CInt(buff)
            Else : cfd2_noAprobacion = 0
            End If

            buff = obtenervalorsistema(nombreEstacion, "cfd2_anoAprobacion")
            If IsNumeric(buff) Then
                P_cfd2_anoAprobacion = CInt(buff)
            Else : cfd2_anoAprobacion = 0
            End If

            buff = obtenervalorsistema(nombreEstacion, "cfd2_inicial")
            If IsNumeric(buff) Then
                P_cfd2_inicial = CInt(buff)
            Else : cfd2_inicial = 0
            End If

            buff = obtenervalorsistema(nombreEstacion, "cfd2_final")
            If IsNumeric(buff) Then
                P_cfd2_final = CInt(buff)
            Else : cfd2_final = 0
            End If

            'a fuerzas se pone inválida la serie
            cfd2_valido = False

            'propiedades de los adicionales
            buff = obtenervalorsistema(nombreEstacion, "add_numcli")
            ' Each of the three optional fields has an on/off flag defaulting to False, a title
            ' with fixed default text and a numeric width.
            If buff <> "" Then
                P_add_numcli = CBool(buff)
            Else : add_numcli = False
            End If

            buff = obtenervalorsistema(nombreEstacion, "add_numcli_titulo")
            If buff <> "" Then
                P_add_numcli_titulo = buff
            Else : add_numcli_titulo = "N° CLIENTE"
            End If

            buff = obtenervalorsistema(nombreEstacion, "add_numcli_ancho")
            ' Default widths when missing or non-numeric: 100 for the client number, 304 for the
            ' purchase order and 150 for the payment terms.
            If IsNumeric(buff) Then
                P_add_numcli_ancho = CInt(buff)
            Else : add_numcli_ancho = 100
            End If

            buff = obtenervalorsistema(nombreEstacion, "add_ordcli")
            If buff <> "" Then
                P_add_ordcli = CBool(buff)
            Else : add_ordcli = False
            End If

            buff = obtenervalorsistema(nombreEstacion, "add_ordcli_titulo")
            If buff <> "" Then
                P_add_ordcli_titulo = buff
            Else : add_ordcli_titulo = "ORDEN DE COMPRA"
            End If

            buff = obtenervalorsistema(nombreEstacion, "add_ordcli_ancho")
            If IsNumeric(buff) Then
                P_add_ordcli_ancho = CInt(buff)
            Else : add_ordcli_ancho = 304
            End If

            buff = obtenervalorsistema(nombreEstacion, "add_conpag")
            If buff <> "" Then
                P_add_conpag = CBool(buff)
            Else : add_conpag = False
            End If

            buff = obtenervalorsistema(nombreEstacion, "add_conpag_titulo")
            If buff <> "" Then
                P_add_conpag_titulo = buff
            Else : add_conpag_titulo = "CONDICIONES DE PAGO"
            End If

            buff = obtenervalorsistema(nombreEstacion, "add_conpag_ancho")
            If IsNumeric(buff) Then
                P_add_conpag_ancho = CInt(buff)
            Else : add_conpag_ancho = 150
            End If

        Catch ex As Exception
            ' The exception detail is discarded; callers only get this fixed text in mensajes and
            ' the False result.
            mensajes = "Error al inicar la operación de la empresa."
            Return False
        End Try
        ' Reached only when every load step, folder creation and watcher assignment has completed.
        Return True
    End Function
    ''' <summary>
    ''' Sets cfd_valido from OP_CFD's certificate and primary folio checks and returns the same
    ''' value. Because cargar resets the flag, this must run after cargar for the flag to reflect
    ''' the current data.
    ''' </summary>
    Public Function validar_cfd() As Boolean
        ' VB's Or does not short-circuit, so valida_fols runs even when valida_cers already
        ' failed. Both checks' side effects, if any, always happen.
        If Not OP_CFD.valida_cers() Or Not OP_CFD.valida_fols() Then

            'marcar como no válidas estas cosas
            cfd_valido = False

            'salir de esta
            Return False
        Else
            'marcar como válidos
            cfd_valido = True
            ' The flag is set only in memory here; the cfd_valido setter never persists it.
            Return True
        End If
    End Function
    ''' <summary>
    ''' Same flow as validar_cfd for the secondary series. It reuses the same certificate check with
    ''' valida_fols2 and updates only cfd2_valido.
    ''' </summary>
    Public Function validar_cfd2() As Boolean
        ' Both operands are evaluated here too, since Or is not short-circuiting. Both checks must
        ' pass for the result to be True.
        If (Not OP_CFD.valida_cers()) Or (Not OP_CFD.valida_fols2()) Then

            'marcar como no válidas estas cosas
            cfd2_valido = False

            'salir de esta
            Return False
        Else
            'marcar como válidos
            cfd2_valido = True
            Return True
        End If
    End Function
End Class
