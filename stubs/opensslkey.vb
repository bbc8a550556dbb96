' Stands in for JavaScience.opensslkey (opensslkey.cs), which is not to be had here: only the member
' the callers use. BouncyCastle.Cryptography does the real work.
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Security.Cryptography
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Security

Namespace Global.JavaScience

    Public Class opensslkey

        ''' <summary>
        ''' Decrypts a password-protected PKCS#8 key (DER, as the SAT hands out its .key files) into an
        ''' RSA key to sign with. Returns Nothing when the password or the key is wrong.
        ''' </summary>
        Public Shared Function DecodeEncryptedPrivateKeyInfo(ByVal encpkcs8 As Byte(), ByVal secpswd As SecureString) As RSACryptoServiceProvider
            Dim bstr As IntPtr = Marshal.SecureStringToBSTR(secpswd)
            Try
                Dim llave = CType(PrivateKeyFactory.DecryptKey(Marshal.PtrToStringBSTR(bstr).ToCharArray, encpkcs8), RsaPrivateCrtKeyParameters)
                Dim rsa As New RSACryptoServiceProvider
                rsa.ImportParameters(DotNetUtilities.ToRSAParameters(llave))
                Return rsa
            Catch ex As Exception
                Return Nothing
            Finally
                Marshal.ZeroFreeBSTR(bstr)
            End Try
        End Function

    End Class

End Namespace
