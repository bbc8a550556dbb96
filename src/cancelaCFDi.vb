' Sends a cancellation request for one UUID to SatCancellationService, using a sender id and
' password fixed at construction. Each cancelar call creates a new service proxy, writes the UUID
' into a one-slot list shared across calls, and keeps the service's output array in respuesta for
' the caller to read. The returned string only tells whether the call completed: "HECHO" on any
' reply, or else the exception message.
Imports Microsoft.Web.Services2
Imports Microsoft.Web.Services2.Security.X509

Imports JaldaRel.ReferenceCancelacionPre


Public Class cancelaCFDi

    Public cancelaService As SatCancellationService
    Public respuesta() As ReferenceCancelacionPre.Output

    Dim E_user As String
    Dim E_password As String
    ''' <summary>
    ''' Array of length one (upper bound 0); each cancelar call overwrites its only slot, so a
    ''' request always carries exactly one UUID.
    ''' </summary>
    Dim UUIDLista(0) As String
    Public cadError As String

    Public Sub New(ByVal emisor As String, ByVal contraseña As String)

        Me.E_user = emisor
        Me.E_password = contraseña
        Me.UUIDLista(0) = ""

    End Sub

    Public Function cancelar(ByVal UUID As String) As String

        cancelaService = New SatCancellationService()

        Try

            UUIDLista(0) = UUID

            Dim request As New ReferenceCancelacionPre.Input()
            request.SenderId = E_user
            request.SenderPwd = E_password
            request.UUIDList = UUIDLista

            ' No reply status is inspected here, so "HECHO" only means the call returned; per-UUID
            ' results must be read from respuesta.
            respuesta = cancelaService.CancelaCFDISAT(request)
            Return "HECHO"

        Catch ex As Exception
            ' Proxy, transport and service faults all end here, and their message text takes the
            ' place of "HECHO".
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
    ''' Maps a status code text to a Spanish message in cadError; any unlisted text, such as "999",
    ''' gives "Error no definido".
    ''' </summary>
    Private Sub msgError(ByVal numError As String)

        Select Case numError
            Case "201"
                cadError = "El documento ha sido cancelado."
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
                cadError = "Error en la validación del emisor."
            Case "2"
                cadError = "Error en la validación de los parámetros de entrada."
            Case Else
                cadError = "Error no definido"

        End Select

    End Sub
End Class
