' Holds event-argument classes for two asynchronous calls, plus completion delegates for eight
' operations. LLeerSQL returns a DataSet and EEjecutaSQL returns a Long. Each argument class keeps
' the array that the finished call returned. Reading Result first rethrows any recorded failure or
' cancellation, then casts element zero to the return type. Handlers receive these objects through
' the matching delegates.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsInventario
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class LLeerSQLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the values returned by the finished call, and Result reads only element zero.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend limits construction to this assembly. AsyncCompletedEventArgs stores exception,
        ''' cancelled and userState and exposes them as Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws when the call failed or was cancelled, so a handler should test e.Error
                ' or e.Cancelled before touching Result.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element gives a Nothing DataSet, not an empty one.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class EEjecutaSQLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Long
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to Long maps a Nothing element to 0.
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Each delegate below is the shape a handler must have to subscribe to the matching
    ''' operation's completion event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0")>  _
    Public Delegate Sub ActualizaExistenciasCompletedEventHandler(ByVal sender As Object, ByVal e As ActualizaExistenciasCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0")>  _
    Public Delegate Sub DescargaInventarioCompletedEventHandler(ByVal sender As Object, ByVal e As DescargaInventarioCompletedEventArgs)
    
    ''' <summary>
    ''' Pairs with EEjecutaSQLCompletedEventArgs above, whose Result gives the Long or rethrows the
    ''' call's failure.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0")>  _
    Public Delegate Sub EEjecutaSQLCompletedEventHandler(ByVal sender As Object, ByVal e As EEjecutaSQLCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0")>  _
    Public Delegate Sub EliminaInventarioActualizadoCompletedEventHandler(ByVal sender As Object, ByVal e As EliminaInventarioActualizadoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0")>  _
    Public Delegate Sub InventarioPruebasCompletedEventHandler(ByVal sender As Object, ByVal e As InventarioPruebasCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0")>  _
    Public Delegate Sub LLeerSQLCompletedEventHandler(ByVal sender As Object, ByVal e As LLeerSQLCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0")>  _
    Public Delegate Sub RecibeInventarioCompletedEventHandler(ByVal sender As Object, ByVal e As RecibeInventarioCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0")>  _
    Public Delegate Sub RegresaExistenciasCompletedEventHandler(ByVal sender As Object, ByVal e As RegresaExistenciasCompletedEventArgs)
    
End Namespace
