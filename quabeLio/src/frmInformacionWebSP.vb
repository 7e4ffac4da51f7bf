' Publishes a product's web catalog data: it records the descriptive fields and picture numbers
' through oMantProductos, then replaces the product's pictures and PDF documents on an FTP server.
' The caller assigns the write-only properties first, then calls GrabarProcesoRegistro, which runs
' GrabarInformacionWebSP on the GrabarSegundoPlano background worker using the values held in the
' private fields. Inside that method the order is fixed: database record, picture rows, deletion
' of remote pictures 1 to 6, rename and upload of each local picture, then removal or upload of
' the instructions and technical PDFs. When the worker finishes, any uncaught exception is shown
' and the form hides itself.
Imports evdeRia
Public Class frmInformacionWebSP
    Private pBaseDeDatos As String = Nothing
    Private pServidor As String = Nothing
    Private pProducto As String = Nothing
    ''' <summary>
    ''' Full local paths of the chosen pictures; the entry at index i is stored and published as
    ''' picture number i+1, and during upload an entry is overwritten with its renamed path.
    ''' </summary>
    Private pArrNImagenes As Object() = Nothing
    Private pDescripcionEspecifica As Object = Nothing
    ''' <summary>
    ''' Besides being sent to the database, the trimmed text "Eliminar" makes the worker delete the
    ''' remote instructions file and "Publicar" makes it upload one.
    ''' </summary>
    Private pInstructivoPDF As Object = Nothing
    ''' <summary>
    ''' Same two trimmed values as for the instructions ("Eliminar" deletes, "Publicar" uploads),
    ''' applied in the technical-information folder.
    ''' </summary>
    Private pInformacionTecnicaPDF As Object = Nothing
    ''' <summary>
    ''' Defaults to True, so the price is shown unless the caller sets it off.
    ''' </summary>
    Private pMostrarPrecio As Boolean = True
    Private pTextoSiNoMostrarPrecio As Object = Nothing
    '
    Private pCarpetaImagenesWeb As String = Nothing
    Private pCarpetaInstructivosPDFWeb As String = Nothing
    Private pCarpetaInformacionTecnicaPDFWeb As String = Nothing
    Private pCarpetaDeVideoWeb As String = Nothing
    ''' <summary>
    ''' Appended directly after the FTP host name with no separator in every URI built here, so any
    ''' colon and port number must be part of this value, e.g. ":21".
    ''' </summary>
    Private pPuertoFTPWeb As String = Nothing
    ''' <summary>
    ''' CreateFTPWebRequest trims the user and password for delete requests, while the upload
    ''' requests use them exactly as given.
    ''' </summary>
    Private pUsuarioFTPWeb As String = Nothing
    Private pPasswordFTPWeb As String = Nothing
    Private pRutaDeImagenesWebLocales As String = Nothing
    '
    Private directories = Nothing
    '
    Public WriteOnly Property BaseDeDatos As String
        Set(value As String)
            Me.pBaseDeDatos = value
        End Set
    End Property
    '
    Public WriteOnly Property Servidor As String
        Set(value As String)
            Me.pServidor = value
        End Set
    End Property
    '
    Public WriteOnly Property Producto As String
        Set(value As String)
            Me.pProducto = value
        End Set
    End Property
    '
    Public WriteOnly Property ArrNImagenes As Object
        Set(value As Object)
            ' The setter takes Object but the field is Object(), so the value is converted on
            ' assignment and anything that is not an array fails here rather than in the worker.
            Me.pArrNImagenes = value
        End Set
    End Property
    '
    Public WriteOnly Property DescripcionEspecifica As Object
        Set(value As Object)
            Me.pDescripcionEspecifica = value
        End Set
    End Property
    Public WriteOnly Property InstructivoPDF As Object
        Set(value As Object)
            Me.pInstructivoPDF = value
        End Set
    End Property
    Public WriteOnly Property InformacionTecnicaPDF As Object
        Set(value As Object)
            Me.pInformacionTecnicaPDF = value
        End Set
    End Property
    '
    Public WriteOnly Property MostrarPrecio As Boolean
        Set(value As Boolean)
            Me.pMostrarPrecio = value
        End Set
    End Property
    Public WriteOnly Property TextoSiNoMostrarPrecio As Object
        Set(value As Object)
            Me.pTextoSiNoMostrarPrecio = value
        End Set
    End Property
    '
    Public WriteOnly Property CarpetaImagenesWeb As String
        Set(value As String)
            Me.pCarpetaImagenesWeb = value
        End Set
    End Property
    Public WriteOnly Property CarpetaInstructivosPDFWeb As String
        Set(value As String)
            Me.pCarpetaInstructivosPDFWeb = value
        End Set
    End Property
    Public WriteOnly Property CarpetaInformacionTecnicaPDFWeb As String
        Set(value As String)
            Me.pCarpetaInformacionTecnicaPDFWeb = value
        End Set
    End Property
    Public WriteOnly Property CarpetaDeVideoWeb As String
        Set(value As String)
            Me.pCarpetaDeVideoWeb = value
        End Set
    End Property
    Public WriteOnly Property PuertoFTPWeb As String
        Set(value As String)
            Me.pPuertoFTPWeb = value
        End Set
    End Property
    Public WriteOnly Property UsuarioFTPWeb As String
        Set(value As String)
            Me.pUsuarioFTPWeb = value
        End Set
    End Property
    Public WriteOnly Property PasswordFTPWeb As String
        Set(value As String)
            Me.pPasswordFTPWeb = value
        End Set
    End Property
    Public WriteOnly Property RutaDeImagenesWebLocales As String
        Set(value As String)
            Me.pRutaDeImagenesWebLocales = value
        End Set
    End Property
    '
    Public Sub GrabarProcesoRegistro()
        ' RunWorkerAsync throws InvalidOperationException while the worker is still busy, so a
        ' second call has to wait until the previous run has completed.
        GrabarSegundoPlano.RunWorkerAsync()
    End Sub
    '
    Private Sub GrabarSegundoPlano_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles GrabarSegundoPlano.DoWork
        ' The sender is the worker that raised DoWork; it is passed down so the method can report
        ' progress at the end.
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        ' The fields are read on the worker thread, so the properties should not change between
        ' GrabarProcesoRegistro and completion; the returned code becomes e.Result.
        e.Result = GrabarInformacionWebSP(Me.pBaseDeDatos, Me.pServidor, Me.pProducto, _
                                          Me.pArrNImagenes, _
                                          Me.pDescripcionEspecifica, _
                                          Me.pInstructivoPDF, _
                                          Me.pInformacionTecnicaPDF, _
                                          Me.pMostrarPrecio, _
                                          Me.pTextoSiNoMostrarPrecio, _
                                          worker, e)
    End Sub
    '
    Private Function GrabarInformacionWebSP(ByVal BaseDeDatos As String, _
                                            ByVal Servidor As String, _
                                            ByVal Producto As String, _
                                            ByVal ArrNImagenes As Object(), _
                                            ByVal DescripcionEspecifica As Object, _
                                            ByVal InstructivoPDF As Object, _
                                            ByVal InformacionTecnicaPDF As Object, _
                                            ByVal MostrarPrecio As Boolean, _
                                            ByVal TextoSiNoMostrarPrecio As Object, _
                                            ByVal worker As System.ComponentModel.BackgroundWorker, _
                                            ByVal e As System.ComponentModel.DoWorkEventArgs) As Long
        ' Return code: 0 until a picture is processed, then it reflects only the last picture, -1
        ' if it was renamed and uploaded, 0 if the copy or upload failed. With no pictures it
        ' stays 0.
        GrabarInformacionWebSP = 0
        Dim drCatalogo As SqlClient.SqlDataReader = Nothing
        '
        Dim indice As Integer = 1
        ' Stores the descriptions, PDF values and price settings; the returned reader is expected
        ' to hold a Resultado column whose first row reads OK.
        drCatalogo = oMantProductos.GrabarInformacionWeb(BaseDeDatos, Servidor, Producto, _
                                                         DescripcionEspecifica, _
                                                         InstructivoPDF, _
                                                         InformacionTecnicaPDF, _
                                                         MostrarPrecio, _
                                                         TextoSiNoMostrarPrecio)
        ' An empty result and a non-OK Resultado show the same message, and processing continues
        ' either way.
        If drCatalogo.HasRows Then
            drCatalogo.Read()
            If drCatalogo.Item("Resultado") = "OK" Then
                'ok
            Else
                MsgBox("Ocurrio un error registrar informacion web", MsgBoxStyle.Critical, "ERROR AL REGISTRAR INFORMACION WEB")
            End If
        Else
            MsgBox("Ocurrio un error registrar informacion web", MsgBoxStyle.Critical, "ERROR AL REGISTRAR INFORMACION WEB")
        End If
        ' Closed before the variable is reused for the reader of each picture row.
        drCatalogo.Close()
        '
        'Registrar imagen
        '
        Dim a As Integer
        Dim b As Integer
        If Not IsNothing(ArrNImagenes) Then
            a = UBound(ArrNImagenes)
            ' UBound gives the last index, so three paths register pictures 1, 2 and 3, and an
            ' empty array (UBound -1) runs no iterations.
            For b = 0 To a Step 1
                ' The registered name is the trimmed product code plus the position, e.g. product
                ' " AB12 " at b = 0 gives "AB121.jpg".
                drCatalogo = oMantProductos.GrabarImagenWeb(BaseDeDatos, Servidor, Producto, b + 1, Producto.Trim & (b + 1) & ".jpg")
                If drCatalogo.HasRows Then
                    drCatalogo.Read()
                    If drCatalogo.Item("Resultado") = "OK" Then
                        'ok
                    Else
                        MsgBox("Ocurrio un error registrar informacion web", MsgBoxStyle.Critical, "ERROR AL REGISTRAR INFORMACION WEB")
                    End If
                Else
                    MsgBox("Ocurrio un error registrar informacion web", MsgBoxStyle.Critical, "ERROR AL REGISTRAR INFORMACION WEB")
                End If
                drCatalogo.Close()
            Next
        End If
        '
        'Borrar imagenes actuales
        '
        Dim index As Integer
        Dim nombreImagen As String
        Dim RequestFTP As System.Net.FtpWebRequest
        Dim FTPResponse As System.Net.FtpWebResponse
        ' Removes remote pictures 1 through 6 whatever the array holds, so old pictures beyond the
        ' new count are cleared; this runs even when ArrNImagenes is Nothing.
        For index = 1 To 6
            nombreImagen = Nothing
            nombreImagen = Producto.Trim & index.ToString & ".jpg"
            Try
                RequestFTP = Me.CreateFTPWebRequest(Me.pCarpetaImagenesWeb, nombreImagen, "DELE")
                FTPResponse = RequestFTP.GetResponse()
                FTPResponse.Close() : FTPResponse = Nothing
            Catch ex As Exception
                ' A missing remote file makes DELE fail; the error only goes to the debug output,
                ' so the remaining deletions and uploads still run.
                Diagnostics.Debug.Print(ex.Message, "Error al borrar")
            End Try
        Next
        '
        'Registrar imagen
        '
        Dim vNombreImagen As String
        Dim vNombreImagenNuevo As String
        Dim vNombreServidor As String
        Dim vArchivoLocal As String
        If Not IsNothing(ArrNImagenes) Then
            a = UBound(ArrNImagenes)
            ' Each entry is a full local path. The folder prefix up to the last backslash is
            ' removed to get the file name, and that name is then replaced in the path by the
            ' numbered name: "C:\fotos\x.jpg" with product "AB12" at b = 0 gives server name
            ' "x.jpg" and new path "C:\fotos\AB121.jpg".
            For b = 0 To a Step 1
                vNombreImagen = Nothing
                vNombreImagenNuevo = Nothing
                vNombreServidor = Nothing
                vArchivoLocal = Nothing
                '
                'nombre de la imagen a copiar
                vNombreImagen = ArrNImagenes(b)
                '
                vNombreServidor = vNombreImagen.Replace(vNombreImagen.Substring(0, vNombreImagen.LastIndexOf("\") + 1), "")
                '
                'nombre de la imagen nuevo
                vNombreImagenNuevo = vNombreImagen.Replace(vNombreServidor.Trim, Producto.Trim & (b + 1).ToString.Trim & ".jpg")
                '
                'Copiar al FTP
                '
                If Not String.Equals(vNombreImagen, vNombreImagenNuevo, StringComparison.OrdinalIgnoreCase) Then
                    Try
                        ' Overwrites any file that already has the numbered name, and the array
                        ' entry is updated so that it names the copy.
                        System.IO.File.Copy(vNombreImagen, vNombreImagenNuevo, True)
                        ArrNImagenes(b) = vNombreImagenNuevo
                        ' From here the upload uses the numbered name instead of the original file
                        ' name, and the original local file is removed once the copy exists.
                        vNombreServidor = Producto.Trim & (b + 1).ToString.Trim & ".jpg"
                        '
                        'Borrar archivo original
                        '
                        System.IO.File.Delete(vNombreImagen)
                        '
                        'Notificar que la imagen esta bien
                        GrabarInformacionWebSP = -1
                    Catch ex As Exception
                        MsgBox(ex.Message, , "Error al copiar imagen de nombre incorrecto")
                        ' A failed copy skips the upload and local delete below for this picture
                        ' only; the loop goes on with the next entry.
                        GrabarInformacionWebSP = 0
                    End Try
                Else
                    ' When the chosen picture already has the new name, it is uploaded as it is,
                    ' with nothing copied or deleted.
                    vNombreServidor = Producto.Trim & (b + 1).ToString.Trim & ".jpg"
                    GrabarInformacionWebSP = -1
                End If
                ' Uploads only when this iteration set -1, sending the numbered local copy to the
                ' images folder under the numbered server name.
                If GrabarInformacionWebSP = -1 Then
                    Try
                        ' Copiar File FTP
                        Dim ftpWebRequest As System.Net.FtpWebRequest = System.Net.WebRequest.Create(New Uri("ftp://catalogo-web.example" & pPuertoFTPWeb.Trim & "/" & pCarpetaImagenesWeb.Trim & "/" & vNombreServidor.Trim))
                        ftpWebRequest.Method = System.Net.WebRequestMethods.Ftp.UploadFile
                        ' If username and password are required to access the server
                        ' then refer to followings:
                        ftpWebRequest.Credentials = New System.Net.NetworkCredential(pUsuarioFTPWeb, pPasswordFTPWeb)
                        ' The whole file is read into memory and written to the request stream in
                        ' a single call.
                        Dim fileContents As Byte() = IO.File.ReadAllBytes(vNombreImagenNuevo)
                        Using writeStream As IO.Stream = ftpWebRequest.GetRequestStream()
                            ' Write the data on the Stream object
                            writeStream.Write(fileContents, 0, fileContents.Length)
                            ' Close it and release the object
                            writeStream.Close()
                            writeStream.Dispose()
                        End Using
                        ' GetResponse finishes the transfer and raises any error the server
                        ' reports, so the catch below also covers rejected uploads.
                        ftpWebRequest.GetResponse().Close()
                    Catch ex As Exception
                        ' Any failure while creating, writing or finishing the request marks this
                        ' picture as not published and skips the local delete.
                        GrabarInformacionWebSP = 0
                    End Try
                    If GrabarInformacionWebSP = 0 Then
                        MsgBox("Ha ocurrido un error al enviar la imagen del producto [" & vNombreImagenNuevo.Trim & "]" & vbNewLine & "Notifique a su Administrador de sistemas.", MsgBoxStyle.Information, "IMAGEN DE PRODUCTO NO PUBLICADA")
                    End If
                End If
                'Borra archivo
                If GrabarInformacionWebSP = -1 Then
                    Try
                        ' Deletes the local numbered file after a successful upload. When the
                        ' picture already had the numbered name, this is the chosen file itself. A
                        ' failure here is ignored and the result stays -1.
                        System.IO.File.Delete(vNombreImagenNuevo)
                        GrabarInformacionWebSP = -1
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If
        '
        If pInstructivoPDF.trim = "Eliminar" Then
            ' Reached when the trimmed value is exactly "Eliminar". The value is an Object, so
            ' that Trim is late-bound and throws if the property was left as Nothing, which ends
            ' the worker with e.Error. The remote file is named by the trimmed product code alone,
            ' with no extension.
            Dim nombreInstructivo As String = Nothing
            nombreInstructivo = Producto.Trim
            Try
                RequestFTP = Me.CreateFTPWebRequest(pCarpetaInstructivosPDFWeb.Trim, nombreInstructivo, "DELE")
                FTPResponse = RequestFTP.GetResponse()
                FTPResponse.Close() : FTPResponse = Nothing
            Catch ex As Exception
                ' Failures, such as no remote file to delete, are only printed to the debug
                ' output.
                Diagnostics.Debug.Print(ex.Message, "Error al borrar")
            End Try
        End If
        '
        ' archivo instructivo
        '
        If pInstructivoPDF.trim = "Publicar" Then
            Dim vNombreInstructivo As String
            '
            Try
                vNombreInstructivo = Nothing
                ' The remote name is the text after the value's last backslash, and the bytes are
                ' read from the value itself as a local path.
                vNombreInstructivo = pInstructivoPDF.Replace(pInstructivoPDF.Substring(0, pInstructivoPDF.LastIndexOf("\") + 1), "")
                ' Copiar File FTP
                Dim ftpWebRequest As System.Net.FtpWebRequest = System.Net.WebRequest.Create(New Uri("ftp://catalogo-web.example" & pPuertoFTPWeb.Trim & "/" & pCarpetaInstructivosPDFWeb.Trim & "/" & vNombreInstructivo.Trim))
                ftpWebRequest.Method = System.Net.WebRequestMethods.Ftp.UploadFile
                ' If username and password are required to access the server
                ' then refer to followings:
                ftpWebRequest.Credentials = New System.Net.NetworkCredential(pUsuarioFTPWeb, pPasswordFTPWeb)
                Dim fileContents As Byte() = IO.File.ReadAllBytes(pInstructivoPDF)
                Using writeStream As IO.Stream = ftpWebRequest.GetRequestStream()
                    ' Write the data on the Stream object
                    writeStream.Write(fileContents, 0, fileContents.Length)
                    ' Close it and release the object
                    writeStream.Close()
                    writeStream.Dispose()
                End Using
                ' GetResponse completes the upload, so server rejections also land in the catch
                ' below.
                ftpWebRequest.GetResponse().Close()
            Catch ex As Exception
                ' An upload error shows a message but does not stop the technical-information
                ' steps that follow.
                MsgBox("Ha ocurrido un error al enviar el instructivo del producto" & vbNewLine & ex.Message, MsgBoxStyle.Information, "INSTRUCTIVO NO PUBLICADO")
            End Try
        End If
        '
        If pInformacionTecnicaPDF.trim = "Eliminar" Then
            Dim nombreInstructivo As String = Nothing
            nombreInstructivo = Producto.Trim
            Try
                ' Same deletion as for the instructions, in the technical-information folder and
                ' again named by the trimmed product code.
                RequestFTP = Me.CreateFTPWebRequest(pCarpetaInformacionTecnicaPDFWeb.Trim, nombreInstructivo, "DELE")
                FTPResponse = RequestFTP.GetResponse()
                FTPResponse.Close() : FTPResponse = Nothing
            Catch ex As Exception
                Diagnostics.Debug.Print(ex.Message, "Error al borrar")
            End Try
        End If
        '
        ' archivo InformacionTecnica
        '
        If pInformacionTecnicaPDF.trim = "Publicar" Then
            Dim vNombreInformacionTecnica As String
            '
            Try
                vNombreInformacionTecnica = Nothing
                ' Mirrors the instructions upload: remote name after the last backslash, content
                ' read from the value as a local path, sent to the technical-information folder.
                vNombreInformacionTecnica = pInformacionTecnicaPDF.Replace(pInformacionTecnicaPDF.Substring(0, pInformacionTecnicaPDF.LastIndexOf("\") + 1), "")
                ' Copiar File FTP
                Dim ftpWebRequest As System.Net.FtpWebRequest = System.Net.WebRequest.Create(New Uri("ftp://catalogo-web.example" & pPuertoFTPWeb.Trim & "/" & pCarpetaInformacionTecnicaPDFWeb.Trim & "/" & vNombreInformacionTecnica.Trim))
                ftpWebRequest.Method = System.Net.WebRequestMethods.Ftp.UploadFile
                ' If username and password are required to access the server
                ' then refer to followings:
                ftpWebRequest.Credentials = New System.Net.NetworkCredential(pUsuarioFTPWeb, pPasswordFTPWeb)
                Dim fileContents As Byte() = IO.File.ReadAllBytes(pInformacionTecnicaPDF)
                Using writeStream As IO.Stream = ftpWebRequest.GetRequestStream()
                    ' Write the data on the Stream object
                    writeStream.Write(fileContents, 0, fileContents.Length)
                    ' Close it and release the object
                    writeStream.Close()
                    writeStream.Dispose()
                End Using
                ftpWebRequest.GetResponse().Close()
            Catch ex As Exception
                ' An error here only shows a message; progress is still reported afterwards.
                MsgBox("Ha ocurrido un error al enviar la informacion tecnica del producto" & vbNewLine & ex.Message, MsgBoxStyle.Information, "INFORMACION TECNICA NO PUBLICADA")
            End Try
        End If
        '
        worker.ReportProgress(100)
        '
    End Function
    '
    Private Function CreateFTPWebRequest(ByVal Carpeta As String, _
                                         ByVal Archivo As String, _
                                         ByVal Metodo As String) As System.Net.FtpWebRequest
        '
        Try
            ' Joins host, port value, trimmed folder and file name into one URI; the file name is
            ' used as given, not trimmed.
            CreateFTPWebRequest = System.Net.WebRequest.Create(New Uri("ftp://catalogo-web.example" & Me.pPuertoFTPWeb.Trim & "/" & Carpeta.Trim & "/" & Archivo))
            CreateFTPWebRequest.Credentials = New System.Net.NetworkCredential(pUsuarioFTPWeb.Trim, pPasswordFTPWeb.Trim)
            ' Metodo is a raw FTP command; the callers in this class pass only "DELE", the FTP
            ' delete command.
            CreateFTPWebRequest.Method = Metodo
            ' Active mode, where the server opens the data connection back to this machine; the
            ' upload requests keep the default passive mode instead.
            CreateFTPWebRequest.UsePassive = False
        Catch ex As Exception
            ' Any failure is passed to the caller, which catches it and prints it to the debug
            ' output.
            Throw ex
        End Try
        '
    End Function
    '
    Private Sub GrabarSegundoPlano_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles GrabarSegundoPlano.ProgressChanged
    End Sub
    '
    Private Sub GrabarSegundoPlano_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles GrabarSegundoPlano.RunWorkerCompleted
        ' Exceptions not caught inside GrabarInformacionWebSP, such as a failed database call,
        ' arrive here as e.Error.
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Critical)
        End If
        ' The form is hidden rather than closed on both the success and the error path, so the
        ' instance and its fields remain.
        Me.Hide()
    End Sub
End Class
