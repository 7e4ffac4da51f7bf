' Stand-in for the PAC stamping and cancellation web services: serves on a loopback port the SOAP operations that clsFactura's proxies call and keeps the record of the UUIDs it stamped.
Imports System.Threading

''' <summary>
''' Settings come from the environment: PAC_HOST (127.0.0.1) and PAC_PORT (8085) for the listener;
''' PAC_DIR (the current folder) for the record of stamped UUIDs (timbres.txt) and the stand-in's
''' certificate (pac.cer); PAC_XSLT, a folder holding cadenaoriginal_3_2 / 3_3 / 4_0.xslt, to check
''' each CFDI's Sello over its cadena original. Every path answers every operation, so the settings
''' of the three proxies may name any path on this port (timbrado.asmx, cancelacion.asmx).
''' </summary>
Public Module Programa

    Public Const NsTimbrado As String = "http://facturadorelectronico.com/timbrado/"
    Const NsSoap As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Public CarpetaDatos As String
    Public CarpetaXslt As String

    Public Function Entorno(nombre As String, omision As String) As String
        Dim v = Environment.GetEnvironmentVariable(nombre)
        Return If(String.IsNullOrEmpty(v), omision, v)
    End Function

    Public Sub Main()
        Dim host = Entorno("PAC_HOST", "127.0.0.1")
        Dim puerto = CInt(Entorno("PAC_PORT", "8085"))
        CarpetaDatos = Entorno("PAC_DIR", Directory.GetCurrentDirectory())
        CarpetaXslt = Entorno("PAC_XSLT", "")
        Directory.CreateDirectory(CarpetaDatos)
        Registro.Cargar(Path.Combine(CarpetaDatos, "timbres.txt"))
        Timbrado.CrearCertificado(Path.Combine(CarpetaDatos, "pac.cer"))

        Dim escucha As New HttpListener()
        escucha.Prefixes.Add("http://" & host & ":" & puerto & "/")
        escucha.Start()
        Console.WriteLine("PAC stand-in on http://" & host & ":" & puerto & "/ (record " & CarpetaDatos &
                          ", cadena original XSLT " & If(CarpetaXslt = "", "none", CarpetaXslt) & ")")
        Do
            Dim contexto = escucha.GetContext()
            ThreadPool.QueueUserWorkItem(Sub(c) Atender(CType(c, HttpListenerContext)), contexto)
        Loop
    End Sub

    ''' <summary>
    ''' One SOAP 1.1 request (document/literal, wrapped): the Body's element names the operation and holds
    ''' its string parameters; the answer is {operacion}Response/{operacion}Result holding one element, which
    ''' is the XmlNode that the proxy hands to its caller.
    ''' </summary>
    Sub Atender(contexto As HttpListenerContext)
        Dim estado As Integer = 200
        Dim texto As String
        Dim operacion As String = ""
        Try
            Dim peticion As New XmlDocument() With {.XmlResolver = Nothing}
            peticion.Load(contexto.Request.InputStream)
            Dim llamada As XmlElement = Nothing
            For Each nodo As XmlNode In peticion.DocumentElement.ChildNodes
                If nodo.LocalName = "Body" AndAlso nodo.NamespaceURI = NsSoap Then
                    llamada = nodo.ChildNodes.OfType(Of XmlElement)().FirstOrDefault()
                End If
            Next
            If llamada Is Nothing Then Throw New InvalidDataException("The request has no SOAP Body")
            operacion = llamada.LocalName
            Dim Parametro = Function(nombre As String) As String
                                Dim e = llamada.ChildNodes.OfType(Of XmlElement)().FirstOrDefault(Function(x) x.LocalName = nombre)
                                Return If(e Is Nothing, "", e.InnerText)
                            End Function
            Dim resultado As XElement
            Select Case operacion
                Case "obtenerTimbrado"
                    resultado = Timbrado.Timbrar(Parametro("CFDIcliente"))
                Case "cancelarComprobante"
                    resultado = Cancelacion.Cancelar(Parametro("xmlCancelacion"))
                Case "CancelarComprobante"
                    resultado = Cancelacion.Cancelar(Parametro("xml"))
                Case "ConsultaComprobante"
                    resultado = Cancelacion.Consultar(Parametro("xml"))
                Case Else
                    Throw New NotSupportedException("Operation not served by the stand-in: " & operacion)
            End Select
            Dim ns As XNamespace = NsTimbrado
            texto = Sobre(New XElement(ns + (operacion & "Response"), New XAttribute("xmlns", NsTimbrado),
                                       New XElement(ns + (operacion & "Result"), resultado)))
            Dim bitacora = resultado.ToString(SaveOptions.DisableFormatting)
            Console.WriteLine(Now.ToString("s") & " " & operacion & ": " & bitacora.Substring(0, Math.Min(300, bitacora.Length)))
        Catch ex As Exception
            estado = 500
            Dim soap As XNamespace = NsSoap
            texto = Sobre(New XElement(soap + "Fault", New XElement("faultcode", "soap:Client"), New XElement("faultstring", ex.Message)))
            Console.WriteLine(Now.ToString("s") & " " & operacion & " fault: " & ex.Message)
        End Try
        Dim bytes = New UTF8Encoding(False).GetBytes(texto)
        contexto.Response.StatusCode = estado
        contexto.Response.ContentType = "text/xml; charset=utf-8"
        contexto.Response.ContentLength64 = bytes.Length
        contexto.Response.OutputStream.Write(bytes, 0, bytes.Length)
        contexto.Response.Close()
    End Sub

    Function Sobre(contenido As XElement) As String
        Dim soap As XNamespace = NsSoap
        Dim doc As New XDocument(New XDeclaration("1.0", "utf-8", Nothing),
                                 New XElement(soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", NsSoap),
                                              New XElement(soap + "Body", contenido)))
        Return doc.Declaration.ToString() & doc.ToString(SaveOptions.DisableFormatting)
    End Function

