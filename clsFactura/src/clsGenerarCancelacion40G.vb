' Builds and sends CFDI 4.0 cancellation and status-query requests for one invoice UUID, using the
' warehouse key and certificate stored in the database. Both public entry points follow the same
' path: fetch package credentials, load the warehouse row into the class fields, create its
' folders, check those fields with ValidaArchivosBaseSAT, write the request XML, dump the key and
' certificate bytes to files under the utilities folder, rewrite the request with the encoded key
' and certificate, and call the TCancelacion service. The reply node is written to disk, read back
' with an XmlTextReader and mapped into ByRef results. Paths, key bytes and file names live in
' class fields filled by each entry call, so the private helpers rely on that load having run
' first, and two concurrent calls on one instance would overwrite each other's fields.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Xml.XPath
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.IO
Public Class clsGenerarCancelacion40G
    ''' <summary>
    ''' Supplies the package credentials (oLlave, oPass) sent with every service call and, after a
    ''' cancellation that passes, records one used stamp.
    ''' </summary>
    Private oPGTimbres As New clsProcGenerales.clsTimbres
    Private dsInformacion As DataSet
    ''' <summary>
    ''' Source of the warehouse row read through DSDatosParaCancelar, with its folder paths, file
    ''' names and stored key and certificate bytes.
    ''' </summary>
    Private oFacturar As New evdeRia.clsFacturacion
    ''' <summary>
    ''' Utilities folder, used as a plain prefix for every temporary file (key, certificate, request
    ''' and reply XML), so it is expected to end with a path separator.
    ''' </summary>
    Private RAU As String = ""
    Private RAF_PDF As String = ""
    Private RAF_XML As String = ""
    Private RAF_LOG As String = ""
    ''' <summary>
    ''' Raw key and certificate bytes from the warehouse row; Nothing when the column is DBNull,
    ''' which ValidaArchivosBaseSAT reports as code 3 or 4.
    ''' </summary>
    Private binarioKey() As Byte, binarioCer() As Byte

    ''' <summary>
    ''' File names under RAU where those bytes are written; BorrarArchivosGenerados deletes them
    ''' again.
    ''' </summary>
    Private NombreKey As String = ""
    Private NombreCer As String = ""

    ''' <summary>
    ''' Shared stream for writing the key and certificate files; each write closes it before the
    ''' next use.
    ''' </summary>
    Private wFile As FileStream
    ''' <summary>
    ''' Shared writer handed to the text-file helpers for logs and replies; every open of it is
    ''' paired with a close in the same method.
    ''' </summary>
    Private objStreamWriter As StreamWriter
    Private objStreamReader As StreamReader


#Region "   Complementos CFDI33"

    ''' <summary>
    ''' Queries the status of one issued CFDI. On success it returns "Procesado" from
    ''' GenerarConsComprobante40 and fills CodigoEstatus, EsCancelable, Estado and
    ''' EstatusCancelacion; on any early failure it returns an empty string with CodError and
    ''' MsgError set. No stamp is counted here, unlike in GenerarCancelacionCFDI40.
    ''' </summary>
    Public Function ConsultaComprobanteCDFI40(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer,
                               ByVal RFCEmisor As String, ByVal RFCReceptor As String, ByVal UUID As String,
                               ByVal Total As Decimal, ByVal Folio As Integer, ByVal Serie As String,
                               ByRef CodigoEstatus As String, ByRef EsCancelable As String, ByRef Estado As String, ByRef EstatusCancelacion As String,
                               Optional ByRef CodError As String = "",
                               Optional ByRef MsgError As String = "")

        ' Stays empty and is what every early exit returns, so callers can treat an empty result
        ' as failure.
        Dim Id_Direc As String = ""
        Dim Statuscfd As Integer = 0
        Dim BitacoraDeError As String = ""

        Dim llave As String = ""
        Dim cert As String = ""

        Dim CajaMaster As Integer = 0
        Dim Paquete As Integer = 0
        Dim oLlave As String = ""
        Dim oPass As String = ""
        Dim userMaster As Integer = 0
        Dim passMaster As Integer = 0
        Dim ArchivosCompletosEnBaseSAT As Integer

        Dim llaveCertificado As String = ""
        Dim Certificado As String = ""


        ' GrabarPDFyXML reads Servidor and BaseDeDatos later, so they are set before anything
        ' else.
        Servidor = SRV
        BaseDeDatos = BDD

        ' A positive status means the package data could not be obtained, and that number is put
        ' in the message. The ByRef outputs include oLlave and oPass, which authenticate the
        ' service call further down.
        Statuscfd = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(CajaMaster, Paquete, oLlave, oPass, userMaster, passMaster, llave, cert)

        If Statuscfd > 0 Then
            CodError = "ERR.PAQUETE"
            MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & Statuscfd.ToString.Trim & "]"

            Return Id_Direc
        End If

        '' ***************************************************************************************
        '' *** 1. lee la informacion del registro del almacen o sucursal que se va a facturar...
        '' ***************************************************************************************


        dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)
        ' Only the first row is read. Every path is trimmed here, so later .Trim calls on these
        ' fields change nothing.
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            RAU = dsInformacion.Tables("Almacen").Rows(0)("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivos log").ToString.Trim
            ' DBNull becomes Nothing so ValidaArchivosBaseSAT can detect the missing blob;
            ' otherwise the column value is converted to a byte array by late binding.
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoCer"))

            NombreKey = dsInformacion.Tables("Almacen").Rows(0)("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0)("NombreCer").ToString.Trim

        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            Return Id_Direc
        End If

        '' ***************************************************************************************
        '' *** 2. Si no existen los archivos propios de la facturación se crean las carpetas
        '' ***************************************************************************************
        Try
            If RAU.ToString.Trim > "" Then
                ' Mid drops the last character (the trailing separator) to get the folder itself,
                ' e.g. "C:\Util\" gives "C:\Util". A one-character path gives an empty string,
                ' which makes CreateDirectory throw; the Catch only shows a message.
                If Not Directory.Exists(Mid(RAU, 1, Len(RAU.Trim) - 1)) = True Then
                    Directory.CreateDirectory(Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            ' Folder failures only show a message box; the method goes on, and any later write
            ' into that folder fails there instead.
            MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
        End Try
        Try
            If RAF_PDF.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) = True Then
                    Directory.CreateDirectory(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
        End Try
        Try
            If RAF_XML.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) = True Then
                    Directory.CreateDirectory(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
        End Try
        Try
            If RAF_LOG.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) = True Then
                    Directory.CreateDirectory(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo logs")
        End Try

        '' ***************************************************************************************
        '' *** 3. Verifica que existan los archivos requeridos en la base de datos del SAT
        '' ***************************************************************************************

        ArchivosCompletosEnBaseSAT = ValidaArchivosBaseSAT()
        ' The check code is appended to the prefix, e.g. a missing .KEY name gives "ERR:BASESAT5";
        ' code 0 clears CodError.
        If ArchivosCompletosEnBaseSAT = 0 Then CodError = "" Else CodError = "ERR:BASESAT" & ArchivosCompletosEnBaseSAT
        Select Case ArchivosCompletosEnBaseSAT
            Case 1 : MsgError = "No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 2 : MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 3 : MsgError = "No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 4 : MsgError = "No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 5 : MsgError = "No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 6 : MsgError = "No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 7 : MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End Select

        If ArchivosCompletosEnBaseSAT > 0 Then
            Return Id_Direc
        End If
        ' This first write uses the still-empty Certificado and llaveCertificado. The file's
        ' existence is checked next, before the key and certificate are written to disk, and it is
        ' rewritten with real values once they are read.
        GeneraConsultaComprobanteXML40(Folio, Serie, RFCReceptor, RFCEmisor, UUID, Total,
                             Certificado, llaveCertificado)

        ' GeneraConsultaComprobanteXML40 writes nothing when UUID is Nothing, so this check also
        ' stops calls without a UUID.
        If Not File.Exists(RAU & "ConsComprobante" & Folio & Serie.Trim & ".xml") Then
            CodError = "CANCELACION.XML"
            MsgError = "No existe el archivo de ConsComprobante XML correspondiente. PROCESO CANCELADO"
            Return Id_Direc
        End If

        If File.Exists(RAU.Trim & NombreKey.Trim) Then File.Delete(RAU.Trim & NombreKey.Trim)

        Try
            ' The stored key bytes are written as they are to RAU & NombreKey; any I/O exception
            ' ends the call as ERR:PEM after the temporary files are deleted.
            wFile = New FileStream(RAU.Trim & NombreKey.Trim, FileMode.Create)
            wFile.Write(binarioKey, 0, binarioKey.Length)
            wFile.Close()
            If Not File.Exists(RAU.Trim & NombreKey.Trim) Then
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
                Return Id_Direc
            End If
        Catch ex As Exception
            CodError = "ERR:PEM"
            MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
            Return Id_Direc
        End Try

        If File.Exists(RAU & NombreCer.Trim) Then File.Delete(RAU & NombreCer.Trim)
        ' Same pattern for the certificate, reported as ERR:CER.TXT; from the key write on, every
        ' early return deletes the temporary files first.
        Try
            wFile = New FileStream(RAU.Trim & NombreCer.Trim, FileMode.Create)
            wFile.Write(binarioCer, 0, binarioCer.Length - 1)
            wFile.Close()
            If Not File.Exists(RAU.Trim & NombreCer.Trim) Then
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
                Return Id_Direc
            End If
        Catch ex As Exception
            CodError = "ERR:CER.TXT"
            MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
            Return Id_Direc
        End Try

        '' *********************************************************
        '' *** Proceso la llave del certificado y el certificado
        llaveCertificado = QuitarSaltosAUnArchivo(RAU & NombreKey.Trim)

        '' *** en caso de que el archivo PEM sea cifrado se debe con llave DES. Se decodifica el certificado
        '' *********************************************************
        '' *** Decodifica el certificado si es que es necesario (llave se encuentra cifrada con DES, si se usa el SAT no)

        Dim oOpenSSLSAT As G3SOpenSSLKey.G3SOpenSSL = New G3SOpenSSLKey.G3SOpenSSL
        ' DecodePEMKey returns an Object; its text form is encoded as UTF-8 bytes and then Base64,
        ' so e.g. a decoded text "AB" becomes bytes 65,66 and then "QUI=".
        Dim llaveDecriptada As Object = oOpenSSLSAT.DecodePEMKey(llaveCertificado)
        llaveCertificado = Convert.ToBase64String(System.Text.ASCIIEncoding.UTF8.GetBytes(llaveDecriptada.ToString))


        ' The certificate text is read back from the file just written through
        ' QuitarSaltosAUnArchivo and goes into the request without further encoding, unlike the
        ' key.
        Certificado = QuitarSaltosAUnArchivo(RAU & NombreCer.Trim)

        ' Overwrites the earlier request file, now carrying the certificate and the encoded key.
        GeneraConsultaComprobanteXML40(Folio, Serie, RFCReceptor, RFCEmisor, UUID, Total,
                              Certificado, llaveCertificado)

        Dim CC As TCancelacion.Cancelacion = New TCancelacion.Cancelacion
        ' The request file's text is sent together with the package credentials; the reply comes
        ' back as an XmlNode.
        Dim Respuesta As XmlNode = CC.ConsultaComprobante(QuitarSaltosAUnArchivo(RAU & "ConsComprobante" & Folio & Serie.Trim & ".xml"), oLlave, oPass)

        ' Parsing writes the reply over the same ConsComprobante file name used for the request,
        ' then fills the four ByRef outputs.
        BitacoraDeError = GenerarConsComprobante40(Respuesta, RAU, Folio, Serie, CodigoEstatus, EsCancelable, Estado, EstatusCancelacion)
        ' Removes the key, certificate and Cancelacion request files; the ConsComprobante file
        ' holding the reply is not among them.
        BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)

        Return BitacoraDeError
    End Function

    '' *** Genera la peticion de CANCELACION CFDI VERSION 4.0 2022
    Public Function GenerarCancelacionCFDI40(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long,
                               ByVal Consecutivo As Integer, ByVal RFCEmisor As String, ByVal RFCReceptor As String, ByVal UUID As String,
                               ByVal Total As Decimal, ByVal Folio As Integer, ByVal Serie As String, ByVal VersionDeDemostracion As Boolean,
                               ByRef TipoDeCancelacion As String, Optional ByRef CodError As String = "",
                               Optional ByRef MsgError As String = "") As String

        ' Empty string returned by every early exit; a run that passes returns the Fecha taken
        ' from the service reply instead.
        Dim Id_Direc As String = ""
        Dim Statuscfd As Integer = 0
        Dim BitacoraDeError As String = ""


        Dim llave As String = ""
        Dim cert As String = ""

        Dim CajaMaster As Integer = 0
        Dim Paquete As Integer = 0
        Dim oLlave As String = ""
        Dim oPass As String = ""
        Dim userMaster As Integer = 0
        Dim passMaster As Integer = 0
        Dim ArchivosCompletosEnBaseSAT As Integer

        Dim llaveCertificado As String = ""
        Dim Certificado As String = ""

        Servidor = SRV
        BaseDeDatos = BDD

        Statuscfd = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(CajaMaster, Paquete, oLlave, oPass, userMaster, passMaster, llave, cert)

        If Statuscfd > 0 Then
            CodError = "ERR.PAQUETE"
            MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & Statuscfd.ToString.Trim & "]"

            Return Id_Direc
        End If

        '' ***************************************************************************************
        '' *** 1. lee la informacion del registro del almacen o sucursal que se va a facturar...
        '' ***************************************************************************************


        dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            RAU = dsInformacion.Tables("Almacen").Rows(0)("Ruta de utilerias").ToString.Trim
            RAF_PDF = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas PDF").ToString.Trim
            RAF_XML = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivo de facturas XML").ToString.Trim
            RAF_LOG = dsInformacion.Tables("Almacen").Rows(0)("Ruta archivos log").ToString.Trim
            binarioKey = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoKey")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoKey"))
            binarioCer = If(IsDBNull(dsInformacion.Tables("Almacen").Rows(0)("archivoCer")), Nothing, dsInformacion.Tables("Almacen").Rows(0)("archivoCer"))

            NombreKey = dsInformacion.Tables("Almacen").Rows(0)("NombreKey").ToString.Trim
            NombreCer = dsInformacion.Tables("Almacen").Rows(0)("NombreCer").ToString.Trim

        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            Return Id_Direc
        End If

        '' ***************************************************************************************
        '' *** 2. Si no existen los archivos propios de la facturación se crean las carpetas
        '' ***************************************************************************************
        Try
            If RAU.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAU, 1, Len(RAU.Trim) - 1)) = True Then
                    Directory.CreateDirectory(Mid(RAU, 1, Len(RAU.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
        End Try
        Try
            If RAF_PDF.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1)) = True Then
                    Directory.CreateDirectory(Mid(RAF_PDF, 1, Len(RAF_PDF.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
        End Try
        Try
            If RAF_XML.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1)) = True Then
                    Directory.CreateDirectory(Mid(RAF_XML, 1, Len(RAF_XML.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
        End Try
        Try
            If RAF_LOG.ToString.Trim > "" Then
                If Not Directory.Exists(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1)) = True Then
                    Directory.CreateDirectory(Mid(RAF_LOG, 1, Len(RAF_LOG.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo logs")
        End Try

        '' ***************************************************************************************
        '' *** 3. Verifica que existan los archivos requeridos en la base de datos del SAT
        '' ***************************************************************************************

        ArchivosCompletosEnBaseSAT = ValidaArchivosBaseSAT()
        If ArchivosCompletosEnBaseSAT = 0 Then CodError = "" Else CodError = "ERR:BASESAT" & ArchivosCompletosEnBaseSAT
        Select Case ArchivosCompletosEnBaseSAT
            Case 1 : MsgError = "No se ha especificado la ruta de utilerias para la generacion de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 2 : MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 3 : MsgError = "No se ha realizado el proceso de archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 4 : MsgError = "No se ha realizado el proceso de archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 5 : MsgError = "No se ha especificado el nombre del archivo .KEY para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 6 : MsgError = "No se ha especificado el nombre del archivo .CER para facturar. Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Case 7 : MsgError = "No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas. Verifique la informacion en el catalogo de Almacen, seccion SAT."
        End Select

        If ArchivosCompletosEnBaseSAT > 0 Then
            Return Id_Direc
        End If
        ' The cancellation request is first written with empty key and certificate so its presence
        ' can be checked before the key and certificate files are created; the later call rewrites
        ' it with real values.
        GeneraCancelacionXML40(Folio, Serie, llaveCertificado, Certificado, RFCEmisor, UUID, Total, RFCReceptor)

        ''****************************************************

        If Not File.Exists(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml") Then
            ' Reached, for example, when GeneraCancelacionXML40 skipped writing because UUID is
            ' Nothing.
            CodError = "CANCELACION.XML"
            MsgError = "No existe el archivo de Cancelacion XML correspondiente. PROCESO CANCELADO"
            Return Id_Direc
        End If

        If File.Exists(RAU.Trim & NombreKey.Trim) Then File.Delete(RAU.Trim & NombreKey.Trim)

        Try
            ' Same key and certificate dump and error codes as in ConsultaComprobanteCDFI40; both
            ' files exist under RAU only until BorrarArchivosGenerados runs.
            wFile = New FileStream(RAU.Trim & NombreKey.Trim, FileMode.Create)
            wFile.Write(binarioKey, 0, binarioKey.Length)
            wFile.Close()
            If Not File.Exists(RAU.Trim & NombreKey.Trim) Then
                CodError = "ERR:PEM"
                MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
                Return Id_Direc
            End If
        Catch ex As Exception
            CodError = "ERR:PEM"
            MsgError = "No se genero el archivo (.pem). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
            Return Id_Direc
        End Try

        If File.Exists(RAU & NombreCer.Trim) Then File.Delete(RAU & NombreCer.Trim)
        Try
            wFile = New FileStream(RAU.Trim & NombreCer.Trim, FileMode.Create)
            wFile.Write(binarioCer, 0, binarioCer.Length - 1)
            wFile.Close()
            If Not File.Exists(RAU.Trim & NombreCer.Trim) Then
                CodError = "ERR:CER.TXT"
                MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
                BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
                Return Id_Direc
            End If
        Catch ex As Exception
            CodError = "ERR:CER.TXT"
            MsgError = "No se genero el archivo del certificado(.txt). PROCESO CANCELADO"
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie.Trim)
            Return Id_Direc
        End Try

        '' *********************************************************
        '' *** Proceso la llave del certificado y el certificado
        llaveCertificado = QuitarSaltosAUnArchivo(RAU & NombreKey.Trim)

        '' *** en caso de que el archivo PEM sea cifrado se debe con llave DES. Se decodifica el certificado
        '' *********************************************************
        '' *** Decodifica el certificado si es que es necesario (llave se encuentra cifrada con DES, si se usa el SAT no)

        Dim oOpenSSLSAT As G3SOpenSSLKey.G3SOpenSSL = New G3SOpenSSLKey.G3SOpenSSL
        Dim llaveDecriptada As Object = oOpenSSLSAT.DecodePEMKey(llaveCertificado)
        llaveCertificado = Convert.ToBase64String(System.Text.ASCIIEncoding.UTF8.GetBytes(llaveDecriptada.ToString))


        Certificado = QuitarSaltosAUnArchivo(RAU & NombreCer.Trim)

        GeneraCancelacionXML40(Folio, Serie, llaveCertificado, Certificado, RFCEmisor, UUID, Total, RFCReceptor)

        ' In demonstration mode no request is sent and nothing is parsed; CodError is still empty
        ' from the validation step, so the stamp counting below runs and BitacoraDeError stays
        ' empty.
        If VersionDeDemostracion Then
            '' *** solo para pruebas
        Else
            '' **** para produccion
            Dim CC As TCancelacion.Cancelacion = New TCancelacion.Cancelacion
            Dim Respuesta As XmlNode = CC.CancelarComprobante(QuitarSaltosAUnArchivo(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml"), oLlave, oPass)

            ' Sets CodError and MsgError from the reply and returns its Fecha; an invalid reply or
            ' a status other than 201 fills CodError, which skips stamp counting and leads to the
            ' early return below.
            BitacoraDeError = GenerarTimbrado40(Respuesta, RAU, Folio, Serie, TipoDeCancelacion, CodError, MsgError)
        End If

        ' A stamp is charged only when CodError is empty or exactly "WARNING".
        If CodError.Trim = "" Or CodError = "WARNING" Then
            Dim CodigoError As String = ""
            Dim MsgError2 As String = ""
            ' When counting fails with a code, that code and its message replace the
            ' cancellation's own result; a failure without a code leaves CodError and MsgError as
            ' they were.
            If Not oPGTimbres.ContabilizarUnTimbreUtilizado(CajaMaster, Paquete, CodigoError, MsgError2) Then
                If CodigoError > "" Then
                    '' se sobre-escriben las variables que se devuelven al final
                    CodError = CodigoError
                    MsgError = MsgError2
                End If
            End If
        End If
        '' ***************************************************

        If CodError.Trim > "" Or MsgError.Trim > "" Then
            ' Any error code or message discards the Fecha, deletes the temporary files and
            ' returns an empty string, so nothing is stored in the database.
            BitacoraDeError = ""
            BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)
            Return BitacoraDeError
        End If

        Dim NombreArchivoPDF As String = ""
        Dim FacturaPDF As String = ""
        Dim NombreArchivoXML As String = ""
        Dim FacturaXML As String = ""
        Dim NombreArchivoXMLC As String
        Dim XMLCancelacion As String


        '' **** Se mueve el archivo XML para la carga en la base de datos
        Try
            ' The reply is moved into the XML folder for loading; a failed move, such as when a
            ' file with that name is already there, is ignored, and GrabarPDFyXML then reads
            ' whatever sits at the destination path.
            File.Move(RAU & "RCancelacion" & Folio & Serie.Trim & ".xml", RAF_XML & "RCancelacion" & Folio & Serie.Trim & ".xml")
        Catch ex As Exception
        End Try
        NombreArchivoXMLC = "RCancelacion" & Folio & Serie.Trim & ".xml"
        XMLCancelacion = RAF_XML & "RCancelacion" & Folio & Serie.Trim & ".xml"
        ' Only the cancellation reply is stored: the PDF and invoice XML names and paths passed
        ' here are empty, so GrabarPDFyXML reads no file for them.
        GrabarPDFyXML(Almacen, Caja, Operacion, Consecutivo, NombreArchivoPDF, FacturaPDF, NombreArchivoXML, FacturaXML, NombreArchivoXMLC, XMLCancelacion)
        BorrarArchivosGenerados(NombreKey, NombreCer, Folio, Serie)

        Return BitacoraDeError
    End Function

    ''' <summary>
    ''' Returns 0 when each required warehouse field is present, otherwise the code of the first
    ''' failing check. Checks run in the order 1, 2, 7, 3, 4, 5, 6, so a row with an empty XML
    ''' folder and no key bytes returns 2. The PDF folder is not checked.
    ''' </summary>
    Private Function ValidaArchivosBaseSAT() As Integer
        '' *** 1=La ruta de utilerias se encuentra vacia
        Dim Status As Integer = 0

        '' *** Ubicacion para la generacion de archivos iniciales temporales
        If Len(RAU.Trim) = 0 Then Status = 1
        '' *** La ruta donde quedaran registrados los archivos de las facturas XML generadas.
        If Status = 0 Then
            If Len(RAF_XML.Trim) = 0 Then Status = 2
        End If
        '' *** La ruta donde quedaran registrados los archivos de las facturas LOG generados.
        If Status = 0 Then
            If Len(RAF_LOG.Trim) = 0 Then Status = 7
        End If
        '' *** Informacion del archivo .KEY
        If Status = 0 Then
            If IsNothing(binarioKey) Then Status = 3
        End If
        '' *** Informacion del archivo .CER
        If Status = 0 Then
            If IsNothing(binarioCer) Then Status = 4
        End If
        '' *** Nombre del archivo .KEY
        If Status = 0 Then
            If Len(NombreKey.Trim) = 0 Then Status = 5
        End If
        '' *** Nombre del archivo .CER
        If Status = 0 Then
            If Len(NombreCer.Trim) = 0 Then Status = 6
        End If
        Return Status
    End Function

    ''' <summary>
    ''' Loads each non-empty file path into a byte array and hands the three arrays with their names
    ''' to GrabarPDFyXML32 for the given Almacen, Caja, Operacion and Consecutivo; an empty path
    ''' leaves its array Nothing.
    ''' </summary>
    Private Sub GrabarPDFyXML(ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer,
                              ByVal NombrePDF As String, ByVal FacturaPDF As String, ByVal NombreXML As String, ByVal FacturaXML As String,
                              ByVal NombreXMLC As String, ByVal XMLCancelacion As String)
        Dim FueGrabado As Boolean = False

        Dim arch As FileStream
        Dim MiPDF() As Byte = Nothing
        Dim MiXML() As Byte = Nothing
        Dim MiXMLC() As Byte = Nothing


        Dim oTimbres As New evdeRia.clsMantCFDI32

        If FacturaPDF.Trim > "" Then
            arch = Nothing
            arch = New FileStream(FacturaPDF.Trim, FileMode.OpenOrCreate, FileAccess.Read)
            ReDim MiPDF(CInt(arch.Length))
            arch.Read(MiPDF, 0, MiPDF.Length)
            arch.Close()
        End If

        If FacturaXML.Trim > "" Then
            arch = Nothing
            arch = New FileStream(FacturaXML.Trim, FileMode.OpenOrCreate, FileAccess.Read)
            ReDim MiXML(CInt(arch.Length))
            arch.Read(MiXML, 0, MiXML.Length)
            arch.Close()
        End If

        If XMLCancelacion.Trim > "" Then
            arch = Nothing
            arch = New FileStream(XMLCancelacion.Trim, FileMode.OpenOrCreate, FileAccess.Read)
            ' ReDim takes an upper bound, so Length - 1 gives an array of exactly Length bytes,
            ' filled by one Read call.
            ReDim MiXMLC(CInt(arch.Length) - 1)
            arch.Read(MiXMLC, 0, MiXMLC.Length)
            arch.Close()
        End If

        FueGrabado = oTimbres.GrabarPDFyXML32(BaseDeDatos, Servidor, Almacen, Caja, Operacion, Consecutivo,
                                              NombrePDF, MiPDF, NombreXML, MiXML, NombreXMLC, MiXMLC)
    End Sub

    ''' <summary>
    ''' Deletes the key, certificate and Cancelacion request files under RAU, each in its own Try so
    ''' one failure does not stop the others; File.Delete does nothing for a missing file, so this
    ''' can run more than once per call.
    ''' </summary>
    Private Sub BorrarArchivosGenerados(ByVal NombreKey As String, ByVal NombreCer As String, ByVal Folio As Integer,
                                        ByVal Serie As String)

        '' *********************************************************
        '' *** Una vez que se ha asignado el sello se procede a borrar los archivo generados,
        '' *** con excepcion de las facturas XML/PDF
        Try
            File.Delete(RAU & NombreKey.Trim)
        Catch ex As Exception
        End Try
        Try
            File.Delete(RAU & NombreCer.Trim)
        Catch ex As Exception
        End Try
        Try
            File.Delete(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs Archivo with Argumentos without a window, reads standard output and then standard error
    ''' to the end, and writes each non-empty stream to a log file under RAU. The log name is the
    ''' argument text with "|" replaced by "_", e.g. arguments "a|b" give "logShellOuta_b". p is
    ''' never changed, so the result is always 0.
    ''' </summary>
    Private Function EjecutarShell(ByVal Archivo As String, Optional ByVal Argumentos As String = "") As Integer
        '' *** Esta funcion esta destinada a obtener y ejecutar el resultado de la consola para su seguimiento
        '' *** si es necesario
        '' *** Pasandole la información de la respuesta del archivo 'openssl'
        Dim p As Integer = 0

        Dim sInfo As New ProcessStartInfo(Archivo, Argumentos)
        Dim sStart As New Process()

        sInfo.UseShellExecute = False
        sInfo.CreateNoWindow = True
        sInfo.RedirectStandardOutput = True
        sInfo.RedirectStandardError = True

        sStart.StartInfo = sInfo
        sStart.Start()

        Dim sOut As StreamReader = sStart.StandardOutput
        Dim sErr As StreamReader = sStart.StandardError

        Dim myOutput As String = sOut.ReadToEnd
        Dim myError As String = sErr.ReadToEnd
        sStart.Close()

        If Len(myOutput.Trim) > 0 Then
            oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "logShellOut" & Replace(Argumentos.Trim, "|", "_"))
            oProcGenerales.EscribirLineaDeTexto(objStreamWriter, myOutput)
            oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)
        End If
        If Len(myError.Trim) > 0 Then
            oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "logShellErr" & Replace(Argumentos.Trim, "|", "_"))
            oProcGenerales.EscribirLineaDeTexto(objStreamWriter, myError)
            oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)
        End If

        Return p
    End Function

#Region "   ARCHIVOS XML 4.0 2022 CANCELACION"
    ''' <summary>
    ''' Writes the cancellation request as one Cancelacion element carrying the key, certificate and
    ''' issuer RFC, with a Folios element holding one Folio for the UUID, total and receiver RFC.
    ''' Nothing is written when UUID is Nothing, which the caller detects by the missing file. The
    ''' file is created or overwritten as RAU &amp; "Cancelacion" &amp; Folio &amp; Serie &amp;
    ''' ".xml", e.g. Folio 15 and Serie "A" give "Cancelacion15A.xml".
    ''' </summary>
    Private Sub GeneraCancelacionXML40(ByVal Folio As Integer, ByVal Serie As String,
                                       ByVal llaveCertificado As String, ByVal Certificado As String,
                                       ByVal rfcEmisor As String, ByVal UUID As String,
                                       ByVal total As Decimal, ByVal rfcReceptor As String)


        If Not IsNothing(UUID) Then
            Dim Documento As XmlTextWriter
            Documento = New XmlTextWriter(RAU & "Cancelacion" & Folio & Serie.Trim & ".xml", System.Text.Encoding.UTF8)
            Dim EstatusE As Integer = 0
            ' Formatting.None keeps the whole document on one line; WriteStartDocument(False) puts
            ' standalone="no" in the XML declaration.
            Documento.Formatting = Formatting.None
            Documento.WriteStartDocument(False)
            Documento.WriteStartElement("Cancelacion")
            '** Atributos
            Documento.WriteAttributeString("llaveCertificado", llaveCertificado.Trim)
            Documento.WriteAttributeString("certificado", Certificado.Trim)
            Documento.WriteAttributeString("rfcEmisor", rfcEmisor.Trim)
            Documento.WriteStartElement("Folios")

            '' ***
            Documento.WriteStartElement("Folio")
            Documento.WriteAttributeString("UUID", UUID.Trim)
            ' The Decimal is turned into text by implicit conversion with the current culture, so
            ' 1234.5 may appear as "1234.5" or "1234,5" depending on regional settings.
            Documento.WriteAttributeString("total", total)
            Documento.WriteAttributeString("rfcReceptor", rfcReceptor.Trim)
            Documento.WriteEndElement()

            ' Closes Folios and then Cancelacion; Close after Flush releases the file so it can be
            ' read back and later deleted.
            Documento.WriteEndElement()
            Documento.WriteEndElement()
            Documento.Flush()
            Documento.Close()
        End If


    End Sub

#End Region


#Region "GENERADORES"
    ''' <summary>
    ''' Saves the cancellation reply to RCancelacion&lt;Folio&gt;&lt;Serie&gt;.xml under RAU, reads
    ''' it back and collects attributes from any element regardless of nesting. codigo and mensaje
    ''' values are joined with a trailing "|", so codes "X" and "Y" become "X|Y|"; the other
    ''' attributes keep the last value seen. Returns the Fecha attribute, empty if absent.
    ''' </summary>
    Private Function GenerarTimbrado40(ByRef Respuesta As XmlNode,
                                 ByVal RAU As String, ByVal Folio As Integer, ByVal Serie As String, ByRef TipoDeCancelacion As String,
                                 ByRef CodError As String, ByRef MsgError As String) As String

        Dim Documento As XmlTextReader = Nothing
        Dim EsValido As Boolean = False '' *** bool
        Dim UUID As String = "" '' *** string
        Dim Estatus As String = ""
        Dim Fecha As String = "" '' *** datetime
        Dim Codigo As String = ""
        Dim Mensaje As String = ""

        oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "RCancelacion" & Folio.ToString & Serie.Trim & ".xml")
        oProcGenerales.EscribirLineaDeTexto(objStreamWriter, Respuesta.OuterXml)
        oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)

        Documento = New XmlTextReader(RAU & "RCancelacion" & Folio.ToString & Serie.Trim & ".xml")
        ' With XmlResolver set to Nothing the reader does not fetch external resources, such as
        ' DTDs, referenced by the reply.
        Documento.XmlResolver = Nothing
        While Documento.Read()
            Select Case Documento.NodeType
                Case XmlNodeType.Element
                    If Documento.HasAttributes Then
                        Do While Documento.MoveToNextAttribute()
                            If Documento.Name = "esValido" Then
                                ' Boolean.Parse accepts only "true" or "false" (any case,
                                ' surrounding spaces allowed); any other value throws, and nothing
                                ' in this method catches it.
                                EsValido = Boolean.Parse(Documento.Value)
                            ElseIf Documento.Name = "UUID" Then
                                UUID = Documento.Value
                            ElseIf Documento.Name = "Estatus" Then
                                Estatus = Documento.Value
                            ElseIf Documento.Name = "Fecha" Then
                                Fecha = Documento.Value
                            ElseIf Documento.Name = "tipoCancelacion" Then
                                TipoDeCancelacion = Documento.Value
                            ElseIf Documento.Name = "codigo" Then
                                Codigo = Codigo & Documento.Value & "|"
                            ElseIf Documento.Name = "mensaje" Then
                                Mensaje = Mensaje & Documento.Value & "|"
                            End If
                        Loop
                    End If
                Case XmlNodeType.Text
                Case XmlNodeType.EndElement
            End Select
        End While
        Documento.Close()
        Documento.Dispose()
        ' When esValido is missing or false, the response codes and messages are reported as a
        ' failure. A valid response with an Estatus other than 201 is also reported as a failure.
        If EsValido Then
            Select Case Estatus
                Case "201" ''*** Cancelado con exito.
                Case Else
                    CodError = Estatus
                    MsgError = "La cancelacion ha fallado"
                    ' On a failed status the saved reply is deleted, so the caller finds no
                    ' RCancelacion file; it is kept when esValido is false.
                    Try : File.Delete(RAU & "RCancelacion" & Folio.ToString & Serie.Trim & ".xml") : Catch ex As Exception : End Try
            End Select
        Else
            ' Without any codigo attribute the code falls back to CANCELACION.INVALIDA; otherwise
            ' it is the joined list.
            CodError = If(Codigo > "", Codigo, "CANCELACION.INVALIDA")
            MsgError = "La cancelacion ha fallado " & Mensaje
        End If
        Return Fecha
    End Function

    ''' <summary>
    ''' Writes the status query as one ConsultaCfdi element whose attributes carry both RFCs, the
    ''' UUID, total, certificate and encoded key; nothing is written when UUID is Nothing. Its
    ''' parameter order differs from GeneraCancelacionXML40: receiver RFC comes before issuer RFC,
    ''' and certificate before key.
    ''' </summary>
    Private Sub GeneraConsultaComprobanteXML40(ByVal Folio As Integer, ByVal Serie As String, ByVal rfcReceptor As String, ByVal rfcEmisor As String, ByVal UUID As String,
                                           ByVal total As Decimal, ByVal Certificado As String,
                                           ByVal llaveCertificado As String)
        If Not IsNothing(UUID) Then
            Dim Documento As XmlTextWriter
            Documento = New XmlTextWriter(RAU & "ConsComprobante" & Folio & Serie.Trim & ".xml", System.Text.Encoding.UTF8)
            Dim EstatusE As Integer = 0
            Documento.Formatting = Formatting.None
            Documento.WriteStartDocument(False)
            Documento.WriteStartElement("ConsultaCfdi")

            '' ***
            Documento.WriteAttributeString("rfcEmisor", rfcEmisor.Trim)
            Documento.WriteAttributeString("rfcReceptor", rfcReceptor.Trim)
            Documento.WriteAttributeString("UUID", UUID.Trim)
            ' Same culture-dependent Decimal-to-text conversion as in the cancellation request.
            Documento.WriteAttributeString("total", total)
            Documento.WriteAttributeString("certificado", Certificado.Trim)
            Documento.WriteAttributeString("llaveCertificado", llaveCertificado.Trim)


            Documento.WriteEndElement()
            Documento.Flush()
            Documento.Close()
        End If
    End Sub

    ''' <summary>
    ''' Writes the query reply over the ConsComprobante request file, reads it back, and copies the
    ''' text of the CodigoEstatus, EsCancelable, Estado and EstatusCancelacion elements into the
    ''' ByRef outputs. An output whose element is missing or empty keeps its incoming value. Always
    ''' returns "Procesado".
    ''' </summary>
    Private Function GenerarConsComprobante40(ByRef Respuesta As XmlNode,
                                    ByVal RAU As String, ByVal Folio As Integer, ByVal Serie As String,
                                    ByRef CodigoEstatus As String, ByRef EsCancelable As String, ByRef Estado As String, ByRef EstatusCancelacion As String) As String

        Dim Documento As XmlTextReader = Nothing
        ' Remembers which of the four elements was last opened (1 to 4, 0 before any); other
        ' elements do not reset it, so text inside a later element outside the four still goes to
        ' the last matched output.
        Dim TieneElemento As Integer = 0

        oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RAU & "ConsComprobante" & Folio.ToString & Serie.Trim & ".xml")
        oProcGenerales.EscribirLineaDeTexto(objStreamWriter, Respuesta.OuterXml)
        oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)
        Documento = New XmlTextReader(RAU & "ConsComprobante" & Folio.ToString & Serie.Trim & ".xml")
        Documento.XmlResolver = Nothing


        While Documento.Read()
            Select Case Documento.NodeType
                Case XmlNodeType.Element
                    ' Names are compared in full, so an element written with a namespace prefix
                    ' would not match.
                    If Documento.Name = "CodigoEstatus" Then
                        TieneElemento = 1
                    ElseIf Documento.Name = "EsCancelable" Then
                        TieneElemento = 2
                    ElseIf Documento.Name = "Estado" Then
                        TieneElemento = 3
                    ElseIf Documento.Name = "EstatusCancelacion" Then
                        TieneElemento = 4
                    End If
                Case XmlNodeType.Text
                    Select Case TieneElemento
                        Case 1 : CodigoEstatus = Documento.Value
                        Case 2 : EsCancelable = Documento.Value
                        Case 3 : Estado = Documento.Value
                        Case 4 : EstatusCancelacion = Documento.Value
                    End Select
                Case XmlNodeType.EndElement
            End Select
        End While
        Documento.Close()
        Documento.Dispose()

        Return "Procesado"
    End Function
#End Region
#End Region
End Class
