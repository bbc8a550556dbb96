' Stands in for Microsoft.Web.Services2 (WSE 2.0), which is not to be had here: only what the stamping
' wrappers use. The proxy sends its request with a wsse:Security header that carries the UsernameToken.
Imports System.Web.Services.Protocols
Imports System.Xml

Namespace Global.Microsoft.Web.Services2

    ''' <summary>
    ''' SOAP client whose requests carry the security tokens of RequestSoapContext.
    ''' </summary>
    Public Class WebServicesClientProtocol
        Inherits SoapHttpClientProtocol

        Public ReadOnly Property RequestSoapContext As New SoapContext

        Protected Overrides Function GetWriterForMessage(ByVal message As SoapClientMessage, ByVal bufferSize As Integer) As XmlWriter
            If RequestSoapContext.Security.Tokens.Count > 0 Then
                message.Headers.Add(New SoapUnknownHeader With {.Element = RequestSoapContext.Security.Encabezado})
            End If
            Return MyBase.GetWriterForMessage(message, bufferSize)
        End Function

    End Class

    Public Class SoapContext
        Public ReadOnly Property Security As New Global.Microsoft.Web.Services2.Security.Security
    End Class

End Namespace

Namespace Global.Microsoft.Web.Services2.Security

    Public Class Security

        Public Const wsse As String = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd"
        Public Const wsu As String = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-utility-1.0.xsd"

        Public ReadOnly Property Tokens As New Collections.ObjectModel.Collection(Of Global.Microsoft.Web.Services2.Security.Tokens.UsernameToken)

        ''' <summary>
        ''' The wsse:Security header element (mustUnderstand), one wsse:UsernameToken per token.
        ''' </summary>
        Friend Function Encabezado() As XmlElement
            Dim doc As New XmlDocument
            Dim seguridad = doc.CreateElement("wsse", "Security", wsse)
            seguridad.SetAttribute("mustUnderstand", "http://schemas.xmlsoap.org/soap/envelope/", "1")
            For Each token In Tokens
                Dim usuario = seguridad.AppendChild(doc.CreateElement("wsse", "UsernameToken", wsse))
                usuario.AppendChild(doc.CreateElement("wsse", "Username", wsse)).InnerText = token.Username
                Dim clave = CType(usuario.AppendChild(doc.CreateElement("wsse", "Password", wsse)), XmlElement)
                clave.SetAttribute("Type", "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-username-token-profile-1.0#PasswordText")
                clave.InnerText = token.Password
                Dim nonce(15) As Byte
                Dim azar As New System.Security.Cryptography.RNGCryptoServiceProvider
                azar.GetBytes(nonce)
                usuario.AppendChild(doc.CreateElement("wsse", "Nonce", wsse)).InnerText = Convert.ToBase64String(nonce)
                usuario.AppendChild(doc.CreateElement("wsu", "Created", wsu)).InnerText = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ssZ")
            Next
            Return seguridad
        End Function

    End Class

End Namespace

Namespace Global.Microsoft.Web.Services2.Security.Tokens

    Public Enum PasswordOption
        SendPlainText = 2
    End Enum

    Public Class UsernameToken

        Public ReadOnly Property Username As String
        Public ReadOnly Property Password As String

        ''' <summary>
        ''' Only SendPlainText is offered: the password goes out as written.
        ''' </summary>
        Public Sub New(ByVal username As String, ByVal password As String, ByVal passwordOption As PasswordOption)
            ' passwordOption is ignored in this stub and the password is always sent as plain
            ' text, unlike WSE 2.0, where PasswordOption.SendHashed sends a digest of the password
            ' instead of the password itself.
            Me.Username = username
            Me.Password = password
        End Sub

    End Class

End Namespace
