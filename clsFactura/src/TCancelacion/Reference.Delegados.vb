' Declares the event-handler delegate types for the asynchronous completion events of the
' TCancelacion service client, one per operation. Each delegate takes the object that raised the
' event and an args object whose type is named after the same operation. Nothing here runs; these
' types only fix the signatures that subscribers must match.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TCancelacion
    
    ''' <summary>
    ''' Sender is typed as Object, so a handler must cast it back to the client type before calling
    ''' further operations on it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub CancelarComprobanteCompletedEventHandler(ByVal sender As Object, ByVal e As CancelarComprobanteCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ConsultaCancelacionPendientesCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaCancelacionPendientesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ConsultaComprobanteCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaComprobanteCompletedEventArgs)
    
    ''' <summary>
    ''' ConsultaComprobanteRelacionados2 and ConsultaComprobanteRelacionados are separate delegates
    ''' with separate args types, so a handler written for one cannot be attached to the other's
    ''' event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ConsultaComprobanteRelacionados2CompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaComprobanteRelacionados2CompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ConsultaComprobanteRelacionadosCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaComprobanteRelacionadosCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub EnviarSolicitudDeCancelacionCompletedEventHandler(ByVal sender As Object, ByVal e As EnviarSolicitudDeCancelacionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SolicitudAceptacionRechazoCompletedEventHandler(ByVal sender As Object, ByVal e As SolicitudAceptacionRechazoCompletedEventArgs)
    
End Namespace
