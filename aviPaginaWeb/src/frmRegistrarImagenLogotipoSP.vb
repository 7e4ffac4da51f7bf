' Publishes a locally chosen logo image to the website's FTP images folder under the fixed name
' logotipo.jpg, and shows a progress form while it runs. The caller sets the write-only properties
' and then calls GrabarProcesoRegistro, which shows the form and starts the BackgroundWorker.
' DoWork runs GrabarLogotipoSP, which works in four steps: it deletes the remote logotipo.jpg,
' renames the local file to logotipo.jpg in its own folder, uploads it, and removes it from disk.
' The progress and completion handlers fill the bar, report an uncaught error and hide the form.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO

Public Class frmRegistrarImagenLogotipoSP

#Region "Propiedades"
    ''' <summary>
    ''' The background work reads these fields, which are filled only through the write-only
    ''' properties below, so set all of them before GrabarProcesoRegistro; an unset port, folder or
    ''' password makes the Trim calls throw.
    ''' </summary>
    Dim pBaseDeDatos As String = Nothing
    Dim pServidor As String = Nothing
    ''' <summary>
    ''' Holds the full local path of the chosen image; it is untyped and cast to String in
    ''' GrabarLogotipoSP.
    ''' </summary>
    Dim pLogotipo = Nothing
    Dim pCarpetaImagesWeb As String = Nothing
    Dim pPuertoFTPWeb As String = Nothing
    Dim pUsuarioFTPWeb As String = Nothing
    Dim pPasswordFTPWeb As String = Nothing
    Dim pRutaDeImagenesWebLocales As String = Nothing
    Dim directories = Nothing

    Public WriteOnly Property BaseDeDatos As String
        Set(value As String)
            pBaseDeDatos = value
        End Set
    End Property
    Public WriteOnly Property Servidor As String
        Set(value As String)
            pServidor = value
        End Set
    End Property
    Public WriteOnly Property Logotipo
        Set(value)
            pLogotipo = value
        End Set
    End Property
    Public WriteOnly Property CarpetaImagesWeb As String
        Set(value As String)
            pCarpetaImagesWeb = value
        End Set
    End Property
    Public WriteOnly Property PuertoFTPWeb As String
        Set(value As String)
            pPuertoFTPWeb = value
        End Set
    End Property
    Public WriteOnly Property UsuarioFTPWeb As String
        Set(value As String)
            pUsuarioFTPWeb = value
        End Set
    End Property
    Public WriteOnly Property PasswordFTPWeb As String
        Set(value As String)
            pPasswordFTPWeb = value
        End Set
    End Property
    Public WriteOnly Property RutaDeImagenesWebLocales As String
        Set(value As String)
            pRutaDeImagenesWebLocales = value
        End Set
    End Property

    ''' <summary>
    ''' Servidor FTP de la página: el ajuste ServidorFTPWeb del programa o, si no lo tiene, ftp.servidorweb.example.
    ''' </summary>
    Private ReadOnly Property ServidorFTPWeb As String
        Get
            Return If(System.Configuration.ConfigurationManager.AppSettings("ServidorFTPWeb"), "ftp.servidorweb.example")
        End Get
    End Property

#End Region

