' Stand-in for the MessagingToolkit QR code encoder (namespace MessagingToolkit.QRCode.Codec), which can't be had here.
' It hands the work on to the QRCoder package: Encode draws the text as a QR code bitmap with error
' correction level M and 4 pixels a module.
Imports QRCoder

Namespace MessagingToolkit.QRCode.Codec

    Public Class QRCodeEncoder

        ''' <summary>Draws content as a QR code. The Bitmap belongs to the caller.</summary>
        Public Function Encode(ByVal content As String) As System.Drawing.Bitmap
            Using generator As New QRCodeGenerator()
                Using data As QRCodeData = generator.CreateQrCode(content, QRCodeGenerator.ECCLevel.M)
                    Using code As New Global.QRCoder.QRCode(data)
                        Return code.GetGraphic(4)
                    End Using
                End Using
            End Using
        End Function
    End Class

End Namespace
