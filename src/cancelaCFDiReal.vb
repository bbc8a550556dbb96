' Cancels one UUID through SatCancellationService and reports the outcome as text. The constructor
' stores the sender id and password and clears cadError. Each cancelar call creates a new proxy,
' sends the single-UUID list and saves the reply in respuesta. It then passes the first output's
' status to msgError, which sets cadError, and returns that value. "HECHO" marks status "201"; any
' other status gives a Spanish message, and a thrown exception gives its message.
Imports Microsoft.Web.Services2
Imports Microsoft.Web.Services2.Security.X509

Imports JaldaRel.RServiceC


Public Class cancelaCFDiReal

    Public cancelaService As SatCancellationService
    Public respuesta() As RServiceC.Output

    Dim E_user As String
    Dim E_password As String
    ''' <summary>
    ''' Length-one array shared between calls; its slot is overwritten with the UUID each time
    ''' before sending.
    ''' </summary>
    Dim UUIDLista(0) As String
    Public cadError As String

    Public Sub New(ByVal emisor As String, ByVal contraseña As String)

        E_user = emisor
        E_password = contraseña
        UUIDLista(0) = ""
        cadError = ""
    End Sub

    Public Function cancelar(ByVal UUID As String) As String

        cancelaService = New SatCancellationService()

        Try

            UUIDLista(0) = UUID

            Dim request As New RServiceC.Input()
            request.UUIDList = UUIDLista
            request.SenderId = E_user
            request.SenderPwd = E_password

            respuesta = cancelaService.CancelaCFDISAT(request)
            ' Only element 0 is read because one UUID was sent; if the reply is empty or Nothing,
            ' this line throws and the Catch returns that exception's message instead.
            msgError(respuesta(0).Status.ToString)
            Return cadError

        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    Private Sub addSecurityToken(ByVal wsService As Microsoft.Web.Services2.WebServicesClientProtocol, ByVal username As String, ByVal password As String) 'PAC solicita (wsSecurity)
        Dim requestContext As SoapContext
        requestContext = wsService.RequestSoapContext
        requestContext.Security.Tokens.Add( _
            New Security.Tokens.UsernameToken(username, password, Security.Tokens.PasswordOption.SendPlainText))
    End Sub

    ''' <summary>
    ''' Example: status text "205" gives the message that the fiscal folio does not exist; "1" adds
    ''' a wait-and-retry hint; anything unlisted gives "Error no definido".
    ''' </summary>
    Private Sub msgError(ByVal numError As String)

        Select Case numError
            Case "201"
                cadError = "HECHO"
            Case "202"
                cadError = "El documento ha sido previamente cancelado."
            Case "203"
                cadError = "El folio fiscal no corresponde al emisor."
            Case "204"
                cadError = "El documento no es aplicable para cancelación."
            Case "205"
                cadError = "El folio fiscal no existe."
            Case "305"
                cadError = "La fecha de emisión del documento no está dentro de la vigencia del Certificado de Sello Digital del Emisor."
            Case "1"
                cadError = "Si la factura que trata de cancelar fue generada recientemente, espere unos 10 minutos y vuelva a intentar. Error en la validación del emisor."
            Case "2"
                cadError = "Error en la validación de los parámetros de entrada."
            Case Else
                cadError = "Error no definido"

        End Select

    End Sub
End Class