End Module

''' <summary>
''' The CFDIs stamped here, by UUID: version, RFC of issuer and receiver, total, stamp date, state
''' (Vigente / Cancelado) and cancellation date and reason. Kept in memory and written, one tab-separated
''' line each, to timbres.txt on every change, so that a restart keeps them.
''' </summary>
Public Module Registro

    Public Class Cfdi
        Public UUID, Version, RfcEmisor, RfcReceptor, Total, FechaTimbrado As String
        Public Estado As String = "Vigente"
        Public FechaCancelacion As String = ""
        Public Motivo As String = ""
    End Class

    ReadOnly Timbres As New Dictionary(Of String, Cfdi)(StringComparer.OrdinalIgnoreCase)
    Dim Archivo As String

    Public Sub Cargar(ruta As String)
        Archivo = ruta
        If Not File.Exists(ruta) Then Return
        For Each linea In File.ReadAllLines(ruta)
            Dim c = linea.Split(ControlChars.Tab)
            If c.Length < 9 Then Continue For
            Timbres(c(0)) = New Cfdi With {.UUID = c(0), .Version = c(1), .RfcEmisor = c(2), .RfcReceptor = c(3), .Total = c(4),
                                           .FechaTimbrado = c(5), .Estado = c(6), .FechaCancelacion = c(7), .Motivo = c(8)}
        Next
    End Sub

    Public Sub Agregar(cfdi As Cfdi)
        SyncLock Timbres
            Timbres(cfdi.UUID) = cfdi
            Grabar()
        End SyncLock
    End Sub

    Public Function Buscar(uuid As String) As Cfdi
        SyncLock Timbres
            Dim c As Cfdi = Nothing
            Return If(Timbres.TryGetValue(uuid.Trim, c), c, Nothing)
        End SyncLock
    End Function

    ''' <summary>
    ''' Cancels one UUID for the issuer that asks and gives the SAT status of the answer: 201 cancelled,
    ''' 202 cancelled before, 203 the UUID is not of that issuer, 205 the UUID is not known.
    ''' </summary>
    Public Function Cancelar(uuid As String, rfcEmisor As String, fecha As String, motivo As String) As String
        SyncLock Timbres
            Dim c As Cfdi = Nothing
            If Not Timbres.TryGetValue(uuid.Trim, c) Then Return "205"
            If Not String.Equals(c.RfcEmisor, rfcEmisor.Trim, StringComparison.OrdinalIgnoreCase) Then Return "203"
            If c.Estado = "Cancelado" Then Return "202"
            c.Estado = "Cancelado"
            c.FechaCancelacion = fecha
            c.Motivo = motivo
            Grabar()
            Return "201"
        End SyncLock
    End Function

    Sub Grabar()
        File.WriteAllLines(Archivo, Timbres.Values.Select(Function(c) String.Join(ControlChars.Tab,
            c.UUID, c.Version, c.RfcEmisor, c.RfcReceptor, c.Total, c.FechaTimbrado, c.Estado, c.FechaCancelacion, c.Motivo)))
    End Sub

End Module
