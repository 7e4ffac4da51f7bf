''' <summary>
''' Lo que necesitan las pruebas que timbran o cancelan ante el PAC (stubs/PAC): la tienda de la configuración con llave,
''' certificado y carpetas del SAT, su cliente genérico, las direcciones del PAC y el paquete de timbres que solo la prueba
''' pone (stubs/clsTimbres).
''' </summary>
Public Module Timbrado

    Private ReadOnly Ajustes As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
    Private LlavePEM As Byte(), CertificadoTxt As Byte()

    ''' <summary>
    ''' Lo que .NET hace con el App.config del programa al usar los servicios del PAC de clsFactura. Las pruebas no tienen
    ''' ensamblado de entrada y Mono (1) lee los appSettings, una vez que un proxy SOAP carga System.Web, de
    ''' "System.Web.dll.config" en la carpeta de las pruebas, y (2) busca los ajustes de aplicación de clsFactura (las
    ''' direcciones del PAC) junto a System.dll, quedándose con los de fábrica.
    ''' </summary>
    Public Sub ApuntarAlPAC()
        Dim Configuracion = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        IO.File.Copy(Configuracion, IO.Path.Combine(IO.Path.GetDirectoryName(Configuracion), "System.Web.dll.config"), True)
        Dim Archivo As New System.Configuration.ExeConfigurationFileMap With {.ExeConfigFilename = Configuracion}
        Dim Seccion = CType(System.Configuration.ConfigurationManager.OpenMappedExeConfiguration(Archivo, System.Configuration.ConfigurationUserLevel.None).
                            GetSection("applicationSettings/clsFactura.My.MySettings"), System.Configuration.ClientSettingsSection)
        Dim Ajustes020 = CType(GetType(clsFactura.clsFactura40).Assembly.GetType("clsFactura.My.MySettings").GetProperty("Default").GetValue(Nothing),
                               System.Configuration.ApplicationSettingsBase)
        For Each Ajuste As System.Configuration.SettingElement In Seccion.Settings
            Ajustes020(Ajuste.Name) = Ajuste.Value.ValueXml.InnerText
        Next
    End Sub

    Public Sub PonerPaquete()
        ApuntarAlPAC()
        clsProcGenerales.clsTimbres.AsignarPaquete(1, 1, "usuario", "contrasena", 100, 10, Format(Now, "yyyy-MM-dd"), Format(Now.AddYears(1), "yyyy-MM-dd"))
    End Sub

    Public Sub QuitarPaquete()
        clsProcGenerales.clsTimbres.AsignarPaquete(0, 0, "", "", -1, 0, "", "")
    End Sub

    ''' <summary>
    ''' Una venta de 116.00 al cliente genérico en la tienda de la configuración, facturada y timbrada con clsFactura
    ''' (clsFactura40.GenerarCFDI4_0, o clsFactura33.GenerarCFDI3_3 con la Version 3.3) con lo que la tienda tenga guardado
    ''' y un paquete que se quita al terminar. Con un Descuento, el producto de 100.00 lo lleva y el IVA es sobre el resto.
    ''' Devuelve el archivo XML de la factura.
    ''' </summary>
    Public Function FacturaTimbrada(Optional Version As String = "4.0", Optional Descuento As Decimal = 0) As String
        Dim Almacen = CInt(Ajustes("Almacen")), Caja = CInt(Ajustes("Caja"))
        Dim Importe = 100 - Descuento, Iva = (100 - Descuento) * 0.16D
        Dim Operacion = CLng(ValorDe("SELECT COALESCE(MAX(Operacion), 0) + 1 FROM AVI028V01 WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))
        ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, [Fecha de venta], [Hora de venta], Cliente, [Global de importe de venta], " &
                "[Global importe de descuento], [Total de impuestos trasladados]) VALUES (@p0, @p1, @p2, DATE_FORMAT(CURDATE(), '%Y/%m/%d'), " &
                "'10:30:00', @p3, @p4, @p5, @p6)", Almacen, Caja, Operacion, CInt(Ajustes("ClienteGenerico")), Importe, Descuento, Iva)
        ValorDe("INSERT INTO AVI028V02 (Almacen, Caja, Operacion, Secuencia, Producto, Descripcion, Cantidad, Unidad, [Precio unitario], " &
                "[Precio unitario con impuestos], [Importe de venta], [Importe de venta con impuestos], [Impuestos trasladados], [Importe de descuento]) " &
                "VALUES (@p0, @p1, @p2, 1, 'P006', 'PRODUCTO 006', 1, 'PIEZA', 100, 116, @p3, @p4, @p5, @p6)",
                Almacen, Caja, Operacion, Importe, Importe + Iva, Iva, Descuento)
        ValorDe("INSERT INTO AVI028IRT (Almacen, Caja, Operacion, Secuencia, Llave, Base, Importe) VALUES (@p0, @p1, @p2, 1, @p3, @p4, @p5)",
                Almacen, Caja, Operacion, IVA16(), Importe, Iva)
        ValorDe("INSERT INTO AVI025PAG (Almacen, Caja, Operacion, Consecutivo, [Total a pagar], [Total pagado], Importe) VALUES (@p0, @p1, @p2, 0, @p3, @p3, @p3)",
                Almacen, Caja, Operacion, Importe + Iva)
        Dim NombrePDF = "", ArchivoPDF = "", NombreXML = "", ArchivoXML = "", Codigo = "", Mensaje = ""
        PonerPaquete()
        Try
            If Version = "3.3" Then
                Call New clsFactura.clsFactura33().GenerarCFDI3_3(Ajustes("Servidor"), Ajustes("BaseDeDatos"), Almacen, Caja, Operacion, 0, "I", False, "",
                    NombrePDF, ArchivoPDF, NombreXML, ArchivoXML, False, Codigo, Mensaje)
            Else
                Call New clsFactura.clsFactura40().GenerarCFDI4_0(Ajustes("Servidor"), Ajustes("BaseDeDatos"), Almacen, Caja, Operacion, 0, "I", False, "",
                    NombrePDF, ArchivoPDF, NombreXML, ArchivoXML, False, False, False, Codigo, Mensaje)
            End If
        Finally
            QuitarPaquete()
        End Try
        Assert.Equal("", Codigo & Mensaje)
        Return ArchivoXML
    End Function

    ''' <summary>
    ''' La tienda de la configuración con su llave y certificado (hechos aquí) y sus carpetas del SAT, y su cliente genérico.
    ''' </summary>
    Public Sub PrepararLaTiendaParaTimbrar()
        Dim Carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "Timbrado") & "/"
        If LlavePEM Is Nothing Then
            ' Los folios vuelven a empezar con la base de datos: sin los archivos de otra corrida.
            If IO.Directory.Exists(Carpeta) Then IO.Directory.Delete(Carpeta, True)
            Dim Generador As New Org.BouncyCastle.Crypto.Generators.RsaKeyPairGenerator()
            Generador.Init(New Org.BouncyCastle.Crypto.KeyGenerationParameters(New Org.BouncyCastle.Security.SecureRandom(), 2048))
            Dim Llave = Generador.GenerateKeyPair()
            Dim Nombre As New Org.BouncyCastle.Asn1.X509.X509Name("CN=EMPRESA DE PRUEBA")
            Dim Certificado As New Org.BouncyCastle.X509.X509V3CertificateGenerator()
            Certificado.SetSerialNumber(Org.BouncyCastle.Math.BigInteger.One)
            Certificado.SetIssuerDN(Nombre)
            Certificado.SetSubjectDN(Nombre)
            Certificado.SetNotBefore(Now.AddDays(-1))
            Certificado.SetNotAfter(Now.AddYears(1))
            Certificado.SetPublicKey(Llave.Public)
            Dim Texto As New IO.StringWriter
            Dim Escritor As New Org.BouncyCastle.OpenSsl.PemWriter(Texto)
            Escritor.WriteObject(Llave.Private)
            Escritor.Writer.Flush()
            LlavePEM = Text.Encoding.ASCII.GetBytes(Texto.ToString)
            ' El programa escribe el certificado sin su último byte: el fin de línea del archivo.
            CertificadoTxt = Text.Encoding.ASCII.GetBytes(Convert.ToBase64String(Certificado.Generate(
                New Org.BouncyCastle.Crypto.Operators.Asn1SignatureFactory("SHA256WITHRSA", Llave.Private)).GetEncoded()) & vbLf)
        End If
        IO.Directory.CreateDirectory(Carpeta & "utilerias")
        For Each Xslt In IO.Directory.GetFiles(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SAT"), "*.xslt")
            IO.File.Copy(Xslt, Carpeta & "utilerias/" & IO.Path.GetFileName(Xslt), True)
        Next
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, 'Almacen de pruebas')", CInt(Ajustes("Almacen")))
        ValorDe("UPDATE AVI002ALM SET RFC = 'AAA010101AAA', [Codigo Postal] = '06000', ClaveRegimenFiscal = 601, NoCertificado = '00001000000500000001', " &
                "[Letra de facturas] = COALESCE(NULLIF([Letra de facturas], ''), 'G'), [Ruta de utilerias] = @p1, [Ruta archivo de facturas PDF] = @p2, " &
                "[Ruta archivo de facturas XML] = @p3, [Ruta archivos log] = @p4, [Ruta de reportes] = @p5, NombreKey = 'llave.pem', ArchivoKey = @p6, " &
                "NombreCer = 'certificado.txt', ArchivoCer = @p7 WHERE Almacen = @p0", CInt(Ajustes("Almacen")),
                Carpeta & "utilerias/", Carpeta & "pdf/", Carpeta & "xml/", Carpeta & "log/", AppDomain.CurrentDomain.BaseDirectory, LlavePEM, CertificadoTxt)
        ValorDe("INSERT IGNORE INTO AVI023CLI (Cliente, Nombre) VALUES (@p0, 'PUBLICO EN GENERAL')", CInt(Ajustes("ClienteGenerico")))
        ValorDe("UPDATE AVI023CLI SET Nombre = 'PUBLICO EN GENERAL', RFC = 'XAXX010101000', CodigoPostal = '06000', Pais = 'MEX', " &
                "ClaveRegimenFiscal = 616, UsoCFDI = 'S01' WHERE Cliente = @p0", CInt(Ajustes("ClienteGenerico")))
        ValorDe("INSERT IGNORE INTO AVI010PRO (Producto, Descripcion, ClaveProdServ, ClaveUnidad) VALUES ('P006', 'PRODUCTO 006', '01010101', 'H87')")
    End Sub

    ''' <summary>
    ''' El IVA trasladado del 16 % del catálogo de impuestos, dado de alta como lo hace Catálogos → Impuestos
    ''' (evdeRia.clsMantImpuestos) si aún no está; devuelve su llave.
    ''' </summary>
    Public Function IVA16() As Integer
        Const Consulta = "SELECT MIN(Llave) FROM AVI015IMP WHERE [Tipo de impuesto] = 'T' AND ClaveImpuesto = '002' AND Porcentaje = 16"
        If ValorDe(Consulta) Is Nothing Then
            Call New evdeRia.clsMantImpuestos().GrabarDatosImpuesto(Ajustes("BaseDeDatos"), Ajustes("Servidor"), "T", "IVA", "IVA 16%", 16, "PRUEBAS",
                                                                      Format(Now, "yyyy-MM-dd")).Close()
        End If
        Return CInt(ValorDe(Consulta))
    End Function
End Module
