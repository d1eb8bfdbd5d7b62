' Declares the delegate types for the completion events of seven asynchronous operations in the
' wsCxC namespace. Each delegate fixes a two-parameter shape, the sender and an argument object
' named after its operation. Any handler that subscribes must match that shape exactly.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsCxC
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub RegistraMovsOficinaCxCCompletedEventHandler(ByVal sender As Object, ByVal e As RegistraMovsOficinaCxCCompletedEventArgs)
    
    ''' <summary>
    ''' wsCxP declares a delegate with the same name, and the namespaces keep the two distinct, so
    ''' code that imports both namespaces must qualify this name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub DameSaldoCompletedEventHandler(ByVal sender As Object, ByVal e As DameSaldoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub DescargaMovsCxCCompletedEventHandler(ByVal sender As Object, ByVal e As DescargaMovsCxCCompletedEventArgs)
    
    ''' <summary>
    ''' A delegate with this name is also declared under wsCxP, so qualify it when both namespaces
    ''' are imported.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As HelloWorldCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub RegistraMovsCxCCompletedEventHandler(ByVal sender As Object, ByVal e As RegistraMovsCxCCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SaldaDetallesCxCCompletedEventHandler(ByVal sender As Object, ByVal e As SaldaDetallesCxCCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub EjecutaSQLCompletedEventHandler(ByVal sender As Object, ByVal e As EjecutaSQLCompletedEventArgs)
    
End Namespace
