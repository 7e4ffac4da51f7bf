' Publishes slider pictures to the web server over FTP on a background thread. Callers first set
' the database, server, picture paths and FTP settings through the write-only properties, then
' call GrabarProcesoRegistro, whose BackgroundWorker runs GrabarInformacionWebSP with the stored
' fields. That routine deletes the remote FS1.jpg to FS4.jpg, then copies each listed picture
' beside itself as FS<n>.jpg, removes the original, uploads the copy and deletes it locally. When
' the worker finishes, any unhandled error is shown and the form hides.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Imports clsBuscarP
Imports clsProcGenerales
Imports evdeRia
Imports System.Net
Public Class frmRegistrarImagenesFlexSlideSP

    Private pBaseDeDatos As String = Nothing
    Private pServidor As String = Nothing
    ''' <summary>
    ''' Holds full local paths; during a run each entry is overwritten with the path of its renamed
    ''' FS copy.
    ''' </summary>
    Private pArrNImagenes As Object() = Nothing

    '=================================================================================================================================================
    '21 Abril 2017 : Permiten a frmRegistrarImagen ejecutar este procedimiento en plan de background
    '=================================================================================================================================================
    Private pCarpetaImagesWeb As String = Nothing
    ''' <summary>
    ''' Appended straight after the host name with no separator, so a value like ":21" gives
    ''' host:21. It is trimmed when URIs are built, so it must not be left as Nothing.
    ''' </summary>
    Private pPuertoFTPWeb As String = Nothing
    Private pUsuarioFTPWeb As String = Nothing
    Private pPasswordFTPWeb As String = Nothing
    Private pRutaDeImagenesWebLocales As String = Nothing
    Private directories As Object = Nothing

