''' <summary>
''' Shrinks a bitmap to fit a width or height limit, saves it as a JPEG at the given compression,
''' then reloads that file into a PictureBox so the caller sees the result after compression. The
''' scaled image is written to temp.jpg in the startup folder, which every call overwrites and which
''' is also measured for the size reported back. DetalleDestino returns the scaled width, height and
''' file length, and comes back empty with a blank PictureBox if the save throws. The pixel size
''' reported is the one before any rotation.
''' </summary>
Public Class clsObtenerResultado

    Public Function OptimizarImagen(ByVal SourceToImage As Bitmap, ByVal Compresion As Integer, Ancho As Integer, Alto As Integer, Rotar As Boolean, ByRef DetalleDestino As String) As PictureBox
        Dim pImage As New PictureBox
        Dim AnchoLimite As Boolean = True
        Dim AltoLimite As Boolean = False

        ' Portrait sources are limited by height instead of width.
        If SourceToImage.Height > SourceToImage.Width Then ' Ver si es "Vertical"
            AnchoLimite = False
            AltoLimite = True
        End If

        ' A source narrower than Ancho is never scaled by width, and only a height above Alto can
        ' still shrink it.
        If SourceToImage.Width < Ancho Then
            AnchoLimite = False
            If SourceToImage.Height > Alto Then AltoLimite = True
        End If

        ' For example, 4000x3000 with limits 800x600 gives 800/4000 = 0.2, so 800x600. A portrait
        ' 3000x4000 gives 600/4000 = 0.15, so 450x600. If neither flag is set, the factor stays 1
        ' and the image is never enlarged.
        Dim factor As Single = 1
        If SourceToImage.Width > 0 Then
            If AnchoLimite Then factor = Ancho / SourceToImage.Width
        End If
        If SourceToImage.Height > 0 Then
            If AltoLimite Then factor = Alto / SourceToImage.Height
        End If
        'devuelve imagen
        Dim DestinationImage As New Bitmap(CInt(SourceToImage.Width * factor), CInt(SourceToImage.Height * factor))
        Dim oGraphic As Graphics = Graphics.FromImage(DestinationImage)
        oGraphic.DrawImage(SourceToImage, 0, 0, DestinationImage.Width, DestinationImage.Height)
        Try
            ImageManipulation.SaveJPGWithCompressionSetting(DestinationImage, Application.StartupPath & "\temp.jpg", Compresion)
        Catch err As Exception
            MessageBox.Show(err.Message, " Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            oGraphic.Dispose()
            DestinationImage.Dispose()
            DetalleDestino = ""
            Return pImage
        End Try

        pImage.SizeMode = PictureBoxSizeMode.CenterImage

        'Imagen optimizada
        Dim imagen As New Bitmap(IO.Path.Combine(Application.StartupPath, "temp.jpg"))

        ' Copying into a separate bitmap lets imagen be disposed, so temp.jpg is not held open and
        ' the next call can overwrite it.
        Dim imageRevisada As New Bitmap(imagen.Width, imagen.Height)

        Dim graphic As Graphics = Graphics.FromImage(imageRevisada)

        graphic.DrawImage(imagen, 0, 0, imageRevisada.Width, imageRevisada.Height)

        If Rotar Then ' Rotar 270
            imageRevisada.RotateFlip(RotateFlipType.Rotate270FlipNone)
        End If
        pImage.Image = imageRevisada
        graphic.Dispose()
        imagen.Dispose()

        Dim ArchivoRedimensionada As New System.IO.FileInfo(Application.StartupPath & "\temp.jpg")

        DetalleDestino = ""
        DetalleDestino = "Ancho=" & DestinationImage.Width & " px"
        DetalleDestino += " - Alto=" & DestinationImage.Height & " px"
        DetalleDestino += vbNewLine & "(" & ArchivoRedimensionada.Length & " bytes)"
        oGraphic.Dispose()
        DestinationImage.Dispose()
        Return pImage

    End Function

End Class
