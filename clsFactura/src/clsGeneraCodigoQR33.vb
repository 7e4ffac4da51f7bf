' Builds a verification URL for an invoice from the issuer and receiver identifiers, the total,
' the UUID and the last eight characters of the seal. It encodes that URL as a QR image with the
' ThoughtWorks encoder and writes the image to disk. GenerarQR configures the encoder from the
' class fields, composes the text and stores the encoded image in the shared imgQR field. It then
' calls GuardarQR, which reads imgQR, so saving only works after encoding. Failures come back
' through the ByRef CodError and MsgError arguments instead of as exceptions.
Imports System.Windows.Forms
Imports System.Drawing

Imports ThoughtWorks.QRCode.Codec

Public Class clsGeneraCodigoQR33
    ''' <summary>
    ''' Colors are kept as ARGB integers and turned back into Color values when the encoder is set
    ''' up: opaque white for the background and opaque black for the modules.
    ''' </summary>
    Dim colorFondoQR As Integer = Color.FromArgb(255, 255, 255, 255).ToArgb
    Dim colorQR As Integer = Color.FromArgb(255, 0, 0, 0).ToArgb
    ''' <summary>
    ''' This is the base URL. GenerarQR appends the query string to this field with &amp;=, so after
    ''' a call the field holds the full encoded text.
    ''' </summary>
    Dim txtTextoQR As String = "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx"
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
                      ByVal Sello As String,
                      Optional ByRef CodError As String = "",
                      Optional ByRef MsgError As String = "")

 
        Dim QRCoder As New ThoughtWorks.QRCode.Codec.QRCodeEncoder

        QRCoder.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE
        ' Each QR module is drawn as a square of this many pixels, 4 here.
        QRCoder.QRCodeScale = Integer.Parse(txtEscalaPixel)
        ' Only "0" to "3" map to a level (L, M, Q or H). Any other value leaves the encoder's own
        ' default. The field holds "3", so H is used.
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

        txtTextoQR &= "?id="
        txtTextoQR &= UUID.Trim
        txtTextoQR &= "&re="
        txtTextoQR &= rfcEmisor.Trim
        txtTextoQR &= "&rr="
        txtTextoQR &= rfcReceptor.Trim
        txtTextoQR &= "&tt="
        ' The total has six decimals and no thousands separator. For example, 1234.5 becomes
        ' "1234.500000" and 0 becomes "0.000000".
        txtTextoQR &= Format(total, "#########0.000000")
        txtTextoQR &= "&fe="
        ' With a trimmed length of 100 this takes characters 93 to 100; the seal needs at least 8
        ' characters after trimming, or Substring gets a start below 0.
        txtTextoQR &= Sello.Trim.Substring(Sello.Trim.Length - 8, 8)

      Try
            If opForzarUTF Then
                ' UTF-8 is passed so that the byte-mode payload uses that encoding for any
                ' non-ASCII characters.
                imgQR = QRCoder.Encode(txtTextoQR, System.Text.Encoding.UTF8)
            Else
                imgQR = QRCoder.Encode(txtTextoQR)
            End If

            ' GuardarQR catches its own exceptions and fills CodError and MsgError, so a failed
            ' save does not reach the Catch below and the image is still disposed.
            GuardarQR(IO.Path.Combine(Ruta, Archivo), CodError, MsgError)
            imgQR.Dispose()
            imgQR = Nothing

        Catch ex As Exception
            CodError = "ERR.GENCODQR"
            MsgError = ex.Message
        End Try

    End Sub

    Private Sub GuardarQR(ByVal Archivo As String,
                          Optional ByRef CodError As String = "",
                          Optional ByRef MsgError As String = "")
        Try
            ' libgdiplus no lee "\" como separador, y la carpeta que da el selector de carpetas termina en "\".
            Archivo = Archivo.Replace("\"c, IO.Path.DirectorySeparatorChar)
            ' FormatoDeImagen is fdi_jpg, so the file is written as JPEG whatever extension
            ' Archivo carries. If the field held any value without a Case, nothing would be saved
            ' and no error would be set.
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
