' Cancels one UUID through SatCancellationService and turns the reply's first status into a
' readable result. The constructor stores the credentials and clears cadError. cancelar and
' cancelar2012 run the same steps: build a new proxy, fill the one-slot UUID list and send it.
' They keep the output array in respuesta, pass respuesta(0).Status as text to msgError, and
' return the cadError it sets. Success therefore comes back as "HECHO" (status "201"), and
' failures come back as a Spanish message or an exception text.
Imports Microsoft.Web.Services2
Imports Microsoft.Web.Services2.Security.X509

Imports JaldaRel.RServiceC


Public Class cancelaCFDi2012

    Public cancelaService As SatCancellationService
    Public respuesta() As RServiceC.Output

    Dim E_user As String
    Dim E_password As String
    ''' <summary>
    ''' One-element array reused by every call, so each request holds a single UUID, the last one
    ''' passed in.
    ''' </summary>
    Dim UUIDLista(0) As String
    Public cadError As String


    ''' <summary>
    ''' Same steps as cancelar; either may be called, and both overwrite respuesta and cadError.
    ''' </summary>
    Public Function cancelar2012(ByVal UUID As String) As String

        cancelaService = New SatCancellationService()

        Try

            UUIDLista(0) = UUID

            Dim request As New RServiceC.Input()
            request.UUIDList = UUIDLista
            request.SenderId = E_user
            request.SenderPwd = E_password

            respuesta = cancelaService.CancelaCFDISAT(request)
            ' Only the first output is read, which matches the single UUID sent; an empty or
            ' Nothing reply makes this index throw, and the Catch returns that exception's
            ' message.
            msgError(respuesta(0).Status.ToString)
            Return cadError

        Catch ex As Exception
            Return ex.Message
        End Try

    End Function


    Public Sub New(ByVal emisor As String, ByVal contraseña As String)

        E_user = emisor
        E_password = contraseña
        UUIDLista(0) = ""
        cadError = ""
    End Sub

    ''' <summary>
    ''' Example: a reply whose first status text is "202" sets cadError to the already-cancelled
    ''' message, and that string is returned.
    ''' </summary>
    Public Function cancelar(ByVal UUID As String) As String

        cancelaService = New SatCancellationService()

        Try

            UUIDLista(0) = UUID

            Dim request As New RServiceC.Input()
            request.UUIDList = UUIDLista
            request.SenderId = E_user
            request.SenderPwd = E_password

            respuesta = cancelaService.CancelaCFDISAT(request)
            ' Every branch of msgError assigns cadError, so the value returned is never left over
            ' from an earlier call.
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
    ''' "201" is translated to "HECHO" so success reads the same as in the stamping classes. Code
    ''' "1" adds advice to wait and retry for recently issued invoices. Unlisted codes give "Error
    ''' no definido".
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
