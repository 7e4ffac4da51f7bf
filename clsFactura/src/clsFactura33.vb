''' <summary>
''' CFDI 3.3 de una venta (clsVentas.ucCaja.GenerarFactura con la version "3.3", TipoDeComprobante "I") y, con
''' TipoDeComprobante "T", el comprobante de traslado de una cotizacion (clsTraslado33). Sigue los pasos de
''' clsFactura40 con el modelo de mdlCFDI3_3: el paquete de timbres, los datos (clsFacturacion), el armado
''' (mdlArmarYRegistrarLaFactura33 o mdlArmarYRegistrarTraslado33), el XML, el sello con la cadena original
''' de la 3.3, el timbrado del PAC, el registro en las tablas de la 3.3 (clsMantCFDI33) y el PDF (AviRptFact33).
''' </summary>
Public Class clsFactura33
    ''' <summary>
    ''' Utilities folder read from the warehouse row. Every working file lives here: the key, the
    ''' certificate, factura{Folio}.xml and .txt, and CodigoQR{Folio}.jpg. Paths are built by plain
    ''' concatenation, so the value is expected to end with its separator. The folder check drops
    ''' that last character to get the directory name.
    ''' </summary>
    Private RAU As String = ""
    Private RAF_PDF As String = ""
    Private RAF_XML As String = ""
    Private RAF_LOG As String = ""
    ''' <summary>
    ''' Filled by DSDatosParaFacturar or DSDatosParaTraslado. Only its "Almacen" and "Venta" tables
    ''' are read here; the whole set is handed to the builder, which fills the comprobante objects
    ''' from it.
    ''' </summary>
    Private dsInformacion As DataSet
    ''' <summary>
    ''' Raw key and certificate bytes from the warehouse row. Nothing when the column is DBNull,
    ''' which ValidaArchivosBaseSAT reports as codes 3 and 4.
    ''' </summary>
    Private binarioKey As Byte()
    Private binarioCer As Byte()
    ''' <summary>
    ''' File names under RAU where the key and certificate bytes are written while sealing.
    ''' BorrarArchivosGenerados deletes them afterwards. In demo mode NombreCer also fills
    ''' NoCertificadoSAT.
    ''' </summary>
    Private NombreKey As String = ""
    Private NombreCer As String = ""

    ''' <summary>
    ''' These fields are reassigned on every call of GenerarCFDI3_3 and read by the private helpers.
    ''' The helpers therefore see meaningful values only during a call.
    ''' </summary>
    Private oFacturar As New evdeRia.clsFacturacion
    Private oMantVentas As New evdeRia.clsMantOpCaja
    Private oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Private oImporteEnLetra As New clsImporteALetra.clsImporteALetra
    Private oPGTimbres As New clsProcGenerales.clsTimbres
    Private oMantCFDI33 As New evdeRia.clsMantCFDI33
    'El sello, el timbre y la imagen del QR se hacen igual que en el comprobante de pago 3.3
    Private oFactura33PPD As New clsFactura33PPD
    Private oRptFact33 As New AviRptFact33.clsRptFact33

    ''' <summary>
    ''' Turns one sale (or, with "T", one quotation) into a stamped CFDI 3.3. Results come back only through
    ''' the ByRef arguments; any failure exits early with CodError and MsgError set ("WARNING" is a success
    ''' with a notice). TipoDeProceso decides whether most errors are also shown in a message box.
    ''' </summary>
    Public Sub GenerarCFDI3_3(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long,
                              ByVal Consecutivo As Integer, ByVal TipoDeComprobante As String, ByVal VersionDeDemostracion As Boolean,
                              ByVal IncluirAddenda As String, ByRef NombrePDF As String, ByRef ArchivoPDF As String, ByRef NombreXML As String,
                              ByRef ArchivoXML As String, Optional ByVal TipoDeProceso As Boolean = False, Optional ByRef CodError As String = "",
                              Optional ByRef MsgError As String = "", Optional ByRef xSerie As String = "", Optional ByRef xFolio As String = "")
        ' One reader variable is reused for the consecutive update and for the sale update. Each
        ' reader is closed right after its first row is checked.
        Dim rsDatos As SqlClient.SqlDataReader = Nothing
        ' These objects start empty and are filled by the builder. Each concept-level object holds
        ' parallel arrays: index t in every array of one object describes the same entry, and its
        ' Secuencia array ties that entry to a concept.
        Dim Comprobante As New Comprobante3_3
        Dim Relacionados As New Comprobante3_3.Relacionados3_3
        Dim Relacionado As New Comprobante3_3.Relacionados3_3.Relacionado3_3
        Dim Emisor As New Comprobante3_3.Emisor3_3
        Dim Receptor As New Comprobante3_3.Receptor3_3
        Dim Concepto As New Comprobante3_3.Conceptos3_3.Concepto3_3
        Dim ConImpT As New Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3
        Dim ConImpR As New Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3
        Dim ConIA As New Comprobante3_3.Conceptos3_3.Concepto3_3.InformacionAduanera3_3
        Dim ConCP As New Comprobante3_3.Conceptos3_3.Concepto3_3.CuentaPredial3_3
        Dim ConCC As New Comprobante3_3.Conceptos3_3.Concepto3_3.ComplementoConcepto3_3
        Dim ConPT As New Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3
        Dim ConPTIA As New Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3.InformacionAduanera3_3
        Dim Impuestos As New Comprobante3_3.Impuestos3_3
        Dim ImpR As New Comprobante3_3.Impuestos3_3.Retenciones3_3.Retencion3_3
        Dim ImpT As New Comprobante3_3.Impuestos3_3.Traslados3_3.Traslado3_3
        Dim Complemento As New Comprobante3_3.Complementos3_3
        Dim Addenda As New Comprobante3_3.Addenda3_3

        ' "T" switches the data source and the builder, skips the sale checks, and skips writing
        ' the folio back to a sale.
        Dim Traslado As Boolean = (TipoDeComprobante = "T")
        Dim i As Integer = 0
        ' Starts at 0 and is handed to the builder before it reaches GeneraFacturaXML. There it
        ' sets how many decimals the amounts carry.
        Dim Decimales As Integer = 0
        Dim UsuarioPAC As String = ""
        Dim PasswordPAC As String = ""
        Dim TimbresPaquete As Integer = 0
        Dim TimbresDisponibles As Integer = 0
        ' Both values are only filled by the package query and handed back unchanged when a stamp
        ' is charged.
        Dim GenerarCSD As Integer = 0
        Dim LCSD As Integer = 0
        Dim FechaAdquisicion As String = ""
        Dim FechaVigencia As String = ""
        ' Captured once, so the expiry and warning comparisons use the moment the process started.
        Dim FechaSys As Date = Now()
        ' Holds the QR image after the temporary JPG is deleted. Its bytes are stored with the TFD
        ' data.
        Dim pbQR As PictureBox = Nothing
        ' Stays True until a save step answers with a Resultado other than OK. From then on every
        ' later Grabar call does nothing.
        Dim Grabado As Boolean = True

        ' The server and database names are stored before any data is read.
        Servidor = SRV
        BaseDeDatos = BDD

        ' Each early exit calls Terminar before leaving, and the normal end hides and disposes the
        ' window too, so the window never stays open after a handled stop.
        Dim FAvance As New frmAvance
        FAvance.Show()
        FAvance.Refresh()
        FAvance.TimbresDisponibles = True

        ' Demo mode uses fixed credentials and skips the package, expiry and stamp-count checks.
        If VersionDeDemostracion Then
            UsuarioPAC = "test"
            PasswordPAC = "TEST"
        Else
            'Validamos que tengamos timbres disponibles
            i = oPGTimbres.InformacionDePaqueteClienteParaGenerarFacturas(GenerarCSD, LCSD, UsuarioPAC, PasswordPAC, TimbresDisponibles, TimbresPaquete, FechaAdquisicion, FechaVigencia)
            If i > 0 Then
                CodError = "ERR.PAQUETE"
                MsgError = "Error al obtener las credenciales para facturacion. Notifique a su administrador de sistemas. Error: [" & i.ToString.Trim & "]"
                Terminar(FAvance, TipoDeProceso, CodError, MsgError)
                Exit Sub
            End If
            ' A string compared with "" through > is true only when it is not empty.
            If FechaVigencia.Trim > "" Then
                ' Los timbres valen un año despues de FechaVigencia (aaaa-MM-dd).
                Dim fV As Date = CDate(CInt(IIf(IsNumeric(Mid(FechaVigencia, 1, 4)), Mid(FechaVigencia, 1, 4), 0)) + 1 & Mid(FechaVigencia, 5, 6))
                ' Past the limit the process stops. In the last ten days it only warns. "WARNING"
                ' stays in CodError, and the check after stamping accepts it as a success unless a
                ' later step replaced it.
                If FechaSys >= fV Then
                    CodError = "ERR.VIGENCIA"
                    MsgError = "Error la fecha de vigencia de sus timbres llego a su fin, es necesario adquirir un nuevo paquete de timbres. Notifique a su administrador de sistemas."
                    Terminar(FAvance, TipoDeProceso, CodError, MsgError)
                    Exit Sub
                ElseIf FechaSys >= fV.AddDays(-10) Then
                    CodError = "WARNING"
                    MsgError = "La fecha de vigencia de sus timbres esta por llegar a su limite. Notifique a su administrador de sistemas."
                    If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
                End If
            End If
            ' The remaining stamp count is shown in the progress window before the zero check.
            FAvance.Disponibles = TimbresDisponibles
            FAvance.TDisponibles = True
            FAvance.Refresh()
            ' This stop always shows its message, whatever TipoDeProceso is.
            If TimbresDisponibles <= 0 Then
                MsgBox("No cuenta con timbres disponibles. NO PUEDE FACTURAR. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!")
                CodError = "ERR.TIMBRES"
                MsgError = "No cuenta con timbres disponibles. NO PUEDE FACTURAR. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!"
                ' False here because the message box was already shown just above, so it is not
                ' shown twice.
                Terminar(FAvance, False, CodError, MsgError)
                Exit Sub
            End If
        End If

        FAvance.RecopilandoInformacion = True
        ' El traslado toma los datos de la cotizacion con ese numero de operacion; la factura, los de la venta.
        If Traslado Then
            dsInformacion = oFacturar.DSDatosParaTraslado(BDD, SRV, Almacen, Caja, Operacion, Consecutivo)
        Else
            dsInformacion = oFacturar.DSDatosParaFacturar(BDD, SRV, Almacen, Caja, Operacion, Consecutivo)
        End If
        FAvance.RInformacion = True
        FAvance.Refresh()

        ' Only the first warehouse row is used.
        If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
            With dsInformacion.Tables("Almacen").Rows(0)
                RAU = .Item("Ruta de utilerias").ToString.Trim
                RAF_PDF = .Item("Ruta archivo de facturas PDF").ToString.Trim
                RAF_XML = .Item("Ruta archivo de facturas XML").ToString.Trim
                RAF_LOG = .Item("Ruta archivos log").ToString.Trim
                ' DBNull becomes Nothing so ValidaArchivosBaseSAT can test the bytes with Is
                ' Nothing.
                binarioKey = If(IsDBNull(.Item("archivoKey")), Nothing, .Item("archivoKey"))
                binarioCer = If(IsDBNull(.Item("archivoCer")), Nothing, .Item("archivoCer"))
                NombreKey = .Item("NombreKey").ToString.Trim
                NombreCer = .Item("NombreCer").ToString.Trim
            End With
        Else
            CodError = "ALM002"
            MsgError = "No se ha podido obtener la informacion del Almacen=[" & Almacen & "]. Notifique a su administrador de sistema."
            Terminar(FAvance, TipoDeProceso, CodError, MsgError)
            Exit Sub
        End If

        'Validamos que la venta exista, no haya sido facturada con anterioridad y cuente con cliente
        If Not Traslado Then
            ' An empty Venta table means the operation does not exist for this warehouse and
            ' register.
            If dsInformacion.Tables("Venta").Rows.Count = 0 Then
                CodError = "ERR.VENTA"
                MsgError = "La venta seleccionada no existe. LA VENTA NO PUEDE SER FACTURADA"
                Terminar(FAvance, TipoDeProceso, CodError, MsgError)
                Exit Sub
            End If
            With dsInformacion.Tables("Venta").Rows(0)
                ' A folio greater than zero means the sale is already invoiced. This message is always shown.
                If .Item("Numero de factura") > 0 Then
                    CodError = "ERR:FACTURA.OK"
                    MsgError = "La venta ya ha sido facturada con el numero FOLIO:[" & .Item("Numero de factura") & "]. SERIE:[" & .Item("Letra de factura") & "]. FECHA[" & .Item("Fecha de factura") & "]. PROCESO CANCELADO"
                    Terminar(FAvance, True, CodError, MsgError)
                    Exit Sub
                ElseIf Not IsNumeric(.Item("Cliente")) OrElse .Item("Cliente") = 0 Then
                    CodError = "ERR.CLIENTE"
                    MsgError = "La venta seleccionada no tiene asignado un cliente. LA VENTA NO PUEDE SER FACTURADA"
                    Terminar(FAvance, TipoDeProceso, CodError, MsgError)
                    Exit Sub
                End If
            End With
        End If

        'Validamos los archivos del SAT configurados
        i = ValidaArchivosBaseSAT()
        If i > 0 Then
            CodError = "ERR:BASESAT" & i.ToString
            MsgError = {"", "No se ha especificado la ruta de utilerias para la generacion de facturas.",
                        "No se ha especificado la ruta donde quedaran registrados los archivos XML de facturas.",
                        "No se ha realizado el proceso de archivo KEY.", "No se ha realizado el proceso de archivo CER.",
                        "No se ha especificado el nombre del archivo .KEY para facturar.", "No se ha especificado el nombre del archivo .CER para facturar.",
                        "No se ha especificado la ruta donde quedaran registrados los archivos LOG de facturas."}(i) &
                       " Verifique la informacion en el catalogo de Almacen, seccion SAT."
            Terminar(FAvance, TipoDeProceso, CodError, MsgError)
            Exit Sub
        End If

        'Validamos las rutas para la grabacion de archivos PDF, XML y logs; el sistema crea las que falten
        For Each Ruta As String In {RAU, RAF_PDF, RAF_XML, RAF_LOG}
            Try
                ' Mid removes the trailing separator to get the folder name, and empty paths are
                ' skipped. RAF_PDF is not checked by ValidaArchivosBaseSAT, so it may be empty
                ' here. A failed creation is only shown; the process goes on.
                If Ruta > "" AndAlso Not IO.Directory.Exists(Mid(Ruta, 1, Len(Ruta) - 1)) Then IO.Directory.CreateDirectory(Mid(Ruta, 1, Len(Ruta) - 1))
            Catch ex As Exception
                MsgBox("Error al crear la carpeta [" & Ruta & "]")
            End Try
        Next

        'Armamos la factura con los datos obtenidos
        FAvance.ArmandoFactura = True
        FAvance.Refresh()
        If Traslado Then
            ' Both builders receive the same objects and fill them from dsInformacion. A result
            ' above zero comes with its own CodError and MsgError, which are only passed on.
            i = ArmarYRegistrarTraslado33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, TipoDeComprobante, dsInformacion, Decimales, Comprobante, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConIA, ConCP, ConCC, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Addenda, CodError, MsgError)
        Else
            i = ArmarYRegistrarLaFactura33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, TipoDeComprobante, dsInformacion, Decimales, Comprobante, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConIA, ConCP, ConCC, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Addenda, CodError, MsgError)
        End If
        If i > 0 Then
            Terminar(FAvance, TipoDeProceso, CodError, MsgError)
            Exit Sub
        End If
        ' Serie and Folio are returned right after the build, so the caller has them even if
        ' sealing or stamping later fails.
        xSerie = Comprobante.Serie.Trim
        xFolio = Comprobante.Folio.Trim
        FAvance.AFactura = True
        FAvance.GenerandoXML = True
        FAvance.Refresh()

        'XML sin sello ni certificado: de el sale la cadena original
        GeneraFacturaXML(Comprobante, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConIA, ConCP, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Decimales, False)
        ' The amount in words is not written to the XML. It is only stored with the header.
        Comprobante.ImporteEnLEtra = oImporteEnLetra.ImporteALetra(Comprobante.Total, Comprobante.Moneda)
        ' Warns on every invoice once the remaining stamps are at or below the package size. For
        ' example, 40 left with a package of 100 shows the message; demo mode never does.
        If TimbresDisponibles <= TimbresPaquete And Not VersionDeDemostracion Then
            MsgBox("Actualmente quedan " & TimbresDisponibles & " timbres. SOLICITE UN NUEVO PAQUETE DE FOLIOS..!!!")
        End If

        'Archivos necesarios para la generacion del sello
        For Each Necesario As String() In {New String() {"cadenaoriginal_3_3.xslt", "CO33.XSLT", "No existe el archivo cadena original xslt correspondiente."},
                                           New String() {"utilerias.xslt", "UTILERIAS.XSLT", "No existe el archivo utilerias xslt correspondiente."},
                                           New String() {"factura" & Comprobante.Folio & ".xml", "FACTURA.XML", "No existe el archivo de factura XML correspondiente."}}
            If Not IO.File.Exists(RAU & Necesario(0)) Then
                CodError = Necesario(1)
                MsgError = Necesario(2) & " PROCESO CANCELADO"
                Terminar(FAvance, TipoDeProceso, CodError, MsgError)
                Exit Sub
            End If
        Next
        Try
            ' The XSLT turns the unsealed XML into the cadena original text file. GetSello signs
            ' the content of that file.
            Dim Transformacion As New System.Xml.Xsl.XslCompiledTransform
            Transformacion.Load(RAU & "cadenaoriginal_3_3.xslt")
            Transformacion.Transform(RAU & "factura" & Comprobante.Folio & ".xml", RAU & "factura" & Comprobante.Folio & ".txt")
        Catch ex As Exception
            CodError = "ERR:CADORIG.TXT"
            MsgError = "No se genero el archivo de cadena original.txt correspondiente. " & ex.Message & " PROCESO CANCELADO"
            ' Nothing sealed exists yet. The unsealed factura{Folio}.xml is not in the delete list
            ' and stays in RAU until a later pass with the same folio overwrites it.
            BorrarArchivosGenerados(Comprobante.Folio)
            Terminar(FAvance, TipoDeProceso, CodError, MsgError)
            Exit Sub
        End Try

        'La llave (.pem) y el certificado (.txt, sin su ultimo byte) se escriben en la ruta de utilerias solo mientras se sella
        Dim Sello As String = ""
        Try
            ' The key bytes are written to disk, decoded with G3SOpenSSL.DecodePEMKey, and used by
            ' GetSello to sign the cadena original read back from the .txt file.
            IO.File.WriteAllBytes(RAU & NombreKey, binarioKey)
            Dim Key As String = New G3SOpenSSL().DecodePEMKey(QuitarSaltosAUnArchivo(RAU & NombreKey))
            Sello = oFactura33PPD.GetSello(Key, QuitarSaltosAUnArchivo(RAU & "factura" & Comprobante.Folio & ".txt"), CodError, MsgError)
            ' The certificate is written only after the seal. If any earlier step throws, no
            ' certificate file exists, Sello stays empty and CodError is "ERR:PEM".
            IO.File.WriteAllBytes(RAU & NombreCer, binarioCer.Take(binarioCer.Length - 1).ToArray)
        Catch ex As Exception
            CodError = "ERR:PEM"
            MsgError = "No se genero el archivo (.pem) o el del certificado (.txt). " & ex.Message & " PROCESO CANCELADO"
        End Try
        ' An empty seal means GetSello failed and has already set CodError and MsgError.
        If Sello.Trim = "" Then
            ' This deletes the key and any certificate already written before the process stops.
            BorrarArchivosGenerados(Comprobante.Folio)
            Terminar(FAvance, TipoDeProceso, CodError, MsgError)
            Exit Sub
        End If
        FAvance.SellandoFactura = True
        ' The seal and the certificate text read back from disk go into the comprobante. The
        ' second pass then writes the XML that is sent for stamping.
        Comprobante.Sello = Sello
        Comprobante.Certificado = QuitarSaltosAUnArchivo(RAU & NombreCer)
        ' Same path as before, so the unsealed file is overwritten. There is still no TFD because
        ' Timbrar is False.
        GeneraFacturaXML(Comprobante, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConIA, ConCP, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Decimales, False)
        FAvance.SFactura = True
        FAvance.TimbrandoFactura = True
        FAvance.Refresh()

        ' Demo mode never calls the web service and never charges a stamp.
        If VersionDeDemostracion Then
            ' Fixed values stand in for the TFD. The SelloCFD is the own seal, and
            ' NoCertificadoSAT takes the certificate file name.
            Complemento.Version = "1.1"
            Complemento.UUID = "SINVALOR-7FF6-43EC-A705-3EE2DE7A3048"
            Complemento.FechaTimbrado = Format(Now, "yyyy-MM-ddTHH:mm:ss")
            Complemento.SelloCFD = Sello
            Complemento.Leyenda = ""
            Complemento.RfcProvCertif = "XXXX010101XXX"
            Complemento.NoCertificadoSAT = NombreCer
            Complemento.SelloSAT = "===SELLO_SAT==="
        Else
            Dim Timbrado As New TimbradoFEProduccion.wsTimbrado
            Try
                ' The sealed XML content goes to the service with the package credentials.
                ' GenerarTimbrado reads the response node into Complemento and reports a rejection
                ' through CodError and MsgError.
                Dim Respuesta As System.Xml.XmlNode = Timbrado.obtenerTimbrado(QuitarSaltosAUnArchivo(RAU & "factura" & Comprobante.Folio & ".xml"), UsuarioPAC, PasswordPAC)
                oFactura33PPD.GenerarTimbrado(Respuesta, Complemento, CodError, MsgError)
            Catch ex As Exception
                CodError = "ERR:TIMBRADO"
                MsgError = ex.Message
            End Try
        End If
        FAvance.TFactura = True
        FAvance.Refresh()

        ' Only an empty code or "WARNING" lets the process continue. Any code from sealing,
        ' stamping or the service stops it and removes the working files.
        If Not (CodError.Trim = "" Or CodError = "WARNING") Then
            BorrarArchivosGenerados(Comprobante.Folio)
            Terminar(FAvance, TipoDeProceso, CodError, MsgError)
            Exit Sub
        End If
        If Not VersionDeDemostracion Then
            Dim CodigoTimbre As String = "", MensajeTimbre As String = ""
            ' One stamp is charged only after the provider accepted the voucher; a failed count only replaces the message.
            If Not oPGTimbres.ContabilizarUnTimbreUtilizado(GenerarCSD, LCSD, CodigoTimbre, MensajeTimbre) AndAlso CodigoTimbre > "" Then
                CodError = CodigoTimbre
                MsgError = MensajeTimbre
            End If
            'El consecutivo de facturas del almacen avanza solo con el timbre
            rsDatos = oMantAlmacenes.IncrementaConsecutivoFacturas(BDD, SRV, Almacen, Caja)
            ' OrElse makes a reader with no row count as a failure here. The sale update below
            ' uses AndAlso, so a missing row there is not reported.
            If Not rsDatos.Read() OrElse rsDatos.Item("Resultado") = "NOK" Then
                MsgBox("Ocurrio un error al incrementar el consecutivo de facturas. Notifique a su administrador de sistema.", MsgBoxStyle.Critical, "ERROR AL OBTENER INFORMACION")
            End If
            rsDatos.Close()
            If Not Traslado Then
                ' Writes the folio, the serie and version "3.3" into the sale. A transfer has no
                ' sale, so it skips this.
                rsDatos = oMantVentas.RegrabarVentaFacturada(BDD, SRV, Almacen, Caja, Operacion, Comprobante.Folio, Comprobante.Serie, "3.3")
                If rsDatos.Read() AndAlso rsDatos.Item("Resultado") = "NOK" Then MsgBox("No se pudo registrar el numero de factura en la venta")
                rsDatos.Close()
            End If
        End If

        'El XML timbrado
        GeneraFacturaXML(Comprobante, Relacionados, Relacionado, Emisor, Receptor, Concepto, ConImpT, ConImpR, ConIA, ConCP, ConPT, ConPTIA, Impuestos, ImpR, ImpT, Complemento, Decimales, True)
        FAvance.GXML = True

        'Codigo QR de la representacion impresa
        Call New clsGeneraCodigoQR33().GenerarQR(RAU, "CodigoQR" & Comprobante.Folio & ".jpg", Emisor.Rfc, Receptor.Rfc, Comprobante.Total, Complemento.UUID, Comprobante.Sello, CodError, MsgError)
        If Not IO.File.Exists(RAU & "CodigoQR" & Comprobante.Folio & ".jpg") Then
            CodError = "ERR:CODIGOQR.JPG"
            MsgError = "No se genero el codigo bidimensional QR correspondiente. PROCESO CANCELADO"
            BorrarArchivosGenerados(Comprobante.Folio)
            Terminar(FAvance, TipoDeProceso, CodError, MsgError)
            Exit Sub
        End If
        ' Image.FromFile keeps the file locked until disposed. Using releases it so
        ' BorrarArchivosGenerados can delete the JPG, while the PictureBox keeps the image
        ' returned by CargarImagen.
        Using Imagen As Image = Image.FromFile((RAU & "CodigoQR" & Comprobante.Folio & ".jpg").Replace("\"c, IO.Path.DirectorySeparatorChar))
            pbQR = New PictureBox With {.Image = oFactura33PPD.CargarImagen(Imagen, Imagen.Width, Imagen.Height)}
        End Using

        'Cadena original del complemento de certificacion digital del SAT
        Complemento.CadenaOriginal = "||" & Complemento.Version & "|" & Complemento.UUID & "|" & Complemento.FechaTimbrado & "|" & Complemento.RfcProvCertif & "|" &
                                     IIf(Complemento.Leyenda > "", Complemento.Leyenda & "|", "") & Complemento.SelloCFD & "|" & Complemento.NoCertificadoSAT & "||"

        'El XML timbrado pasa a la carpeta de facturas XML del almacen: RFC_factura_aaaammdd_SerieFolio.xml
        Dim NombreXMLOrig As String = Emisor.Rfc.Trim & "_factura_" & Replace(Mid(Comprobante.Fecha.Trim, 1, 10), "-", "") & "_" & Comprobante.Serie.Trim & Comprobante.Folio.Trim & ".xml"
        Try
            ' File.Move throws if the target name already exists; that exception is caught and the
            ' process goes on.
            IO.File.Move(RAU & "factura" & Comprobante.Folio & ".xml", RAF_XML & NombreXMLOrig)
        Catch ex As Exception
        End Try
        ' Removes the key, the certificate, the cadena original and the QR JPG now that the QR
        ' image is held in memory.
        BorrarArchivosGenerados(Comprobante.Folio)

        'Grabamos toda la informacion del comprobante; cada paso corre solo si el anterior respondio OK
        FAvance.GrabandoInformacion = True
        ' Reads only the first row of each answer and always closes the reader. Once Grabado is
        ' False, AndAlso skips the read. A reader with no row leaves Grabado unchanged.
        Dim Grabar = Sub(rs As SqlClient.SqlDataReader)
                         If Grabado AndAlso rs.Read() AndAlso rs.Item("Resultado") <> "OK" Then Grabado = False
                         rs.Close()
                     End Sub
        ' This first save always runs; each later header, relation, emitter and receiver save
        ' depends on the answers before it.
        Grabar(oMantCFDI33.GrabarDatosComprobante33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo))
        If Grabado Then Grabar(oMantCFDI33.RegrabarDatosComprobante33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Comprobante.Version, Comprobante.Serie, Comprobante.Folio, Comprobante.Fecha, Comprobante.Sello, Comprobante.FormaDePago, Comprobante.NoCertificado, Comprobante.Certificado, Comprobante.CondicionesDePago, Comprobante.SubTotal, Comprobante.Descuento, Comprobante.TipoCambio, Comprobante.Moneda, Comprobante.Total, Comprobante.ImporteEnLEtra, Comprobante.TipoDeComprobante, Comprobante.MetodoPago, Comprobante.LugarExpedicion, Comprobante.Confirmacion, Impuestos.TotalImpuestosRetenidos, Impuestos.TotalImpuestosTrasladados))
        If Grabado AndAlso Not IsNothing(Relacionado.UUID) Then
            ' Each related UUID is saved with its position i and the single TipoDeRelacion of the
            ' set.
            For i = 0 To UBound(Relacionado.UUID)
                Grabar(oMantCFDI33.GrabarUUIDRelacionados33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, i, Relacionados.TipoDeRelacion, Relacionado.UUID(i)))
            Next
        End If
        If Grabado Then Grabar(oMantCFDI33.RegrabarDatosEmisor33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Emisor.Numero, Emisor.Rfc, Emisor.Nombre, Emisor.RegimenFiscal))
        If Grabado Then Grabar(oMantCFDI33.RegrabarDatosReceptor33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Receptor.Numero, Receptor.Rfc, Receptor.Nombre, Receptor.ResidenciaFiscal, Receptor.NumRegIdTrib, Receptor.UsoCFDI))
        ' Each concept is saved by its Secuencia; its taxes, customs data and parts go under that same Secuencia.
        For c As Integer = 0 To UBound(Concepto.Cantidad)
            If Not Grabado Then Exit For
            Dim Secuencia As Integer = Concepto.Secuencia(c)
            Dim CuentaPredial As Object = Nothing
            ' The first CuentaPredial entry with the same Secuencia is used. Without one, Nothing
            ' is passed.
            If Not IsNothing(ConCP.Secuencia) AndAlso Array.IndexOf(ConCP.Secuencia, Secuencia) >= 0 Then CuentaPredial = ConCP.Numero(Array.IndexOf(ConCP.Secuencia, Secuencia))
            Grabar(oMantCFDI33.GrabarDatosConcepto33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Secuencia, Concepto.ClaveProdServ(c), Concepto.NoIdentificacion(c), Concepto.Cantidad(c), Concepto.ClaveUnidad(c), Concepto.Unidad(c), Concepto.Descripcion(c), Concepto.ValorUnitario(c), Concepto.Importe(c), Concepto.Descuento(c), CuentaPredial))
            If Not Grabado Then Exit For
            ' Tax, customs and part saves close their readers without reading them, so they never
            ' change Grabado. Slots whose impuesto is Nothing are skipped. Retentions go with "R"
            ' and transfers with "T".
            For t As Integer = 0 To UBound(ConImpR.Base)
                If Not IsNothing(ConImpR.impuesto(t)) AndAlso ConImpR.Secuencia(t) = Secuencia Then
                    oMantCFDI33.GrabarDatosImpuestosRT33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Secuencia, ConImpR.Base(t), "R", ConImpR.impuesto(t), ConImpR.TipoFactor(t), ConImpR.TasaOCuota(t), ConImpR.importe(t), ConImpR.ClaveImpuesto(t), ConImpR.Porcentaje(t)).Close()
                End If
            Next
            For t As Integer = 0 To UBound(ConImpT.Base)
                If Not IsNothing(ConImpT.impuesto(t)) AndAlso ConImpT.Secuencia(t) = Secuencia Then
                    oMantCFDI33.GrabarDatosImpuestosRT33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Secuencia, ConImpT.Base(t), "T", ConImpT.impuesto(t), ConImpT.TipoFactor(t), ConImpT.TasaOCuota(t), ConImpT.importe(t), ConImpT.ClaveImpuesto(t), ConImpT.Porcentaje(t)).Close()
                End If
            Next
            If Not IsNothing(ConIA.Secuencia) Then
                For a As Integer = 0 To UBound(ConIA.Secuencia)
                    If ConIA.Secuencia(a) = Secuencia Then oMantCFDI33.GrabarDatosInformacionAduanera33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Secuencia, ConIA.NumeroPedimento(a)).Close()
                Next
            End If
            If Not IsNothing(ConPT.Secuencia) Then
                For p As Integer = 0 To UBound(ConPT.Secuencia)
                    If ConPT.Secuencia(p) = Secuencia Then
                        oMantCFDI33.GrabarDatosParte33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Secuencia, ConPT.Cantidad(p), ConPT.ClaveProdServ(p), ConPT.Unidad(p), ConPT.NoIdentificacion(p), ConPT.Descripcion(p), ConPT.ValorUnitario(p), ConPT.Importe(p)).Close()
                    End If
                Next
            End If
            ' Part customs entries are matched by the concept's Secuencia, so they are saved once
            ' per concept, not per part.
            If Not IsNothing(ConPTIA.Secuencia) Then
                For a As Integer = 0 To UBound(ConPTIA.Secuencia)
                    If ConPTIA.Secuencia(a) = Secuencia Then oMantCFDI33.GrabarDatosIAPorParte33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Secuencia, ConPTIA.NumeroPedimento(a)).Close()
                Next
            End If
        Next
        'Los datos del complemento TFD [Timbre Fiscal Digital] y la imagen del QR
        If Grabado Then Grabar(oMantCFDI33.RegrabarDatosComplementoTFD33(BDD, SRV, Almacen, Caja, Operacion, Consecutivo, Complemento.Version, Complemento.UUID, Complemento.FechaTimbrado, Complemento.RfcProvCertif, Complemento.Leyenda, Complemento.SelloCFD, Complemento.NoCertificadoSAT, Complemento.SelloSAT, oFactura33PPD.Image2Bytes(pbQR), Complemento.CadenaOriginal))
        FAvance.GInformacion = True

        'El PDF se arma con lo que quedo grabado
        FAvance.GenerandoImpresion = True
        FAvance.Refresh()
        ' The report runs whether or not Grabado stayed True. It fills NombrePDF and ArchivoPDF
        ' itself.
        oRptFact33.GenerarReporteDeFactura33(SRV, BDD, Almacen, Caja, Operacion, Consecutivo, "", IncluirAddenda, NombrePDF, ArchivoPDF)
        NombreXML = NombreXMLOrig
        ' The XML is returned under its name in the invoice XML folder.
        ArchivoXML = RAF_XML & NombreXMLOrig
        FAvance.Hide()
        FAvance.Dispose()
    End Sub

    ''' <summary>
    ''' Closes the progress window, and shows the error when TipoDeProceso asks for it.
    ''' </summary>
    Private Sub Terminar(ByVal FAvance As frmAvance, ByVal TipoDeProceso As Boolean, ByVal CodError As String, ByVal MsgError As String)
        ' Callers pass TipoDeProceso, or True or False to force showing or hiding the error
        ' message.
        FAvance.Hide()
        FAvance.Dispose()
        If TipoDeProceso Then MsgBox(CodError & " " & MsgError)
    End Sub

    ''' <summary>
    ''' 0 when the warehouse holds what sealing needs; otherwise the number of the first missing item
    ''' (1 utilities path, 2 XML path, 7 log path, 3 key, 4 certificate, 5 key name, 6 certificate name).
    ''' </summary>
    Private Function ValidaArchivosBaseSAT() As Integer
        ' The checks run in this order, so a missing log path (7) is reported before a missing key
        ' (3). The PDF path is not checked.
        If RAU = "" Then Return 1
        If RAF_XML = "" Then Return 2
        If RAF_LOG = "" Then Return 7
        If binarioKey Is Nothing Then Return 3
        If binarioCer Is Nothing Then Return 4
        If NombreKey = "" Then Return 5
        If NombreCer = "" Then Return 6
        Return 0
    End Function

    ''' <summary>
    ''' Removes from the utilities path the key, the certificate, the cadena original and the QR of the folio.
    ''' </summary>
    Private Sub BorrarArchivosGenerados(ByVal Folio As String)
        ' Each file is deleted in its own Try, so one failure does not stop the rest. The unsealed
        ' or stamped factura{Folio}.xml is not in this list.
        For Each Archivo As String In {NombreKey, NombreCer, "factura" & Folio & ".txt", "CodigoQR" & Folio & ".jpg"}
            Try
                IO.File.Delete(RAU & Archivo)
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Writes RAU &amp; "factura" &amp; Folio &amp; ".xml" (the CFDI 3.3), replacing an earlier pass. A transfer
    ''' ("T") carries no payment form, method or conditions and no taxes; Timbrar adds the TFD.
    ''' </summary>
    Private Sub GeneraFacturaXML(ByVal Comprobante As Comprobante3_3, ByVal Relacionados As Comprobante3_3.Relacionados3_3, ByVal Relacionado As Comprobante3_3.Relacionados3_3.Relacionado3_3, ByVal Emisor As Comprobante3_3.Emisor3_3, ByVal Receptor As Comprobante3_3.Receptor3_3, ByVal Concepto As Comprobante3_3.Conceptos3_3.Concepto3_3, ByVal ConImpT As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3, ByVal ConImpR As Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3, ByVal ConIA As Comprobante3_3.Conceptos3_3.Concepto3_3.InformacionAduanera3_3, ByVal ConCP As Comprobante3_3.Conceptos3_3.Concepto3_3.CuentaPredial3_3, ByVal ConPT As Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3, ByVal ConPTIA As Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3.InformacionAduanera3_3, ByVal Impuestos As Comprobante3_3.Impuestos3_3, ByVal ImpR As Comprobante3_3.Impuestos3_3.Retenciones3_3.Retencion3_3, ByVal ImpT As Comprobante3_3.Impuestos3_3.Traslados3_3.Traslado3_3, ByVal Complemento As Comprobante3_3.Complementos3_3, ByVal Decimales As Integer, ByVal Timbrar As Boolean)
        ' The writer overwrites any earlier factura{Folio}.xml, so the three passes leave only the
        ' last version on disk.
        Dim XML As New System.Xml.XmlTextWriter(RAU & "factura" & Comprobante.Folio & ".xml", System.Text.Encoding.UTF8)
        ' With Decimales = 2 amounts are written as 1234.50; quantities and rates always with six decimals.
        Dim Formato2 As String = "##########0." & New String("0"c, Decimales)
        Dim Formato6 As String = "##########0.000000"
        ' Types "T" and "P" carry no FormaPago, CondicionesDePago or MetodoPago, and neither the
        ' concept nor the voucher Impuestos sections.
        Dim ConImpuestos As Boolean = Not (Comprobante.TipoDeComprobante = "T" Or Comprobante.TipoDeComprobante = "P")
        ' VB compares Nothing as "", so an empty or Nothing value writes no attribute at all, and
        ' a written value is trimmed.
        Dim Atributo = Sub(Nombre As String, Valor As String)
                           If Valor > "" Then XML.WriteAttributeString(Nombre, Valor.Trim)
                       End Sub
        XML.Formatting = System.Xml.Formatting.None
        ' WriteStartDocument(False) writes the declaration with standalone="no".
        XML.WriteStartDocument(False)
        ' The cfdi prefix is part of the element name, and the namespace declarations are written
        ' as ordinary attributes after the voucher attributes.
        XML.WriteStartElement("cfdi:Comprobante")
        XML.WriteAttributeString("Version", Comprobante.Version)
        Atributo("Serie", Comprobante.Serie)
        Atributo("Folio", Comprobante.Folio)
        XML.WriteAttributeString("Fecha", Comprobante.Fecha.Trim)
        ' Sello, NoCertificado and Certificado are written on every pass. Only after the seal is
        ' assigned do they carry the real seal and certificate.
        XML.WriteAttributeString("Sello", Comprobante.Sello.Trim)
        If ConImpuestos Then Atributo("FormaPago", Comprobante.FormaDePago)
        XML.WriteAttributeString("NoCertificado", Comprobante.NoCertificado.Trim)
        XML.WriteAttributeString("Certificado", Comprobante.Certificado.Trim)
        If ConImpuestos Then Atributo("CondicionesDePago", Comprobante.CondicionesDePago)
        XML.WriteAttributeString("SubTotal", Format(Comprobante.SubTotal, Formato2))
        ' A zero discount writes no Descuento attribute.
        If Comprobante.Descuento > 0 Then XML.WriteAttributeString("Descuento", Format(Comprobante.Descuento, Formato2))
        XML.WriteAttributeString("Moneda", Comprobante.Moneda)
        ' No exchange rate is written for MXN or XXX.
        If Comprobante.TipoCambio > 0 And Comprobante.Moneda <> "MXN" And Comprobante.Moneda <> "XXX" Then XML.WriteAttributeString("TipoCambio", Format(Comprobante.TipoCambio, Formato6))
        XML.WriteAttributeString("Total", Format(Comprobante.Total, Formato2))
        XML.WriteAttributeString("TipoDeComprobante", Comprobante.TipoDeComprobante)
        If ConImpuestos Then Atributo("MetodoPago", Comprobante.MetodoPago)
        XML.WriteAttributeString("LugarExpedicion", Comprobante.LugarExpedicion)
        Atributo("Confirmacion", Comprobante.Confirmacion)
        XML.WriteAttributeString("xmlns:cfdi", "http://www.sat.gob.mx/cfd/3")
        XML.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        XML.WriteAttributeString("xsi:schemaLocation", "http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv33.xsd")

        ' An array of related UUIDs gives one CfdiRelacionados element with one child per UUID.
        If Not IsNothing(Relacionado.UUID) Then
            XML.WriteStartElement("cfdi:CfdiRelacionados")
            XML.WriteAttributeString("TipoRelacion", Relacionados.TipoDeRelacion)
            For Each UUID As String In Relacionado.UUID
                XML.WriteStartElement("cfdi:CfdiRelacionado")
                XML.WriteAttributeString("UUID", UUID.Trim)
                XML.WriteEndElement()
            Next
            XML.WriteEndElement()
        End If

        XML.WriteStartElement("cfdi:Emisor")
        XML.WriteAttributeString("Rfc", Emisor.Rfc)
        Atributo("Nombre", Emisor.Nombre)
        XML.WriteAttributeString("RegimenFiscal", Emisor.RegimenFiscal)
        XML.WriteEndElement()
        XML.WriteStartElement("cfdi:Receptor")
        XML.WriteAttributeString("Rfc", Receptor.Rfc)
        Atributo("Nombre", Receptor.Nombre)
        ' ResidenciaFiscal and NumRegIdTrib only for a foreign receiver.
        If Receptor.ResidenciaFiscal > "" And Receptor.ResidenciaFiscal <> "MEX" Then
            XML.WriteAttributeString("ResidenciaFiscal", Receptor.ResidenciaFiscal)
            Atributo("NumRegIdTrib", Receptor.NumRegIdTrib)
        End If
        XML.WriteAttributeString("UsoCFDI", Receptor.UsoCFDI)
        XML.WriteEndElement()

        XML.WriteStartElement("cfdi:Conceptos")
        ' Concepts are written in array order, and each one's children are looked up by its
        ' Secuencia.
        For i As Integer = 0 To UBound(Concepto.Cantidad)
            Dim Secuencia As Integer = Concepto.Secuencia(i)
            XML.WriteStartElement("cfdi:Concepto")
            XML.WriteAttributeString("ClaveProdServ", Concepto.ClaveProdServ(i))
            Atributo("NoIdentificacion", Concepto.NoIdentificacion(i))
            XML.WriteAttributeString("Cantidad", Format(Concepto.Cantidad(i), Formato6))
            XML.WriteAttributeString("ClaveUnidad", Concepto.ClaveUnidad(i))
            Atributo("Unidad", Concepto.Unidad(i))
            XML.WriteAttributeString("Descripcion", Concepto.Descripcion(i).Trim)
            XML.WriteAttributeString("ValorUnitario", Format(Concepto.ValorUnitario(i), Formato2))
            XML.WriteAttributeString("Importe", Format(Concepto.Importe(i), Formato2))
            If Concepto.Descuento(i) > 0 Then XML.WriteAttributeString("Descuento", Format(Concepto.Descuento(i), Formato2))
            'Impuestos del concepto: primero los traslados y luego las retenciones
            Dim Traslados = Enumerable.Range(0, ConImpT.Base.Length).Where(Function(t) Not IsNothing(ConImpT.impuesto(t)) AndAlso ConImpT.Secuencia(t) = Secuencia).ToList
            Dim Retenciones = Enumerable.Range(0, ConImpR.Base.Length).Where(Function(t) Not IsNothing(ConImpR.impuesto(t)) AndAlso ConImpR.Secuencia(t) = Secuencia).ToList
            ' No Impuestos element is written for "T" or "P", nor for a concept with no matching
            ' taxes.
            If ConImpuestos And (Traslados.Count > 0 Or Retenciones.Count > 0) Then
                XML.WriteStartElement("cfdi:Impuestos")
                If Traslados.Count > 0 Then
                    XML.WriteStartElement("cfdi:Traslados")
                    For Each t As Integer In Traslados
                        XML.WriteStartElement("cfdi:Traslado")
                        XML.WriteAttributeString("Base", Format(ConImpT.Base(t), Formato2))
                        XML.WriteAttributeString("Impuesto", ConImpT.ClaveImpuesto(t).Trim)
                        XML.WriteAttributeString("TipoFactor", ConImpT.TipoFactor(t).Trim)
                        ' Exento factors carry no rate and no amount.
                        If ConImpT.TipoFactor(t).Trim <> "Exento" Then
                            XML.WriteAttributeString("TasaOCuota", Format(ConImpT.TasaOCuota(t), Formato6))
                            XML.WriteAttributeString("Importe", Format(ConImpT.importe(t), Formato2))
                        End If
                        XML.WriteEndElement()
                    Next
                    XML.WriteEndElement()
                End If
                If Retenciones.Count > 0 Then
                    XML.WriteStartElement("cfdi:Retenciones")
                    For Each t As Integer In Retenciones
                        XML.WriteStartElement("cfdi:Retencion")
                        XML.WriteAttributeString("Base", Format(ConImpR.Base(t), Formato2))
                        XML.WriteAttributeString("Impuesto", ConImpR.ClaveImpuesto(t).Trim)
                        XML.WriteAttributeString("TipoFactor", ConImpR.TipoFactor(t).Trim)
                        ' Retentions always carry a rate and an amount; only transfers can be
                        ' Exento.
                        XML.WriteAttributeString("TasaOCuota", Format(ConImpR.TasaOCuota(t), Formato6))
                        XML.WriteAttributeString("Importe", Format(ConImpR.importe(t), Formato2))
                        XML.WriteEndElement()
                    Next
                    XML.WriteEndElement()
                End If
                XML.WriteEndElement()
            End If
            'Informacion aduanera, cuenta predial y partes del concepto
            If Not IsNothing(ConIA.Secuencia) Then
                For a As Integer = 0 To UBound(ConIA.Secuencia)
                    If ConIA.Secuencia(a) = Secuencia Then
                        XML.WriteStartElement("cfdi:InformacionAduanera")
                        XML.WriteAttributeString("NumeroPedimento", ConIA.NumeroPedimento(a))
                        XML.WriteEndElement()
                    End If
                Next
            End If
            If Not IsNothing(ConCP.Secuencia) Then
                For a As Integer = 0 To UBound(ConCP.Secuencia)
                    If ConCP.Secuencia(a) = Secuencia Then
                        XML.WriteStartElement("cfdi:CuentaPredial")
                        XML.WriteAttributeString("Numero", ConCP.Numero(a))
                        XML.WriteEndElement()
                    End If
                Next
            End If
            ' Each part whose Secuencia equals the concept's is written as a child of the concept.
            If Not IsNothing(ConPT.Secuencia) Then
                For p As Integer = 0 To UBound(ConPT.Secuencia)
                    If ConPT.Secuencia(p) = Secuencia Then
                        XML.WriteStartElement("cfdi:Parte")
                        XML.WriteAttributeString("ClaveProdServ", ConPT.ClaveProdServ(p))
                        Atributo("NoIdentificacion", ConPT.NoIdentificacion(p))
                        XML.WriteAttributeString("Cantidad", Format(ConPT.Cantidad(p), Formato6))
                        Atributo("Unidad", ConPT.Unidad(p))
                        XML.WriteAttributeString("Descripcion", ConPT.Descripcion(p))
                        XML.WriteAttributeString("ValorUnitario", Format(ConPT.ValorUnitario(p), Formato2))
                        XML.WriteAttributeString("Importe", Format(ConPT.Importe(p), Formato2))
                        ' Part customs entries are matched by the concept's Secuencia, so every
                        ' Parte of a concept receives all such entries.
                        If Not IsNothing(ConPTIA.Secuencia) Then
                            For a As Integer = 0 To UBound(ConPTIA.Secuencia)
                                If ConPTIA.Secuencia(a) = Secuencia Then
                                    XML.WriteStartElement("cfdi:InformacionAduanera")
                                    XML.WriteAttributeString("NumeroPedimento", ConPTIA.NumeroPedimento(a))
                                    XML.WriteEndElement()
                                End If
                            Next
                        End If
                        XML.WriteEndElement()
                    End If
                Next
            End If
            XML.WriteEndElement()
        Next
        XML.WriteEndElement()

        'Impuestos del comprobante. A Nothing in slot 0 means there are no totals of that kind.
        If ConImpuestos And (Not IsNothing(ImpR.Impuesto(0)) Or Not IsNothing(ImpT.Impuesto(0))) Then
            XML.WriteStartElement("cfdi:Impuestos")
            ' Each total is written only when its own list has a first entry, so a voucher with
            ' only transfers has no TotalImpuestosRetenidos.
            If Not IsNothing(ImpR.Impuesto(0)) Then XML.WriteAttributeString("TotalImpuestosRetenidos", Format(Impuestos.TotalImpuestosRetenidos, Formato2))
            If Not IsNothing(ImpT.Impuesto(0)) Then XML.WriteAttributeString("TotalImpuestosTrasladados", Format(Impuestos.TotalImpuestosTrasladados, Formato2))
            If Not IsNothing(ImpR.Impuesto(0)) Then
                XML.WriteStartElement("cfdi:Retenciones")
                ' The number of entries comes from Importe, and the Impuesto array is read with
                ' the same index.
                For i As Integer = 0 To UBound(ImpR.Importe)
                    XML.WriteStartElement("cfdi:Retencion")
                    XML.WriteAttributeString("Impuesto", ImpR.Impuesto(i).Trim)
                    XML.WriteAttributeString("Importe", Format(ImpR.Importe(i), Formato2))
                    XML.WriteEndElement()
                Next
                XML.WriteEndElement()
            End If
            If Not IsNothing(ImpT.Impuesto(0)) Then
                XML.WriteStartElement("cfdi:Traslados")
                For i As Integer = 0 To UBound(ImpT.Importe)
                    XML.WriteStartElement("cfdi:Traslado")
                    XML.WriteAttributeString("Impuesto", ImpT.Impuesto(i).Trim)
                    XML.WriteAttributeString("TipoFactor", ImpT.TipoFactor(i).Trim)
                    XML.WriteAttributeString("TasaOCuota", Format(ImpT.TasaOCuota(i), Formato6))
                    XML.WriteAttributeString("Importe", Format(ImpT.Importe(i), Formato2))
                    XML.WriteEndElement()
                Next
                XML.WriteEndElement()
            End If
            XML.WriteEndElement()
        End If

        ' Only the final pass adds the TFD. The tfd namespace is declared on the
        ' TimbreFiscalDigital element itself.
        If Timbrar Then
            XML.WriteStartElement("cfdi:Complemento")
            XML.WriteStartElement("tfd:TimbreFiscalDigital")
            XML.WriteAttributeString("xmlns:tfd", "http://www.sat.gob.mx/TimbreFiscalDigital")
            XML.WriteAttributeString("xsi:schemaLocation", "http://www.sat.gob.mx/TimbreFiscalDigital http://www.sat.gob.mx/sitio_internet/cfd/TimbreFiscalDigital/TimbreFiscalDigitalv11.xsd")
            XML.WriteAttributeString("Version", Complemento.Version)
            XML.WriteAttributeString("UUID", Complemento.UUID)
            XML.WriteAttributeString("FechaTimbrado", Complemento.FechaTimbrado)
            XML.WriteAttributeString("RfcProvCertif", Complemento.RfcProvCertif)
            Atributo("Leyenda", Complemento.Leyenda)
            XML.WriteAttributeString("SelloCFD", Complemento.SelloCFD)
            XML.WriteAttributeString("NoCertificadoSAT", Complemento.NoCertificadoSAT)
            XML.WriteAttributeString("SelloSAT", Complemento.SelloSAT)
            XML.WriteEndElement()
            XML.WriteEndElement()
        End If
        ' Closing the writer releases the file, which the XSLT, the service call and File.Move
        ' open later.
        XML.WriteEndElement()
        XML.Flush()
        XML.Close()
    End Sub
End Class
