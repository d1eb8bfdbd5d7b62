' Declares the delegate types for the completion events of five asynchronous operations in the
' wsClientes namespace. Each delegate takes the sender and an argument object named after its
' operation. A handler must match that signature to subscribe to the event.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsClientes
    
    ''' <summary>
    ''' The e parameter is a DameLastClienteCompletedEventArgs, so a handler reads this operation's
    ''' outcome through that type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub DameLastClienteCompletedEventHandler(ByVal sender As Object, ByVal e As DameLastClienteCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub RecibeClientesCompletedEventHandler(ByVal sender As Object, ByVal e As RecibeClientesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub DescargaClientesCompletedEventHandler(ByVal sender As Object, ByVal e As DescargaClientesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub EliminaClientesActualizadosCompletedEventHandler(ByVal sender As Object, ByVal e As EliminaClientesActualizadosCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub ExisteClienteCompletedEventHandler(ByVal sender As Object, ByVal e As ExisteClienteCompletedEventArgs)
    
End Namespace
