' Encodes the issuer and receiver identifiers, the total and the UUID of an invoice as a
' query-style string in a QR image and saves that image to disk. GenerarQR sets up the encoder
' from the class fields, builds the text and encodes it into the shared imgQR field. It then calls
' GuardarQR, which reads that field, so the save only works after encoding. Errors come back
' through the ByRef CodError and MsgError arguments, and a Finally block releases the image
' whether or not a step fails.
Imports System.Windows.Forms
Imports System.Drawing

Imports ThoughtWorks.QRCode.Codec

Public Class clsGeneraLeeCodigoQR
    Dim colorFondoQR As Integer = Color.FromArgb(255, 255, 255, 255).ToArgb
    Dim colorQR As Integer = Color.FromArgb(255, 0, 0, 0).ToArgb
    Dim txtTextoQR As String = ""
    Dim txtEscalaPixel As String = "4"
    Dim lsNivelCorreccion As String = "3"
    Dim opForzarUTF As Boolean = True
    Dim imgQR As System.Drawing.Image = Nothing
    Const fdi_jpg As Integer = 0
    Const fdi_bmp As Integer = 1
    Const fdi_gif As Integer = 2
    Const fdi_png As Integer = 3
    Dim FormatoDeImagen = fdi_jpg


 Public Sub GenerarQR(ByVal Ruta As String,
                      ByVal Archivo As String,
                      ByVal rfcEmisor As String,
                      ByVal rfcReceptor As String,
                      ByVal total As Decimal,
                      ByVal UUID As String,
                      Optional ByRef CodError As String = "",
                      Optional ByRef MsgError As String = "")

 
        Dim QRCoder As New ThoughtWorks.QRCode.Codec.QRCodeEncoder

        QRCoder.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE
        QRCoder.QRCodeScale = Integer.Parse(txtEscalaPixel)
        ' Only "0" to "3" select a level. Other values keep the encoder default, and the field's
        ' "3" gives H.
        Select Case lsNivelCorreccion
            Case "0"
                QRCoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.L
            Case "1"
                QRCoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.M
            Case "2"
                QRCoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.Q
            Case "3"
                QRCoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.H
        End Select

        QRCoder.QRCodeVersion = 0
        QRCoder.QRCodeBackgroundColor = Color.FromArgb(colorFondoQR)
        QRCoder.QRCodeForegroundColor = Color.FromArgb(colorQR)

        ' The text is assigned, not appended, so each call starts fresh. For example, rfcEmisor
        ' "E1", rfcReceptor "R1", total 15.5 and UUID "U1" give "?re=E1&rr=R1&tt=15.500000&id=U1".
        txtTextoQR = "?re="
        txtTextoQR &= rfcEmisor.Trim
        txtTextoQR &= "&rr="
        txtTextoQR &= rfcReceptor.Trim
        txtTextoQR &= "&tt="
        txtTextoQR &= Format(total, "#########0.000000")
        txtTextoQR &= "&id="
        txtTextoQR &= UUID.Trim

      Try
            If opForzarUTF Then
                imgQR = QRCoder.Encode(txtTextoQR, System.Text.Encoding.UTF8)
            Else
                imgQR = QRCoder.Encode(txtTextoQR)
            End If

            ' Save errors are caught inside GuardarQR and returned in CodError and MsgError, so
            ' they never reach the Catch below.
            GuardarQR(IO.Path.Combine(Ruta, Archivo), CodError, MsgError)

        Catch ex As Exception
            CodError = "ERR.GENCODQR"
            MsgError = ex.Message
        Finally
            ' imgQR is Nothing when Encode threw before assigning it, because the field is reset
            ' to Nothing after every call. The check keeps Dispose from running on Nothing.
            If imgQR IsNot Nothing Then
                imgQR.Dispose()
                imgQR = Nothing
            End If
        End Try

    End Sub

    Private Sub GuardarQR(ByVal Archivo As String,
                          Optional ByRef CodError As String = "",
                          Optional ByRef MsgError As String = "")
        Try
            ' libgdiplus no lee "\" como separador, y la carpeta que da el selector de carpetas termina en "\".
            Archivo = Archivo.Replace("\"c, IO.Path.DirectorySeparatorChar)
            ' With FormatoDeImagen at fdi_jpg, the image is saved as JPEG regardless of the
            ' extension in Archivo.
            Select Case FormatoDeImagen
                Case fdi_jpg
                    imgQR.Save(Archivo, System.Drawing.Imaging.ImageFormat.Jpeg)
                Case fdi_bmp
                    imgQR.Save(Archivo, System.Drawing.Imaging.ImageFormat.Bmp)
                Case fdi_gif
                    imgQR.Save(Archivo, System.Drawing.Imaging.ImageFormat.Gif)
                Case fdi_png
                    imgQR.Save(Archivo, System.Drawing.Imaging.ImageFormat.Png)
            End Select
        Catch ex As Exception
            CodError = "ERR.GENCODQR"
            MsgError = ex.Message
        End Try

    End Sub

End Class
