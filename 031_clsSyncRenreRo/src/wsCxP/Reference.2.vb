' Declares the completion-event delegates for five asynchronous operations in the wsCxP namespace.
' Each delegate takes the sender and an argument object specific to its operation. A handler must
' match one of these signatures to be attached to the matching event.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsCxP
    
    ''' <summary>
    ''' wsCxC has a delegate with the same name, so the namespace decides which argument type e must
    ''' be.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub DameSaldoCompletedEventHandler(ByVal sender As Object, ByVal e As DameSaldoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub DescargaMovsCxPCompletedEventHandler(ByVal sender As Object, ByVal e As DescargaMovsCxPCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As HelloWorldCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub RegistraMovsCxPCompletedEventHandler(ByVal sender As Object, ByVal e As RegistraMovsCxPCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SaldaDetallesCxPCompletedEventHandler(ByVal sender As Object, ByVal e As SaldaDetallesCxPCompletedEventArgs)
    
End Namespace
