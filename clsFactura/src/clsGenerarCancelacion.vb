Imports System.Xml

Imports System.Math
Imports System.DBNull
Imports VB = Microsoft.VisualBasic


Imports clsProcGenerales.clsTimbres
Imports evdeRia.clsFacturacion

Imports CFDI3R2 = evdeRia.clsFacturacion

Imports System.Data.SqlClient

Imports G3SOpenSSLKey.G3SOpenSSL
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Imports System.Text

Imports System.Data
Imports System.Drawing.Printing
Imports System.Web.Services.Protocols
Imports System.Exception
Imports evdeRia.clsMantCFDI32

''' <summary>
''' Cancels one issued CFDI per call to GenerarCancelacionCFDI3_2. It writes temporary key,
''' certificate and request files in the utilities folder and removes them when the process ends
''' normally.
''' </summary>
Public Class clsGenerarCancelacion
    Private oPGTimbres As New clsProcGenerales.clsTimbres
    Private dsInformacion As DataSet
    Private oFacturar As New evdeRia.clsFacturacion

    ''' <summary>
    ''' These paths are overwritten on every call, so one instance should not run two cancellations
    ''' at once. All file names are appended to them directly, so each path must end with a
    ''' separator.
    ''' </summary>
    Private RAU As String = ""
    Private RAF_PDF As String = ""
    Private RAF_XML As String = ""
    Private RAF_LOG As String = ""

    Private binarioKey() As Byte
    Private binarioCer() As Byte
    Private NombreKey As String = ""
    Private NombreCer As String = ""

    Private wFile As System.IO.FileStream
    Private objStreamWriter As System.IO.StreamWriter
    Private objStreamReader As System.IO.StreamReader

    ''' <summary>
    ''' Procedimiento que tiene la funcionalidad de realizar la lógica para la cancelación del comprobante fiscal emitido. El proceso es integro para que
    ''' el usuario no intervenga en alguna actividad del proceso.
    ''' </summary>
    ''' <param name="SRV">Servidor de base de datos</param>
    ''' <param name="BDD">Base de Datos</param>
    ''' <param name="Almacen">Numero del almacen sobre el que se trabaja el CFDI.</param>
    ''' <param name="Caja">Numero de caja para el almacen. No. De estación donde se despacho la operacion</param>
    ''' <param name="Operacion">Numero del movimiento que se encuentra en el cuerpo de las diferentes tablas de datos dependiendo del tipo de operacion de que se trate.</param>
    ''' <param name="Consecutivo">Folio del almacen y caja. Al refacturar inserta un folio para identificar las diferentes refacturaciones que se dieron en el punto de venta.</param>
    ''' <param name="RFC">Numero del Registro Federal de Contribuyentes que corresponde al despacho de facturacion. Integrante del CFDI</param>
    '''<param name="UUID">Cadena alfanumerica de 36 digitos que identifica ante el SAT al CFDI y asi evitar reutilizacion de este numero.</param>
    ''' <param name="Folio">Numero de folio que se asigno al CFDI. La combinacion Folio y Serie deben ser distintos en cada CFDI generado, de lo contrario sera rechazado por parte del SAT.</param>
    ''' <param name="Serie">Letras y/o digitos que identifican al emisor del CFDi. El SAT solicita en este punto exista al menos uno de los dos tipos de caracteres, de preferencia se solicitan letras y 
    ''' digitos.</param>
    ''' <param name="CodError">Clave o Codigo que se asigna al error registrado.</param>
    ''' <param name="MsgError">Cadena con la descripcion del error de forma detallada.</param>
    Public Function GenerarCancelacionCFDI3_2(ByVal SRV As String,
                                               ByVal BDD As String,
                                               ByVal Almacen As Integer,
                                               ByVal Caja As Integer,
                                               ByVal Operacion As Long,
                                               ByVal Consecutivo As Integer,
                                               ByVal RFC As String,
                                               ByVal UUID As String,
                                               ByVal Folio As Integer,
                                               ByVal Serie As String,
                                               ByVal VersionDeDemostracion As Boolean,
                                               Optional ByRef CodError As String = "",
                                               Optional ByRef MsgError As String = "") As String

        Dim CadenaOriginal As String = ""
        Dim Respuesta As Integer = 0

        Dim CuentaGenerica As String = ""
        Dim PwdGenerica As String = ""
        Dim paqFolio As Integer = 0
        Dim paqAsignados As Integer = 0

        Dim paqDisponibles As Integer = 0
        Dim paqEmitidos As Integer = 0

        Dim paqFechaInicio As String = ""
        Dim paqFechaFin As String = ""
        Dim Certificado As String = ""
        Dim llaveCertificado As String = ""

        ' These are kept for GrabarPDFyXML, which passes them on when saving the receipt.
        Servidor = SRV
        BaseDeDatos = BDD

        'Obtiene la informacion de las credenciales del proveedor para poder facturar
        Respuesta = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(paqFolio, paqAsignados,
                                                                                CuentaGenerica, PwdGenerica,
                                                                                paqDisponibles, paqEmitidos, paqFechaInicio, paqFechaFin)
        ' Only a positive result is treated as a failure; zero or a negative value continues.
        If Respuesta > 0 Then
            'No obtuvo la iInformacion del certificado de timbrado.
            CodError = "ERR.PAQUETE"
            MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" + Respuesta.ToString.Trim + "]"
            Return CadenaOriginal
        End If

        'Obtener informacion de Almacen
        'Obtener los datos de Certificado, Serie, Ruta donde quedaran los archivos XML
        dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)

        'RFC se obtiene por parametro
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            'pERMITIRA LA BUSQUEDA DE LAS RUTAS DE LOS ARCHIVOS XML FACTURAS, KEY Y CER
            RAU = dsInformacion.Tables("Almacen").Rows(0)("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivos log").ToString.Trim
            'obtiene de base de datos los archivos .cer .key y cadena de la llave privada
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoCer"))

            NombreKey = dsInformacion.Tables("Almacen").Rows(0)("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0)("NombreCer").ToString.Trim

        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            Return CadenaOriginal
        End If

        If Len(RAU.Trim) > 0 Then
            ' The stored path is expected to end with a separator, because file names are appended
            ' to it directly. Mid drops that last character so the folder itself is checked and
            ' created. For example, "C:\Util\" is checked as "C:\Util".
            If Directory.Exists(Mid(RAU, 1, Len(RAU.Trim) - 1)) = False Then
                Try
                    Directory.CreateDirectory(Mid(RAU, 1, Len(RAU.Trim) - 1))
                Catch ex As Exception
                    ' A failure to create the folder only shows a message box and the process
                    ' continues, so the later file writes in this folder are what actually fail.
                    MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
                End Try
            End If
        End If

        If Len(RAF_PDF.Trim) > 0 Then
            If Directory.Exists(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) = False Then
                Try
                    Directory.CreateDirectory(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                Catch ex As Exception
                    MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
                End Try
            End If
        End If

        If Len(RAF_XML.Trim) > 0 Then
            If Directory.Exists(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) = False Then
                Try
                    Directory.CreateDirectory(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                Catch ex As Exception
                    MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
                End Try
            End If
        End If

        If Len(RAF_LOG.Trim) > 0 Then
            If Directory.Exists(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) = False Then
                Try
                    Directory.CreateDirectory(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                Catch ex As Exception
                    MsgBox("Error al crear la carpeta de ruta de archivo logs")
                End Try
            End If
        End If


        'Valida a existencia de los archivos en la Base de datos
        Respuesta = ValidaArchivosBaseSAT()

        If Respuesta = 0 Then
            CodError = ""
        Else
            CodError = "ERR:BASESAT" & Respuesta
        End If


        ' The message matches the code returned by ValidaArchivosBaseSAT, and CodError carries the
        ' same number, for example "ERR:BASESAT3".
        Select Case Respuesta
            Case 1 'no hay ruta de utilerias
                MsgError = "No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 2
                MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 3
                MsgError = "No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 4
                MsgError = "No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 5
                MsgError = "No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 6
                MsgError = "No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 7
                MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."

        End Select
        If Respuesta > 0 Then
            'Hubo error, no se continua
            Return CadenaOriginal
        End If

        ' This first call runs before the key and certificate are read, so it writes the request
        ' with empty certificado and llaveCertificado attributes. The existence check below only
        ' confirms that the request file could be written to RAU. The call after the certificate
        ' is loaded overwrites the same file with the real values.
        GeneraCancelacionXML(RFC:=RFC, UUID:=UUID, Folio:=Folio, Serie:=Serie, Certificado:=Certificado, llaveCertificado:=llaveCertificado)
        ' This name must match the one built in GeneraCancelacionXML, the request sent to the
        ' service, and BorrarArchivosGenerados. For example, Folio 15 and Serie "A " give
        ' "Cancelacion15A.xml".
        If System.IO.File.Exists(RAU & "Cancelacion" & Folio & Serie.Trim + ".xml") = False Then
            CodError = "CANCELACION.XML"
            MsgError = "No existe el archivo de Cancelacion XML correspondiente. PROCESO CANCELADO"
            Return CadenaOriginal
        End If

        Dim cls_G3S As G3SOpenSSL
        Dim llave

        ' The decoded key and certificate are written as plain files in RAU. On every error path
        ' below they are removed again through BorrarArchivosGenerados.
        If System.IO.File.Exists(RAU.Trim & NombreKey.Trim) Then System.IO.File.Delete(RAU.Trim & NombreKey.Trim)
        Try
            wFile = New System.IO.FileStream(RAU.Trim & NombreKey.Trim, IO.FileMode.Create)
            wFile.Write(binarioKey, 0, Convert.ToInt32(binarioKey.Length))
            wFile.Close()
            ' The write may finish without an exception, so the file's presence is checked as well
            ' before the key is read back.
            If System.IO.File.Exists(RAU.Trim & NombreKey.Trim) = False Then
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey:=NombreKey, NombreCer:=NombreCer, Folio:=Folio, Serie:=Serie)
                Return CadenaOriginal
            End If
        Catch ex As Exception
            CodError = "ERR:PEM"
            MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey:=NombreKey, NombreCer:=NombreCer, Folio:=Folio, Serie:=Serie)
            Return CadenaOriginal

        End Try

        If System.IO.File.Exists(RAU & NombreCer.Trim) Then System.IO.File.Delete(RAU & NombreCer.Trim)
        Try

            wFile = New System.IO.FileStream(RAU.Trim & NombreCer.Trim, IO.FileMode.Create)
            wFile.Write(binarioCer, 0, Convert.ToInt32(binarioCer.Length - 1))
            wFile.Close()
            If System.IO.File.Exists(RAU.Trim & NombreCer.Trim) = False Then
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey:=NombreKey, NombreCer:=NombreCer, Folio:=Folio, Serie:=Serie.Trim)
                Return CadenaOriginal
            End If
        Catch ex As Exception
            CodError = "ERR:CER.TXT"
            MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey:=NombreKey, NombreCer:=NombreCer, Folio:=Folio, Serie:=Serie.Trim)
            Return CadenaOriginal

        End Try

        'Leer archivo Key.pem y pasarlo a una variable string que contenga el archivo pem
        llaveCertificado = QuitarSaltosAUnArchivo(RAU + NombreKey.Trim)


        '--------- API de OpensslKey ----------

        cls_G3S = New G3SOpenSSLKey.G3SOpenSSL
        ' llave is declared without a type, so this call is late-bound. Its ToString text is UTF-8
        ' encoded and then Base64 encoded before it goes into the request's llaveCertificado
        ' attribute.
        llave = cls_G3S.DecodePEMKey(llaveCertificado)
        llaveCertificado = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(llave.ToString))


        'Leer archivo Cer.txt y pasarlo con todo y el certificado en una variable para pasarla como argumento. 
        Certificado = QuitarSaltosAUnArchivo(RAU + NombreCer.Trim)
        'Ya que se tienen las variables con su valor, regeneramos la Cancelacion

        GeneraCancelacionXML(RFC:=RFC, UUID:=UUID, Folio:=Folio, Serie:=Serie, Certificado:=Certificado, llaveCertificado:=llaveCertificado)

        ' In demonstration mode no request is sent, and the method continues with an empty result
        ' and no error set.
        If VersionDeDemostracion Then
        Else
            'Llama al web de produccion para timbrar
            Dim SvcTimbrar As New TimbradoFEProduccion.wsTimbrado
            Dim RespuestaTimbrado As XmlNode

            ' The request file sent here is the one regenerated with the real certificate and key,
            ' and the account credentials come from the package information read at the start.
            Try
                RespuestaTimbrado = SvcTimbrar.cancelarComprobante(QuitarSaltosAUnArchivo(RAU + "Cancelacion" + Folio.ToString + Serie.Trim + ".xml"),
                                                                    CuentaGenerica,
                                                                    PwdGenerica)
                'Generar el codigo del timbrado
                CadenaOriginal = GenerarTimbrado(Respuesta:=RespuestaTimbrado, RAU:=RAU,
                                               Folio:=Folio,
                                               Serie:=Serie, CodError:=CodError, MsgError:=MsgError)
            Catch ex As Exception
                BorrarArchivosGenerados(NombreKey:=NombreKey, NombreCer:=NombreCer, Folio:=Folio, Serie:=Serie)
                Throw
            End Try
        End If
        'Despues de timbrar la cancelacion se procede a hacer lo siguiente:
        If CodError.Trim > "" Or MsgError.Trim > "" Then
            'Hubo error durante el timbrado
            CadenaOriginal = ""
            BorrarArchivosGenerados(NombreKey:=NombreKey, NombreCer:=NombreCer, Folio:=Folio, Serie:=Serie)
            Return CadenaOriginal
        End If

        'Transportar el archivo XML Cancelado al repositorio de facturas 
        Try
            ' A failure of the move stops the process with an error, so the receipt is only read
            ' from the RAF_XML path below after it has been moved.
            System.IO.File.Move(RAU & "RCancelacion" & Folio.ToString + Serie.Trim & ".xml", RAF_XML & "RCancelacion" & Folio.ToString + Serie.Trim & ".xml")
        Catch ex As Exception
            CodError = "ERR:RCANCELACION"
            MsgError = "No se pudo guardar el acuse de cancelacion. " & ex.Message
            BorrarArchivosGenerados(NombreKey:=NombreKey, NombreCer:=NombreCer, Folio:=Folio, Serie:=Serie)
            Return ""
        End Try


        'Transportar el xml y grabar el pdf
        Dim XMLNombre As String = "RCancelacion" & Folio.ToString + Serie.Trim & ".xml"
        Dim XMLRuta As String = RAF_XML & "RCancelacion" & Folio.ToString + Serie.Trim & ".xml"
        ' Only the cancellation receipt is passed. The empty PDF and XML paths leave those arrays
        ' as Nothing in GrabarPDFyXML.
        Call GrabarPDFyXML(Almacen:=Almacen, Caja:=Caja, Operacion:=Operacion,
                           Consecutivo:=Consecutivo,
                           NombrePDF:="",
                           FacturaPDF:="",
                           NombreXML:="",
                           FacturaXML:="",
                           NombreXMLC:=XMLNombre, XMLCancelacion:=XMLRuta)

        'Borrar archivos temporales
        BorrarArchivosGenerados(NombreKey:=NombreKey, NombreCer:=NombreCer, Folio:=Folio, Serie:=Serie)

        ' This holds the Fecha attribute returned by GenerarTimbrado, or an empty string if the
        ' response had none.
        Return CadenaOriginal

    End Function

    ''' <summary>
    ''' Returns 0 when every check passes, otherwise the code of the first check that fails. The
    ''' checks run in the order 1, 2, 7, 3, 4, 5, 6, so a missing log path is reported before a
    ''' missing key. The PDF path is not checked.
    ''' </summary>
    Private Function ValidaArchivosBaseSAT() As Integer
        Dim Respuesta As Integer

        Respuesta = 0
        If Len(RAU.Trim) = 0 Then
            Respuesta = 1
        End If
        If Respuesta = 0 Then
            If Len(RAF_XML.Trim) = 0 Then
                Respuesta = 2
            End If
        End If
        If Respuesta = 0 Then
            If Len(RAF_LOG.Trim) = 0 Then
                Respuesta = 7
            End If
        End If

        If Respuesta = 0 Then
            If IsNothing(binarioKey) Then
                Respuesta = 3
            End If
        End If
        If Respuesta = 0 Then
            If IsNothing(binarioCer) Then
                Respuesta = 4
            End If
        End If

        If Respuesta = 0 Then
            If Len(NombreKey.Trim) = 0 Then
                Respuesta = 5
            End If
        End If
        If Respuesta = 0 Then
            If Len(NombreCer.Trim) = 0 Then
                Respuesta = 6
            End If
        End If

        Return Respuesta
    End Function
    Private Sub GrabarPDFyXML(ByVal Almacen As Integer,
                              ByVal Caja As Integer,
                              ByVal Operacion As Long,
                              ByVal Consecutivo As Integer,
                              ByVal NombrePDF As String,
                              ByVal FacturaPDF As String,
                              ByVal NombreXML As String,
                              ByVal FacturaXML As String,
                              ByVal NombreXMLC As String,
                              ByVal XMLCancelacion As String)
        Dim Respuesta As Boolean = False
        Dim binarioPDF() As Byte = Nothing
        Dim binarioXML() As Byte = Nothing
        Dim binarioXMLC() As Byte = Nothing

        Dim wFile As FileStream

        Dim cFact33 As New evdeRia.clsMantCFDI32

        'ASIGNAR EL PDF Y EL XML A LOS VARBINARY
        If FacturaPDF.Trim > "" Then
            wFile = Nothing
            wFile = New System.IO.FileStream(FacturaPDF.Trim, IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
            ' ReDim takes an upper bound, so the array is one byte longer than the file. For
            ' example, a 100-byte file gives 101 elements, and the last one stays zero.
            ReDim binarioPDF(wFile.Length)
            wFile.Read(binarioPDF, 0, binarioPDF.Length)
            wFile.Close()
        End If

        If FacturaXML.Trim > "" Then
            wFile = Nothing
            wFile = New System.IO.FileStream(FacturaXML.Trim, IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
            ReDim binarioXML(wFile.Length)
            wFile.Read(binarioXML, 0, binarioXML.Length)
            wFile.Close()
        End If

        If XMLCancelacion.Trim > "" Then
            wFile = Nothing
            wFile = New System.IO.FileStream(XMLCancelacion.Trim, IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
            ReDim binarioXMLC(wFile.Length - 1)
            wFile.Read(binarioXMLC, 0, binarioXMLC.Length)
            wFile.Close()
        End If

        Respuesta = cFact33.GrabarPDFyXML32(BaseDeDatos, Servidor,
                                             Almacen, Caja, Operacion,
                                             Consecutivo,
                                             NombrePDF, binarioPDF,
                                             NombreXML, binarioXML,
                                             NombreXMLC, binarioXMLC)

    End Sub
    Private Sub BorrarArchivosGenerados(ByVal NombreKey As String,
                                        ByVal NombreCer As String,
                                        ByVal Folio As Integer,
                                        ByVal Serie As String)


        'Borrar archivo del Certificado y Key .PEM de la ruta RAU
        Try

            System.IO.File.Delete(RAU & NombreKey.Trim)
        Catch ex As Exception

        End Try

        Try

            System.IO.File.Delete(RAU & NombreCer.Trim)

        Catch ex As Exception

        End Try


        'Borrar el archivo Cancelación usado para generar el archivo RFC+UUID+D.xml
        Try
            System.IO.File.Delete(RAU & "Cancelacion" & Folio & Serie.Trim + ".xml")
        Catch ex As Exception

        End Try
    End Sub
    Private Function EjecutarShell(ByVal Archivo As String, Optional ByVal Argumentos As String = "") As Integer
        Dim Respuesta As Integer = 0

        'Crea un objeto de tipo "ProcessStartInfo" con los argumentos correspondientes.
        'Esta es una clase de la libreria .NET y nos permitira manejar mas adelante
        'los alcances de nuestro nuevo objeto de tipo "ProcessStartInfo".
        Dim startInfo As New ProcessStartInfo(Archivo, Argumentos)

        'Creadmos un nuevo proceso.
        Dim myProcess As New System.Diagnostics.Process()

        'En la variables respectivas alojaremos el resultado standard y el resultado de error.
        Dim ArchivoStandard As StreamReader
        Dim ArchivoError As StreamReader

        'En la propiedad del objeto "startInfo" especificamos que no se utilizara
        'la consola en la ejecucion.
        startInfo.UseShellExecute = False

        'Ponemos la consola oculta.
        startInfo.CreateNoWindow = True

        'Obtenemos ambas salidas (standard y error) para poder alojarlos en
        'los archivos de texto respectivos.
        startInfo.RedirectStandardOutput = True
        startInfo.RedirectStandardError = True

        'Asignamos al objto "startInfo" a la propiedad "StartInfo" de nuestro proceso.
        myProcess.StartInfo = startInfo

        'Iniciamos el proceso.
        myProcess.Start()

        'Obtenemos ambos tipos de salida y esperamos a que la ejecucion
        'del proceso termine.
        ArchivoStandard = myProcess.StandardOutput
        ArchivoError = myProcess.StandardError
        Dim sDatosStandard As String = ArchivoStandard.ReadToEnd
        Dim sDatosError As String = ArchivoError.ReadToEnd
        myProcess.Close()

        If Len(sDatosStandard.Trim) > 0 Then
            ' The log name is RAU, then the prefix, then the arguments with "|" replaced by "_".
            ' For example, arguments "a|b" give "logShellOuta_b".
            oProcGenerales.AbrirArchivoDeTextoEscritura(Me.objStreamWriter, RAU + "logShellOut" + Replace(Argumentos.Trim, "|", "_"))
            oProcGenerales.EscribirLineaDeTexto(Me.objStreamWriter, sDatosStandard)
            oProcGenerales.CerrarArchivoDeTextoEscritura(Me.objStreamWriter)
        End If
        'Escribiendo el archivo de errores
        If Len(sDatosError.Trim) > 0 Then
            oProcGenerales.AbrirArchivoDeTextoEscritura(Me.objStreamWriter, RAU + "logShellErr" + Replace(Argumentos.Trim, "|", "_"))
            oProcGenerales.EscribirLineaDeTexto(Me.objStreamWriter, sDatosError)
            oProcGenerales.CerrarArchivoDeTextoEscritura(Me.objStreamWriter)
        End If
        ' Respuesta is never changed, so this always returns 0 whatever the process did.
        Return Respuesta

    End Function

    Private Sub GeneraCancelacionXML(ByVal RFC As String, ByVal UUID As String, ByVal Folio As Integer, ByVal Serie As String, ByVal Certificado As String, ByVal llaveCertificado As String)

        ' When UUID is Nothing no file is written, and the caller's existence check then stops the
        ' process with CANCELACION.XML.
        If IsNothing(UUID) = False Then
            Dim xmlWriter As New System.Xml.XmlTextWriter(RAU & "Cancelacion" & Folio & Serie.Trim + ".xml", System.Text.Encoding.UTF8)

            Dim nCanceladas As Integer = 0



            'Indicarle que no de salto de carro para escribir cada linea en el archivo, sólo escribe la información.
            xmlWriter.Formatting = System.Xml.Formatting.None
            'Inicizalizar el documento
            xmlWriter.WriteStartDocument(False)
            'Inicializar el elemento raiz
            xmlWriter.WriteStartElement("Cancelacion")
            'Especificar los atributos de cada elemento cuantas veces sea necesario
            xmlWriter.WriteAttributeString("rfcEmisor", RFC)
            xmlWriter.WriteAttributeString("certificado", Certificado.Trim)
            xmlWriter.WriteAttributeString("llaveCertificado", llaveCertificado.Trim)
            'Inicializar elementos secundarios
            xmlWriter.WriteStartElement("Folios")
            'Volver a recorrer atributos como sea necesario


            xmlWriter.WriteStartElement("Folio")
            xmlWriter.WriteAttributeString("UUID", UUID.Trim)

            'Cerrando elementos secundarios
            xmlWriter.WriteEndElement()
            'Cerrando el elemento
            xmlWriter.WriteEndElement()
            'Cerrando el elemento raiz
            xmlWriter.WriteEndElement()
            'Cerrando el documento
            xmlWriter.Flush()
            xmlWriter.Close()
        End If

    End Sub

    ''' <summary>
    ''' Procesa la respuesta del timbrado
    ''' </summary>
    ''' <param name="Respuesta">Objeto retornado por el timbre</param>
    ''' <param name="RAU">Ruta donde se guardara el archivo de respuesta obtenido de la llamada al servicio.</param>
    ''' <param name="Folio">Numero de folio de la factura emitida y timbrada</param>
    ''' <param name="Serie">Letra o serie de identificacion que se argumento al CFDI</param>
    ''' <param name="CodError">Clave o codigo del error que se tuvo durante el timbrado</param>
    ''' <param name="MsgError">Cadena que indica la descripcion del error que se presento.</param>
    ''' <returns>La fecha de la cancelacion.</returns>
    Private Function GenerarTimbrado(ByRef Respuesta As XmlNode,
                                     ByVal RAU As String,
                                     ByVal Folio As Integer,
                                     ByVal Serie As String,
                                     ByRef CodError As String,
                                     ByRef MsgError As String) As String
        'Guardar la informacion del timbrado
        Dim xmlReltimbrado As System.Xml.XmlTextReader = Nothing
        Dim esValido As Boolean = False

        Dim UUID As String = ""
        Dim Estatus As String = ""
        Dim Fecha As String = ""
        'bloque para verificar los datos de respuesta del proveedor.
        oProcGenerales.AbrirArchivoDeTextoEscritura(Me.objStreamWriter, RAU & "RCancelacion" & Folio.ToString + Serie.Trim + ".xml")
        oProcGenerales.EscribirLineaDeTexto(Me.objStreamWriter, Respuesta.OuterXml)
        oProcGenerales.CerrarArchivoDeTextoEscritura(Me.objStreamWriter)

        xmlReltimbrado = New XmlTextReader(RAU & "RCancelacion" & Folio.ToString + Serie.Trim + ".xml")
        ' External DTDs and entities in the provider's response are not resolved.
        xmlReltimbrado.XmlResolver = Nothing
        'Read the xml content with the XmlTextReader.
        While xmlReltimbrado.Read()
            Select Case xmlReltimbrado.NodeType

                Case XmlNodeType.Element
                    If xmlReltimbrado.HasAttributes Then

                        Do While xmlReltimbrado.MoveToNextAttribute() = True

                            'recuperar el resultado de la cancelacion
                            If xmlReltimbrado.Name = "esValido" Then
                                ' Boolean.Parse accepts only "true" or "false" in any letter case
                                ' and throws on any other value.
                                esValido = Boolean.Parse(xmlReltimbrado.Value)
                            Else
                                If xmlReltimbrado.Name = "UUID" Then
                                    UUID = xmlReltimbrado.Value
                                Else
                                    If xmlReltimbrado.Name = "Estatus" Then
                                        Estatus = xmlReltimbrado.Value
                                    Else
                                        If xmlReltimbrado.Name = "Fecha" Then
                                            Fecha = xmlReltimbrado.Value
                                        End If
                                    End If
                                End If
                            End If
                        Loop
                    End If
                Case XmlNodeType.Text
                Case XmlNodeType.EndElement


            End Select

        End While

        xmlReltimbrado.Close()
        xmlReltimbrado.Dispose()

        ' Only status "201" counts as a successful cancellation. Any other status sets the error
        ' and deletes the saved response, so the later move finds no receipt. When esValido is
        ' false, CodError and MsgError are set as well.
        If esValido Then
            'Hecho el timbrado, se continua normal a la generacion de cadena original y se copia el timbre al producto final.
            If Estatus = "201" Then
            Else
                'Hubo error en el timbrado, se manda el codigo y el mensaje al main, se almacena el archivo de respuesta para revision
                CodError = Estatus
                MsgError = "La cancelacion ha fallado"
                Try
                    System.IO.File.Delete(RAU & "RCancelacion" & Folio.ToString + Serie.Trim + ".xml")

                Catch ex As Exception

                End Try
            End If
        Else
            CodError = "ERR:ESVALIDO"
            MsgError = "La cancelacion ha fallado"
        End If
        ' Fecha is empty when the response has no Fecha attribute, and it is also returned when
        ' the cancellation failed.
        Return Fecha
    End Function
End Class