#Region "Parametros"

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

    Public WriteOnly Property ArrNImagenes As Object
        Set(value As Object)
            ' The cast does not convert, so anything other than an object array throws
            ' InvalidCastException here.
            pArrNImagenes = CType(value, Object())
        End Set
    End Property

    ''' <summary>
    ''' Servidor FTP de la página: el ajuste ServidorFTPWeb del programa o, si no lo tiene, servidorimagenes.example.
    ''' </summary>
    Private ReadOnly Property ServidorFTPWeb As String
        Get
            Return If(System.Configuration.ConfigurationManager.AppSettings("ServidorFTPWeb"), "servidorimagenes.example")
        End Get
    End Property

#End Region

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
    ''' All properties must be set before this call; calling it again while the worker is still busy
    ''' makes RunWorkerAsync throw InvalidOperationException.
    ''' </summary>
    Public Sub GrabarProcesoRegistro()
        GrabarSegundoPlano.RunWorkerAsync()
    End Sub

    Private Sub GrabarSegundoPlano_DoWork(sender As Object, e As DoWorkEventArgs) Handles GrabarSegundoPlano.DoWork
        Dim bwAsyncWorker As BackgroundWorker = CType(sender, BackgroundWorker)
        ' The result is the status of the last picture processed, -1 or 0.
        e.Result = GrabarInformacionWebSP(pBaseDeDatos, pServidor, pArrNImagenes, bwAsyncWorker, e)
    End Sub

    ''' <summary>
    ''' Returns -1 if the last picture was copied and uploaded, 0 if that failed or if no array was
    ''' given. Example: three paths where the second upload fails and the third succeeds returns -1.
    ''' </summary>
    Private Function GrabarInformacionWebSP(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal ArrNImagenes As Object(), worker As BackgroundWorker, e As DoWorkEventArgs) As Long
        Dim mError As Long = 0

        Dim mDRConsulta As SqlClient.SqlDataReader = Nothing
        Dim mNumeroImagenes As Integer = 1
        '======================================================================================================
        '================================================================
        For mCont As Integer = 1 To 4
            ' The four fixed remote names are cleared however many pictures are sent; a missing
            ' file raises a WebException that only goes to debug output, so the run continues.
            Dim mNombreImagenBorrar As String = Nothing
            mNombreImagenBorrar = "FS" + mCont.ToString() + ".jpg"
            Try
                Dim request = CreateFTPWebRequest(pCarpetaImagesWeb, mNombreImagenBorrar, WebRequestMethods.Ftp.DeleteFile)
                Dim response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
                response.Close()
                response = Nothing
            Catch ex As Exception
                Debug.Print(ex.Message(), "Error al borrar")
            End Try
        Next
        '======================================================================================================
        If Not IsNothing(ArrNImagenes) Then
            ' Index ij maps to FS(ij+1).jpg, so four paths become FS1 to FS4.
            For ij As Integer = 0 To UBound(ArrNImagenes)
                Dim mNombreImagenArchivo As String = Nothing
                Dim mRutaCompletaImagenOriginal As String = Nothing
                Dim mRutaCompletaImagen As String = Nothing
                Dim mRutaCompletaFTPImagen As String = Nothing

                mRutaCompletaImagenOriginal = CStr(ArrNImagenes(ij))
                ' Strips everything up to the last backslash, e.g. "C:\img\foto.png" gives
                ' "foto.png". A path with no backslash makes the search value empty, and
                ' String.Replace then throws ArgumentException outside any Try.
                mNombreImagenArchivo = mRutaCompletaImagenOriginal.Replace(mRutaCompletaImagenOriginal.Substring(0, mRutaCompletaImagenOriginal.LastIndexOf("\") + 1), "")
                'Establecer la ruta completa de la Imagen Original a modificar
                mRutaCompletaImagen = mRutaCompletaImagenOriginal.Replace(mNombreImagenArchivo.Trim, "FS" + (ij + 1).ToString.Trim + ".jpg")
                ' For index 0 the target is "C:\img\FS1.jpg". If the chosen picture is already that
                ' file, nothing is copied and the file is uploaded as it is.
                If Not String.Equals(mRutaCompletaImagenOriginal, mRutaCompletaImagen, StringComparison.OrdinalIgnoreCase) Then
                    ' Copy overwrites any existing FS file in that folder. Deleting the original
                    ' afterwards leaves the picture only under its new name. On failure the
                    ' picture is skipped for upload.
                    Try
                        'Borrar la imagen Original
                        File.Copy(mRutaCompletaImagenOriginal, mRutaCompletaImagen, True)
                        ' Stores the new path back into the array so later steps and the caller's
                        ' array see the FS name.
                        ArrNImagenes(ij) = mRutaCompletaImagen
                        mNombreImagenArchivo = "FS" + (ij + 1).ToString.Trim + ".jpg"

                        File.Delete(mRutaCompletaImagenOriginal)
                        mError = -1
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error al copiar imagen de nombre incorrecto")
                        mError = 0
                    End Try
                Else
                    ' The picture already carries its target name, so it goes straight to upload.
                    mError = -1
                End If


                If mError = -1 Then
                    'Subir el Archivo
                    Try
                        ' Builds its own request rather than using CreateFTPWebRequest, so passive
                        ' mode stays at its default and the credentials are not trimmed.
                        Dim MyFTPW As FtpWebRequest = CType(System.Net.WebRequest.Create("ftp://" + ServidorFTPWeb + pPuertoFTPWeb.Trim + "/" + pCarpetaImagesWeb.Trim + "/" + mNombreImagenArchivo.Trim), FtpWebRequest)
                        MyFTPW.Method = WebRequestMethods.Ftp.UploadFile
                        MyFTPW.Credentials = (New System.Net.NetworkCredential(pUsuarioFTPWeb, pPasswordFTPWeb))
                        ' The whole file is read into memory before the upload stream is opened.
                        Dim bFile() As Byte = File.ReadAllBytes(mRutaCompletaImagen)
                        Dim Strm As Stream = MyFTPW.GetRequestStream()
                        Try
                            Strm.Write(bFile, 0, bFile.Length)
                        Finally
                            'close
                            Strm.Close()
                            Strm.Dispose()
                        End Try
                        ' GetResponse completes the transfer and throws on an FTP error status,
                        ' which lands in the Catch and sets mError to 0.
                        Dim MyResp As FtpWebResponse = CType(MyFTPW.GetResponse(), FtpWebResponse)
                        MyResp.Close()
                    Catch ex As Exception
                        mError = 0
                    End Try
                    ' One message is shown per failed picture, and the loop moves on to the next
                    ' one.
                    If mError = 0 Then
                        MsgBox("Ha ocurrido un error al enviar la imagen del producto [" + mRutaCompletaImagen.Trim + "]" + vbNewLine + _
                               "Notifique a su Administrador de sistemas.", MsgBoxStyle.Information, "IMAGEN DE PRODUCTO NO PUBLICADA")
                    End If
                End If

                If mError = -1 Then
                    Try
                        ' After a successful upload the local FS copy is removed as well, so
                        ' neither it nor the original remains; delete errors are ignored.
                        File.Delete(mRutaCompletaImagen)
                        mError = -1
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If
        '================================================================
        worker.ReportProgress(100)
        Return mError
    End Function

    ''' <summary>
    ''' Carpeta is trimmed but Archivo is not. Active mode is forced, unlike the upload request.
    ''' </summary>
    Private Function CreateFTPWebRequest(ByVal Carpeta As String, ByVal Archivo As String, ByVal Metodo As String) As FtpWebRequest
        Try
            Dim request As FtpWebRequest
            request = CType(System.Net.WebRequest.Create("ftp://" + ServidorFTPWeb + pPuertoFTPWeb.Trim + "/" + Carpeta.Trim + "/" + Archivo), FtpWebRequest)
            ' Grabar
            request.Credentials = (New System.Net.NetworkCredential(pUsuarioFTPWeb.Trim, pPasswordFTPWeb.Trim))
            request.Method = Metodo
            request.UsePassive = False
            Return request
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The single 100 percent report sent at the end is not used here.
    ''' </summary>
    Private Sub GrabarSegundoPlano_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles GrabarSegundoPlano.ProgressChanged
    End Sub

    ''' <summary>
    ''' e.Error is set only when DoWork throws, for example when the port was never set. The
    ''' returned status is not inspected, and the form is hidden either way.
    ''' </summary>
    Private Sub GrabarSegundoPlano_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles GrabarSegundoPlano.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Critical)
        End If
        Me.Hide()
    End Sub
End Class
