Imports System.Drawing.Imaging

''' <summary>
''' Manejo de imágenes del control de productos.
''' </summary>
Public Class ImageManipulation

    ''' <summary>
    ''' Graba la imagen como JPG en Ruta con la calidad Compresion (0 a 100).
    ''' </summary>
    Public Shared Sub SaveJPGWithCompressionSetting(Imagen As Image, Ruta As String, Compresion As Long)
        Dim Parametros As New EncoderParameters(1)
        Parametros.Param(0) = New EncoderParameter(Encoder.Quality, Compresion)
        Using Archivo As New IO.FileStream(Ruta, IO.FileMode.Create)
            Imagen.Save(Archivo, ImageCodecInfo.GetImageEncoders().First(Function(c) c.FormatID = ImageFormat.Jpeg.Guid), Parametros)
        End Using
    End Sub
End Class
