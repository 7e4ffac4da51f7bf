' Stand-in written from its caller in clsFactura (clsGenerarCancelacion40.GenerarCancelacionMultipleCFDI40): builds the batch cancellation request and signs it with the PFX through the framework's SignedXml (the PFX is opened with BouncyCastle).
Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Xml
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security

Namespace dllSignature

    Public Class xmlSignatureCancelacion

        ''' <summary>
        ''' Writes RAU &amp; "CancelacionM" &amp; yyyyMMdd &amp; HHmmss &amp; ".xml": the Cancelacion of the
        ''' issuer with one Folio per column of ArrUUIDS (rows 3 rfcReceptor, 4 UUID, 5 total, 8 motivo,
        ''' 9 folioSustitucion, read only for motivo "01"), carrying an enveloped XML signature made with
        ''' the PFX's key and certificate. The caller learns of a failure only by the missing file, so
        ''' nothing is written when the PFX can't be opened or the signing fails.
        ''' </summary>
        Public Sub CreaFirmaParaCancelacion(ByVal RAU As String,
                                            ByVal RFCEmisor As String,
                                            ByVal Fecha As Date,
                                            ByVal archivoPFX As Byte(),
                                            ByVal contraseniaPFX As String,
                                            ByVal ArrUUIDS(,) As Object)
            Dim archivo As String = RAU & "CancelacionM" & Format(Fecha, "yyyyMMdd") & Format(Fecha, "HHmmss") & ".xml"
            Try
                ' BouncyCastle reads the PFX that Mono can't (AES-protected, as openssl 3 writes them, or
                ' with the trailing byte that norraNix stores after the file).
                Dim almacen As Pkcs12Store = New Pkcs12StoreBuilder().Build()
                almacen.Load(New MemoryStream(archivoPFX), contraseniaPFX.ToCharArray())
                Dim nombre As String = almacen.Aliases.First(Function(a) almacen.IsKeyEntry(a))
                Dim llave As New RSACryptoServiceProvider()
                llave.ImportParameters(DotNetUtilities.ToRSAParameters(CType(almacen.GetKey(nombre).Key, RsaPrivateCrtKeyParameters)))
                Dim certificado As New X509Certificate2(almacen.GetCertificate(nombre).Certificate.GetEncoded())

                Dim doc As New XmlDocument()
                doc.PreserveWhitespace = True
                Dim raiz As XmlElement = doc.CreateElement("Cancelacion")
                raiz.SetAttribute("rfcEmisor", RFCEmisor.Trim)
                raiz.SetAttribute("fecha", Format(Fecha, "yyyy-MM-ddTHH:mm:ss"))
                doc.AppendChild(raiz)
                Dim folios As XmlElement = doc.CreateElement("Folios")
                raiz.AppendChild(folios)
                For ik As Integer = 0 To UBound(ArrUUIDS, 2)
                    Dim folio As XmlElement = doc.CreateElement("Folio")
                    folio.SetAttribute("UUID", CStr(ArrUUIDS(4, ik)).Trim)
                    folio.SetAttribute("total", CStr(ArrUUIDS(5, ik)).Trim)
                    folio.SetAttribute("rfcReceptor", CStr(ArrUUIDS(3, ik)).Trim)
                    folio.SetAttribute("motivo", CStr(ArrUUIDS(8, ik)).Trim)
                    If CStr(ArrUUIDS(8, ik)).Trim = "01" Then
                        folio.SetAttribute("folioSustitucion", CStr(ArrUUIDS(9, ik)).Trim)
                    End If
                    folios.AppendChild(folio)
                Next

                Dim firmado As New SignedXml(doc)
                firmado.SigningKey = llave
                Dim referencia As New Reference("")
                referencia.AddTransform(New XmlDsigEnvelopedSignatureTransform())
                firmado.AddReference(referencia)
                Dim datosDeLlave As New KeyInfo()
                datosDeLlave.AddClause(New KeyInfoX509Data(certificado))
                firmado.KeyInfo = datosDeLlave
                firmado.ComputeSignature()
                raiz.AppendChild(doc.ImportNode(firmado.GetXml(), True))

                Dim ajustes As New XmlWriterSettings()
                ajustes.Encoding = New System.Text.UTF8Encoding(False)
                ajustes.Indent = False
                Using escritor As XmlWriter = XmlWriter.Create(archivo, ajustes)
                    doc.Save(escritor)
                End Using
            Catch ex As Exception
                If File.Exists(archivo) Then File.Delete(archivo)
            End Try
        End Sub

    End Class

End Namespace
