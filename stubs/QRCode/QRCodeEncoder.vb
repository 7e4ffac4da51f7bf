' Hand-on to the NuGet package QRCoder: the QR encoder that clsFactura (clsGeneraCodigoQR33, clsGeneraLeeCodigoQR) calls to draw the invoice's QR code.
Imports System.Drawing
Imports System.Text
Imports QRCoder

Namespace ThoughtWorks.QRCode.Codec

    ''' <summary>
    ''' Set the mode, scale, correction level, version and colours, then Encode the text into a bitmap.
    ''' </summary>
    Public Class QRCodeEncoder

        Public Enum ENCODE_MODE
            [BYTE]
        End Enum

        Public Enum ERROR_CORRECTION
            L
            M
            Q
            H
        End Enum

        ''' <summary>QRCoder picks the mode from the text; the callers' text always needs BYTE.</summary>
        Public Property QRCodeEncodeMode As ENCODE_MODE = ENCODE_MODE.[BYTE]
        ''' <summary>Pixels per module.</summary>
        Public Property QRCodeScale As Integer = 4
        Public Property QRCodeErrorCorrect As ERROR_CORRECTION = ERROR_CORRECTION.M
        ''' <summary>0 takes the smallest version that holds the text.</summary>
        Public Property QRCodeVersion As Integer = 0
        Public Property QRCodeBackgroundColor As Color = Color.White
        Public Property QRCodeForegroundColor As Color = Color.Black

        Public Function Encode(ByVal content As String) As Bitmap
            Return Dibujar(content, False)
        End Function

        Public Function Encode(ByVal content As String, ByVal encoding As Encoding) As Bitmap
            Return Dibujar(content, TypeOf encoding Is UTF8Encoding)
        End Function

        Private Function Dibujar(ByVal content As String, ByVal forzarUTF8 As Boolean) As Bitmap
            Dim nivel As QRCodeGenerator.ECCLevel
            Select Case QRCodeErrorCorrect
                Case ERROR_CORRECTION.L : nivel = QRCodeGenerator.ECCLevel.L
                Case ERROR_CORRECTION.Q : nivel = QRCodeGenerator.ECCLevel.Q
                Case ERROR_CORRECTION.H : nivel = QRCodeGenerator.ECCLevel.H
                Case Else : nivel = QRCodeGenerator.ECCLevel.M
            End Select
            Dim version As Integer = If(QRCodeVersion > 0, QRCodeVersion, -1)
            Using generador As New QRCodeGenerator()
                Using datos As QRCodeData = generador.CreateQrCode(content, nivel, forzarUTF8, False, QRCodeGenerator.EciMode.Default, version)
                    Using codigo As New QRCoder.QRCode(datos)
                        Return codigo.GetGraphic(Math.Max(1, QRCodeScale), QRCodeForegroundColor, QRCodeBackgroundColor, True)
                    End Using
                End Using
            End Using
        End Function

    End Class

End Namespace
