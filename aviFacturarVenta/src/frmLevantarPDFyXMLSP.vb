''' <summary>
''' Uploads a sale's PDF, XML and third XML-type file to the database on a background thread while
''' the form shows progress. The caller sets the write-only properties, then calls LevantarArchivos,
''' because DoWork reads the private fields directly. For each file whose name is non-blank, the
''' worker reads the file at the matching path into bytes and passes all three arrays to
''' GrabarPDFyXML33. A False result becomes an exception, which RunWorkerCompleted shows in a
''' message box before hiding the form; on success the bar is set to 100 first.
''' </summary>
Public Class frmLevantarPDFyXMLSP
    Private pBaseDeDatos As String = Nothing
    Private pServidor As String = Nothing
    Private pAlmacen As Integer = 0
    Private pCaja As Integer = 0
    Private pOperacion As Long = 0
    Private pConsecutivo As Integer = 0
    Private pNombrePDF As String = Nothing
    Private pArchivoPDF As String = Nothing
    Private pNombreXML As String = Nothing
    Private pArchivoXML As String = Nothing
    Private pNombreCXML As String = Nothing
    Private pArchivoCXML As String = Nothing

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
    Public WriteOnly Property Almacen As Integer
        Set(value As Integer)
            pAlmacen = value
        End Set
    End Property
    Public WriteOnly Property Caja As Integer
        Set(value As Integer)
            pCaja = value
        End Set
    End Property
    Public WriteOnly Property Operacion As Long
        Set(value As Long)
            pOperacion = value
        End Set
    End Property
    Public WriteOnly Property Consecutivo As Integer
        Set(value As Integer)
            pConsecutivo = value
        End Set
    End Property
    Public WriteOnly Property NombrePDF As String
        Set(value As String)
            pNombrePDF = value
        End Set
    End Property
    Public WriteOnly Property ArchivoPDF As String
        Set(value As String)
            pArchivoPDF = value
        End Set
    End Property
    Public WriteOnly Property NombreXML As String
        Set(value As String)
            pNombreXML = value
        End Set
    End Property
    Public WriteOnly Property ArchivoXML As String
        Set(value As String)
            pArchivoXML = value
        End Set
    End Property
    Public WriteOnly Property NombreCXML As String
        Set(value As String)
            pNombreCXML = value
        End Set
    End Property
    Public WriteOnly Property ArchivoCXML As String
        Set(value As String)
            pArchivoCXML = value
        End Set
    End Property

    Public Sub LevantarArchivos()
        ' RunWorkerAsync throws InvalidOperationException if the worker is still busy, so this
        ' must not be called again before RunWorkerCompleted has run.
        LevantarArchivosPDFyXML.RunWorkerAsync()
    End Sub
    Private Sub LevantarArchivosPDFyXML_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles LevantarArchivosPDFyXML.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = sender

        ' Because Resultado is Boolean and the function returns Long, a successful run stores -1
        ' here, since True converts to -1 in VB.
        e.Result = LevantarArchivosSP(pBaseDeDatos, pServidor, pAlmacen, pCaja, pOperacion, pConsecutivo, pNombrePDF, pArchivoPDF, pNombreXML, pArchivoXML, pNombreCXML, pArchivoCXML, worker, e)
    End Sub
    Private Function LevantarArchivosSP(BaseDeDatos As String, Servidor As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, NombrePDF As String, ArchivoPDF As String, NombreXML As String, ArchivoXML As String, NombreCXML As String, ArchivoCXML As String, worker As System.ComponentModel.BackgroundWorker, e As System.ComponentModel.DoWorkEventArgs) As Long
        Dim Resultado As Boolean = False
        Dim bytesPDF As Byte() = Nothing
        Dim bytesXML As Byte() = Nothing
        Dim bytesCXML As Byte() = Nothing
        Dim FST As System.IO.FileStream
        Dim MantCFDI = New evdeRia.clsMantCFDI33
        Dim RegistroError As String = Nothing

        ' The name, not the path, decides whether a file is read; when it is blank the byte array
        ' stays Nothing and is passed on as Nothing.
        If Len(NombrePDF.ToString.Trim) > 0 Then
            FST = Nothing
            FST = New System.IO.FileStream(ArchivoPDF.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            ' ReDim takes the upper bound, so Length - 1 gives exactly Length bytes; a 1024-byte
            ' file yields indices 0 to 1023.
            ReDim bytesPDF(FST.Length - 1)
            FST.Read(bytesPDF, 0, bytesPDF.Length)
            FST.Close()
        End If

        If Len(NombreXML.ToString.Trim) > 0 Then
            FST = Nothing
            FST = New System.IO.FileStream(ArchivoXML.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            ReDim bytesXML(FST.Length - 1)
            FST.Read(bytesXML, 0, bytesXML.Length)
            FST.Close()
        End If

        If Len(NombreCXML.ToString.Trim) > 0 Then
            FST = Nothing
            FST = New System.IO.FileStream(ArchivoCXML.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            ReDim bytesCXML(FST.Length - 1)
            FST.Read(bytesCXML, 0, bytesCXML.Length)
            FST.Close()
        End If

        ' When this returns False, the text in RegistroError becomes the message of the exception
        ' thrown below.
        Resultado = MantCFDI.GrabarPDFyXML33(BaseDeDatos, Servidor, Almacen, Caja, Operacion, Consecutivo, NombrePDF, bytesPDF, NombreXML, bytesXML, NombreCXML, bytesCXML, RegistroError)
        If Not Resultado Then
            ' BackgroundWorker catches an exception thrown in DoWork and passes it to
            ' RunWorkerCompleted as e.Error, so it does not crash the application.
            Throw New System.Exception(RegistroError)
        End If

        ' Progress is reported once, only after a successful save, so the bar jumps straight to
        ' full.
        worker.ReportProgress(100)

        Return Resultado
    End Function
    Private Sub LevantarArchivosPDFyXML_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles LevantarArchivosPDFyXML.ProgressChanged
        ' ProgressChanged runs on the UI thread, so ProgressBar1 can be updated here but not from
        ' DoWork.
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub LevantarArchivosPDFyXML_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles LevantarArchivosPDFyXML.RunWorkerCompleted
        If Not (e.Error Is Nothing) Then
            MsgBox(e.Error.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End If

        ' The form is hidden, not closed, on both success and failure, so the same instance stays
        ' available.
        Me.Hide()
    End Sub
End Class
