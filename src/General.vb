Imports MySql.Data.MySqlClient


''' <summary>
''' Shared state for the whole program lives in this module's public fields, which the helpers below
''' and other code read and write. The database helpers all go through ipcfdDB (or ipcfdWEB) and
''' attach sostenerTransac when one is held, so conectarDB must open the connection before any of
''' them run.
''' </summary>
Public Module General
	' DEFINICIONES GENERALES
	Public nombrePrograma As String = "Programa evroTo"
	Public Const noAutorizado As String = "Usted no tiene permisos para realizar esta función."
	Public Const usarVersionDB As Integer = 1

	' CONEXIONES CON LA BASE DE DATOS
	Public cadenaError As String = ""
	''' <summary>
	''' Single shared connection: conectarDB opens it and limpiarPrograma closes it.
	''' crearTablaDatos, CrearLector, ejecutarSQL, ejecutarSQLregresar and the file and image
	''' functions all run their commands on it, so only one of them can have a reader open at a
	''' time.
	''' </summary>
	Public ipcfdDB As New MySqlConnection
	''' <summary>
	''' Second connection, opened by conectarWEB from a full connection string and used in this
	''' module only by ejecutarSQLWEB.
	''' </summary>
	Public ipcfdWEB As New MySqlConnection
	Public rreplica As Boolean = False
	''' <summary>
	''' Holds the whole key accepted by conectarDB, including the text from ";rfc" onward that is
	''' cut off before the key becomes ipcfdDB's connection string.
	''' </summary>
	Public cadenaActualConexion As String

	' OBJETOS PUBLICOS USADOS DE FORMA GLOBAL
	'------------------------------------------------------------------------------------------------------------
	Public maxEmpresas As Integer
	''' <summary>
	''' Connection keys; guardarEmpresas persists the entries at indexes 1 to maxEmpresas, and
	''' conectarDB reads and replaces the entry at the index it is given.
	''' </summary>
	Public matEmpresas(50) As String
	''' <summary>
	''' ExaminarLicencia reads this object's licencia_archivo bytes as the license XML.
	''' </summary>
	Public empresa As New clase_empresa
	Public objSucursal As New ssucursal
	Public compilacion As String = "cfdi"

	' DATOS DE CONFIGURACION PARA ESTACION ACTUAL
	'------------------------------------------------------------------------------------------------------------
	Public nom_estacion As String
	Public rutaAcrobat As String
	Public destinatariosAddenda As String

	' DATOS DE USUARIO CONECTADO
	'------------------------------------------------------------------------------------------------------------
	Public sostenerTransac As MySqlTransaction = Nothing
	Public logId As Integer
	Public logNombre, logUsuario As String
	Public logGrupoId As Integer

	' DATOS DE CONFIGURACION CFD ACTUAL
	'------------------------------------------------------------------------------------------------------------
	Public dir_entrada, destino_PDF, destino_XML As String
	Public ruta_gen As String
	' Se agregaron Feb 2012
	Public ruta1, ruta2, ruta3, ruta4, ruta5, ruta6 As String
	Public ftp, ftpUsuario, ftpContraseña As String
	Public upload As Boolean

	'DATOS DE CONFIGURACION ADMINISTRATIVOS
	'------------------------------------------------------------------------------------------------------------
	Public pasarela_error As String
	''' <summary>
	''' Print rules for this station, filled by cargarreglasimpresion from row 1: column 0 holds Id,
	''' 1 serie (empty when NULL), 2 copias and 3 impresora. Row 0 is not used.
	''' </summary>
	Public matImpresoras(50, 3) As String
	''' <summary>
	''' Number of filled rows in matImpresoras; rows above it may still hold data from an earlier
	''' load, so readers stop here.
	''' </summary>
	Public maxMat As Integer
	Public activarRespaldos As Boolean
	Public organizaCarpetas As Boolean
	''' <summary>
	''' Backup destinations filled by cargarRespaldos from row 1: column 1 holds tipo, and columns 2
	''' to 4 hold the ruta or its "|"-separated parts. The row after the last one has an empty
	''' column 1, which marks the end.
	''' </summary>
	Public matRespaldos(50, 4) As String
	Public pEnviarCorreo As Boolean
	Public pAdjuntarFolio As Boolean
	Public pImprimirPDF As Boolean

	' LICENCIAMIENTO
	'------------------------------------------------------------------------------------------------------------
	Public LicenciasSeries(20, 3) As String
	''' <summary>
	''' Result of the license check that validarLicencia tests. validarLicencia also reads
	''' LicenciasSeries, which ExaminarLicencia fills through its ByRef argument, so both must come
	''' from the same check.
	''' </summary>
	Public licenciaActual As DetalleArchivoLicencia

	' EMPRESA ACTUAL
	'------------------------------------------------------------------------------------------------------------
	Public numCliente As String = ""
	Public dbRazonSocial As String
	Public dbRutaCertificado As String
	Public dbRutaLlaveP As String
	Public dbRFC As String
	Public dbClavePrivada As String
	Public cerNumero As String
	Public cerAño As Integer
	Public cerValido As Date
	Public cerNumAprobacion As Integer
	Public cerCertificado As String
	Public cfd_tipo As String
	Public cad_conexionWEB As String

	' DATOS PARA EMAIL
	'------------------------------------------------------------------------------------------------------------
	Public mailFromDisplay, mailFrom, mailServer, mailUsuario, mailPassword, mailPuerto, mailEspera, mailSubject, mailBody As String
	Public mailAutenticacion As Boolean

	' OBJETOS PARA PUBLICACION
	'------------------------------------------------------------------------------------------------------------
	Public logoEmpresa, logoExtra As String

	Public Enum e_comprobante
		serie = 1
		folio = 2
		maxitems = 3
	End Enum

	''' <summary>
	''' Shows the caller's text after a fixed notice, followed by an apostrophe, a colon and the
	''' exception message, titled with nombrePrograma, and then writes the exception to the
	''' application log. On Error Resume Next keeps a failure in either step, such as theError being
	''' Nothing, from reaching the caller.
	''' </summary>
	Public Sub errorGeneral(ByVal cadenaError As String, ByVal theError As Exception)
		On Error Resume Next

		MsgBox("Ha ocurrido un error en la aplicación. " & cadenaError & "':" & vbCrLf & vbCrLf & theError.Message, MsgBoxStyle.Exclamation, nombrePrograma)
		My.Application.Log.WriteException(theError)
	End Sub

	''' <summary>
	''' Same as errorGeneral but without the fixed notice, so the caller's text leads the message.
	''' </summary>
	Public Sub errorLocal(ByVal cadenaError As String, ByVal theError As Exception)
		On Error Resume Next

		MsgBox(cadenaError & "':" & vbCrLf & vbCrLf & theError.Message, MsgBoxStyle.Exclamation, nombrePrograma)
		My.Application.Log.WriteException(theError)
	End Sub


