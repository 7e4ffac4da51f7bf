' Calls a remote SOAP service that cancels electronic invoices and queries invoice and
' cancellation status. Each operation is offered both as a blocking method and as an event-based
' asynchronous pair. A blocking call passes the operation name and three string arguments to the
' base protocol's Invoke and returns the first result as an untyped XmlNode. An Async call sends
' the same arguments through InvokeAsync, and its completion reaches a private handler that wraps
' the outcome in an event-args object and raises the matching event. The endpoint comes from an
' application setting at construction, and Url and UseDefaultCredentials share a flag that decides
' whether leaving a local endpoint drops the default credentials.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TCancelacion
    
    ''' <summary>
    ''' The binding name and namespace in these attributes are stamped on every request, so they
    ''' must match the service's description for calls to be accepted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="CancelacionSoap", [Namespace]:="http://facturadorelectronico.com/timbrado/")>  _
    Public Class Cancelacion
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these seven fields caches the completion callback for one operation. It is
        ''' created on the first Async call of that operation and reused by every later one.
        ''' </summary>
        Private CancelarComprobanteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EnviarSolicitudDeCancelacionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaCancelacionPendientesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaComprobanteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaComprobanteRelacionadosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaComprobanteRelacionados2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private SolicitudAceptacionRechazoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has written UseDefaultCredentials through this class, or when the
        ''' constructor found a non-local endpoint. While it is False, the Url setter may switch
        ''' default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Goes through the shadowed Url property. The base Url is still unset here, so
            ' IsLocalFileSystemWebService returns False for it and the setter only stores the
            ' value.
            Me.Url = My.MySettings.Default.clsFactura_TCancelacion_Cancelacion
            ' A localhost endpoint on port 1024 or above automatically gets the current Windows
            ' credentials. For example, a setting pointing at localhost port 8080 takes this
            ' branch, while a remote host, or localhost on port 80, does not.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must follow the assignment above, because the shadowed UseDefaultCredentials
                ' setter has just set this flag to True. Resetting it marks the credentials as
                ' implicit, so a later move to a remote Url can withdraw them.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the credential choice is treated as the caller's, so
                ' later Url changes never alter it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when the current endpoint is local, no one
                ' has set credentials explicitly, and the new endpoint is not local. Example: a
                ' client built with localhost port 8080 that is then pointed at a remote host goes
                ' from UseDefaultCredentials True to False. The current URL is tested before it is
                ' overwritten below; testing after the assignment would compare the new URL with
                ' itself, and the condition could never pass.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reads and writes go straight to the base property. The setter's only extra work is to
        ''' record that the choice now belongs to the caller, so any write, even of the current
        ''' value, stops the Url setter from changing credentials afterwards.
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
        ''' Each of these seven events fires once per finished Async call of its operation,
        ''' including calls that failed or were cancelled. Handlers should check Error and
        ''' Cancelled, or read Result, which rethrows.
        ''' </summary>
        Public Event CancelarComprobanteCompleted As CancelarComprobanteCompletedEventHandler
        
        Public Event EnviarSolicitudDeCancelacionCompleted As EnviarSolicitudDeCancelacionCompletedEventHandler
        
        Public Event ConsultaCancelacionPendientesCompleted As ConsultaCancelacionPendientesCompletedEventHandler
        
        Public Event ConsultaComprobanteCompleted As ConsultaComprobanteCompletedEventHandler
        
        Public Event ConsultaComprobanteRelacionadosCompleted As ConsultaComprobanteRelacionadosCompletedEventHandler
        
        Public Event ConsultaComprobanteRelacionados2Completed As ConsultaComprobanteRelacionados2CompletedEventHandler
        
        Public Event SolicitudAceptacionRechazoCompleted As SolicitudAceptacionRechazoCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal, wrapped: the request is one element named after the operation, and the
        ''' parameters become child elements named after the parameter names in the service
        ''' namespace. The response is not mapped to a typed object and comes back as XML.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/CancelarComprobante", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CancelarComprobante(ByVal xml As String, ByVal usuario As String, ByVal password As String) As System.Xml.XmlNode
            ' Blocks until the response arrives. SOAP faults and transport errors surface as
            ' exceptions from Invoke, not inside the returned node.
            Dim results() As Object = Me.Invoke("CancelarComprobante", New Object() {xml, usuario, password})
            ' Only the first item of the result array is read. It is the raw XML the service sent
            ' back, which callers must parse themselves.
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so the completion event carries no way to tell concurrent
        ''' calls of this operation apart.
        ''' </summary>
        Public Overloads Sub CancelarComprobanteAsync(ByVal xml As String, ByVal usuario As String, ByVal password As String)
            Me.CancelarComprobanteAsync(xml, usuario, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState travels untouched to the completion event's UserState, so a handler can match
        ''' each result to the call that started it.
        ''' </summary>
        Public Overloads Sub CancelarComprobanteAsync(ByVal xml As String, ByVal usuario As String, ByVal password As String, ByVal userState As Object)
            ' The callback is created only once and reused, so repeated calls do not allocate a
            ' new delegate.
            If (Me.CancelarComprobanteOperationCompleted Is Nothing) Then
                Me.CancelarComprobanteOperationCompleted = AddressOf Me.OnCancelarComprobanteOperationCompleted
            End If
            ' Returns at once. The base class performs the request and later calls the cached
            ' callback with an InvokeCompletedEventArgs, posted through the synchronization
            ' context that was current when the call started.
            Me.InvokeAsync("CancelarComprobante", New Object() {xml, usuario, password}, Me.CancelarComprobanteOperationCompleted, userState)
        End Sub
        
        Private Sub OnCancelarComprobanteOperationCompleted(ByVal arg As Object)
            ' CancelarComprobanteCompletedEvent is the hidden delegate field that Visual Basic
            ' creates for the event. When no handler is attached, the outcome, including any
            ' error, is discarded without notice.
            If (Not (Me.CancelarComprobanteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied unchanged. The XML is not
                ' read until a handler asks for Result.
                RaiseEvent CancelarComprobanteCompleted(Me, New CancelarComprobanteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Follows the same pattern as CancelarComprobante: the same three arguments and a raw XML
        ''' result. Only the SOAP action and the wrapper element name differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/EnviarSolicitudDeCancelacion", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EnviarSolicitudDeCancelacion(ByVal xml As String, ByVal usuario As String, ByVal password As String) As System.Xml.XmlNode
            Dim results() As Object = Me.Invoke("EnviarSolicitudDeCancelacion", New Object() {xml, usuario, password})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub EnviarSolicitudDeCancelacionAsync(ByVal xml As String, ByVal usuario As String, ByVal password As String)
            Me.EnviarSolicitudDeCancelacionAsync(xml, usuario, password, Nothing)
        End Sub
        
        Public Overloads Sub EnviarSolicitudDeCancelacionAsync(ByVal xml As String, ByVal usuario As String, ByVal password As String, ByVal userState As Object)
            If (Me.EnviarSolicitudDeCancelacionOperationCompleted Is Nothing) Then
                Me.EnviarSolicitudDeCancelacionOperationCompleted = AddressOf Me.OnEnviarSolicitudDeCancelacionOperationCompleted
            End If
            ' Uses its own cached callback, so completions of this operation raise only
            ' EnviarSolicitudDeCancelacionCompleted.
            Me.InvokeAsync("EnviarSolicitudDeCancelacion", New Object() {xml, usuario, password}, Me.EnviarSolicitudDeCancelacionOperationCompleted, userState)
        End Sub
        
        Private Sub OnEnviarSolicitudDeCancelacionOperationCompleted(ByVal arg As Object)
            If (Not (Me.EnviarSolicitudDeCancelacionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EnviarSolicitudDeCancelacionCompleted(Me, New EnviarSolicitudDeCancelacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The first argument goes on the wire as the element rfcReceptor rather than xml.
        ''' Parameter names become element names here, so renaming a parameter would change the
        ''' request the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/ConsultaCancelacionPendientes", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaCancelacionPendientes(ByVal rfcReceptor As String, ByVal usuario As String, ByVal password As String) As System.Xml.XmlNode
            ' The argument order must stay rfcReceptor, usuario, password, because the base
            ' protocol pairs array items with the method's parameters by position.
            Dim results() As Object = Me.Invoke("ConsultaCancelacionPendientes", New Object() {rfcReceptor, usuario, password})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub ConsultaCancelacionPendientesAsync(ByVal rfcReceptor As String, ByVal usuario As String, ByVal password As String)
            Me.ConsultaCancelacionPendientesAsync(rfcReceptor, usuario, password, Nothing)
        End Sub
        
        Public Overloads Sub ConsultaCancelacionPendientesAsync(ByVal rfcReceptor As String, ByVal usuario As String, ByVal password As String, ByVal userState As Object)
            If (Me.ConsultaCancelacionPendientesOperationCompleted Is Nothing) Then
                Me.ConsultaCancelacionPendientesOperationCompleted = AddressOf Me.OnConsultaCancelacionPendientesOperationCompleted
            End If
            Me.InvokeAsync("ConsultaCancelacionPendientes", New Object() {rfcReceptor, usuario, password}, Me.ConsultaCancelacionPendientesOperationCompleted, userState)
        End Sub
        
        Private Sub OnConsultaCancelacionPendientesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConsultaCancelacionPendientesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConsultaCancelacionPendientesCompleted(Me, New ConsultaCancelacionPendientesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same signature and result shape as the cancellation calls. The SOAP action alone selects
        ''' what the service does with the xml argument.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/ConsultaComprobante", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaComprobante(ByVal xml As String, ByVal usuario As String, ByVal password As String) As System.Xml.XmlNode
            Dim results() As Object = Me.Invoke("ConsultaComprobante", New Object() {xml, usuario, password})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub ConsultaComprobanteAsync(ByVal xml As String, ByVal usuario As String, ByVal password As String)
            Me.ConsultaComprobanteAsync(xml, usuario, password, Nothing)
        End Sub
        
        Public Overloads Sub ConsultaComprobanteAsync(ByVal xml As String, ByVal usuario As String, ByVal password As String, ByVal userState As Object)
            If (Me.ConsultaComprobanteOperationCompleted Is Nothing) Then
                Me.ConsultaComprobanteOperationCompleted = AddressOf Me.OnConsultaComprobanteOperationCompleted
            End If
            Me.InvokeAsync("ConsultaComprobante", New Object() {xml, usuario, password}, Me.ConsultaComprobanteOperationCompleted, userState)
        End Sub
        
        Private Sub OnConsultaComprobanteOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConsultaComprobanteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConsultaComprobanteCompleted(Me, New ConsultaComprobanteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like ConsultaComprobante, it returns the service's answer as raw XML for the caller to
        ''' parse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/ConsultaComprobanteRelacionados", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaComprobanteRelacionados(ByVal xml As String, ByVal usuario As String, ByVal password As String) As System.Xml.XmlNode
            Dim results() As Object = Me.Invoke("ConsultaComprobanteRelacionados", New Object() {xml, usuario, password})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub ConsultaComprobanteRelacionadosAsync(ByVal xml As String, ByVal usuario As String, ByVal password As String)
            Me.ConsultaComprobanteRelacionadosAsync(xml, usuario, password, Nothing)
        End Sub
        
        Public Overloads Sub ConsultaComprobanteRelacionadosAsync(ByVal xml As String, ByVal usuario As String, ByVal password As String, ByVal userState As Object)
            If (Me.ConsultaComprobanteRelacionadosOperationCompleted Is Nothing) Then
                Me.ConsultaComprobanteRelacionadosOperationCompleted = AddressOf Me.OnConsultaComprobanteRelacionadosOperationCompleted
            End If
            Me.InvokeAsync("ConsultaComprobanteRelacionados", New Object() {xml, usuario, password}, Me.ConsultaComprobanteRelacionadosOperationCompleted, userState)
        End Sub
        
        Private Sub OnConsultaComprobanteRelacionadosOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConsultaComprobanteRelacionadosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConsultaComprobanteRelacionadosCompleted(Me, New ConsultaComprobanteRelacionadosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Identical signature to ConsultaComprobanteRelacionados but with a separate SOAP action.
        ''' Which method is called, not the arguments, decides the service operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/ConsultaComprobanteRelacionados2", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaComprobanteRelacionados2(ByVal xml As String, ByVal usuario As String, ByVal password As String) As System.Xml.XmlNode
            Dim results() As Object = Me.Invoke("ConsultaComprobanteRelacionados2", New Object() {xml, usuario, password})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub ConsultaComprobanteRelacionados2Async(ByVal xml As String, ByVal usuario As String, ByVal password As String)
            Me.ConsultaComprobanteRelacionados2Async(xml, usuario, password, Nothing)
        End Sub
        
        Public Overloads Sub ConsultaComprobanteRelacionados2Async(ByVal xml As String, ByVal usuario As String, ByVal password As String, ByVal userState As Object)
            If (Me.ConsultaComprobanteRelacionados2OperationCompleted Is Nothing) Then
                Me.ConsultaComprobanteRelacionados2OperationCompleted = AddressOf Me.OnConsultaComprobanteRelacionados2OperationCompleted
            End If
            Me.InvokeAsync("ConsultaComprobanteRelacionados2", New Object() {xml, usuario, password}, Me.ConsultaComprobanteRelacionados2OperationCompleted, userState)
        End Sub
        
        Private Sub OnConsultaComprobanteRelacionados2OperationCompleted(ByVal arg As Object)
            If (Not (Me.ConsultaComprobanteRelacionados2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConsultaComprobanteRelacionados2Completed(Me, New ConsultaComprobanteRelacionados2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The last operation in the same pattern. Its completion event args type is declared in
        ''' this namespace alongside the others and follows the same Result rules.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/SolicitudAceptacionRechazo", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SolicitudAceptacionRechazo(ByVal xml As String, ByVal usuario As String, ByVal password As String) As System.Xml.XmlNode
            Dim results() As Object = Me.Invoke("SolicitudAceptacionRechazo", New Object() {xml, usuario, password})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub SolicitudAceptacionRechazoAsync(ByVal xml As String, ByVal usuario As String, ByVal password As String)
            Me.SolicitudAceptacionRechazoAsync(xml, usuario, password, Nothing)
        End Sub
        
        Public Overloads Sub SolicitudAceptacionRechazoAsync(ByVal xml As String, ByVal usuario As String, ByVal password As String, ByVal userState As Object)
            If (Me.SolicitudAceptacionRechazoOperationCompleted Is Nothing) Then
                Me.SolicitudAceptacionRechazoOperationCompleted = AddressOf Me.OnSolicitudAceptacionRechazoOperationCompleted
            End If
            Me.InvokeAsync("SolicitudAceptacionRechazo", New Object() {xml, usuario, password}, Me.SolicitudAceptacionRechazoOperationCompleted, userState)
        End Sub
        
        Private Sub OnSolicitudAceptacionRechazoOperationCompleted(ByVal arg As Object)
            If (Not (Me.SolicitudAceptacionRechazoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SolicitudAceptacionRechazoCompleted(Me, New SolicitudAceptacionRechazoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Pass the same userState object given to one of the Async methods to cancel that pending
        ''' call. Its completion event then reports Cancelled, and reading Result throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats an endpoint as local only when its host text equals localhost, ignoring case, and
        ''' its port is 1024 or above. A loopback IP address is not matched.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing URL counts as not local, so a client whose base Url is still unset never
            ' takes the local branch.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or unparsable string throws UriFormatException here, so a bad URL can
            ' fail in the constructor or in the Url setter before any request is sent.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Without an explicit port, the Uri reports the scheme default, 80 for http or 443 for
            ' https, so such localhost URLs are not local. Example: localhost port 8080 gives
            ' True; localhost port 80, or a remote host on port 8080, gives False.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Carries the outcome of an asynchronous CancelarComprobante call to event handlers. Its
    ''' Friend constructor means instances are created only inside this assembly, by the client's
    ''' completion handler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CancelarComprobanteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw results array from the base protocol; only its first item is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Error, cancellation state and user state are stored by the base class and exposed
        ''' through its Error, Cancelled and UserState properties.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                ' The base check throws before the XML is touched: an exception wrapping Error
                ' when the call failed, or InvalidOperationException when it was cancelled. Result
                ' therefore never returns a node from an unsuccessful call.
                Me.RaiseExceptionIfNecessary
                ' Reached only on success. The node is the same raw XML the blocking method would
                ' have returned.
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as the class above, for completions of EnviarSolicitudDeCancelacion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EnviarSolicitudDeCancelacionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                ' Reading Result in a handler for a failed or cancelled call throws. Check Error
                ' and Cancelled first if that exception is unwanted.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class
    
End Namespace
