' Stand-in for the PAC stamping and cancellation web services: obtenerTimbrado checks the CFDI it receives and answers with its TimbreFiscalDigital.
Imports System.Xml.Xsl

''' <summary>
''' obtenerTimbrado(CFDIcliente, Usuario, password). The credentials are those of the customer's stamp
''' package, which the program's own check hands out; they are taken as given. The answer is one element
''' Timbrado: esValido="true" with the tfd:TimbreFiscalDigital as its first child (1.1 for CFDI 3.3 and
''' 4.0, 1.0 with its lower-case names for 3.2), or esValido="false" with one Error (codigo, mensaje) per
''' fault found, with the SAT's validation codes (301 malformed, 302 seal, 307 stamped before, 308
''' certificate).
''' </summary>
Public Module Timbrado

    Const NsTfd As String = "http://www.sat.gob.mx/TimbreFiscalDigital"
    Const NsXsi As String = "http://www.w3.org/2001/XMLSchema-instance"

    ''' <summary>The stand-in's own signing key and certificate, made at each start.</summary>
    Public LlavePAC As RSA
    Public Const NoCertificadoPAC As String = "00001000000000000001"
    Public Const RfcPAC As String = "AAA010101AAA"

    ''' <summary>
    ''' Makes the key and a self-signed certificate whose serial number is the ASCII of NoCertificadoPAC, as
    ''' the SAT numbers its certificates, and writes it (Base64 DER) to the given file, so that a SelloSAT can
    ''' be checked.
    ''' </summary>
    Public Sub CrearCertificado(archivo As String)
        LlavePAC = RSA.Create(2048)
        Dim nombre As New X500DistinguishedName("CN=PAC stand-in, O=" & RfcPAC)
        Dim solicitud As New CertificateRequest(nombre, LlavePAC, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
        Dim certificado = solicitud.Create(nombre, X509SignatureGenerator.CreateForRSA(LlavePAC, RSASignaturePadding.Pkcs1),
                                           DateTimeOffset.Now.AddDays(-1), DateTimeOffset.Now.AddYears(4),
                                           Encoding.ASCII.GetBytes(NoCertificadoPAC))
        File.WriteAllText(archivo, Convert.ToBase64String(certificado.RawData))
    End Sub

    Public Function Timbrar(cfdi As String) As XElement
        Dim doc As XDocument
        Try
            doc = XDocument.Parse(cfdi)
        Catch ex As Exception
            Return Rechazo("301", "XML mal formado: " & ex.Message)
        End Try

        ' 3.2 and 3.3 share the namespace cfd/3; 3.2 writes its attribute names in lower case.
        Dim raiz = doc.Root
        Dim ns = raiz.Name.Namespace
        Dim version = If(raiz.Attribute("Version")?.Value, raiz.Attribute("version")?.Value)
        Dim esperado = If(version = "4.0", "http://www.sat.gob.mx/cfd/4", If(version = "3.3" OrElse version = "3.2", "http://www.sat.gob.mx/cfd/3", ""))
        If raiz.Name.LocalName <> "Comprobante" OrElse ns.NamespaceName <> esperado Then
            Return Rechazo("301", "XML mal formado: se espera un cfdi:Comprobante version 3.2, 3.3 o 4.0")
        End If
        Dim v32 = version = "3.2"
        Dim Atributo = Function(e As XElement, nombre As String) As String
                           If e Is Nothing Then Return ""
                           If v32 Then nombre = Char.ToLowerInvariant(nombre(0)) & nombre.Substring(1)
                           Return If(e.Attribute(nombre)?.Value, "").Trim
                       End Function

        Dim errores As New List(Of XElement)
        Dim sello = Atributo(raiz, "Sello")
        Dim textoCertificado = Atributo(raiz, "Certificado")
        Dim noCertificado = Atributo(raiz, "NoCertificado")
        If sello = "" Then errores.Add(Falla("302", "Sello mal formado o invalido: falta el atributo Sello"))
        If noCertificado = "" Then errores.Add(Falla("308", "Falta el atributo NoCertificado"))
        Dim certificado As X509Certificate2 = Nothing
        Try
            certificado = X509CertificateLoader.LoadCertificate(Convert.FromBase64String(textoCertificado))
        Catch ex As Exception
            errores.Add(Falla("308", "Certificado no valido: " & If(textoCertificado = "", "falta el atributo Certificado", ex.Message)))
        End Try
        Dim firma As Byte() = Nothing
        If sello <> "" Then
            Try
                firma = Convert.FromBase64String(sello)
            Catch ex As Exception
                errores.Add(Falla("302", "Sello mal formado o invalido: no es Base64"))
            End Try
        End If
        If raiz.Descendants(CType(NsTfd, XNamespace) + "TimbreFiscalDigital").Any() Then
            errores.Add(Falla("307", "El CFDI contiene un timbre previo"))
        End If

        ' The Sello is RSA over the cadena original: SHA-1 for 3.2, SHA-256 for 3.3 and 4.0.
        If certificado IsNot Nothing AndAlso firma IsNot Nothing Then
            Dim publica = certificado.GetRSAPublicKey()
            If publica Is Nothing OrElse firma.Length * 8 <> publica.KeySize Then
                errores.Add(Falla("302", "Sello mal formado o invalido: no corresponde a la llave del certificado"))
            Else
                Dim cadena = CadenaOriginal(cfdi, version)
                If cadena Is Nothing Then
                    Console.WriteLine(Now.ToString("s") & " Sello not checked: no cadenaoriginal_" & version.Replace(".", "_") & ".xslt in PAC_XSLT")
                ElseIf Not publica.VerifyData(Encoding.UTF8.GetBytes(cadena), firma,
                                              If(v32, HashAlgorithmName.SHA1, HashAlgorithmName.SHA256), RSASignaturePadding.Pkcs1) Then
                    errores.Add(Falla("302", "Sello mal formado o invalido: no corresponde a la cadena original"))
                End If
            End If
        End If
        If errores.Count > 0 Then Return New XElement("Timbrado", New XAttribute("esValido", "false"), errores)

        Dim uuid = Guid.NewGuid().ToString().ToUpperInvariant()
        Dim fecha = Now.ToString("yyyy-MM-ddTHH:mm:ss")
        Dim tfd As XNamespace = NsTfd
        Dim xsi As XNamespace = NsXsi
        Dim timbre As XElement
        ' The TFD's own cadena original, signed with the stand-in's key, is the SelloSAT. The callers read
        ' the attributes by splitting the element's text at blanks, so no value holds one (no Leyenda).
        If v32 Then
            Dim selloSAT = Firmar("||1.0|" & uuid & "|" & fecha & "|" & sello & "|" & NoCertificadoPAC & "||", HashAlgorithmName.SHA1)
            timbre = New XElement(tfd + "TimbreFiscalDigital", New XAttribute(XNamespace.Xmlns + "tfd", NsTfd),
                                  New XAttribute(XNamespace.Xmlns + "xsi", NsXsi),
                                  New XAttribute(xsi + "schemaLocation", NsTfd & " http://www.sat.gob.mx/sitio_internet/TimbreFiscalDigital/TimbreFiscalDigital.xsd"),
                                  New XAttribute("version", "1.0"), New XAttribute("UUID", uuid), New XAttribute("FechaTimbrado", fecha),
                                  New XAttribute("selloCFD", sello), New XAttribute("noCertificadoSAT", NoCertificadoPAC),
                                  New XAttribute("selloSAT", selloSAT))
        Else
            Dim selloSAT = Firmar("||1.1|" & uuid & "|" & fecha & "|" & RfcPAC & "|" & sello & "|" & NoCertificadoPAC & "||", HashAlgorithmName.SHA256)
            timbre = New XElement(tfd + "TimbreFiscalDigital", New XAttribute(XNamespace.Xmlns + "tfd", NsTfd),
                                  New XAttribute(XNamespace.Xmlns + "xsi", NsXsi),
                                  New XAttribute(xsi + "schemaLocation", NsTfd & " http://www.sat.gob.mx/sitio_internet/cfd/TimbreFiscalDigital/TimbreFiscalDigitalv11.xsd"),
                                  New XAttribute("Version", "1.1"), New XAttribute("UUID", uuid), New XAttribute("FechaTimbrado", fecha),
                                  New XAttribute("RfcProvCertif", RfcPAC), New XAttribute("SelloCFD", sello),
                                  New XAttribute("NoCertificadoSAT", NoCertificadoPAC), New XAttribute("SelloSAT", selloSAT))
        End If

        Registro.Agregar(New Registro.Cfdi With {.UUID = uuid, .Version = version, .FechaTimbrado = fecha,
                         .RfcEmisor = Atributo(raiz.Element(ns + "Emisor"), "Rfc"),
                         .RfcReceptor = Atributo(raiz.Element(ns + "Receptor"), "Rfc"),
                         .Total = Atributo(raiz, "Total")})
        Return New XElement("Timbrado", New XAttribute("esValido", "true"), timbre)
    End Function

    ''' <summary>
    ''' The cadena original as the program makes it: the XSLT of the CFDI's version from PAC_XSLT, with line
    ''' breaks taken out. Nothing when no such XSLT is at hand or it does not load.
    ''' </summary>
    Function CadenaOriginal(cfdi As String, version As String) As String
        If CarpetaXslt = "" Then Return Nothing
        Dim archivo = Path.Combine(CarpetaXslt, "cadenaoriginal_" & version.Replace(".", "_") & ".xslt")
        If Not File.Exists(archivo) Then Return Nothing
        Dim transformacion As New XslCompiledTransform()
        Try
            transformacion.Load(archivo, XsltSettings.Default, New XmlUrlResolver())
        Catch ex As Exception
            Console.WriteLine(Now.ToString("s") & " " & archivo & " does not load: " & ex.Message)
            Return Nothing
        End Try
        Using lector = XmlReader.Create(New StringReader(cfdi)), escritor As New StringWriter()
            transformacion.Transform(lector, Nothing, escritor)
            Return escritor.ToString().Replace(vbCr, "").Replace(vbLf, "").Replace(ChrW(0), "")
        End Using
    End Function

    Function Firmar(cadena As String, algoritmo As HashAlgorithmName) As String
        Return Convert.ToBase64String(LlavePAC.SignData(Encoding.UTF8.GetBytes(cadena), algoritmo, RSASignaturePadding.Pkcs1))
    End Function

    Function Falla(codigo As String, mensaje As String) As XElement
        Return New XElement("Error", New XAttribute("codigo", codigo), New XAttribute("mensaje", mensaje))
    End Function

    Function Rechazo(codigo As String, mensaje As String) As XElement
        Return New XElement("Timbrado", New XAttribute("esValido", "false"), Falla(codigo, mensaje))
    End Function

End Module