#Region "Manejo de licenciamiento"
	''' <summary>
	''' Each failure status names the stage of ExaminarLicencia at which the check stopped; only
	''' LicenciaValida (0) means every stage passed.
	''' </summary>
	Enum EstatusLicencia
		LicenciaValida = 0
		ArchivoLicenciaFaltante = 1
		ArchivoLicenciaCorrupto = 2
		FirmaNoValida = 3
		AunNoLicenciada = 4
		LicenciaExpirada = 5
		VersionNoCoincidente = 6
	End Enum

	''' <summary>
	''' Filled by ExaminarLicencia from elements of the same name in the license XML. The exceptions
	''' are Licenciatario, which comes from "LicenciaPara", and r_password, which is set from a
	''' constant in code.
	''' </summary>
	Public Structure DetalleArchivoLicencia
		Public Estatus As EstatusLicencia
		Public Licenciatario As String
		Public FechaLicencia As Date
		Public FechaExpiracion As Date
		Public VersionCubierta As String
		Public NumeroSerie As String
		Public RFC As String
		Public SeriesFolios As String
		Public SenderId As String
		Public SSPId As String
		Public FileType As String
		Public Sender As String
		Public SSP As String
		Public TipoFT As String
		Public Web1 As String
		Public Web2 As String
		Public D_Empresa As String
		Public D_Telefono As String
		Public D_Email As String
		Public D_Web As String
		Public Modo As String
		' Seccion de replica
		Public r_activo As Boolean
		Public r_host As String
		Public r_usuario As String
		Public r_password As String
		Public r_db As String
	End Structure

	''' <summary>
	''' Checks a license XML file at ruta. It must exist, parse, carry a Signature that the embedded
	''' public key verifies, contain every expected element, have a date range that includes today,
	''' match the running version and list at least one authorized serie. The status is raised to
	''' the next failure value before each stage, so an early Return reports the stage that failed;
	''' on success the serie table goes into LicenciasSer.
	''' </summary>
	Public Function ExaminarLicencia_OLD(ByVal ruta As String, ByRef LicenciasSer(,) As String) As DetalleArchivoLicencia
		' Para aceptar el archivo de licencia, debe existir, tener una firma válida
		' y tener una fecha de licencia válida o utilizable.

		Dim filas() As String, serie As String
		Dim fila As String, i As Integer, version As String
		Dim j As Integer
		Dim licenciaXml As Xml.XmlDocument, nodeList As Xml.XmlNodeList
		Dim criptoProvider As Security.Cryptography.RSA
		Dim signedXml As Security.Cryptography.Xml.SignedXml

		' Defino los datos de retorno predeterminados
		Dim returnValue As General.DetalleArchivoLicencia
		' Only a missing file returns with this status; every later exit overwrites it first.
		returnValue.Estatus = General.EstatusLicencia.ArchivoLicenciaFaltante

		Dim licenciaPath As String = ruta
		If Not My.Computer.FileSystem.FileExists(licenciaPath) Then Return returnValue

		' From here until the signature comparison, any early exit reports a corrupt file. The
		' same holds for a missing data element, the date checks aside.
		returnValue.Estatus = General.EstatusLicencia.ArchivoLicenciaCorrupto
		Try
			' Intentar abrirer el documento de Licencia
			licenciaXml = New Xml.XmlDocument
			licenciaXml.Load(licenciaPath)
		Catch ex As Exception
			Return returnValue
		End Try

		' Cargar la clave pública
		criptoProvider = Security.Cryptography.RSA.Create
		' The public key comes from the application resources as an RSA key in XML form; verifying
		' needs no private key.
		criptoProvider.FromXmlString(My.Resources.ClavePublicaLicencia)

		' Examinar la Firma del Archivo de Licencia
		Try
			signedXml = New Security.Cryptography.Xml.SignedXml(licenciaXml)
			nodeList = licenciaXml.GetElementsByTagName("Signature")
			' With no Signature element Item(0) is Nothing, LoadXml throws, and the catch returns
			' the corrupt status.
			signedXml.LoadXml(nodeList.Item(0))
		Catch ex As Exception
			' Fallout de firma
			Return returnValue
		End Try

		' Validar la firma con la clave pública
		If Not signedXml.CheckSignature(criptoProvider) Then
			' CheckSignature recomputes the digest of the signed content and checks it with the
			' loaded key, so any change to the file after signing ends the check here.
			returnValue.Estatus = General.EstatusLicencia.FirmaNoValida
			Return returnValue
		End If

		' Firma correcta obtener los datos.
		Try
			'Agregado obtencion de elemento Empresa
			nodeList = licenciaXml.GetElementsByTagName("LicenciaPara")
			' Every element below is required: a missing tag leaves Item(0) as Nothing, and the
			' resulting exception returns the corrupt status. Only the first element of each name
			' is read. CDate follows the current culture, so an unparsable date or flag also lands
			' in the catch.
			returnValue.Licenciatario = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("FechaLicencia")
			returnValue.FechaLicencia = CDate(nodeList.Item(0).InnerText)
			nodeList = licenciaXml.GetElementsByTagName("FechaExpiracion")
			returnValue.FechaExpiracion = CDate(nodeList.Item(0).InnerText)
			nodeList = licenciaXml.GetElementsByTagName("VersionCubierta")
			returnValue.VersionCubierta = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("NumeroSerie")
			returnValue.NumeroSerie = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("RFC")
			returnValue.RFC = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("SeriesFolios")
			returnValue.SeriesFolios = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("Modo")
			returnValue.Modo = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("SenderId")
			returnValue.SenderId = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("SSPId")
			returnValue.SSPId = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("FileType")
			returnValue.FileType = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("Sender")
			returnValue.Sender = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("SSP")
			returnValue.SSP = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("TipoFT")
			returnValue.TipoFT = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("Web1")
			returnValue.Web1 = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("Web2")
			returnValue.Web2 = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("D_Empresa")
			returnValue.D_Empresa = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("D_Telefono")
			returnValue.D_Telefono = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("D_Email")
			returnValue.D_Email = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("D_Web")
			returnValue.D_Web = nodeList.Item(0).InnerText
			' Seccion de replica
			nodeList = licenciaXml.GetElementsByTagName("r_activo")
			returnValue.r_activo = CBool(nodeList.Item(0).InnerText)
			nodeList = licenciaXml.GetElementsByTagName("r_host")
			returnValue.r_host = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("r_usuario")
			returnValue.r_usuario = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("r_db")
			returnValue.r_db = nodeList.Item(0).InnerText
			' The replica password is never read from the file; it is always this fixed text.
			returnValue.r_password = "<replica-db-password>"
		Catch ex As Exception
			' Error al tomar información
			Return returnValue
		End Try

		' Only the date part is compared, since Today has no time, so the license is usable on
		' both its start day and its expiry day.
		If returnValue.FechaLicencia > Today Then
			' La fecha de la licencia aun no ha pasado
			returnValue.Estatus = General.EstatusLicencia.AunNoLicenciada
			Return returnValue
		End If
		If returnValue.FechaExpiracion < Today Then
			' La licencia ya ha expirado
			returnValue.Estatus = General.EstatusLicencia.LicenciaExpirada
			Return returnValue
		End If

		' Normalmente, el sistema tomaría un viejo archivo de licencia para actualizar
		' la licencia a una nueva versión sin la necesidad de borrar el archivo, así se podría
		' usar

		filas = Split(returnValue.VersionCubierta, ".")
		For i = 0 To UBound(filas)
			If IsNumeric(filas(i)) Then
				Select Case i
					Case 0
						version = CStr(My.Application.Info.Version.Major)
					Case 1
						version = CStr(My.Application.Info.Version.Minor)
					Case 2
						version = CStr(My.Application.Info.Version.Build)
					Case 3
						version = CStr(My.Application.Info.Version.Revision)
					Case Else
						' Error: No coinciden al menos en el formato
						Return returnValue
				End Select
				' Val compares numerically, so "01" in the file equals a version part of 1.
				If Val(version) <> Val(filas(i)) Then
					returnValue.Estatus = General.EstatusLicencia.VersionNoCoincidente
					Return returnValue
				End If
			End If
		Next

		' Si se encontró que si era válida, cotejar de que en realidad existan los datos
		' de las series/folios autorizados
		If returnValue.SeriesFolios = "" Then
			' A license that passed every other check but lists no series is reported as not yet
			' licensed.
			returnValue.Estatus = General.EstatusLicencia.AunNoLicenciada
			Return returnValue
		End If
		' SeriesFolios holds rows that each end in "|", with fields "serie;desde;hasta".
		' CountSubStr counts the "|" characters, so text after the last one is ignored. Example:
		' "A;1;500|B;1;100|" gives row 1 (A,1,500), row 2 (B,1,100) and a blank row 3.
		serie = returnValue.SeriesFolios
		' When the text has no "|", the loop body never runs and j stays 1, so row 1 ends blank
		' and validarLicencia finds no series.
		LicenciasSer(1, 1) = ""
		LicenciasSer(1, 2) = ""
		LicenciasSer(1, 3) = ""
		For j = 1 To CountSubStr(serie, "|")
			fila = GetSubStr(serie, "|", j)
			LicenciasSer(j, 1) = GetSubStr(fila, ";", 1)
			LicenciasSer(j, 2) = GetSubStr(fila, ";", 2)
			LicenciasSer(j, 3) = GetSubStr(fila, ";", 3)
		Next
		' After the loop, j is one past the last filled row. Blanking that row marks where
		' validarLicencia stops scanning, so the caller's array needs room for the row count plus
		' one.
		LicenciasSer(j, 1) = ""
		LicenciasSer(j, 2) = ""
		LicenciasSer(j, 3) = ""
		returnValue.Estatus = General.EstatusLicencia.LicenciaValida
		Return returnValue
	End Function

	''' <summary>
	''' Same checks as ExaminarLicencia_OLD, but the XML is read from the bytes in
	''' empresa.licencia_archivo instead of a file. When those bytes are Nothing, the status stays
	''' ArchivoLicenciaFaltante.
	''' </summary>
	Public Function ExaminarLicencia(ByRef LicenciasSer(,) As String) As DetalleArchivoLicencia
		' Para aceptar el archivo de licencia, debe existir, tener una firma válida
		' y tener una fecha de licencia válida o utilizable.

		Dim filas() As String, serie As String
		Dim fila As String, i As Integer, version As String
		Dim j As Integer
		Dim licenciaXml As Xml.XmlDocument, nodeList As Xml.XmlNodeList
		Dim criptoProvider As Security.Cryptography.RSA
		Dim signedXml As Security.Cryptography.Xml.SignedXml

		' Defino los datos de retorno predeterminados
		Dim returnValue As General.DetalleArchivoLicencia
		returnValue.Estatus = General.EstatusLicencia.ArchivoLicenciaFaltante

		If empresa.licencia_archivo Is Nothing Then Return returnValue

		returnValue.Estatus = General.EstatusLicencia.ArchivoLicenciaCorrupto
		Try
			' Intentar abrirer el documento de Licencia
			Dim mStream As New IO.MemoryStream(empresa.licencia_archivo)
			licenciaXml = New Xml.XmlDocument
			licenciaXml.Load(mStream)
			mStream.Close()
			mStream.Dispose()
		Catch ex As Exception
			Return returnValue
		End Try

		' Cargar la clave pública
		criptoProvider = Security.Cryptography.RSA.Create
		' This is the same public key resource as in the file-based check, so a license signed for
		' one passes the other.
		criptoProvider.FromXmlString(My.Resources.ClavePublicaLicencia)

		' Examinar la Firma del Archivo de Licencia
		Try
			signedXml = New Security.Cryptography.Xml.SignedXml(licenciaXml)
			nodeList = licenciaXml.GetElementsByTagName("Signature")
			' A document without a Signature element throws here and is reported as corrupt.
			signedXml.LoadXml(nodeList.Item(0))
		Catch ex As Exception
			' Fallout de firma
			Return returnValue
		End Try

		' Validar la firma con la clave pública
		If Not signedXml.CheckSignature(criptoProvider) Then
			' A signature mismatch means the bytes changed after signing.
			returnValue.Estatus = General.EstatusLicencia.FirmaNoValida
			Return returnValue
		End If

		' Firma correcta obtener los datos.
		Try
			'Agregado obtencion de elemento Empresa
			nodeList = licenciaXml.GetElementsByTagName("LicenciaPara")
			' Each tag must be present; a missing one throws, and the catch keeps the corrupt
			' status.
			returnValue.Licenciatario = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("FechaLicencia")
			returnValue.FechaLicencia = CDate(nodeList.Item(0).InnerText)
			nodeList = licenciaXml.GetElementsByTagName("FechaExpiracion")
			returnValue.FechaExpiracion = CDate(nodeList.Item(0).InnerText)
			nodeList = licenciaXml.GetElementsByTagName("VersionCubierta")
			returnValue.VersionCubierta = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("NumeroSerie")
			returnValue.NumeroSerie = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("RFC")
			returnValue.RFC = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("SeriesFolios")
			returnValue.SeriesFolios = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("Modo")
			returnValue.Modo = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("SenderId")
			returnValue.SenderId = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("SSPId")
			returnValue.SSPId = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("FileType")
			returnValue.FileType = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("Sender")
			returnValue.Sender = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("SSP")
			returnValue.SSP = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("TipoFT")
			returnValue.TipoFT = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("Web1")
			returnValue.Web1 = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("Web2")
			returnValue.Web2 = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("D_Empresa")
			returnValue.D_Empresa = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("D_Telefono")
			returnValue.D_Telefono = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("D_Email")
			returnValue.D_Email = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("D_Web")
			returnValue.D_Web = nodeList.Item(0).InnerText
			' Seccion de replica
			nodeList = licenciaXml.GetElementsByTagName("r_activo")
			returnValue.r_activo = CBool(nodeList.Item(0).InnerText)
			nodeList = licenciaXml.GetElementsByTagName("r_host")
			returnValue.r_host = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("r_usuario")
			returnValue.r_usuario = nodeList.Item(0).InnerText
			nodeList = licenciaXml.GetElementsByTagName("r_db")
			returnValue.r_db = nodeList.Item(0).InnerText
			' Fixed value, not taken from the license.
			returnValue.r_password = "<replica-db-password>"
		Catch ex As Exception
			' Error al tomar información
			Return returnValue
		End Try

		' Date-only comparison against Today, inclusive at both ends.
		If returnValue.FechaLicencia > Today Then
			' La fecha de la licencia aun no ha pasado
			returnValue.Estatus = General.EstatusLicencia.AunNoLicenciada
			Return returnValue
		End If
		If returnValue.FechaExpiracion < Today Then
			' La licencia ya ha expirado
			returnValue.Estatus = General.EstatusLicencia.LicenciaExpirada
			Return returnValue
		End If

		' Normalmente, el sistema tomaría un viejo archivo de licencia para actualizar
		' la licencia a una nueva versión sin la necesidad de borrar el archivo, así se podría
		' usar

		filas = Split(returnValue.VersionCubierta, ".")
		' Version segments are matched position by position. Non-numeric segments match any value,
		' and more than four numeric segments count as a corrupt file.
		For i = 0 To UBound(filas)
			If IsNumeric(filas(i)) Then
				Select Case i
					Case 0
						version = CStr(My.Application.Info.Version.Major)
					Case 1
						version = CStr(My.Application.Info.Version.Minor)
					Case 2
						version = CStr(My.Application.Info.Version.Build)
					Case 3
						version = CStr(My.Application.Info.Version.Revision)
					Case Else
						' Error: No coinciden al menos en el formato
						Return returnValue
				End Select
				If Val(version) <> Val(filas(i)) Then
					returnValue.Estatus = General.EstatusLicencia.VersionNoCoincidente
					Return returnValue
				End If
			End If
		Next

		' Si se encontró que si era válida, cotejar de que en realidad existan los datos
		' de las series/folios autorizados
		If returnValue.SeriesFolios = "" Then
			' An empty serie list makes the license unusable even with valid dates and version.
			returnValue.Estatus = General.EstatusLicencia.AunNoLicenciada
			Return returnValue
		End If
		serie = returnValue.SeriesFolios
		LicenciasSer(1, 1) = ""
		LicenciasSer(1, 2) = ""
		LicenciasSer(1, 3) = ""
		' Each "|"-terminated row is split on ";" into serie, lowest folio and highest folio in
		' columns 1 to 3.
		For j = 1 To CountSubStr(serie, "|")
			fila = GetSubStr(serie, "|", j)
			LicenciasSer(j, 1) = GetSubStr(fila, ";", 1)
			LicenciasSer(j, 2) = GetSubStr(fila, ";", 2)
			LicenciasSer(j, 3) = GetSubStr(fila, ";", 3)
		Next
		' Blank terminator row that validarLicencia reads as the end.
		LicenciasSer(j, 1) = ""
		LicenciasSer(j, 2) = ""
		LicenciasSer(j, 3) = ""
		returnValue.Estatus = General.EstatusLicencia.LicenciaValida
		Return returnValue
	End Function

	''' <summary>
	''' Returns True only when licenciaActual is valid, its RFC matches rfc without regard to case,
	''' fecha falls inside the license dates, and the folio lies within an authorized range for the
	''' serie. Any runtime error, such as a non-numeric bound in LicenciasSeries or rfc being
	''' Nothing, jumps to L0 and returns False.
	''' </summary>
	Public Function validarLicencia(ByVal rfc As String, ByVal serie As String, ByVal folio As Integer, ByVal fecha As Date) As Boolean
		Dim i As Integer

		On Error GoTo L0

		If licenciaActual.Estatus <> General.EstatusLicencia.LicenciaValida Then Return False
		If licenciaActual.RFC.ToUpper <> rfc.ToUpper Then Return False
		If licenciaActual.FechaLicencia > fecha Then Return False
		If licenciaActual.FechaExpiracion < fecha Then Return False

		' A "*" serie in row 1 authorizes every serie, but only for row 1's folio range, and no
		' other row is consulted. Example: row 1 ("*","1","1000") accepts folio 1000 of any serie
		' and rejects 1001.
		If LicenciasSeries(1, 1) = "*" Then
			If folio < CInt(LicenciasSeries(1, 2)) Or folio > CInt(LicenciasSeries(1, 3)) Then
				Return False
			Else
				Return True
			End If
		End If

		' Scans rows until the first blank serie; a Nothing entry also counts as blank, because VB
		' compares Nothing as equal to "". The same serie may appear in several rows, and the
		' first range holding the folio wins. Example: rows (A,1,500) and (A,1001,2000) accept
		' serie "a" folio 1500 through row 2 and reject folio 700.
		For i = 1 To 20
			If LicenciasSeries(i, 1) = "" Then Exit For
			If LicenciasSeries(i, 1).ToUpper = serie.ToUpper Then
				If folio >= CInt(LicenciasSeries(i, 2)) And folio <= CInt(LicenciasSeries(i, 3)) Then
					Return True
				End If
			End If
		Next

' Reached both when no row matched and when an error occurred.
L0:
		Return False
	End Function
#End Region


#Region "Variables para configuracion"
	''' <summary>
	''' Joins the non-empty keys at indexes 1 to maxEmpresas, each followed by "|", and saves them
	''' in the user setting conexionDB. Example: "k1", "" and "k2" with maxEmpresas 3 save "k1|k2|".
	''' Empty and Nothing slots are dropped, so later keys move up a position in the saved text.
	''' </summary>
	Public Sub guardarEmpresas()
		Dim key As String = ""
		Dim i As Integer

		For i = 1 To maxEmpresas
			If matEmpresas(i) <> "" Then
				key = key & matEmpresas(i) & "|"
			End If
		Next
		My.Settings.conexionDB = key
		My.Settings.Save()
	End Sub

	''' <summary>
	''' Opens ipcfdDB with the key at matEmpresas(actual). It asks the user for a key when that slot
	''' is empty or when opening fails, and repeats until the connection opens or the user declines.
	''' When the user cancels it returns False with no open connection. Only a key obtained from the
	''' prompt is stored back and saved.
	''' </summary>
	Public Function conectarDB(ByVal actual As Integer) As Boolean
		Dim key As String
		Dim guardarKey As Boolean = False

		' The connection is about to be closed and reopened, so any transaction held from before
		' can no longer be used and is dropped.
		sostenerTransac = Nothing

		' Appending "" turns a Nothing slot into an empty string before Trim, so an unset slot
		' takes the first-run path.
		If Trim(matEmpresas(actual) & "") = "" Then 'se ejecuta la primera vez para configurar la conexión
			If MsgBox("Esta instalación del programa no ha sido configurada para conectarse a la base de datos. Si conoce los parámetros de conexión puede configurarlos ahora. ¿Desea proceder?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, nombrePrograma) <> MsgBoxResult.Yes Then Return False

			' An empty return from LocalizaDB.PromptUser is taken as a cancel.
			key = LocalizaDB.PromptUser(actual)
			If key = "" Then Return False
			guardarKey = True
		Else
			key = matEmpresas(actual)
		End If

		Do
			Try
				' Closing first lets the new connection string take effect on the next Open.
				If ipcfdDB.State = ConnectionState.Open Then
					ipcfdDB.Close()
				End If
				' The key is a connection string followed by ";rfc...", and only the part before
				' the first ";rfc" (in any case) is used. Example: "server=h;database=d;rfc=X"
				' connects with "server=h;database=d". For a key without ";rfc", InStr returns 0
				' and Substring throws on length -1. The failure path then runs as for a bad
				' connection.
				ipcfdDB.ConnectionString = key.Substring(0, InStr(key, ";rfc", CompareMethod.Text) - 1)
				ipcfdDB.Open()
			Catch ex As Exception
				' Each failure shows the error and then offers to reconfigure; declining returns
				' False, and accepting loops with the new key.
				errorGeneral("Conectar a la base de datos", ex)
				If MsgBox("La conexión a la base de datos pudo haber fallado debido a una configuración inválida. ¿Desea cambiar la configuración  de la base de datos ahora?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, nombrePrograma) <> MsgBoxResult.Yes Then Return False
				key = LocalizaDB.PromptUser(actual)
				If key = "" Then Return False
				guardarKey = True
			End Try
		Loop While Not ipcfdDB.State = ConnectionState.Open

		' A stored key that connected on the first try is not rewritten.
		If guardarKey = True Then
			matEmpresas(actual) = key
			guardarEmpresas()
		End If

		' The full key, including the ";rfc" part, is kept for later reference.
		cadenaActualConexion = key

		Return True
	End Function

	''' <summary>
	''' The whole argument is used as the connection string, with no ";rfc" trimming. Any failure
	''' returns False, with no message and no retry.
	''' </summary>
	Public Function conectarWEB(ByVal conectaweb As String) As Boolean
		Dim key As String

		key = conectaweb

		Try
			If ipcfdWEB.State = ConnectionState.Open Then
				ipcfdWEB.Close()
			End If
			ipcfdWEB.ConnectionString = key
			ipcfdWEB.Open()
		Catch ex As Exception
			Return False
		End Try
		Return True
	End Function

#End Region


	''' <summary>
	''' Hides the tray icon on CFDi_Principal and closes both connections; On Error Resume Next lets
	''' each later step run even if an earlier one fails. A held transaction is neither committed
	''' nor rolled back here.
	''' </summary>
	Public Sub limpiarPrograma()
		On Error Resume Next

		CFDi_Principal.NotifyIcon1.Visible = False

		CFDi_Principal.NotifyIcon1.Visible = False
		ipcfdDB.Close()
		ipcfdWEB.Close()

	End Sub


	''' <summary>
	''' Runs a query on ipcfdDB and returns all rows in a new DataTable. The command joins the held
	''' transaction if one exists, and exceptions go to the caller.
	''' </summary>
	Public Function crearTablaDatos(ByVal textoSQL As String) As DataTable
		Dim cmd As MySqlCommand
		Dim adp As MySqlDataAdapter
		Dim returnValue As DataTable

		cmd = New MySqlCommand(textoSQL, ipcfdDB)
		' Attaching sostenerTransac puts the query inside the transaction begun by empezarTransac.
		If Not sostenerTransac Is Nothing Then cmd.Transaction = sostenerTransac
		adp = New MySqlDataAdapter(cmd)
		returnValue = New DataTable
		adp.Fill(returnValue)
		adp = Nothing
		cmd = Nothing
		Return returnValue
	End Function

	''' <summary>
	''' Returns an open reader without closing it. The caller must close it before any other command
	''' runs on ipcfdDB, since the connection allows one open reader at a time.
	''' </summary>
	Public Function CrearLector(ByVal textoSQL As String) As MySqlDataReader
		Dim cmd As MySqlCommand
		Dim returnValue As MySqlDataReader

		cmd = New MySqlCommand(textoSQL, ipcfdDB)
		If Not sostenerTransac Is Nothing Then cmd.Transaction = sostenerTransac
		returnValue = cmd.ExecuteReader
		cmd = Nothing
		Return returnValue
	End Function

	''' <summary>
	''' Runs any statement text that returns no result; agregarEstacion relies on it to run several
	''' INSERT statements separated by ";" in one call.
	''' </summary>
	Public Sub ejecutarSQL(ByVal textoSQL As String)
		Dim cmd As MySqlCommand

		cmd = New MySqlCommand(textoSQL, ipcfdDB)
		If Not sostenerTransac Is Nothing Then cmd.Transaction = sostenerTransac
		cmd.ExecuteNonQuery()
	End Sub

	''' <summary>
	''' Runs on ipcfdWEB and attaches sostenerTransac only when that transaction belongs to
	''' ipcfdWEB. A transaction from empezarTransac belongs to ipcfdDB, so web commands then run
	''' outside it.
	''' </summary>
	Public Sub ejecutarSQLWEB(ByVal textoSQL As String, ByVal raw As Byte)
		Dim cmd As MySqlCommand

		cmd = New MySqlCommand(textoSQL, ipcfdWEB)
		If Not sostenerTransac Is Nothing AndAlso sostenerTransac.Connection Is ipcfdWEB Then cmd.Transaction = sostenerTransac
		cmd.ExecuteNonQuery()
	End Sub

	''' <summary>
	''' Returns the first column of the first row: Nothing when no row comes back and DBNull when
	''' the value is NULL. That is why callers pass the result through obtenerTextoDB or CInt.
	''' </summary>
	Public Function ejecutarSQLregresar(ByVal textoSQL As String) As Object
		Dim cmd As MySqlCommand

		cmd = New MySqlCommand(textoSQL, ipcfdDB)
		If Not sostenerTransac Is Nothing Then cmd.Transaction = sostenerTransac
		Return cmd.ExecuteScalar()
	End Function

	''' <summary>
	''' On Error GoTo 0 leaves no handler active. A failure in BeginTransaction, such as a closed
	''' connection, therefore goes to the caller, and sostenerTransac keeps its previous value.
	''' </summary>
	Public Sub empezarTransac()
		On Error GoTo 0

		sostenerTransac = ipcfdDB.BeginTransaction
	End Sub

	''' <summary>
	''' Finally clears sostenerTransac even when Commit throws, and the exception still reaches the
	''' caller; a later call to revertirTransac then finds Nothing and does nothing.
	''' </summary>
	Public Sub confirmarTransac()
		If sostenerTransac Is Nothing Then Exit Sub
		Try
			sostenerTransac.Commit()
		Finally
			sostenerTransac = Nothing
		End Try
	End Sub

	''' <summary>
	''' Errors from Rollback are ignored and the reference is cleared either way, so later commands
	''' run outside any transaction.
	''' </summary>
	Public Sub revertirTransac()
		On Error Resume Next

		If sostenerTransac Is Nothing Then Exit Sub
		sostenerTransac.Rollback()
		sostenerTransac = Nothing
	End Sub

	''' <summary>
	''' Builds a SQL date literal from text. Blank text gives Null, text that IsDate rejects gives
	''' NULL, and a date comes back quoted as yyyy-MM-dd. IsDate and CDate read the text in the
	''' current culture.
	''' </summary>
	Public Function fechaDB(ByVal textoOrigen As String) As String
		If Trim(textoOrigen) = "" Then Return "Null"
		If IsDate(textoOrigen) Then
			Return ("'" & Format(CDate(textoOrigen), "yyyy-MM-dd") & "'")
		End If
		Return "NULL"
	End Function

	''' <summary>
	''' The Date overload always returns a quoted literal and drops any time part.
	''' </summary>
	Public Function fechaDB(ByVal fechaOrigen As Date) As String
		Return ("'" & Format(fechaOrigen, "yyyy-MM-dd") & "'")
	End Function

	''' <summary>
	''' Same as fechaDB for text, but keeps the time as HH:mm:ss in 24-hour form.
	''' </summary>
	Public Function fechaTiempoDB(ByVal textoOrigen As String) As String
		If Trim(textoOrigen) = "" Then Return "Null"
		If IsDate(textoOrigen) Then
			Return ("'" & Format(CDate(textoOrigen), "yyyy-MM-dd HH:mm:ss") & "'")
		End If
		Return "NULL"
	End Function

	''' <summary>
	''' Quoted date with 24-hour time; fractions of a second are dropped.
	''' </summary>
	Public Function fechaTiempoDB(ByVal fechaOrigen As Date) As String
		Return ("'" & Format(fechaOrigen, "yyyy-MM-dd HH:mm:ss") & "'")
	End Function


	''' <summary>
	''' DBNull becomes 0, and CDec also turns Nothing into 0. Other values go through CDec and throw
	''' when they are not numeric.
	''' </summary>
	Public Function obtenerDecimalDB(ByRef campo As Object) As Decimal
		If IsDBNull(campo) Then Return CDec(0)
		Return CDec(campo)
	End Function

	''' <summary>
	''' CInt rounds halves to the even neighbour, so 2.5 becomes 2 and 3.5 becomes 4.
	''' </summary>
	Public Function obtenerEnteroDB(ByRef campo As Object) As Integer
		If IsDBNull(campo) Then Return 0
		Return CInt(campo)
	End Function

	''' <summary>
	''' Both DBNull and Nothing give an empty string.
	''' </summary>
	Public Function obtenerTextoDB(ByRef campo As Object) As String
		If IsDBNull(campo) Or campo Is Nothing Then Return ""
		Return CStr(campo)
	End Function

	''' <summary>
	''' Returns the trimmed text unquoted for a numeric SQL position, or NULL when it is blank; the
	''' text is not checked to be a number.
	''' </summary>
	Public Function numDB(ByVal textoOrigen As String) As String
		If Trim(textoOrigen) = "" Then Return "NULL"
		Return Trim(textoOrigen)
	End Function

	''' <summary>
	''' Quotes text as a MySQL literal: blank or whitespace-only text gives Null, backslashes are
	''' doubled and then single quotes are doubled. Example: a'b\c becomes 'a''b\\c'. Leading and
	''' trailing spaces of non-blank text are kept.
	''' </summary>
	Public Function textoDB(ByVal textoOrigen As String) As String
		If Trim(textoOrigen) = "" Then Return "Null"
		textoOrigen = Replace(textoOrigen, "\", "\\")
		Return "'" & Replace(textoOrigen, "'", "''") & "'"
	End Function


	''' <summary>
	''' Looks up one value in valorsistema by name without regard to case. No row gives Nothing from
	''' ejecutarSQLregresar and so an empty string; an error shows a message and also returns "".
	''' </summary>
	Public Function obtenervalorsistema(ByVal nombreValor As String) As String
		Dim returnValue As String = ""
		Dim textoSQL As String

		textoSQL = "SELECT datosValor FROM valorsistema WHERE UCASE(nombreValor) = " & textoDB(UCase(nombreValor))

		Try
			returnValue = obtenerTextoDB(ejecutarSQLregresar(textoSQL))
		Catch ex As Exception
			errorGeneral("Error al tratar de obtener un valor de configuración del sistema. Revise la configuración del sistema.", ex)
		End Try
		Return returnValue
	End Function

	''' <summary>
	''' Updates the row if the name exists in any case; otherwise it inserts the name as given. An
	''' update keeps the stored spelling of the name. A blank datosValor is written as NULL and
	''' reads back as "".
	''' </summary>
	Public Sub establecervalorsistema(ByVal nombreValor As String, ByVal datosValor As String)
		Dim textoSQL As String

		Try
			textoSQL = "SELECT COUNT(*) FROM valorsistema WHERE UCASE(nombreValor) = " & textoDB(UCase(nombreValor))
			If CInt(ejecutarSQLregresar(textoSQL)) > 0 Then
				textoSQL = "UPDATE valorsistema SET datosValor = " & textoDB(datosValor) & " WHERE UCASE(nombreValor) = " & textoDB(UCase(nombreValor))
			Else
				textoSQL = "INSERT INTO valorsistema (nombreValor, datosValor) VALUES (" & textoDB(nombreValor) & ", " & textoDB(datosValor) & ")"
			End If
			ejecutarSQL(textoSQL)
		Catch ex As Exception
			errorGeneral("Error al tratar de establecer un valor de configuración del sistema. Revise la configuración del sistema.", ex)
		End Try
	End Sub

	''' <summary>
	''' Per-station version of the lookup, keyed by station and name, both matched without regard to
	''' case. A missing or empty mailAutenticacion reads as "False".
	''' </summary>
	Public Function obtenervalorsistema(ByVal estacion As String, ByVal nombreValor As String) As String
		Dim returnValue As String = ""
		Dim textoSQL As String

		textoSQL = "SELECT datosValor FROM valorsistemaestacion WHERE UCASE(estacion) = " & textoDB(UCase(estacion)) & " and UCASE(nombreValor) = " & textoDB(UCase(nombreValor))

		Try
			returnValue = obtenerTextoDB(ejecutarSQLregresar(textoSQL))
		Catch ex As Exception
			errorGeneral("Error al tratar de obtener un valor de configuración de la estación de trabajo. Revise la configuración de la estación de trabajo.", ex)
		End Try
		If returnValue = "" Then
			Select Case nombreValor
				Case "mailAutenticacion" : returnValue = "False"
			End Select
		End If
		Return returnValue
	End Function

	''' <summary>
	''' Inserts or updates one station value, matched like the lookup; a station with no rows gets a
	''' new row for this name only.
	''' </summary>
	Public Sub establecervalorsistema(ByVal estacion As String, ByVal nombreValor As String, ByVal datosValor As String)
		Dim textoSQL As String

		Try
			textoSQL = "SELECT COUNT(*) FROM valorsistemaestacion WHERE UCASE(estacion) = " & textoDB(UCase(estacion)) & " and UCASE(nombreValor) = " & textoDB(UCase(nombreValor))
			If CInt(ejecutarSQLregresar(textoSQL)) > 0 Then
				textoSQL = "UPDATE valorsistemaestacion SET datosValor = " & textoDB(datosValor) & " WHERE UCASE(estacion) = " & textoDB(UCase(estacion)) & " and UCASE(nombreValor) = " & textoDB(UCase(nombreValor))
			Else
				textoSQL = "INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES (" & textoDB(estacion) & ", " & textoDB(nombreValor) & ", " & textoDB(datosValor) & ")"
			End If
			ejecutarSQL(textoSQL)
		Catch ex As Exception
			errorGeneral("Error al tratar de establecer un valor de configuración de la estación de trabajo. Revise la configuración de la estación de trabajo.", ex)
		End Try
	End Sub

	''' <summary>
	''' Reads the first matching row in archivos and turns its bytes into an Image; no row returns
	''' Nothing. The memory stream is left open because Image.FromStream needs its stream for the
	''' life of the image. A NULL archivo fails the cast and is reported like any other error.
	''' </summary>
	Public Function obtenervalorimagen(ByVal estacion As String, ByVal nombreValor As String) As System.Drawing.Image
		Dim cmd As MySqlCommand
		Dim textoSQL As String
		Dim dr As MySqlDataReader = Nothing

		textoSQL = "SELECT archivo FROM archivos WHERE UCASE(estacion) = " & textoDB(UCase(estacion)) & " and UCASE(nombre) = " & textoDB(UCase(nombreValor))

		Try
			cmd = New MySqlCommand(textoSQL, ipcfdDB)
			dr = cmd.ExecuteReader
			While dr.Read
				Dim imgStream As New IO.MemoryStream(CType(dr("archivo"), Byte()))
				dr.Close()
				Return System.Drawing.Image.FromStream(imgStream)
			End While
			dr.Close()
		Catch ex As Exception
			If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
			errorGeneral("Error al tratar de obtener un valor de configuración de archivo de la estación de trabajo. Revise la configuración de la estación de trabajo.", ex)
			Return Nothing
		End Try
		Return Nothing
	End Function

	''' <summary>
	''' Stores an image for a station and name, inserting or updating the same way as
	''' establecervalorsistema. The image is always re-encoded as JPEG, and its bytes go in as the
	''' ?archivo parameter instead of inside the SQL text. Returns False with a message when the
	''' image is Nothing or any step fails.
	''' </summary>
	Public Function establecervalorimagen(ByVal estacion As String, ByVal nombreValor As String, ByVal datosValor As System.Drawing.Image) As Boolean
		Dim mstream As New IO.MemoryStream
		Dim imagenSQL As Byte()
		Dim cmd As MySqlCommand
		Dim textoSQL As String

		Try
			If datosValor Is Nothing Then
				MsgBox("Error al tratar de establecer un valor de configuración de archivo de la estación de trabajo. Revise la configuración de la estación de trabajo.", MsgBoxStyle.Exclamation, nombrePrograma)
				Return False
			End If
			textoSQL = "SELECT COUNT(*) FROM archivos WHERE UCASE(estacion) = " & textoDB(UCase(estacion)) & " and UCASE(nombre) = " & textoDB(UCase(nombreValor))
			If CInt(ejecutarSQLregresar(textoSQL)) > 0 Then
				textoSQL = "UPDATE archivos SET archivo = ?archivo WHERE UCASE(estacion) = " & textoDB(UCase(estacion)) & " and UCASE(nombre) = " & textoDB(UCase(nombreValor))
			Else
				textoSQL = "INSERT INTO archivos SET estacion = " & textoDB(estacion) & ", nombre = " & textoDB(nombreValor) & ", archivo = ?archivo"
			End If
			' Encoding happens after the statement text is chosen but before anything is executed,
			' so an encoding error leaves the table untouched.
			datosValor.Save(mstream, System.Drawing.Imaging.ImageFormat.Jpeg)
			imagenSQL = mstream.ToArray
			cmd = New MySqlCommand(textoSQL, ipcfdDB)
			cmd.Parameters.AddWithValue("?archivo", imagenSQL)
			If Not sostenerTransac Is Nothing Then cmd.Transaction = sostenerTransac
			cmd.ExecuteNonQuery()
			Return True
		Catch ex As Exception
			errorGeneral("Error al tratar de establecer un valor de configuración de archivo de la estación de trabajo. Revise la configuración de la estación de trabajo.", ex)
			Return False
		End Try
	End Function

	''' <summary>
	''' Returns True when a row exists, giving its bytes in regresaArchivo, or Nothing there when
	''' the column is NULL. With no row it returns False and does not touch regresaArchivo; errors
	''' also return False.
	''' </summary>
	Public Function obtenervalorarchivo(ByVal estacion As String, ByVal nombreValor As String, ByRef regresaArchivo() As Byte) As Boolean
		Dim cmd As MySqlCommand
		Dim textoSQL As String
		Dim dr As MySqlDataReader = Nothing

		textoSQL = "SELECT archivo FROM archivos WHERE UCASE(estacion) = " & textoDB(UCase(estacion)) & " and UCASE(nombre) = " & textoDB(UCase(nombreValor))

		Try
			cmd = New MySqlCommand(textoSQL, ipcfdDB)
			dr = cmd.ExecuteReader
			While dr.Read
				If IsDBNull(dr("archivo")) Then
					regresaArchivo = Nothing
				Else
					regresaArchivo = CType(dr("archivo"), Byte())
				End If
				dr.Close()
				Return True
			End While
			dr.Close()
		Catch ex As Exception
			If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
			errorGeneral("Error al tratar de obtener un valor de configuración de archivo de la estación de trabajo. Revise la configuración de la estación de trabajo.", ex)
			Return False
		End Try
		Return False
	End Function

	''' <summary>
	''' Same insert-or-update as establecervalorimagen, but stores the bytes exactly as given
	''' through the ?archivo parameter.
	''' </summary>
	Public Function establecervalorarchivo(ByVal estacion As String, ByVal nombreValor As String, ByVal datosValor() As Byte) As Boolean
		Dim mstream As New IO.MemoryStream
		Dim cmd As MySqlCommand
		Dim textoSQL As String

		Try
			textoSQL = "SELECT COUNT(*) FROM archivos WHERE UCASE(estacion) = " & textoDB(UCase(estacion)) & " and UCASE(nombre) = " & textoDB(UCase(nombreValor))
			If CInt(ejecutarSQLregresar(textoSQL)) > 0 Then
				textoSQL = "UPDATE archivos SET archivo = ?archivo WHERE UCASE(estacion) = " & textoDB(UCase(estacion)) & " and UCASE(nombre) = " & textoDB(UCase(nombreValor))
			Else
				textoSQL = "INSERT INTO archivos SET estacion = " & textoDB(estacion) & ", nombre = " & textoDB(nombreValor) & ", archivo = ?archivo"
			End If
			cmd = New MySqlCommand(textoSQL, ipcfdDB)
			cmd.Parameters.AddWithValue("?archivo", datosValor)
			If Not sostenerTransac Is Nothing Then cmd.Transaction = sostenerTransac
			cmd.ExecuteNonQuery()
			Return True
		Catch ex As Exception
			errorGeneral("Error al tratar de establecer un valor de configuración de archivo de la estación de trabajo. Revise la configuración de la estación de trabajo.", ex)
			Return False
		End Try
	End Function

	''' <summary>
	''' Spells a whole number in Spanish capitals by recursion. Select Case takes the first matching
	''' case, so the exact values listed before each range check are never seen by that range.
	''' Examples: 16 gives DIECI plus SEIS, 21 gives VEINTI plus UN, 45 gives CUARENTA Y CINCO, and
	''' 115 gives CIENTO QUINCE.
	''' </summary>
	Public Function Num2Text(ByVal value As Long) As String
		Select Case value
			Case 0 : Num2Text = "CERO"
			Case 1 : Num2Text = "UN"
			Case 2 : Num2Text = "DOS"
			Case 3 : Num2Text = "TRES"
			Case 4 : Num2Text = "CUATRO"
			Case 5 : Num2Text = "CINCO"
			Case 6 : Num2Text = "SEIS"
			Case 7 : Num2Text = "SIETE"
			Case 8 : Num2Text = "OCHO"
			Case 9 : Num2Text = "NUEVE"
			Case 10 : Num2Text = "DIEZ"
			Case 11 : Num2Text = "ONCE"
			Case 12 : Num2Text = "DOCE"
			Case 13 : Num2Text = "TRECE"
			Case 14 : Num2Text = "CATORCE"
			Case 15 : Num2Text = "QUINCE"
			Case Is < 20 : Num2Text = "DIECI" & Num2Text(value - 10)
			Case 20 : Num2Text = "VEINTE"
			Case Is < 30 : Num2Text = "VEINTI" & Num2Text(value - 20)
			Case 30 : Num2Text = "TREINTA"
			Case 40 : Num2Text = "CUARENTA"
			Case 50 : Num2Text = "CINCUENTA"
			Case 60 : Num2Text = "SESENTA"
			Case 70 : Num2Text = "SETENTA"
			Case 80 : Num2Text = "OCHENTA"
			Case 90 : Num2Text = "NOVENTA"
			Case Is < 100 : Num2Text = Num2Text((value \ 10) * 10) & " Y " & Num2Text(value Mod 10)
			Case 100 : Num2Text = "CIEN"
			Case Is < 200 : Num2Text = "CIENTO " & Num2Text(value - 100)
			' These hundreds join the digit word to CIENTOS, as in DOS plus CIENTOS; 500, 700 and
			' 900 have irregular forms and are listed separately.
			Case 200, 300, 400, 600, 800 : Num2Text = Num2Text(value \ 100) & "CIENTOS"
			Case 500 : Num2Text = "QUINIENTOS"
			Case 700 : Num2Text = "SETECIENTOS"
			Case 900 : Num2Text = "NOVECIENTOS"
			' 250 becomes DOSCIENTOS and CINCUENTA, joined by a space.
			Case Is < 1000 : Num2Text = Num2Text((value \ 100) * 100) & " " & Num2Text(value Mod 100)
			Case 1000 : Num2Text = "MIL"
			Case Is < 2000 : Num2Text = "MIL " & Num2Text(value Mod 1000)
			Case Is < 1000000
				Num2Text = Num2Text(value \ 1000) & " MIL"
				' A non-zero remainder converts to True, so 3000 gives TRES MIL and 3005 adds
				' CINCO.
				If value Mod 1000 Then Num2Text = Num2Text & " " & Num2Text(value Mod 1000)
			Case 1000000 : Num2Text = "UN MILLON"
			Case Is < 2000000 : Num2Text = "UN MILLON " & Num2Text(value Mod 1000000)
			Case Is < 1000000000000
				' Millions use the long scale: any value below a million millions is counted in
				' millions, and BILLON is kept for 10^12. The remainder here equals value Mod
				' 1000000.
				Num2Text = Num2Text(value \ 1000000) & " MILLONES "
				If (value - (value \ 1000000) * 1000000) <> 0 Then
					Num2Text = Num2Text & " " & Num2Text(value - (value \ 1000000) * 1000000)
				End If
			Case 1000000000000 : Num2Text = "UN BILLON"
			Case Is < 2000000000000 : Num2Text = "UN BILLON " & Num2Text(value - (value \ 1000000000000) * 1000000000000)
			Case Else
				Num2Text = Num2Text(value \ 1000000000000) & " BILLONES"
				If (value - (value \ 1000000000000) * 1000000000000) <> 0 Then
					Num2Text = Num2Text & " " & Num2Text(value - (value \ 1000000000000) * 1000000000000)
				End If
		End Select
	End Function


	''' <summary>
	''' Splits the amount into whole units and cents by truncation, not rounding. It spells the
	''' units with Num2Text and appends the currency text and the cents as two digits over 100; MXN,
	''' in any case and with surrounding spaces, adds M.N. Example: 1234.567 with "MXN" gives MIL
	''' DOSCIENTOS TREINTA Y CUATRO MXN 56/100 M.N.
	''' </summary>
	Public Function numerosAletras(ByVal valor As Decimal, ByVal moneda As String) As String
		Dim partidaIzquierda As Long
		Dim partidaDerecha As Integer

		partidaIzquierda = Convert.ToInt64(Math.Truncate(valor))
		partidaDerecha = Convert.ToInt32(Math.Truncate((valor - partidaIzquierda) * 100))
		numerosAletras = Num2Text(partidaIzquierda)
		If Trim(moneda.ToUpper) = "MXN" Then
			numerosAletras = numerosAletras & " " & moneda & " " & Format(partidaDerecha, "00") & "/100 M.N."
		Else
			numerosAletras = numerosAletras & " " & moneda & " " & Format(partidaDerecha, "00") & "/100"
		End If
	End Function

	''' <summary>
	''' English counterpart of Num2Text using the short scale, with BILLION at 10^9 and TRILLION at
	''' 10^12. EIGHTEEN is listed because the TEEN rule would otherwise join EIGHT and TEEN; 16
	''' gives SIXTEEN and 19 gives NINETEEN from that rule.
	''' </summary>
	Public Function Num2TextUsd(ByVal value As Long) As String
		Select Case value
			Case 0 : Num2TextUsd = "ZERO"
			Case 1 : Num2TextUsd = "ONE"
			Case 2 : Num2TextUsd = "TWO"
			Case 3 : Num2TextUsd = "THREE"
			Case 4 : Num2TextUsd = "FOUR"
			Case 5 : Num2TextUsd = "FIVE"
			Case 6 : Num2TextUsd = "SIX"
			Case 7 : Num2TextUsd = "SEVEN"
			Case 8 : Num2TextUsd = "EIGHT"
			Case 9 : Num2TextUsd = "NINE"
			Case 10 : Num2TextUsd = "TEN"
			Case 11 : Num2TextUsd = "ELEVEN"
			Case 12 : Num2TextUsd = "TWELVE"
			Case 13 : Num2TextUsd = "THIRTEEN"
			Case 14 : Num2TextUsd = "FOURTEEN"
			Case 15 : Num2TextUsd = "FIFTEEN"
			Case 18 : Num2TextUsd = "EIGHTEEN"
			Case Is < 20 : Num2TextUsd = Num2TextUsd(value - 10) & "TEEN"
			Case 20 : Num2TextUsd = "TWENTY"
			Case Is < 30 : Num2TextUsd = "TWENTY " & Num2TextUsd(value - 20)
			Case 30 : Num2TextUsd = "THIRTY"
			Case 40 : Num2TextUsd = "FORTY"
			Case 50 : Num2TextUsd = "FIFTY"
			Case 60 : Num2TextUsd = "SIXTY"
			Case 70 : Num2TextUsd = "SEVENTY"
			Case 80 : Num2TextUsd = "EIGHTY"
			Case 90 : Num2TextUsd = "NINETY"
			' Tens and units are joined by a space, so 45 gives FORTY FIVE.
			Case Is < 100 : Num2TextUsd = Num2TextUsd((value \ 10) * 10) & " " & Num2TextUsd(value Mod 10)
			Case 100 : Num2TextUsd = "ONE HUNDRED"
			Case Is < 200 : Num2TextUsd = "ONE HUNDRED " & Num2TextUsd(value - 100)
			Case 200, 300, 400, 500, 600, 700, 800, 900
				Num2TextUsd = Num2TextUsd(value \ 100) & " HUNDRED"
			Case Is < 1000 : Num2TextUsd = Num2TextUsd((value \ 100) * 100) & " " & Num2TextUsd(value Mod 100)
			Case 1000 : Num2TextUsd = "ONE THOUSAND"
			' Between 1001 and 1999 the remainder follows AND, so 1500 gives ONE THOUSAND AND FIVE
			' HUNDRED.
			Case Is < 2000 : Num2TextUsd = "ONE THOUSAND AND " & Num2TextUsd(value Mod 1000)
			Case Is < 1000000
				Num2TextUsd = Num2TextUsd(value \ 1000) & " THOUSAND "
				If value Mod 1000 Then Num2TextUsd = Num2TextUsd & " AND " & Num2TextUsd(value Mod 1000)
			Case 1000000 : Num2TextUsd = "ONE MILLION"
			Case Is < 2000000 : Num2TextUsd = "ONE MILLION AND " & Num2TextUsd(value Mod 1000000)
			Case Is < 1000000000
				Num2TextUsd = Num2TextUsd(value \ 1000000) & " MILLION "
				If (value - (value \ 1000000) * 1000000) <> 0 Then
					Num2TextUsd = Num2TextUsd & " AND " & Num2TextUsd(value - (value \ 1000000) * 1000000)
				End If
			Case 1000000000 : Num2TextUsd = "ONE BILLION"
			Case Is < 2000000000 : Num2TextUsd = "ONE BILLION AND " & Num2TextUsd(value Mod 1000000000)
			Case Is < 1000000000000
				Num2TextUsd = Num2TextUsd(value \ 1000000000) & " BILLION "
				If (value Mod 1000000000) <> 0 Then
					Num2TextUsd = Num2TextUsd & " AND " & Num2TextUsd(value Mod 1000000000)
				End If
			Case 1000000000000 : Num2TextUsd = "ONE TRILLION"
			Case Is < 2000000000000 : Num2TextUsd = "ONE TRILLION AND " & Num2TextUsd(value - (value \ 1000000000000) * 1000000000000)
			Case Else
				Num2TextUsd = Num2TextUsd(value \ 1000000000000) & " TRILLION "
				If (value - (value \ 1000000000000) * 1000000000000) <> 0 Then
					Num2TextUsd = Num2TextUsd & " AND " & Num2TextUsd(value - (value \ 1000000000000) * 1000000000000)
				End If
		End Select
	End Function

	''' <summary>
	''' Same truncating split as numerosAletras, always labelled as dollars. Example: 12.5 gives
	''' TWELVE DOLLARS 50/100 U.S.D.
	''' </summary>
	Public Function numerosAletrasUsd(ByVal valor As Decimal) As String
		Dim partidaIzquierda As Long
		Dim partidaDerecha As Integer

		partidaIzquierda = Convert.ToInt64(Math.Truncate(valor))
		partidaDerecha = Convert.ToInt32(Math.Truncate((valor - partidaIzquierda) * 100))
		numerosAletrasUsd = Num2TextUsd(partidaIzquierda)
		numerosAletrasUsd = numerosAletrasUsd & " DOLLARS " & Format(partidaDerecha, "00") & "/100 U.S.D."
	End Function

	'**   Funcion para contar el numero de veces que se repite una cadena en otra  **
	Public Function CountSubStr(ByVal mainText As String, ByVal subText As String) As Integer
		' Counts non-overlapping, case-sensitive occurrences of subText. The search restarts just
		' past each match, so "aaaa" holds "aa" twice, not three times.
		Dim returnValue As Integer, i As Integer, j As Integer
		returnValue = 0
		i = 1
		Do
			j = InStr(i, mainText, subText, CompareMethod.Binary)
			If j = 0 Then Exit Do
			returnValue = returnValue + 1
			i = j + Len(subText)
		Loop
		Return returnValue
	End Function

	''' <summary>
	''' Returns field whichField, counted from 1, after splitting on delim. Empty input, an empty
	''' delimiter or a field number past the last field gives "". Example: ("A;1;500", ";", 3) gives
	''' 500, and field 4 gives "".
	''' </summary>
	Public Function GetSubStr(ByVal origString As String, ByVal delim As String, ByVal whichField As Integer) As String
		Dim sTempStr() As String
		Dim ubndStr As Integer

		If whichField < 0 Then Return ""
		If Len(origString) < 1 Then Return ""
		If Len(delim) = 0 Then Return ""
		sTempStr = Split(origString, delim)

		ubndStr = UBound(sTempStr) + 1
		If whichField > ubndStr Then Return ""
		Return sTempStr(whichField - 1)
	End Function

	'***********************************************************************************************'
	'Registrar cualquier evento que pase en el sistema										   	'
	'	tipo:																						'
	'		1: 'Extraer datos de archivo de entrada. 												'
	'		2: 'Registrar los datos de archivo de entrada 											'
	'		3: 'Generar archivo XML  																'
	'		4: 'Generar archivo PDF  																'
	'		5: 'Generar Factura CFD  																'
	'																								'
	'	tipoProceso: 																				'
	'		0 : N/A																					'
	'		1 : 'Correcto	 																		'
	'		2 : 'Error	 																			'
	'		3 : 'Información	 																	'
	'***********************************************************************************************'

	Public Sub registrar_log(ByVal fecha As Date, ByVal terminal As String, ByVal ip As String, ByVal idUsuario As Long, ByVal nombreUsuario As String, ByVal tipoProceso As Integer, ByVal status As Integer, ByVal descripcion As String, ByVal resultado As String, ByVal objeto As String)
		Dim textoSQL As String
		' Codes are turned into text through these tables before saving. Codes 0 to 5 and 0 to 3
		' have text; the remaining indexes up to 10 are Nothing and reach the table as NULL
		' through textoDB. A larger code raises an index error that the catch reports.
		Dim arrTipoProceso(10) As String
		Dim arrStatus(10) As String

		arrTipoProceso(0) = "N/A"
		arrTipoProceso(1) = "Extraer datos de archivo de entrada."
		arrTipoProceso(2) = "Registrar los datos de archivo de entrada"
		arrTipoProceso(3) = "Generar archivo XML"
		arrTipoProceso(4) = "Generar archivo PDF"
		arrTipoProceso(5) = "Generar Factura CFD"

		arrStatus(0) = "N/A"
		arrStatus(1) = "Correcto"
		arrStatus(2) = "Error"
		arrStatus(3) = "Información"

		Try
			' Every text value passes through textoDB and the date through fechaTiempoDB, so blank
			' text is stored as NULL; only idUsuario goes in as a plain number.
			textoSQL = "INSERT INTO LOG  SET fecha = " & fechaTiempoDB(fecha)
			textoSQL = textoSQL & ", terminal = " & textoDB(terminal)
			textoSQL = textoSQL & ", ip = " & textoDB(ip)
			textoSQL = textoSQL & ", idUsuario = " & CStr(idUsuario)
			textoSQL = textoSQL & ", nombreUsuario = " & textoDB(nombreUsuario)
			textoSQL = textoSQL & ", tipoProceso = " & textoDB(arrTipoProceso(tipoProceso))
			textoSQL = textoSQL & ", status = " & textoDB(arrStatus(status))
			textoSQL = textoSQL & ", descripcion = " & textoDB(descripcion)
			textoSQL = textoSQL & ", resultado = " & textoDB(resultado)
			textoSQL = textoSQL & ", objeto = " & textoDB(objeto)
			ejecutarSQL(textoSQL)
		Catch ex As Exception
			errorGeneral("Error al tratar de registrar el evento en el LOG del sistema", ex)
		End Try
	End Sub

	''' <summary>
	''' Reloads matImpresoras for the current station from reglasimpresion. The station name is
	''' escaped inline and used with LIKE, so % and _ in it act as wildcards. On any error maxMat is
	''' reset to 0, which hides every row; more than 50 rules raise an index error that lands there
	''' too.
	''' </summary>
	Public Sub cargarreglasimpresion()
		Dim textoSQL As String
		Dim rstTemp As DataTable
		Dim dataRow As System.Data.DataRow

		Try
			textoSQL = "SELECT * FROM reglasimpresion WHERE estacion LIKE '" & Replace(Replace(nom_estacion, "\", "\\"), "'", "''") & "'"
			rstTemp = crearTablaDatos(textoSQL)
			maxMat = 0
			For Each dataRow In rstTemp.Rows
				maxMat = maxMat + 1
				matImpresoras(maxMat, 0) = dataRow("Id").ToString
				If IsDBNull(dataRow("serie")) Then
					matImpresoras(maxMat, 1) = ""
				Else
					matImpresoras(maxMat, 1) = dataRow("serie").ToString
				End If
				matImpresoras(maxMat, 2) = dataRow("copias").ToString
				matImpresoras(maxMat, 3) = dataRow("impresora").ToString
			Next
			rstTemp.Dispose()
			rstTemp = Nothing
		Catch ex As Exception
			maxMat = 0
			errorGeneral("Error al tratar de cargar las reglas de impresión de la estación de trabajo.", ex)
		End Try
	End Sub

	''' <summary>
	''' Derives a stored password hash: HMAC-SHA1 keyed with the upper-cased login plus a fixed
	''' suffix, computed over the password as UTF-16 bytes. The login part ignores case but the
	''' password does not. Hex writes each byte without a leading zero, so 10 gives "A" and 255
	''' gives "FF", and the text is then cut to its first 20 characters.
	''' </summary>
	Public Function cifrarContraseña(ByVal loginID As String, ByVal passwordText As String) As String
		Dim i As Integer
		Dim mac As Security.Cryptography.HMACSHA1
		Dim pacossInput As Byte()
		Dim pacossReturnValue As String = ""

		loginID = loginID & "IPC" 'clave de encriptacion
		pacossInput = (New Text.UnicodeEncoding).GetBytes(UCase(loginID))
		mac = New Security.Cryptography.HMACSHA1(pacossInput, True)
		pacossInput = mac.ComputeHash((New Text.UnicodeEncoding).GetBytes(passwordText))
		For i = 0 To pacossInput.Length - 1
			pacossReturnValue = pacossReturnValue & Hex(pacossInput(i))
		Next
		cifrarContraseña = Left(pacossReturnValue, 20)
	End Function

	''' <summary>
	''' Creates the default settings for a new station, stored under the trimmed upper-case name.
	''' Returns False without a message when any row for the station already exists or when any step
	''' fails.
	''' </summary>
	Public Function agregarEstacion(ByVal nombre As String) As Boolean
		' upload, rutaLicencia, replica,
		' modoPrueba, recordarModso,

		Dim textoSQL As String

		Try
			nombre = Trim(nombre.ToUpper)
			textoSQL = "SELECT COUNT(*) FROM valorsistemaestacion WHERE UCASE(estacion) = " _
			 & textoDB(nombre)
			If CInt(ejecutarSQLregresar(textoSQL)) > 0 Then
				agregarEstacion = False
				Exit Function
			End If
			' Escaped the same way as textoDB but without its Null case, because the name goes
			' directly into the quoted literals below.
			nombre = Replace(Replace(nombre, "\", "\\"), "'", "''")
			textoSQL = "INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'mostrarPDF','True');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'enviarCorreo','True');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'adjuntarFolio','True');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'imprimirPDF','False');"
			' Inside a MySQL literal each pair of backslashes stands for one. So 'c:\\\\' stores
			' c: followed by two backslashes, while the rutaAcrobat path below stores single
			' backslashes.
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'dir_entrada','c:\\\\');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'destino_PDF','c:\\\\');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'destino_XML','c:\\\\');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'logoEmpresa','c:\\\\logo.jpg');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'logoExtra','c:\\\\logoextra.jpg');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'mailFromDisplay',' ');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'mailFrom',' ');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'mailServer',' ');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'mailUsuario',' ');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'mailPassword',' ');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'mailPuerto','25');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'mailEspera','10');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'mailSubject','Entrega de CFDI');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'mailBody','Adjunto los archivos del Comprobante Fiscal Digital por Internet.');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'reportesTXT','c:\\\\');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'reportesPDF','c:\\\\');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'actualizarCertificados','False');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'actualizarCertificadosHora','12:00:00');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'modoPrueba','False');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'recordarModo','False');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'upload','False');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'replica','False');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'rutaAcrobat','C:\\Program Files\\Adobe\\Reader 9.0\\Reader\\AcroRd32.exe');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'mailAutenticacion','False');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'rutaLicencia','c:\\\\');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'activarRespaldos','False');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'organizaCarpetas','True');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'sucursal','1');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'logoPiePagina','c:\\\\');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'logopublicidad','c:\\\\');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'pdfRenglon1',' ');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'pdfRenglon2',' ');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'pdfRenglon3',' ');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'pdfRenglon4',' ');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'pdfRenglon5',' ');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'pdfRenglon6',' ');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'pdfRenglon7',' ');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'pdfRenglon8',' ');"
			textoSQL = textoSQL & " INSERT INTO valorsistemaestacion (estacion, nombreValor, datosValor) VALUES ('" & nombre & "', 'pdfRenglon9',' ');"
			' All the inserts go to the server as one multi-statement batch through ejecutarSQL.
			ejecutarSQL(textoSQL)
			agregarEstacion = True
		Catch ex As Exception
			agregarEstacion = False
		End Try
	End Function

	''' <summary>
	''' Reloads matRespaldos from the respaldos table ordered by tipo. PDF and XML rows keep ruta
	''' whole in column 2. Every other type splits ruta on "|" into columns 2 to 4, so "a|b|c" gives
	''' a, b and c, and missing parts give "". Any error goes to L0, which reports it and disposes
	''' the table.
	''' </summary>
	Public Sub cargarRespaldos()
		On Error GoTo L0

		Dim rstRespaldo As DataTable = crearTablaDatos("SELECT * FROM respaldos ORDER BY tipo")
		Dim respRow As System.Data.DataRow

		Dim i As Integer = 1
		For Each respRow In rstRespaldo.Rows
			If respRow("tipo").ToString = "PDF" Or respRow("tipo").ToString = "XML" Then
				matRespaldos(i, 1) = respRow("tipo").ToString
				matRespaldos(i, 2) = respRow("ruta").ToString
				i += 1
			Else
				matRespaldos(i, 1) = respRow("tipo").ToString
				matRespaldos(i, 2) = GetSubStr(respRow("ruta").ToString, "|", 1)
				matRespaldos(i, 3) = GetSubStr(respRow("ruta").ToString, "|", 2)
				matRespaldos(i, 4) = GetSubStr(respRow("ruta").ToString, "|", 3)
				i += 1
			End If
		Next

		' The blank tipo after the last row marks the end for readers of matRespaldos.
		matRespaldos(i, 1) = ""
		rstRespaldo.Dispose() : rstRespaldo = Nothing
		Exit Sub

L0:
		errorLocal("Se generó un error al recuperar las direcciones de respaldo.", Err.GetException)
		' Resume Next inside the handler keeps a failure while disposing from raising again.
		On Error Resume Next
		If Not rstRespaldo Is Nothing Then rstRespaldo.Dispose() : rstRespaldo = Nothing
	End Sub

End Module