#Region "Registrar Imagen"

    Public Sub GrabarProcesoRegistro()
        '==================================================================================================================
        'Rutina: GrabarProcesoRegistro
        '
        '        Entrada:  ninguna
        '        Salida:   ninguna
        '        Proposito: Ejecutar el proceso de registro de producto en segundo plano
        '
        '==================================================================================================================
        ProgressBar.Minimum = 0
        ProgressBar.Maximum = 100
        Me.Show()
        ' RunWorkerAsync returns at once and the work runs on a pool thread; calling this again
        ' while the worker is still busy throws InvalidOperationException.
        GrabarSegundoPlano.RunWorkerAsync()
    End Sub

    Private Sub GrabarSegundoPlano_DoWork(sender As Object, e As DoWorkEventArgs) Handles GrabarSegundoPlano.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        ' GrabarLogotipoSP returns -1 when the logo was published and 0 when the copy or the
        ' upload failed; exceptions it doesn't catch end up in e.Error for RunWorkerCompleted.
        e.Result = GrabarLogotipoSP(pBaseDeDatos, pServidor, pLogotipo, worker, e)
    End Sub

    Private Function GrabarLogotipoSP(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Logotipo As Object, ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Long
        Dim Resultado As Long = 0
        Dim RegAp As SqlClient.SqlDataReader = Nothing
        Dim Provisional As Integer = 1
        Dim NombreImagen As String = Nothing

        NombreImagen = "logotipo.jpg"

        ' Any failure here, such as the remote file not existing yet, is only printed to the debug
        ' output, and the process carries on to the upload.
        Try
            Dim FWRequest As Net.FtpWebRequest = CreateFTPWebRequest(pCarpetaImagesWeb, NombreImagen, System.Net.WebRequestMethods.Ftp.DeleteFile)
            Dim response As Net.FtpWebResponse = FWRequest.GetResponse
            response.Close()
            response = Nothing
        Catch ex As Exception
            Debug.Print(ex.Message, "Error al borrar")
        End Try

        Dim ArchivoNombrecorto As String = Nothing
        Dim ArchivoNombreLargo As String = Nothing
        Dim ArchivoNombreIMG As String = Nothing
        Dim ArchivoNombreCode As String = Nothing

        ArchivoNombreLargo = CType(pLogotipo, String)
        ' The short name is the text after the last backslash, and the target path swaps it for
        ' logotipo.jpg: C:\fotos\marca.png gives marca.png and C:\fotos\logotipo.jpg. A path
        ' without a backslash makes Replace get an empty search value, which throws; a null path
        ' also throws here, outside any Try.
        ArchivoNombrecorto = ArchivoNombreLargo.Replace(ArchivoNombreLargo.Substring(0, ArchivoNombreLargo.LastIndexOf("\") + 1), "")
        ArchivoNombreIMG = ArchivoNombreLargo.Replace(ArchivoNombrecorto.Trim, "logotipo.jpg")

        ' If the chosen file is already logotipo.jpg, nothing is copied and it is uploaded as it
        ' is.
        If Not String.Equals(ArchivoNombreLargo, ArchivoNombreIMG, StringComparison.OrdinalIgnoreCase) Then
            Try
                ' This overwrites any earlier logotipo.jpg and then deletes the original, so on
                ' success the image exists only under the new name.
                File.Copy(ArchivoNombreLargo, ArchivoNombreIMG, True)
                File.Delete(ArchivoNombreLargo)
                Resultado = -1
            Catch ex As Exception
                MsgBox(ex.Message, 0 + 0, "Error al copiar imagen de nombre incorrecto")
                Resultado = 0
            End Try
        Else
            Resultado = -1
        End If

        '--- Enviar Archivos a servidor de paguina Web
        If Resultado = -1 Then
            Try
                ' This request is built inline rather than through CreateFTPWebRequest, so it
                ' keeps FtpWebRequest's default passive mode and sends the user and password
                ' untrimmed.
                Dim ArchivoRequest As System.Net.FtpWebRequest
                ' The remote name is logotipo.jpg, the one deleted above, and the bytes are read
                ' from the local logotipo.jpg.
                ArchivoRequest = DirectCast(System.Net.WebRequest.Create(New Uri("ftp://" & ServidorFTPWeb & pPuertoFTPWeb.Trim & "/" & pCarpetaImagesWeb.Trim & "/" & NombreImagen)), System.Net.FtpWebRequest)
                ArchivoRequest.Method = System.Net.WebRequestMethods.Ftp.UploadFile
                ArchivoRequest.Credentials = New System.Net.NetworkCredential(pUsuarioFTPWeb, pPasswordFTPWeb)
                Dim ArchivoContenido() As Byte = System.IO.File.ReadAllBytes(ArchivoNombreIMG)
                Dim ArchivoStream As System.IO.Stream = ArchivoRequest.GetRequestStream()
                Try
                    ArchivoStream.Write(ArchivoContenido, 0, ArchivoContenido.Length)
                Finally
                    ArchivoStream.Close()
                    ArchivoStream.Dispose()
                End Try
                ' Getting the response finishes the upload and raises any server error, which sets
                ' Resultado to 0 like the errors above.
                ArchivoRequest.GetResponse().Close()
            Catch ex As Exception
                Resultado = 0
            End Try
            If Resultado = 0 Then
                MsgBox("Ha ocurrido un error al enviar la imagen del producto [" & ArchivoNombreIMG.Trim & "]" & vbCrLf & _
                                           "Notifique a su Administrador de sistemas.", MsgBoxStyle.Information, "IMAGEN DE PRODUCTO NO PUBLICADA")
            End If
        End If

        If Resultado = -1 Then
            Try
                ' If this delete fails, the result stays -1, because the logo is already
                ' published.
                File.Delete(ArchivoNombreIMG)
                Resultado = -1
            Catch ex As Exception
                '--- No se pudo borrar dajando Resultado sin cambios.
            End Try
        End If

        ' This is the only progress report, so the bar jumps from 0 to 100.
        worker.ReportProgress(100)
        Return Resultado

    End Function

    ''' <summary>
    ''' Returns a configured request without contacting the server; the caller's GetResponse runs
    ''' the command in Metodo. With UsePassive False, the server opens the data connection back to
    ''' this machine.
    ''' </summary>
    Private Function CreateFTPWebRequest(ByVal Carpeta As String, ByVal Archivo As String, Metodo As String) As Net.FtpWebRequest
        Try
            'FTP Request and credentials
            Dim FTPRequest = DirectCast(System.Net.WebRequest.Create(New Uri("ftp://" & ServidorFTPWeb & pPuertoFTPWeb.Trim & "/" & Carpeta.Trim & "/" & Archivo)), System.Net.FtpWebRequest)
            FTPRequest.Credentials = New System.Net.NetworkCredential(pUsuarioFTPWeb.Trim, pPasswordFTPWeb.Trim)
            FTPRequest.Method = Metodo
            FTPRequest.UsePassive = False
            Return FTPRequest
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Sub GrabarSegundoPlano_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles GrabarSegundoPlano.ProgressChanged
        Try
            ' Exceptions from setting the value are ignored, so a progress report never stops the
            ' work.
            ProgressBar.Value = e.ProgressPercentage
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only an uncaught error is shown here, because GrabarLogotipoSP reports its own failures with
    ''' message boxes. Hide keeps the form instance for a later call.
    ''' </summary>
    Private Sub GrabarSegundoPlano_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles GrabarSegundoPlano.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Critical)
        End If
        Me.Hide()
    End Sub
#End Region

End Class
