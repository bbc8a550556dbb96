' Stands in for ThoughtWorks.QRCode.Codec.QRCodeEncoder (ThoughtWorks QRCode for .NET), which is
' not to be had here. Only the members QRcode.generar (clases_cfd.vb) calls; the encoding itself
' is done by the package QRCoder, and the picture comes back as the System.Drawing bitmap the
' PDF layouts place.
Namespace Global.ThoughtWorks.QRCode.Codec

    Public Class QRCodeEncoder

        Public Enum ENCODE_MODE
            [BYTE]
        End Enum

        Public Enum ERROR_CORRECTION
            L
        End Enum

        Public QRCodeEncodeMode As ENCODE_MODE
        Public QRCodeScale As Integer = 4
        Public QRCodeVersion As Integer = 7
        Public QRCodeErrorCorrect As ERROR_CORRECTION

        ' One square of QRCodeScale pixels for each module, no quiet zone; a fixed QRCodeVersion
        ' that the text does not fit throws, as the original does.
        Public Function Encode(ByVal content As String) As Bitmap
            Dim generador As New Global.QRCoder.QRCodeGenerator
            Dim datos As Global.QRCoder.QRCodeData = generador.CreateQrCode(content, Global.QRCoder.QRCodeGenerator.ECCLevel.L, False, False, Global.QRCoder.QRCodeGenerator.EciMode.Default, QRCodeVersion)
            Return New Global.QRCoder.QRCode(datos).GetGraphic(QRCodeScale, Color.Black, Color.White, False)
        End Function

    End Class

End Namespace
