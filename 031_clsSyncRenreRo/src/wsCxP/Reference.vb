' Wraps a remote SOAP web service as a client class, turning each of five remote operations into a
' blocking method and a matching event-based asynchronous pair, all sent as wrapped, literal
' document-style messages through the inherited Invoke and InvokeAsync. The endpoint address is
' read from application settings when the client is built, and the Url and UseDefaultCredentials
' properties are shadowed so that default Windows credentials are switched on only for a localhost
' endpoint on a port of 1024 or higher. They are switched off again if the address later moves
' elsewhere, unless the caller set them explicitly. Asynchronous results come back through
' per-operation completed-event argument classes that rethrow any failure before handing out the
' typed result.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsCxP
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsCxPSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class wsCxP
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these five callback fields is filled on the first asynchronous call to its
        ''' operation and reused afterwards; the base class invokes it on completion, and it
        ''' forwards to the matching private handler below.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegistraMovsCxPOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DescargaMovsCxPOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaldaDetallesCxPOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DameSaldoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has set UseDefaultCredentials through this class's property; while it
        ''' stays false, the Url setter may switch default credentials off when the endpoint leaves
        ''' localhost.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below rather than the base
            ' property, so the credential check also applies to the initial address.
            Me.Url = Global.clsSyncRenreRo.My.MySettings.Default.clsSyncRenreRo_wsCxP_wsCxP
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowed setter, which marks the flag true, so
                ' the next line must come after it to record that credentials were chosen
                ' automatically rather than by a caller.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can undo credentials that were only
        ''' turned on because the old endpoint was local.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when all three hold: the old address was
                ' local, nobody set credentials by hand, and the new address is not local. For
                ' example, after a constructor start on localhost:8080, setting a remote host on
                ' port 80 turns them off, while a move to localhost:9090 keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit-set flag is not raised by
                    ' this automatic change.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any caller assignment, true or false, marks the choice as explicit, which stops the Url
        ''' setter from overriding it later.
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
        ''' Each event fires on completion of the matching Async call, and only if a handler is
        ''' attached when the call finishes.
        ''' </summary>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        Public Event RegistraMovsCxPCompleted As RegistraMovsCxPCompletedEventHandler
        
        Public Event DescargaMovsCxPCompleted As DescargaMovsCxPCompletedEventHandler
        
        Public Event SaldaDetallesCxPCompleted As SaldaDetallesCxPCompletedEventHandler
        
        Public Event DameSaldoCompleted As DameSaldoCompletedEventHandler
        
        ''' <summary>
        ''' The SOAP action and namespaces in this attribute are what Invoke reads to build the
        ''' request, so the string passed to Invoke must match this method's name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HelloWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' Invoke blocks until the response arrives and raises any SOAP or transport failure as
            ' an exception. New Object(-1) {} is a zero-length argument array, since the operation
            ' takes no parameters.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            ' Element 0 of the returned array holds the operation's return value.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub HelloWorldAsync()
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState value comes back unchanged in the completed event and is the key that
        ''' CancelAsync uses to find this call.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' Creating the delegate only once avoids allocating a new callback on every
            ' asynchronous call.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called by the base class when an asynchronous HelloWorld call finishes; it repackages
        ''' the generic completion data into the typed event arguments.
        ''' </summary>
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' HelloWorldCompletedEvent is the implicit backing field of the event; when no handler
            ' is attached, the result is dropped without ever being read.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegistraMovsCxP", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegistraMovsCxP(ByVal Empresa As String, ByVal Sucursal As String, ByVal ds As System.Data.DataSet, ByVal Oficina As Boolean) As System.Data.DataSet
            ' The arguments must stay in the same order as the method's parameters, because the
            ' array is serialized positionally against them. The DataSet travels inside the SOAP
            ' message.
            Dim results() As Object = Me.Invoke("RegistraMovsCxP", New Object() {Empresa, Sucursal, ds, Oficina})
            ' The DataSet returned by the service is a separate object deserialized from the
            ' response, not the one passed in as ds.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub RegistraMovsCxPAsync(ByVal Empresa As String, ByVal Sucursal As String, ByVal ds As System.Data.DataSet, ByVal Oficina As Boolean)
            Me.RegistraMovsCxPAsync(Empresa, Sucursal, ds, Oficina, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern as HelloWorldAsync: the callback is cached once, the four arguments are
        ''' packed in parameter order, and userState is carried through to the completed event.
        ''' </summary>
        Public Overloads Sub RegistraMovsCxPAsync(ByVal Empresa As String, ByVal Sucursal As String, ByVal ds As System.Data.DataSet, ByVal Oficina As Boolean, ByVal userState As Object)
            If (Me.RegistraMovsCxPOperationCompleted Is Nothing) Then
                Me.RegistraMovsCxPOperationCompleted = AddressOf Me.OnRegistraMovsCxPOperationCompleted
            End If
            Me.InvokeAsync("RegistraMovsCxP", New Object() {Empresa, Sucursal, ds, Oficina}, Me.RegistraMovsCxPOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises RegistraMovsCxPCompleted only when a handler is attached; Error and Cancelled are
        ''' passed through untouched so the event arguments can decide whether Result may be read.
        ''' </summary>
        Private Sub OnRegistraMovsCxPOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegistraMovsCxPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegistraMovsCxPCompleted(Me, New RegistraMovsCxPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DescargaMovsCxP", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DescargaMovsCxP(ByVal Sucursal As String) As System.Data.DataSet
            ' Sends the single Sucursal string and waits for a DataSet in reply.
            Dim results() As Object = Me.Invoke("DescargaMovsCxP", New Object() {Sucursal})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub DescargaMovsCxPAsync(ByVal Sucursal As String)
            Me.DescargaMovsCxPAsync(Sucursal, Nothing)
        End Sub
        
        Public Overloads Sub DescargaMovsCxPAsync(ByVal Sucursal As String, ByVal userState As Object)
            If (Me.DescargaMovsCxPOperationCompleted Is Nothing) Then
                Me.DescargaMovsCxPOperationCompleted = AddressOf Me.OnDescargaMovsCxPOperationCompleted
            End If
            Me.InvokeAsync("DescargaMovsCxP", New Object() {Sucursal}, Me.DescargaMovsCxPOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completion of DescargaMovsCxPAsync to its event, following the same
        ''' null-handler check as the other handlers.
        ''' </summary>
        Private Sub OnDescargaMovsCxPOperationCompleted(ByVal arg As Object)
            If (Not (Me.DescargaMovsCxPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DescargaMovsCxPCompleted(Me, New DescargaMovsCxPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaldaDetallesCxP", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaldaDetallesCxP(ByVal ds As System.Data.DataSet) As Integer
            Dim results() As Object = Me.Invoke("SaldaDetallesCxP", New Object() {ds})
            ' With Option Strict Off, CType converts the returned object to Integer; a missing
            ' value would convert to 0.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub SaldaDetallesCxPAsync(ByVal ds As System.Data.DataSet)
            Me.SaldaDetallesCxPAsync(ds, Nothing)
        End Sub
        
        Public Overloads Sub SaldaDetallesCxPAsync(ByVal ds As System.Data.DataSet, ByVal userState As Object)
            If (Me.SaldaDetallesCxPOperationCompleted Is Nothing) Then
                Me.SaldaDetallesCxPOperationCompleted = AddressOf Me.OnSaldaDetallesCxPOperationCompleted
            End If
            Me.InvokeAsync("SaldaDetallesCxP", New Object() {ds}, Me.SaldaDetallesCxPOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaldaDetallesCxPOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaldaDetallesCxPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaldaDetallesCxPCompleted(Me, New SaldaDetallesCxPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DameSaldo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DameSaldo(ByVal Proveedor As String) As Double
            Dim results() As Object = Me.Invoke("DameSaldo", New Object() {Proveedor})
            ' The numeric result is converted from the first response element to Double.
            Return CType(results(0),Double)
        End Function
        
        Public Overloads Sub DameSaldoAsync(ByVal Proveedor As String)
            Me.DameSaldoAsync(Proveedor, Nothing)
        End Sub
        
        ''' <summary>
        ''' As with the other operations, userState is the value to give CancelAsync if this pending
        ''' DameSaldo call must be abandoned.
        ''' </summary>
        Public Overloads Sub DameSaldoAsync(ByVal Proveedor As String, ByVal userState As Object)
            If (Me.DameSaldoOperationCompleted Is Nothing) Then
                Me.DameSaldoOperationCompleted = AddressOf Me.OnDameSaldoOperationCompleted
            End If
            Me.InvokeAsync("DameSaldo", New Object() {Proveedor}, Me.DameSaldoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Last of the five completion handlers; the shape is identical, only the event and
        ''' argument types differ.
        ''' </summary>
        Private Sub OnDameSaldoOperationCompleted(ByVal arg As Object)
            If (Not (Me.DameSaldoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DameSaldoCompleted(Me, New DameSaldoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes straight to the base class, which stops the pending asynchronous call registered
        ''' with this userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an address counts as local: host "localhost" in any letter case on a
        ''' port of 1024 or above. For example, localhost:8080 returns true, while localhost:80 and
        ''' a remote host on 8080 both return false.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing, or the String.Empty instance itself, returns false before any parsing is
            ' tried.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws for text that is not an absolute URI, so a malformed address in
            ' settings or in a Url assignment surfaces here as an exception.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' When a URI has no explicit port, Port reports the scheme's default (80 for http, 443
            ' for https), and both fall below the 1024 threshold.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class HelloWorldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw response values from InvokeCompletedEventArgs; element 0 is the
        ''' operation's return value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only the client class in this assembly creates these arguments, always from
        ''' one completed call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws if the call failed or was cancelled, so Result
                ' is readable only after a successful completion; check Error or Cancelled first
                ' to avoid the exception.
                Me.RaiseExceptionIfNecessary
                ' The string reply is taken from the first response slot.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class RegistraMovsCxPCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Same guard as the other Result properties: it rethrows failure or cancellation and
        ''' otherwise returns the DataSet from slot 0.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class DescargaMovsCxPCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns the DataSet sent back by DescargaMovsCxP, after the same failure and
        ''' cancellation check.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class SaldaDetallesCxPCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Integer result of SaldaDetallesCxP; reading it after a failed or cancelled call throws
        ''' rather than returning 0.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class DameSaldoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Double result of DameSaldo, guarded the same way as the other Result properties.
        ''' </summary>
        Public ReadOnly Property Result() As Double
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Double)
            End Get
        End Property
    End Class
End Namespace
