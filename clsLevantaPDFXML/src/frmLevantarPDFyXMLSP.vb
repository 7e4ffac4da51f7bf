' Uploads up to three files (a PDF, an XML and a CXML) for one record by reading them into byte
' arrays on a BackgroundWorker and passing them to a save routine in the evdeRia maintenance
' classes. A caller sets the write-only properties, Proceso among them, and then calls
' LevantarArchivos. DoWork picks one of four loaders by the Proceso letter. Each loader reads the
' files whose names are not blank, calls its own save method and reports 100 percent when it
' returns. RunWorkerCompleted then shows either the exception or a failure message when the save
' returned False.
Imports evdeRia.clsMantCFDI33
Imports evdeRia.clsMantCFDI33PPD
Imports evdeRia.clsMantCFDI33G
Imports evdeRia.clsMantCFDI33R
Public Class frmLevantarPDFyXMLSP
    ''' <summary>
    ''' These fields hold the values passed through the write-only properties and are read only in
    ''' DoWork on the worker thread, so they must be set before LevantarArchivos and left alone
    ''' while the worker runs.
    ''' </summary>
    Private pBaseDeDatos As String = ""
    Private pServidor As String = ""
    Private pProceso As String = ""
    Private pAlmacen As Integer = 0
    Private pCaja As Integer = 0
    Private pOperacion As Long = 0
    Private pConsecutivo As Integer = 0
    ''' <summary>
    ''' Declared without a type, so these are Object, start as Nothing, and reach
    ''' LevantarArchivosSPG unchanged; only the "G" process reads them.
    ''' </summary>
    Private pSerie = Nothing
    Private pFolio = Nothing
    Private pCredito As Integer = 0
    Private pNumeroDeAbono As Integer = 0
    Private pNotaDeCredito As Integer = 0
    ''' <summary>
    ''' Each Nombre value only decides whether a file is read and is passed on to the save call,
    ''' while the matching Archivo value is the path actually opened. NombrePDF and NombreXML must
    ''' be set, even to "", because every loader calls ToString on them.
    ''' </summary>
    Private pNombrePDF As String = Nothing
    Private pArchivoPDF As String = Nothing
    Private pNombreXML As String = Nothing
    Private pArchivoXML As String = Nothing
    Private pNombreCXML As String = Nothing
    Private pArchivoCXML As String = Nothing

    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public WriteOnly Property Servidor() As String
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property

    ''' <summary>
    ''' The letter selects the loader in DoWork: "I" uses Almacen, Caja, Operacion and Consecutivo;
    ''' "P" uses Credito and NumeroDeAbono; "G" uses Serie and Folio; "E" uses NotaDeCredito.
    ''' </summary>
    Public WriteOnly Property Proceso() As String
        Set(ByVal value As String)
            pProceso = value
        End Set
    End Property

    Public WriteOnly Property Almacen() As Integer
        Set(ByVal value As Integer)
            pAlmacen = value
        End Set
    End Property

    Public WriteOnly Property Caja() As Integer
        Set(ByVal value As Integer)
            pCaja = value
        End Set
    End Property

    Public WriteOnly Property Operacion() As Long
        Set(ByVal value As Long)
            pOperacion = value
        End Set
    End Property

    Public WriteOnly Property Consecutivo() As Integer
        Set(ByVal value As Integer)
            pConsecutivo = value
        End Set
    End Property

    Public WriteOnly Property Serie
        Set(ByVal value)
            pSerie = value
        End Set
    End Property

    Public WriteOnly Property Folio
        Set(ByVal value)
            pFolio = value
        End Set
    End Property

    Public WriteOnly Property Credito() As Integer
        Set(ByVal value As Integer)
            pCredito = value
        End Set
    End Property

    Public WriteOnly Property NumeroDeAbono() As Integer
        Set(ByVal value As Integer)
            pNumeroDeAbono = value
        End Set
    End Property

    Public WriteOnly Property NotaDeCredito() As Integer
        Set(ByVal value As Integer)
            pNotaDeCredito = value
        End Set
    End Property


    Public WriteOnly Property NombrePDF() As String
        Set(ByVal value As String)
            pNombrePDF = value
        End Set
    End Property

    Public WriteOnly Property ArchivoPDF() As String
        Set(ByVal value As String)
            pArchivoPDF = value
        End Set
    End Property

    Public WriteOnly Property NombreXML() As String
        Set(ByVal value As String)
            pNombreXML = value
        End Set
    End Property

    Public WriteOnly Property ArchivoXML() As String
        Set(ByVal value As String)
            pArchivoXML = value
        End Set
    End Property

    Public WriteOnly Property NombreCXML() As String
        Set(ByVal value As String)
            pNombreCXML = value
        End Set
    End Property

    Public WriteOnly Property ArchivoCXML() As String
        Set(ByVal value As String)
            pArchivoCXML = value
        End Set
    End Property

    Public Sub LevantarArchivos()
        ' An empty or Nothing Proceso stops here with a message. Any other value starts the
        ' worker, including letters DoWork does not handle.
        If pProceso = "" Or IsNothing(pProceso) Then
            MsgBox("No se ha especificado el tipo de archivos a levantar [I], [P], [G]", MsgBoxStyle.Exclamation, "TIPO DE ARCHIVO")
        Else
            ' RunWorkerAsync returns at once and raises InvalidOperationException if a previous
            ' run is still busy, so a second call must wait for RunWorkerCompleted.
            LevantarArchivosPDFyXML.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so it must not touch controls. BackgroundWorker catches any
    ''' exception thrown here and hands it to RunWorkerCompleted as e.Error. For a letter other than
    ''' I, P, G or E, no branch runs and e.Result stays Nothing.
    ''' </summary>
    Private Sub LevantarArchivosPDFyXML_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles LevantarArchivosPDFyXML.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        If pProceso = "I" Then
            e.Result = LevantarArchivosSP(pBaseDeDatos, pServidor, pAlmacen, pCaja, pOperacion, pConsecutivo, pNombrePDF, pArchivoPDF, pNombreXML, pArchivoXML, pNombreCXML, pArchivoCXML, worker, e)
        ElseIf pProceso = "P" Then
            e.Result = LevantarArchivosSPPPD(pBaseDeDatos, pServidor, pCredito, pNumeroDeAbono, pNombrePDF, pArchivoPDF, pNombreXML, pArchivoXML, pNombreCXML, pArchivoCXML, worker, e)
        ElseIf pProceso = "G" Then
            e.Result = LevantarArchivosSPG(pBaseDeDatos, pServidor, pSerie, pFolio, pNombrePDF, pArchivoPDF, pNombreXML, pArchivoXML, pNombreCXML, pArchivoCXML, worker, e)
        ElseIf pProceso = "E" Then
            e.Result = LevantarArchivosSPE(pBaseDeDatos, pServidor, pNotaDeCredito, pNombrePDF, pArchivoPDF, pNombreXML, pArchivoXML, pNombreCXML, pArchivoCXML, worker, e)
        End If

    End Sub

    ''' <summary>
    ''' Loader for process "I". It reads the requested files and saves them through clsMantCFDI33,
    ''' keyed by store, register, operation and sequence number.
    ''' </summary>
    Private Function LevantarArchivosSP(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal NombrePDF As String, ByVal ArchivoPDF As String, ByVal NombreXML As String, ByVal ArchivoXML As String, NombreCXML As String, ArchivoCXML As String, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Long
        Dim pExisteOperacion As Boolean
        Dim ArregloPDF() As Byte = Nothing
        Dim ArregloXML() As Byte = Nothing
        Dim ArregloCXML() As Byte = Nothing
        Dim ArchivoLectura As System.IO.FileStream
        Dim oInitMantCFDI33 As New evdeRia.clsMantCFDI33
        Dim pMsjAVII5 As String = Nothing

        ' When the name is blank the array stays Nothing, and the save call receives Nothing for
        ' that file.
        If Len(NombrePDF.ToString.Trim) > 0 Then
            ArchivoLectura = Nothing
            ' FileMode.Open throws FileNotFoundException for a missing path, which ends the run
            ' before any save call and reaches RunWorkerCompleted as e.Error.
            ArchivoLectura = New System.IO.FileStream(ArchivoPDF.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ' Using Length - 1 as the upper bound makes the array exactly the file size. For
            ' example, a 5,120-byte file gives indices 0 to 5119, and an empty file gives
            ' ReDim(-1), a zero-length array.
            ReDim ArregloPDF(ArchivoLectura.Length - 1)
            ArchivoLectura.Read(ArregloPDF, 0, ArregloPDF.Length)
            ArchivoLectura.Close()
        End If

        If Len(NombreXML.ToString.Trim) > 0 Then
            ArchivoLectura = Nothing
            ArchivoLectura = New System.IO.FileStream(ArchivoXML.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ReDim ArregloXML(ArchivoLectura.Length - 1)
            ArchivoLectura.Read(ArregloXML, 0, ArregloXML.Length)
            ArchivoLectura.Close()
        End If

        ' Only this loader checks NombreCXML for Nothing, so for "I" the CXML properties may be
        ' left unset. The other three loaders call ToString on it directly.
        If Not IsNothing(NombreCXML) Then
            If Len(NombreCXML.ToString.Trim) > 0 Then
                ArchivoLectura = Nothing
                ArchivoLectura = New System.IO.FileStream(ArchivoCXML.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                ReDim ArregloCXML(ArchivoLectura.Length - 1)
                ArchivoLectura.Read(ArregloCXML, 0, ArregloCXML.Length)
                ArchivoLectura.Close()
            End If
        End If


        ' GrabarPDFyXML33 returns a Boolean, but this function returns Long, so the result comes
        ' out as -1 when the save reports True and 0 when it reports False. RunWorkerCompleted
        ' shows a message to the user when e.Result is 0.
        pExisteOperacion = oInitMantCFDI33.GrabarPDFyXML33(BaseDeDatos, Servidor, Almacen, Caja, Operacion, Consecutivo, NombrePDF, ArregloPDF, NombreXML, ArregloXML, NombreCXML, ArregloCXML, pMsjAVII5)

        ' Progress goes straight to 100 once the save returns. ReportProgress throws unless the
        ' worker's WorkerReportsProgress is True.
        worker.ReportProgress(100)

        Return pExisteOperacion

    End Function

    ''' <summary>
    ''' Loader for process "P". It reads the files the same way and saves them through
    ''' clsMantCFDI33PPD, keyed by credit and installment number. No message string is passed here.
    ''' </summary>
    Private Function LevantarArchivosSPPPD(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal NombrePDF As String, ByVal ArchivoPDF As String, ByVal NombreXML As String, ByVal ArchivoXML As String, NombreCXML As String, ArchivoCXML As String, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Long
        Dim pExisteOperacion As Boolean
        Dim ArregloPDF() As Byte = Nothing
        Dim ArregloXML() As Byte = Nothing
        Dim ArregloCXML() As Byte = Nothing
        Dim ArchivoLectura As System.IO.FileStream
        Dim oInitMantCFDI33 As New evdeRia.clsMantCFDI33PPD


        If Len(NombrePDF.ToString.Trim) > 0 Then
            ArchivoLectura = Nothing
            ArchivoLectura = New System.IO.FileStream(ArchivoPDF.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ReDim ArregloPDF(ArchivoLectura.Length - 1)
            ArchivoLectura.Read(ArregloPDF, 0, ArregloPDF.Length)
            ArchivoLectura.Close()
        End If

        If Len(NombreXML.ToString.Trim) > 0 Then
            ArchivoLectura = Nothing
            ArchivoLectura = New System.IO.FileStream(ArchivoXML.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ReDim ArregloXML(ArchivoLectura.Length - 1)
            ArchivoLectura.Read(ArregloXML, 0, ArregloXML.Length)
            ArchivoLectura.Close()
        End If

        ' No Nothing check here, so NombreCXML must be set, at least to "", before a "P" run.
        If Len(NombreCXML.ToString.Trim) > 0 Then
            ArchivoLectura = Nothing
            ArchivoLectura = New System.IO.FileStream(ArchivoCXML.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ReDim ArregloCXML(ArchivoLectura.Length - 1)
            ArchivoLectura.Read(ArregloCXML, 0, ArregloCXML.Length)
            ArchivoLectura.Close()
        End If

        pExisteOperacion = oInitMantCFDI33.GrabarPDFyXML33PPD(BaseDeDatos, Servidor, Credito, NumeroDeAbono, NombrePDF, ArregloPDF, NombreXML, ArregloXML, NombreCXML, ArregloCXML)

        worker.ReportProgress(100)

        Return pExisteOperacion

    End Function

    ''' <summary>
    ''' Loader for process "G". Serie and Folio arrive as Object from the untyped fields and go to
    ''' GrabarPDFyXML33G without conversion.
    ''' </summary>
    Private Function LevantarArchivosSPG(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Serie As Object, ByVal Folio As Object, ByVal NombrePDF As String, ByVal ArchivoPDF As String, ByVal NombreXML As String, ByVal ArchivoXML As String, NombreCXML As String, ArchivoCXML As String, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Long
        Dim pExisteOperacion As Boolean
        Dim ArregloPDF() As Byte = Nothing
        Dim ArregloXML() As Byte = Nothing
        Dim ArregloCXML() As Byte = Nothing
        Dim ArchivoLectura As System.IO.FileStream
        Dim oInitMantCFDI33 As New evdeRia.clsMantCFDI33G

        If Len(NombrePDF.ToString.Trim) > 0 Then
            ArchivoLectura = Nothing
            ArchivoLectura = New System.IO.FileStream(ArchivoPDF.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ReDim ArregloPDF(ArchivoLectura.Length - 1)
            ArchivoLectura.Read(ArregloPDF, 0, ArregloPDF.Length)
            ArchivoLectura.Close()
        End If

        If Len(NombreXML.ToString.Trim) > 0 Then
            ArchivoLectura = Nothing
            ArchivoLectura = New System.IO.FileStream(ArchivoXML.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ReDim ArregloXML(ArchivoLectura.Length - 1)
            ArchivoLectura.Read(ArregloXML, 0, ArregloXML.Length)
            ArchivoLectura.Close()
        End If

        If Len(NombreCXML.ToString.Trim) > 0 Then
            ArchivoLectura = Nothing
            ArchivoLectura = New System.IO.FileStream(ArchivoCXML.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ReDim ArregloCXML(ArchivoLectura.Length - 1)
            ArchivoLectura.Read(ArregloCXML, 0, ArregloCXML.Length)
            ArchivoLectura.Close()
        End If

        pExisteOperacion = oInitMantCFDI33.GrabarPDFyXML33G(BaseDeDatos, Servidor, Serie, Folio, NombrePDF, ArregloPDF, NombreXML, ArregloXML, NombreCXML, ArregloCXML)

        worker.ReportProgress(100)

        Return pExisteOperacion

    End Function


    ''' <summary>
    ''' Loader for process "E". Like "I" it uses clsMantCFDI33, but it calls GrabarNDCPDFyXML33
    ''' keyed only by the credit-note number.
    ''' </summary>
    Private Function LevantarArchivosSPE(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal NotaDeCredito As Integer, ByVal NombrePDF As String, ByVal ArchivoPDF As String, ByVal NombreXML As String, ByVal ArchivoXML As String, NombreCXML As String, ArchivoCXML As String, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Long
        Dim pExisteOperacion As Boolean
        Dim ArregloPDF() As Byte = Nothing
        Dim ArregloXML() As Byte = Nothing
        Dim ArregloCXML() As Byte = Nothing
        Dim ArchivoLectura As System.IO.FileStream
        Dim oInitMantCFDI33 As New evdeRia.clsMantCFDI33
        ' Passed to the save call, but never read afterwards in this method.
        Dim pMsjAVII5 As String = Nothing

        If Len(NombrePDF.ToString.Trim) > 0 Then
            ArchivoLectura = Nothing
            ArchivoLectura = New System.IO.FileStream(ArchivoPDF.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ReDim ArregloPDF(ArchivoLectura.Length - 1)
            ArchivoLectura.Read(ArregloPDF, 0, ArregloPDF.Length)
            ArchivoLectura.Close()
        End If

        If Len(NombreXML.ToString.Trim) > 0 Then
            ArchivoLectura = Nothing
            ArchivoLectura = New System.IO.FileStream(ArchivoXML.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ReDim ArregloXML(ArchivoLectura.Length - 1)
            ArchivoLectura.Read(ArregloXML, 0, ArregloXML.Length)
            ArchivoLectura.Close()
        End If

        If Len(NombreCXML.ToString.Trim) > 0 Then
            ArchivoLectura = Nothing
            ArchivoLectura = New System.IO.FileStream(ArchivoCXML.Trim, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ReDim ArregloCXML(ArchivoLectura.Length - 1)
            ArchivoLectura.Read(ArregloCXML, 0, ArregloCXML.Length)
            ArchivoLectura.Close()
        End If

        pExisteOperacion = oInitMantCFDI33.GrabarNDCPDFyXML33(BaseDeDatos, Servidor, NotaDeCredito, NombrePDF, ArregloPDF, NombreXML, ArregloXML, NombreCXML, ArregloCXML, pMsjAVII5)

        ' Once the save returns, the bar jumps to 100, just as in the other three loaders.
        worker.ReportProgress(100)

        Return pExisteOperacion

    End Function

    ''' <summary>
    ''' BackgroundWorker raises this on the thread that started it, so ProgressBar1 can be set
    ''' directly. The only value it receives is 100.
    ''' </summary>
    Private Sub LevantarArchivosPDFyXML_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles LevantarArchivosPDFyXML.ProgressChanged
        Me.ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub LevantarArchivosPDFyXML_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles LevantarArchivosPDFyXML.RunWorkerCompleted
        ' The error is checked first because reading e.Result when e.Error is set throws
        ' TargetInvocationException.
        If Not e.Error Is Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        ElseIf e.Result IsNot Nothing AndAlso CLng(e.Result) = 0 Then
            MsgBox("No se pudieron grabar los archivos", MsgBoxStyle.Exclamation, "LEVANTAR ARCHIVOS")
        End If
    End Sub

End Class
