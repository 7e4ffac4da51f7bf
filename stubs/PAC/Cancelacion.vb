' Stand-in for the PAC stamping and cancellation web services: cancelarComprobante / CancelarComprobante cancel the UUIDs stamped here, ConsultaComprobante tells their state.
Imports System.Security.Cryptography.Xml

''' <summary>
''' The request is the program's Cancelacion (rfcEmisor; certificado and llaveCertificado, the Base64 of
''' the private key's RSA XML; or, for a batch, an XML signature made with the PFX) with Folios/Folio (UUID,
''' total, rfcReceptor, motivo, folioSustitucion). The answer is one element Acuse: esValido="true", Fecha
''' and one Folio (UUID, Estatus, tipoCancelacion) per UUID, with the SAT's status (201 cancelled, 202
''' cancelled before, 203 not of this issuer, 205 not known); or esValido="false" with an Error (codigo,
''' mensaje) when the request itself fails (301 malformed, 302 certificate, key or signature, 303 key not
''' of the certificate). There is no receiver here to accept a cancellation, so each one is "sin aceptacion".
''' </summary>
Public Module Cancelacion

    Const TipoCancelacion As String = "Cancelable sin aceptación"

    Public Function Cancelar(xml As String) As XElement
        Dim doc As New XmlDocument() With {.XmlResolver = Nothing, .PreserveWhitespace = True}
        Try
            doc.LoadXml(xml)
        Catch ex As Exception
            Return Rechazo("301", "XML mal formado: " & ex.Message)
        End Try
        Dim raiz = doc.DocumentElement
        Dim folios = raiz.SelectNodes("Folios/Folio").OfType(Of XmlElement)().ToList()
        If raiz.LocalName <> "Cancelacion" OrElse folios.Count = 0 Then
            Return Rechazo("301", "XML mal formado: se espera Cancelacion con Folios/Folio")
        End If
        Dim falla = RevisarFirma(doc)
        If falla IsNot Nothing Then Return falla

        Dim rfcEmisor = raiz.GetAttribute("rfcEmisor")
        Dim fecha = Now.ToString("yyyy-MM-ddTHH:mm:ss")
        Dim lista As New XElement("Folios")
        For Each folio In folios
            Dim uuid = folio.GetAttribute("UUID").Trim.ToUpperInvariant()
            Dim estatus = Registro.Cancelar(uuid, rfcEmisor, fecha, folio.GetAttribute("motivo"))
            lista.Add(New XElement("Folio", New XAttribute("UUID", uuid), New XAttribute("Estatus", estatus),
                                   If(estatus = "201" OrElse estatus = "202", New XAttribute("tipoCancelacion", TipoCancelacion), Nothing)))
        Next
        Return New XElement("Acuse", New XAttribute("esValido", "true"), New XAttribute("Fecha", fecha),
                            New XAttribute("RfcEmisor", rfcEmisor), lista)
    End Function

    ''' <summary>
    ''' Checks the request's credentials as the PAC must before it asks the SAT: with certificado and
    ''' llaveCertificado, the key signs and the certificate verifies; with an XML signature, it is checked
    ''' against the certificate in its KeyInfo. Nothing when they hold.
    ''' </summary>
    Function RevisarFirma(doc As XmlDocument) As XElement
        Dim raiz = doc.DocumentElement
        Dim firmaXml = doc.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl).OfType(Of XmlElement)().FirstOrDefault()
        If raiz.GetAttribute("certificado") = "" AndAlso firmaXml IsNot Nothing Then
            Dim firmado As New SignedXml(doc)
            firmado.LoadXml(firmaXml)
            Dim certificado = firmado.KeyInfo.OfType(Of KeyInfoX509Data)().SelectMany(Function(d) d.Certificates.OfType(Of X509Certificate2)()).FirstOrDefault()
            If certificado Is Nothing Then Return Rechazo("302", "La firma no trae el certificado")
            If Not firmado.CheckSignature(certificado, True) Then Return Rechazo("302", "Firma no valida")
            Return Nothing
        End If

        Dim certificadoDeLaPeticion As X509Certificate2
        Try
            certificadoDeLaPeticion = X509CertificateLoader.LoadCertificate(Convert.FromBase64String(raiz.GetAttribute("certificado")))
        Catch ex As Exception
            Return Rechazo("302", "Certificado no valido")
        End Try
        Dim llave As RSA = RSA.Create()
        Try
            llave.FromXmlString(Encoding.UTF8.GetString(Convert.FromBase64String(raiz.GetAttribute("llaveCertificado"))))
        Catch ex As Exception
            Return Rechazo("302", "Llave privada no valida")
        End Try
        Dim prueba = Encoding.UTF8.GetBytes(raiz.GetAttribute("rfcEmisor"))
        Try
            Dim firma = llave.SignData(prueba, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
            If certificadoDeLaPeticion.GetRSAPublicKey()?.VerifyData(prueba, firma, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1) Then Return Nothing
        Catch ex As CryptographicException
            Return Rechazo("302", "Llave privada no valida: " & ex.Message)
        End Try
        Return Rechazo("303", "La llave privada no corresponde al certificado")
    End Function

    ''' <summary>
    ''' The request is the program's ConsultaCfdi (rfcEmisor, rfcReceptor, UUID, total). The answer is one
    ''' element Consulta with the four values the callers read, in the SAT's words.
    ''' </summary>
    Public Function Consultar(xml As String) As XElement
        Dim c As Registro.Cfdi = Nothing
        Dim valida = True
        Try
            Dim raiz = XDocument.Parse(xml).Root
            Dim Valor = Function(nombre As String) If(raiz.Attribute(nombre)?.Value, "").Trim
            c = Registro.Buscar(Valor("UUID"))
            If c IsNot Nothing AndAlso Not (String.Equals(c.RfcEmisor, Valor("rfcEmisor"), StringComparison.OrdinalIgnoreCase) AndAlso
                                            String.Equals(c.RfcReceptor, Valor("rfcReceptor"), StringComparison.OrdinalIgnoreCase)) Then c = Nothing
        Catch ex As Exception
            valida = False
        End Try
        If Not valida Then
            Return New XElement("Consulta", New XElement("CodigoEstatus", "N - 601: La expresión impresa proporcionada no es válida."),
                                New XElement("EsCancelable"), New XElement("Estado", "No Encontrado"), New XElement("EstatusCancelacion"))
        End If
        If c Is Nothing Then
            Return New XElement("Consulta", New XElement("CodigoEstatus", "N - 602: Comprobante no encontrado."),
                                New XElement("EsCancelable"), New XElement("Estado", "No Encontrado"), New XElement("EstatusCancelacion"))
        End If
        Return New XElement("Consulta", New XElement("CodigoEstatus", "S - Comprobante obtenido satisfactoriamente."),
                            New XElement("EsCancelable", TipoCancelacion), New XElement("Estado", c.Estado),
                            New XElement("EstatusCancelacion", If(c.Estado = "Cancelado", "Cancelado sin aceptación", "")))
    End Function

    Function Rechazo(codigo As String, mensaje As String) As XElement
        Return New XElement("Acuse", New XAttribute("esValido", "false"),
                            New XElement("Error", New XAttribute("codigo", codigo), New XAttribute("mensaje", mensaje)))
    End Function

End Module
