' A SOAP client proxy sends stamping and cancellation requests to a remote web service, and every
' operation returns an XML node. Each of the four operations has a blocking form, which calls
' Invoke with the operation name and an argument array in declared order, and an Async form. The
' Async form registers a cached completion callback and calls InvokeAsync; that callback later
' raises the operation's Completed event with an event-arguments object wrapping the results. The
' endpoint comes from application settings. The shadowed Url and UseDefaultCredentials properties
' share a flag recording whether credentials were chosen by the caller, so moving from a localhost
' endpoint to a remote one can drop the default credentials the constructor granted.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TimbradoFEProduccion
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsTimbradoSoap", [Namespace]:="http://facturadorelectronico.com/timbrado/")>  _
    Public Class wsTimbrado
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegates, one per operation, are left Nothing until the first Async call of
        ''' that operation creates them and are reused for every call after it.
        ''' </summary>
        Private cancelarComprobanteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CancelarComprobanteRetencionesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EnviarCancelacionPFXOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerTimbradoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while UseDefaultCredentials holds the value the constructor picked for a
        ''' localhost endpoint; any call to the shadowed setter makes it True for good.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Goes through the shadowed Url setter; the base URL is still Nothing here, so the
            ' localhost test on the old URL is False and credentials are left alone.
            Me.Url = My.MySettings.Default.clsFactura_TimbradoFEProduccion_wsTimbrado
            ' A localhost endpoint gets default credentials. The shadowed setter on the next line
            ' sets the flag to True, so the line after it must reset the flag to False to mark the
            ' choice as automatic; reversing the order would make it look explicit.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote endpoint the flag is treated as set, so later URL changes never
                ' alter the credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so each assignment can decide on credentials before the address
        ''' changes.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current URL is localhost on port 1024 or
                ' above, credentials were not set by the caller, and the new URL is not such an
                ' address. Example: the constructor loads a localhost address on port 8080, which
                ' sets credentials True and the flag False; assigning a remote host then sets
                ' default credentials to False.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned only after the check, because the check must read the old URL from
                ' MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment by a caller is recorded as explicit.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once True, the Url setter will not reset the credentials again.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event cancelarComprobanteCompleted As cancelarComprobanteCompletedEventHandler
        
        '''<remarks/>
        Public Event CancelarComprobanteRetencionesCompleted As CancelarComprobanteRetencionesCompletedEventHandler
        
        '''<remarks/>
        Public Event EnviarCancelacionPFXCompleted As EnviarCancelacionPFXCompletedEventHandler
        
        '''<remarks/>
        Public Event obtenerTimbradoCompleted As obtenerTimbradoCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/cancelarComprobante", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function cancelarComprobante(ByVal xmlCancelacion As String, ByVal usuario As String, ByVal password As String) As System.Xml.XmlNode
            ' The operation name and argument order must match the SOAP method declared above; a
            ' SOAP fault or transport failure is thrown from Invoke, and element 0 holds the
            ' returned node.
            Dim results() As Object = Me.Invoke("cancelarComprobante", New Object() {xmlCancelacion, usuario, password})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub cancelarComprobanteAsync(ByVal xmlCancelacion As String, ByVal usuario As String, ByVal password As String)
            ' Starts the call with no user state, so handlers will see Nothing in UserState.
            Me.cancelarComprobanteAsync(xmlCancelacion, usuario, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub cancelarComprobanteAsync(ByVal xmlCancelacion As String, ByVal usuario As String, ByVal password As String, ByVal userState As Object)
            ' Creates the delegate once; later calls reuse the cached instance.
            If (Me.cancelarComprobanteOperationCompleted Is Nothing) Then
                Me.cancelarComprobanteOperationCompleted = AddressOf Me.OncancelarComprobanteOperationCompleted
            End If
            ' Returns without waiting; when the reply arrives, the base class runs the cached
            ' callback, passing an InvokeCompletedEventArgs with the results, error, cancellation
            ' flag and user state.
            Me.InvokeAsync("cancelarComprobante", New Object() {xmlCancelacion, usuario, password}, Me.cancelarComprobanteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per completed async call; any error stays inside the event arguments, so it
        ''' surfaces only when a handler reads Result.
        ''' </summary>
        Private Sub OncancelarComprobanteOperationCompleted(ByVal arg As Object)
            ' The hidden backing field of the event is Nothing when no handler is attached, and
            ' then the result is discarded without building event arguments.
            If (Not (Me.cancelarComprobanteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands over the raw results array; the event arguments do the cast to XmlNode
                ' when Result is read.
                RaiseEvent cancelarComprobanteCompleted(Me, New cancelarComprobanteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/CancelarComprobanteRetenciones", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CancelarComprobanteRetenciones(ByVal xmlCancelacion As String, ByVal usuariotimbrado As String, ByVal passwordtimbrado As String) As System.Xml.XmlNode
            ' Same request as cancelarComprobante but for a different SOAP action; the three
            ' strings are sent positionally, so their order must match the parameter list.
            Dim results() As Object = Me.Invoke("CancelarComprobanteRetenciones", New Object() {xmlCancelacion, usuariotimbrado, passwordtimbrado})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CancelarComprobanteRetencionesAsync(ByVal xmlCancelacion As String, ByVal usuariotimbrado As String, ByVal passwordtimbrado As String)
            ' Passes Nothing as user state to the full overload.
            Me.CancelarComprobanteRetencionesAsync(xmlCancelacion, usuariotimbrado, passwordtimbrado, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CancelarComprobanteRetencionesAsync(ByVal xmlCancelacion As String, ByVal usuariotimbrado As String, ByVal passwordtimbrado As String, ByVal userState As Object)
            ' Same one-time delegate caching as the other Async methods.
            If (Me.CancelarComprobanteRetencionesOperationCompleted Is Nothing) Then
                Me.CancelarComprobanteRetencionesOperationCompleted = AddressOf Me.OnCancelarComprobanteRetencionesOperationCompleted
            End If
            Me.InvokeAsync("CancelarComprobanteRetenciones", New Object() {xmlCancelacion, usuariotimbrado, passwordtimbrado}, Me.CancelarComprobanteRetencionesOperationCompleted, userState)
        End Sub
        
        Private Sub OnCancelarComprobanteRetencionesOperationCompleted(ByVal arg As Object)
            ' Skips the work when no handler is subscribed to
            ' CancelarComprobanteRetencionesCompleted.
            If (Not (Me.CancelarComprobanteRetencionesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CancelarComprobanteRetencionesCompleted(Me, New CancelarComprobanteRetencionesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/EnviarCancelacionPFX", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EnviarCancelacionPFX(ByVal usuario As String, ByVal password As String, ByVal uuids() As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal pfx() As Byte, ByVal passwordPfx As String, ByVal rfc As String) As System.Xml.XmlNode
            ' Six values are sent in this order; the uuids array becomes a repeated element, and
            ' the certificate bytes are serialized as base64 text because of the XmlElement
            ' attribute on pfx.
            Dim results() As Object = Me.Invoke("EnviarCancelacionPFX", New Object() {usuario, password, uuids, pfx, passwordPfx, rfc})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub EnviarCancelacionPFXAsync(ByVal usuario As String, ByVal password As String, ByVal uuids() As String, ByVal pfx() As Byte, ByVal passwordPfx As String, ByVal rfc As String)
            ' Forwards every argument unchanged, with Nothing as user state.
            Me.EnviarCancelacionPFXAsync(usuario, password, uuids, pfx, passwordPfx, rfc, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EnviarCancelacionPFXAsync(ByVal usuario As String, ByVal password As String, ByVal uuids() As String, ByVal pfx() As Byte, ByVal passwordPfx As String, ByVal rfc As String, ByVal userState As Object)
            If (Me.EnviarCancelacionPFXOperationCompleted Is Nothing) Then
                Me.EnviarCancelacionPFXOperationCompleted = AddressOf Me.OnEnviarCancelacionPFXOperationCompleted
            End If
            ' The argument array must keep the same order as the blocking call, because the
            ' serializer maps values by position.
            Me.InvokeAsync("EnviarCancelacionPFX", New Object() {usuario, password, uuids, pfx, passwordPfx, rfc}, Me.EnviarCancelacionPFXOperationCompleted, userState)
        End Sub
        
        Private Sub OnEnviarCancelacionPFXOperationCompleted(ByVal arg As Object)
            ' Without subscribers the completed result is dropped.
            If (Not (Me.EnviarCancelacionPFXCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EnviarCancelacionPFXCompleted(Me, New EnviarCancelacionPFXCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://facturadorelectronico.com/timbrado/obtenerTimbrado", RequestNamespace:="http://facturadorelectronico.com/timbrado/", ResponseNamespace:="http://facturadorelectronico.com/timbrado/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtenerTimbrado(ByVal CFDIcliente As String, ByVal Usuario As String, ByVal password As String) As System.Xml.XmlNode
            ' Sends the document string with the account name and password and returns the
            ' service's XML reply as a node.
            Dim results() As Object = Me.Invoke("obtenerTimbrado", New Object() {CFDIcliente, Usuario, password})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtenerTimbradoAsync(ByVal CFDIcliente As String, ByVal Usuario As String, ByVal password As String)
            ' Forwards with Nothing as user state.
            Me.obtenerTimbradoAsync(CFDIcliente, Usuario, password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obtenerTimbradoAsync(ByVal CFDIcliente As String, ByVal Usuario As String, ByVal password As String, ByVal userState As Object)
            If (Me.obtenerTimbradoOperationCompleted Is Nothing) Then
                Me.obtenerTimbradoOperationCompleted = AddressOf Me.OnobtenerTimbradoOperationCompleted
            End If
            ' The user state given here comes back in UserState of obtenerTimbradoCompleted, which
            ' lets a caller tell concurrent calls apart.
            Me.InvokeAsync("obtenerTimbrado", New Object() {CFDIcliente, Usuario, password}, Me.obtenerTimbradoOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtenerTimbradoOperationCompleted(ByVal arg As Object)
            ' Raises obtenerTimbradoCompleted only when a handler is attached.
            If (Not (Me.obtenerTimbradoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerTimbradoCompleted(Me, New obtenerTimbradoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending async call started with this user state; its Completed event
            ' then reports Cancelled, and reading Result throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or the String.Empty instance counts as not local without parsing.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw a UriFormatException,
            ' which reaches whoever set Url.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' A URL without an explicit port gets the scheme's default, so plain http resolves to
            ' port 80 and fails the first test.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class cancelarComprobanteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results from the completed call; only element 0 is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only the proxy's completion callbacks in this assembly create these
        ''' arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                ' Rethrows the call's error, or reports cancellation, before any cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CancelarComprobanteRetencionesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same construction and Result contract as cancelarComprobanteCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                ' A failed or cancelled call throws here instead of returning a node.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EnviarCancelacionPFXCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same construction and Result contract as the classes above.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                ' A failed or cancelled call throws here instead of returning a node.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class obtenerTimbradoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same construction and Result contract as the classes above.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 holding Nothing yields Nothing, and a value of another type fails the
                ' cast.
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class
    
End Namespace
