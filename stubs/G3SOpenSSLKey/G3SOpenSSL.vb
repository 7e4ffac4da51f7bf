' Stand-in written from its callers in aviCancelarFactura and clsFactura: turns the PEM private key text into the RSA key XML that they load, handing the parsing on to BouncyCastle.
Imports System.Security.Cryptography
Imports Org.BouncyCastle.Asn1
Imports Org.BouncyCastle.Asn1.Pkcs
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Security

Namespace G3SOpenSSLKey

    Public Class G3SOpenSSL

        ''' <summary>
        ''' pemText is the unencrypted key file that openssl wrote ("BEGIN PRIVATE KEY", PKCS#8, or
        ''' "BEGIN RSA PRIVATE KEY", PKCS#1), often with its line breaks removed. Returns the key as
        ''' RSA XML with its private part, ready for RSACryptoServiceProvider.FromXmlString.
        ''' </summary>
        Public Function DecodePEMKey(ByVal pemText As String) As String
            Dim cuerpo As String = pemText
            Dim inicio As Integer = cuerpo.IndexOf("-----BEGIN ", StringComparison.Ordinal)
            Dim esPKCS1 As Boolean = cuerpo.IndexOf("BEGIN RSA PRIVATE KEY", StringComparison.Ordinal) >= 0
            If inicio >= 0 Then
                cuerpo = cuerpo.Substring(cuerpo.IndexOf("-----", inicio + 11, StringComparison.Ordinal) + 5)
                cuerpo = cuerpo.Substring(0, cuerpo.IndexOf("-----END ", StringComparison.Ordinal))
            End If
            Dim der As Byte() = Convert.FromBase64String(cuerpo.Replace(vbCr, "").Replace(vbLf, "").Replace(" ", "").Replace(vbTab, ""))

            Dim llave As RsaPrivateCrtKeyParameters
            If esPKCS1 Then
                llave = New RsaPrivateCrtKeyParameters(RsaPrivateKeyStructure.GetInstance(Asn1Object.FromByteArray(der)))
            Else
                llave = CType(PrivateKeyFactory.CreateKey(der), RsaPrivateCrtKeyParameters)
            End If

            Using proveedor As New RSACryptoServiceProvider()
                proveedor.ImportParameters(DotNetUtilities.ToRSAParameters(llave))
                Return proveedor.ToXmlString(True)
            End Using
        End Function

    End Class

End Namespace
