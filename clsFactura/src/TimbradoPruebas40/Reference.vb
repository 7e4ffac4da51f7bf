' Wraps a SOAP web service with four operations. cancelarComprobante and
' CancelarComprobanteRetenciones send a cancellation XML string with credentials,
' EnviarCancelacionPFX sends UUIDs with a PFX certificate, and obtenerTimbrado sends a client
' document string. Each blocking method hands its arguments, in signature order, to Invoke and
' returns the first result as an XmlNode. Each Async overload goes through InvokeAsync, and its
' completion handler raises a typed event whose Result rethrows any failure. The constructor reads
' the endpoint from application settings. The shadowed Url and UseDefaultCredentials properties
' share a flag that decides whether leaving a localhost endpoint switches default credentials off.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TimbradoPruebas40
    
    ''' <summary>
    ''' Inheriting SoapHttpClientProtocol supplies Invoke, InvokeAsync and CancelAsync, which every
    ''' operation below routes through.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsTimbradoSoap", [Namespace]:="http://facturadorelectronico.com/timbrado/")>  _
    Public Class wsTimbrado
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callbacks are created lazily by the first Async call of each operation and
        ''' then reused for every later call on this instance.
        ''' </summary>
        Private cancelarComprobanteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CancelarComprobanteRetencionesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EnviarCancelacionPFXOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerTimbradoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has set UseDefaultCredentials, or when the constructor's endpoint
        ''' was not local. While it stays False, the Url setter may turn default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigning Me.Url goes through the shadowed setter. At this point the base Url is
            ' still unset, so IsLocalFileSystemWebService returns False for it and the setter
            ' leaves credentials alone.
            Me.Url = My.MySettings.Default.clsFactura_TimbradoPruebas40_wsTimbrado
            ' Example: a localhost endpoint on port 8080 counts as local, since 8080 is at least
            ' 1024 and the host is localhost, so default credentials are switched on. A localhost
            ' endpoint on the default port 80 counts as remote.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must follow the previous line, because the shadowed UseDefaultCredentials setter
                ' has just set the flag to True. Resetting it marks the choice as automatic, so a
                ' later Url change can undo it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote starting endpoint the flag is True from the start, so no later Url
                ' change alters UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than overrides, so this credential logic runs only when the client is
        ''' used through this type. Code holding it as SoapHttpClientProtocol sets the base Url
        ''' directly.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when all three conditions hold: the current
                ' endpoint is local, credentials were set automatically, and the new endpoint is
                ' not local. Moving from localhost port 8080 to a remote host clears them; moving
                ' to another local port keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes through MyBase so the flag stays False and the choice remains
                    ' automatic.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting this from outside marks the value as explicit. After that, the Url setter never
        ''' overrides it, even when switching from a local to a remote endpoint.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each completion event is raised from the matching On...OperationCompleted handler after
        ''' an Async call finishes. Its args are built from the InvokeCompletedEventArgs that
        ''' InvokeAsync supplies.
        ''' </summary>
        Public Event cancelarComprobanteCompleted As cancelarComprobanteCompletedEventHandler
        
        Public Event CancelarComprobanteRetencionesCompleted As CancelarComprobanteRetencionesCompletedEventHandler
        
        Public Event EnviarCancelacionPFXCompleted As EnviarCancelacionPFXCompletedEventHandler
        
        Public Event obtenerTimbradoCompleted As obtenerTimbradoCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped: the request is one element named after the operation, holding
        ''' one child element per parameter, named after that parameter and in signature order. The
        ''' first string is the SOAPAction header value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/cancelarComprobante", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function cancelarComprobante(ByVal xmlCancelacion As String, ByVal usuario As String, ByVal password As String) As System.Xml.XmlNode
            ' Invoke finds the operation's metadata by this name, so the string must stay equal to
            ' the method's own name. The array must list the arguments in parameter order, because
            ' they are serialized by position.
            Dim results() As Object = Me.Invoke("cancelarComprobante", New Object() {xmlCancelacion, usuario, password})
            ' Element 0 holds the return value. A SOAP fault is thrown by Invoke as SoapException
            ' before this line is reached.
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so the caller has no distinct state object to hand to
        ''' CancelAsync for this call.
        ''' </summary>
        Public Overloads Sub cancelarComprobanteAsync(ByVal xmlCancelacion As String, ByVal usuario As String, ByVal password As String)
            Me.cancelarComprobanteAsync(xmlCancelacion, usuario, password, Nothing)
        End Sub
        
        Public Overloads Sub cancelarComprobanteAsync(ByVal xmlCancelacion As String, ByVal usuario As String, ByVal password As String, ByVal userState As Object)
            ' The delegate is created once, kept in the field and never cleared, so repeated calls
            ' share one callback.
            If (Me.cancelarComprobanteOperationCompleted Is Nothing) Then
                Me.cancelarComprobanteOperationCompleted = AddressOf Me.OncancelarComprobanteOperationCompleted
            End If
            ' The operation name is the same one Invoke uses, so the SOAP attribute and parameter
            ' declarations of the synchronous method also govern the asynchronous request.
            Me.InvokeAsync("cancelarComprobante", New Object() {xmlCancelacion, usuario, password}, Me.cancelarComprobanteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the InvokeCompletedEventArgs built by InvokeAsync. If nobody has subscribed to
        ''' cancelarComprobanteCompleted, the outcome, including any error, is discarded.
        ''' </summary>
        Private Sub OncancelarComprobanteOperationCompleted(ByVal arg As Object)
            ' cancelarComprobanteCompletedEvent is the hidden backing field that Visual Basic
            ' creates for the event; it is Nothing while there are no handlers.
            If (Not (Me.cancelarComprobanteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged, so reading
                ' Result on the new args rethrows Error instead of returning a value.
                RaiseEvent cancelarComprobanteCompleted(Me, New cancelarComprobanteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern as cancelarComprobante. Because wrapped literal names child elements after
        ''' parameters, this request sends usuariotimbrado and passwordtimbrado elements rather than
        ''' usuario and password, and renaming these parameters changes the XML sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/CancelarComprobanteRetenciones", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CancelarComprobanteRetenciones(ByVal xmlCancelacion As String, ByVal usuariotimbrado As String, ByVal passwordtimbrado As String) As System.Xml.XmlNode
            Dim results() As Object = Me.Invoke("CancelarComprobanteRetenciones", New Object() {xmlCancelacion, usuariotimbrado, passwordtimbrado})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub CancelarComprobanteRetencionesAsync(ByVal xmlCancelacion As String, ByVal usuariotimbrado As String, ByVal passwordtimbrado As String)
            Me.CancelarComprobanteRetencionesAsync(xmlCancelacion, usuariotimbrado, passwordtimbrado, Nothing)
        End Sub
        
        Public Overloads Sub CancelarComprobanteRetencionesAsync(ByVal xmlCancelacion As String, ByVal usuariotimbrado As String, ByVal passwordtimbrado As String, ByVal userState As Object)
            If (Me.CancelarComprobanteRetencionesOperationCompleted Is Nothing) Then
                Me.CancelarComprobanteRetencionesOperationCompleted = AddressOf Me.OnCancelarComprobanteRetencionesOperationCompleted
            End If
            Me.InvokeAsync("CancelarComprobanteRetenciones", New Object() {xmlCancelacion, usuariotimbrado, passwordtimbrado}, Me.CancelarComprobanteRetencionesOperationCompleted, userState)
        End Sub
        
        Private Sub OnCancelarComprobanteRetencionesOperationCompleted(ByVal arg As Object)
            If (Not (Me.CancelarComprobanteRetencionesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CancelarComprobanteRetencionesCompleted(Me, New CancelarComprobanteRetencionesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The XmlElement attribute makes the serializer send pfx as base64 text. uuids is
        ''' serialized as an array element with one entry per string, so an empty array sends no
        ''' UUIDs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/EnviarCancelacionPFX", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EnviarCancelacionPFX(ByVal usuario As String, ByVal password As String, ByVal uuids() As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal pfx() As Byte, ByVal passwordPfx As String, ByVal rfc As String) As System.Xml.XmlNode
            ' Argument order must match the signature: usuario, password, uuids, pfx, passwordPfx,
            ' rfc.
            Dim results() As Object = Me.Invoke("EnviarCancelacionPFX", New Object() {usuario, password, uuids, pfx, passwordPfx, rfc})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Serialization follows the synchronous EnviarCancelacionPFX declaration, looked up by
        ''' name, so pfx is sent as base64 here as well.
        ''' </summary>
        Public Overloads Sub EnviarCancelacionPFXAsync(ByVal usuario As String, ByVal password As String, ByVal uuids() As String, ByVal pfx() As Byte, ByVal passwordPfx As String, ByVal rfc As String)
            Me.EnviarCancelacionPFXAsync(usuario, password, uuids, pfx, passwordPfx, rfc, Nothing)
        End Sub
        
        Public Overloads Sub EnviarCancelacionPFXAsync(ByVal usuario As String, ByVal password As String, ByVal uuids() As String, ByVal pfx() As Byte, ByVal passwordPfx As String, ByVal rfc As String, ByVal userState As Object)
            If (Me.EnviarCancelacionPFXOperationCompleted Is Nothing) Then
                Me.EnviarCancelacionPFXOperationCompleted = AddressOf Me.OnEnviarCancelacionPFXOperationCompleted
            End If
            Me.InvokeAsync("EnviarCancelacionPFX", New Object() {usuario, password, uuids, pfx, passwordPfx, rfc}, Me.EnviarCancelacionPFXOperationCompleted, userState)
        End Sub
        
        Private Sub OnEnviarCancelacionPFXOperationCompleted(ByVal arg As Object)
            If (Not (Me.EnviarCancelacionPFXCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EnviarCancelacionPFXCompleted(Me, New EnviarCancelacionPFXCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a document string with credentials and returns the service's XmlNode reply as
        ''' received; nothing in the reply is checked here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/obtenerTimbrado", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtenerTimbrado(ByVal CFDIcliente As String, ByVal Usuario As String, ByVal password As String) As System.Xml.XmlNode
            Dim results() As Object = Me.Invoke("obtenerTimbrado", New Object() {CFDIcliente, Usuario, password})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub obtenerTimbradoAsync(ByVal CFDIcliente As String, ByVal Usuario As String, ByVal password As String)
            Me.obtenerTimbradoAsync(CFDIcliente, Usuario, password, Nothing)
        End Sub
        
        Public Overloads Sub obtenerTimbradoAsync(ByVal CFDIcliente As String, ByVal Usuario As String, ByVal password As String, ByVal userState As Object)
            If (Me.obtenerTimbradoOperationCompleted Is Nothing) Then
                Me.obtenerTimbradoOperationCompleted = AddressOf Me.OnobtenerTimbradoOperationCompleted
            End If
            Me.InvokeAsync("obtenerTimbrado", New Object() {CFDIcliente, Usuario, password}, Me.obtenerTimbradoOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtenerTimbradoOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtenerTimbradoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerTimbradoCompleted(Me, New obtenerTimbradoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes userState to the base class to cancel the pending Async call started with that
        ''' state. The cancelled call still reports through its completion event with Cancelled set,
        ''' so its Result then throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL points at a local development server. It returns True only for
        ''' host localhost, compared ignoring case, on a port of 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or an empty string counts as not local, which also covers the unset base Url
            ' that the constructor's first assignment sees.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw UriFormatException,
            ' which escapes through the Url setter and the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Typed args for the cancelarComprobante completion event. It keeps the raw results array and
    ''' exposes only its first element, as Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class cancelarComprobanteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, such as the client's completion handler, creates
        ''' these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                ' Throws before results is touched when the call failed or was cancelled: a
                ' TargetInvocationException wrapping Error, or an InvalidOperationException if
                ' cancelled. Callers must check Error and Cancelled, or catch, before reading
                ' Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as cancelarComprobanteCompletedEventArgs, for the CancelarComprobanteRetenciones
    ''' operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CancelarComprobanteRetencionesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' For EnviarCancelacionPFX; Result likewise rethrows a failure before casting element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EnviarCancelacionPFXCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' For obtenerTimbrado; Result is the XmlNode reply from the service.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class obtenerTimbradoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast relies on element 0 being an XmlNode, which the synchronous
                ' obtenerTimbrado declares as its return type.
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class
End Namespace
