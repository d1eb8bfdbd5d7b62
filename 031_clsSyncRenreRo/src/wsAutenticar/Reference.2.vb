' Declares the delegate that handlers of the Autenticar completion event must match: it takes the
' sender and an AutenticarCompletedEventArgs.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsAutenticar
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub AutenticarCompletedEventHandler(ByVal sender As Object, ByVal e As AutenticarCompletedEventArgs)
    
End Namespace
