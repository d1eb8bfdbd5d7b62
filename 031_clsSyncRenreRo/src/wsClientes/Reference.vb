' Exposes five SOAP operations of one service as typed methods: RecibeClientes trades a DataSet
' for a DataSet, DescargaClientes and DameLastCliente return strings, EliminaClientesActualizados
' returns an Integer, and ExisteCliente returns a Boolean. Each operation has a blocking call plus
' two Async overloads. Those overloads share one lazily created callback field per operation and
' raise a matching Completed event whose argument type unpacks the result. The constructor reads
' the endpoint from application settings, and the shadowed Url and UseDefaultCredentials
' properties keep default credentials on only while the endpoint is a localhost port of 1024 or
' above, unless a caller assigned them.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsClientes
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsClientesSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class wsClientes
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One callback field per operation, so completions of different operations never share a
        ''' handler. Each field is filled on first use by its Async overload and kept for later
        ''' calls.
        ''' </summary>
        Private RecibeClientesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DescargaClientesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EliminaClientesActualizadosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DameLastClienteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExisteClienteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were enabled by the constructor for a local
        ''' endpoint. An explicit assignment, or a remote starting URL, makes it True for the rest
        ''' of the object's life, since nothing else resets it.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The setting value passes through the shadowed Url setter before the credentials
            ' decision below.
            Me.Url = Global.clsSyncRenreRo.My.MySettings.Default.clsSyncRenreRo_wsClientes_wsClientes
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment flips the flag to True through the shadowed setter, so the
                ' following line has to reset it afterwards.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting URL means later Url changes leave credentials alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Evaluated before MyBase.Url changes, because it needs both the old and the new
                ' endpoint. With old localhost:8080, flag False and a remote new host, default
                ' credentials are cleared; localhost:8080 to localhost:9090 keeps them, since both
                ' are local.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Bypasses the shadowed property so the automatic state, and the flag, stay as
                    ' they were.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Marks the choice as explicit even when the value equals the current one.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each event fires once per completed Async call of its operation, on the path set up by
        ''' the matching On...OperationCompleted method.
        ''' </summary>
        Public Event RecibeClientesCompleted As RecibeClientesCompletedEventHandler
        
        Public Event DescargaClientesCompleted As DescargaClientesCompletedEventHandler
        
        Public Event EliminaClientesActualizadosCompleted As EliminaClientesActualizadosCompletedEventHandler
        
        Public Event DameLastClienteCompleted As DameLastClienteCompletedEventHandler
        
        Public Event ExisteClienteCompleted As ExisteClienteCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RecibeClientes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RecibeClientes(ByVal Sucursal As String, ByVal ds As DataSet) As DataSet
            ' The DataSet is serialized into the request after Sucursal. The returned DataSet is
            ' deserialized from the response, so it is a separate object from the one passed in.
            Dim results() As Object = Me.Invoke("RecibeClientes", New Object() {Sucursal, ds})
            ' An empty response element yields Nothing here rather than an error.
            Return CType(results(0),DataSet)
        End Function
        
        Public Overloads Sub RecibeClientesAsync(ByVal Sucursal As String, ByVal ds As DataSet)
            Me.RecibeClientesAsync(Sucursal, ds, Nothing)
        End Sub
        
        Public Overloads Sub RecibeClientesAsync(ByVal Sucursal As String, ByVal ds As DataSet, ByVal userState As Object)
            If (Me.RecibeClientesOperationCompleted Is Nothing) Then
                Me.RecibeClientesOperationCompleted = AddressOf Me.OnRecibeClientesOperationCompleted
            End If
            ' The arguments are packed in the same order as the blocking call; userState travels
            ' with the call and comes back in the event arguments.
            Me.InvokeAsync("RecibeClientes", New Object() {Sucursal, ds}, Me.RecibeClientesOperationCompleted, userState)
        End Sub
        
        Private Sub OnRecibeClientesOperationCompleted(ByVal arg As Object)
            ' RecibeClientesCompletedEvent is the event's backing delegate; without subscribers
            ' the outcome, including any error, is silently dropped.
            If (Not (Me.RecibeClientesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RecibeClientesCompleted(Me, New RecibeClientesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DescargaClientes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DescargaClientes(ByVal Sucursal As String, ByVal RFC As String) As String
            ' Sucursal and RFC are sent as two separate request elements in this order; swapping
            ' them would send each value under the other's name.
            Dim results() As Object = Me.Invoke("DescargaClientes", New Object() {Sucursal, RFC})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DescargaClientesAsync(ByVal Sucursal As String, ByVal RFC As String)
            Me.DescargaClientesAsync(Sucursal, RFC, Nothing)
        End Sub
        
        Public Overloads Sub DescargaClientesAsync(ByVal Sucursal As String, ByVal RFC As String, ByVal userState As Object)
            If (Me.DescargaClientesOperationCompleted Is Nothing) Then
                Me.DescargaClientesOperationCompleted = AddressOf Me.OnDescargaClientesOperationCompleted
            End If
            Me.InvokeAsync("DescargaClientes", New Object() {Sucursal, RFC}, Me.DescargaClientesOperationCompleted, userState)
        End Sub
        
        Private Sub OnDescargaClientesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DescargaClientesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DescargaClientesCompleted(Me, New DescargaClientesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EliminaClientesActualizados", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EliminaClientesActualizados(ByVal Sucursal As String) As Integer
            ' A single-element argument array: only Sucursal goes into the request.
            Dim results() As Object = Me.Invoke("EliminaClientesActualizados", New Object() {Sucursal})
            ' A missing value converts to 0 through CType, so 0 does not by itself prove the
            ' service returned a number.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub EliminaClientesActualizadosAsync(ByVal Sucursal As String)
            Me.EliminaClientesActualizadosAsync(Sucursal, Nothing)
        End Sub
        
        Public Overloads Sub EliminaClientesActualizadosAsync(ByVal Sucursal As String, ByVal userState As Object)
            If (Me.EliminaClientesActualizadosOperationCompleted Is Nothing) Then
                Me.EliminaClientesActualizadosOperationCompleted = AddressOf Me.OnEliminaClientesActualizadosOperationCompleted
            End If
            Me.InvokeAsync("EliminaClientesActualizados", New Object() {Sucursal}, Me.EliminaClientesActualizadosOperationCompleted, userState)
        End Sub
        
        Private Sub OnEliminaClientesActualizadosOperationCompleted(ByVal arg As Object)
            If (Not (Me.EliminaClientesActualizadosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EliminaClientesActualizadosCompleted(Me, New EliminaClientesActualizadosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DameLastCliente", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DameLastCliente() As String
            ' New Object(-1) {} is an empty array with upper bound -1, so the request element
            ' carries no parameters.
            Dim results() As Object = Me.Invoke("DameLastCliente", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DameLastClienteAsync()
            Me.DameLastClienteAsync(Nothing)
        End Sub
        
        Public Overloads Sub DameLastClienteAsync(ByVal userState As Object)
            If (Me.DameLastClienteOperationCompleted Is Nothing) Then
                Me.DameLastClienteOperationCompleted = AddressOf Me.OnDameLastClienteOperationCompleted
            End If
            ' Same empty argument array as the blocking call, with the shared callback and the
            ' caller's userState.
            Me.InvokeAsync("DameLastCliente", New Object(-1) {}, Me.DameLastClienteOperationCompleted, userState)
        End Sub
        
        Private Sub OnDameLastClienteOperationCompleted(ByVal arg As Object)
            If (Not (Me.DameLastClienteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DameLastClienteCompleted(Me, New DameLastClienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExisteCliente", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExisteCliente(ByVal Clave As String) As Boolean
            Dim results() As Object = Me.Invoke("ExisteCliente", New Object() {Clave})
            ' A missing value converts to False, which reads the same as a negative answer from
            ' the service.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub ExisteClienteAsync(ByVal Clave As String)
            Me.ExisteClienteAsync(Clave, Nothing)
        End Sub
        
        Public Overloads Sub ExisteClienteAsync(ByVal Clave As String, ByVal userState As Object)
            If (Me.ExisteClienteOperationCompleted Is Nothing) Then
                Me.ExisteClienteOperationCompleted = AddressOf Me.OnExisteClienteOperationCompleted
            End If
            Me.InvokeAsync("ExisteCliente", New Object() {Clave}, Me.ExisteClienteOperationCompleted, userState)
        End Sub
        
        Private Sub OnExisteClienteOperationCompleted(ByVal arg As Object)
            ' The cast holds because InvokeAsync hands its callback an InvokeCompletedEventArgs;
            ' its four parts are copied into the typed event arguments.
            If (Not (Me.ExisteClienteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExisteClienteCompleted(Me, New ExisteClienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class, which finds the pending call by the userState given to its
        ''' Async overload. Callers needing cancellation should therefore pass a distinct userState
        ''' per call.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Null or empty input counts as not local, which avoids constructing a Uri from it.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Throws for relative or malformed text, which also stops the Url setter before the
            ' new URL is stored.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Ports below 1024, including the implicit 80 or 443, make even a localhost URL count
            ' as remote here.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RecibeClientesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response values as delivered by InvokeAsync; only element 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As DataSet
            Get
                ' Rethrows the stored error, or signals cancellation, before any cast, so a failed
                ' call never yields a stale DataSet.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DescargaClientesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Same pattern as the other argument types, typed as String for DescargaClientes.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Throws when Error is set or Cancelled is True; otherwise element 0 is cast, and
                ' an empty response gives Nothing.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EliminaClientesActualizadosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as Integer for EliminaClientesActualizados; a missing response value reads as 0
        ''' after the conversion below.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                ' Failure or cancellation raises here instead of producing the 0 that a missing
                ' value would give.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
End Namespace
