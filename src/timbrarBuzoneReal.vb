' Sends an XML document to TimbradoCFDService for stamping, with the comment, connector, file
' type, return flag and credentials all fixed at construction. Each timbrar call creates a new
' proxy and fills a TimbradoRequest with those settings, the given XML and a batch title. It
' attaches a username token from the stored credentials and calls the service. The reply is stored
' in response, and the method returns "HECHO" when the call completes or the exception message
' when it does not.
Imports System.Xml
Imports Microsoft.Web.Services2
Imports Microsoft.Web.Services2.Security.X509

Imports JaldaRel.RService


Public Class timbrarBuzoneReal

    Public emisorService As RService.TimbradoCFDService
    Dim T_comentario As String
    Dim T_RFCconector As String
    Dim T_filetype As String
    Dim T_regresatimbre As Integer
    Dim E_user As String
    Dim E_password As String
    Public cadError As String
    Public response As RService.TimbradoResponse


    Public Sub New( _
            ByVal comentario As String, _
            ByVal RFCconector As String, _
            ByVal filetype As String, _
            ByVal regresatimbre As Integer, _
            ByVal Emisor_user As String, _
            ByVal Emisor_password As String)

        T_comentario = comentario
        T_RFCconector = RFCconector
        T_filetype = filetype
        T_regresatimbre = regresatimbre
        E_user = Emisor_user
        E_password = Emisor_password
        cadError = ""
    End Sub

    ''' <summary>
    ''' T_lote becomes titulo on the request; XMLcfd is forwarded as is, without parsing.
    ''' </summary>
    Public Function timbrar(ByVal XMLcfd As String, ByVal T_lote As String) As String

        emisorService = New RService.TimbradoCFDService()

        Try

            Dim request As New RService.TimbradoRequest()
            request.comentario = T_comentario
            request.conector = T_RFCconector
            request.fileType = T_filetype  'XML,TXT,PDF,HTML
            request.returnCFDTimbrado = T_regresatimbre  '0 no regresa / 1 regresa
            request.titulo = T_lote
            request.xmlCFD = XMLcfd

            ' The token must be added to this new proxy before timbradoCFD runs, because it
            ' travels in that proxy's request context; each call therefore sends exactly one
            ' token.
            addSecurityToken(emisorService, E_user, E_password) 'PAC solicita (wsSecurity)
            response = emisorService.timbradoCFD(request) '**executa timbre
            ' Signals only that the call returned without an exception; the service's stamping
            ' result stays in response for the caller.
            Return "HECHO"

        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Adds a UsernameToken to the proxy's outgoing SOAP security header, with the password option
    ''' set to SendPlainText.
    ''' </summary>
    Private Sub addSecurityToken(ByVal wsService As Microsoft.Web.Services2.WebServicesClientProtocol, ByVal username As String, ByVal password As String) 'PAC solicita (wsSecurity)
        Dim requestContext As SoapContext
        requestContext = wsService.RequestSoapContext
        requestContext.Security.Tokens.Add( _
            New Security.Tokens.UsernameToken(username, password, Security.Tokens.PasswordOption.SendPlainText))
    End Sub

    ''' <summary>
    ''' Sets cadError to a Spanish message for codes "301", "302" or "303"; any other text,
    ''' including an empty one, gives "Error no definido".
    ''' </summary>
    Private Sub msgError(ByVal numError As String)

        Select Case numError
            Case "301"
                cadError = "El CFDI no cumple la estructura XML correspondiente"
            Case "302"
                cadError = "El sello del CFDI es inválido"
            Case "303"
                cadError = "El RFC del emisor no corresponde con el RFC del Certificado de Sello Digital"
            Case Else
                cadError = "Error no definido"

        End Select

    End Sub
End Class
