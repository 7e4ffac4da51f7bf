' Declares the completion-event delegate types for the TimbradoFEProduccion service client, one
' per asynchronous operation, each taking the sender and an args type named after that operation.
' The names keep the casing of the operations, so lower-case cancelarComprobante sits beside
' CancelarComprobanteRetenciones.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TimbradoFEProduccion
    
    ''' <summary>
    ''' These types belong to their own namespace, so they are distinct from the same-named
    ''' delegates in TimbradoPruebas40, and a handler typed for one namespace's args cannot serve
    ''' the other's event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub cancelarComprobanteCompletedEventHandler(ByVal sender As Object, ByVal e As cancelarComprobanteCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub CancelarComprobanteRetencionesCompletedEventHandler(ByVal sender As Object, ByVal e As CancelarComprobanteRetencionesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub EnviarCancelacionPFXCompletedEventHandler(ByVal sender As Object, ByVal e As EnviarCancelacionPFXCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub obtenerTimbradoCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerTimbradoCompletedEventArgs)
    
End Namespace
