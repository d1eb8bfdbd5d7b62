' A SOAP-over-HTTP client for a remote web service with seven operations, plus typed
' event-argument classes that unwrap each operation's single return value. Each operation comes as
' a blocking call and an event-based asynchronous pair. Blocking methods pass their arguments, in
' order, as an object array to Invoke and cast element 0 of the reply. Async overloads lazily
' create one callback per operation and hand it to InvokeAsync with the caller's userState; the
' callback wraps the completion data in the matching args class and raises the event. The endpoint
' comes from application settings, and the Url and UseDefaultCredentials properties share a flag
' so credentials switched on for a localhost endpoint are switched off again on a move elsewhere.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsClientes
    
    ''' <summary>
    ''' Carries the outcome of an asynchronous DameLastCliente call to event handlers; the string
    ''' reply sits in element 0 of the results array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DameLastClienteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply values in the order the service returned them; only element 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly builds it; exception, cancelled and userState go
        ''' to the base class, which exposes them as Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws before touching results when the call failed or was cancelled: a
                ' TargetInvocationException wrapping Error, or an InvalidOperationException on
                ' cancel. So element 0 is only read after a successful call.
                Me.RaiseExceptionIfNecessary
                ' A Nothing reply comes back as Nothing rather than failing the cast.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as the class above, for an ExisteCliente call whose reply is a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExisteClienteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading this on a failed or cancelled call rethrows instead of returning False, so
        ''' handlers should check Error and Cancelled first.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace

Namespace wsCxC
    
    ''' <summary>
    ''' Proxy for the wsCxCSoap binding; every public operation below maps, through its
    ''' SoapDocumentMethod attribute, to one SOAP action using literal, wrapped messages.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsCxCSoap", [Namespace]:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class wsCxC
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One SendOrPostCallback per operation, created on that operation's first async call and
        ''' reused for every later call of it.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegistraMovsCxCOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegistraMovsOficinaCxCOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DescargaMovsCxCOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaldaDetallesCxCOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DameSaldoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EjecutaSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has set UseDefaultCredentials through this class's property, or
        ''' from construction when the endpoint is not local; the Url setter reads it to decide
        ''' whether it may switch default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below, while the credentials flag
            ' is still False.
            Me.Url = My.MySettings.Default.clsSyncRenreRo_wsCxC_wsCxC
            ' Local here means host localhost on a port of 1024 or above; see
            ' IsLocalFileSystemWebService.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed setter, which also sets the explicit flag to
                ' True.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the flag is True, so later Url changes never alter
                ' UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing endpoint can undo credentials that were switched
        ''' on only because the old endpoint was local.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: built with host localhost, port 8080 (credentials on, flag False), then
                ' set to a remote host: all three tests hold and credentials go off. Moving from
                ' one local URL to another, or after an explicit credentials set, changes nothing.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned last because the test above must see the old URL.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so any outside assignment is recorded as an explicit choice
        ''' the Url setter will respect.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The flag is set even when the value is unchanged; from then on a Url change
                ' never touches credentials.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised from OnHelloWorldOperationCompleted, which InvokeAsync posts through the
        ''' synchronization context captured at call time, so handlers run on the caller's context,
        ''' for example a UI thread.
        ''' </summary>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        Public Event RegistraMovsCxCCompleted As RegistraMovsCxCCompletedEventHandler
        
        Public Event RegistraMovsOficinaCxCCompleted As RegistraMovsOficinaCxCCompletedEventHandler
        
        Public Event DescargaMovsCxCCompleted As DescargaMovsCxCCompletedEventHandler
        
        Public Event SaldaDetallesCxCCompleted As SaldaDetallesCxCCompletedEventHandler
        
        Public Event DameSaldoCompleted As DameSaldoCompletedEventHandler
        
        Public Event EjecutaSQLCompleted As EjecutaSQLCompletedEventHandler
        
        ''' <summary>
        ''' The SOAP action and the request and response namespaces here must match the service's
        ''' description or the server will reject the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HelloWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' New Object(-1) {} is an empty argument array, as the operation takes no parameters.
            ' Invoke blocks until the reply arrives and throws on a SOAP fault or a transport
            ' error.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            ' The reply's single return value is element 0.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so the completed event cannot tell such calls apart and
        ''' CancelAsync cannot single one out.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync()
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' The delegate is built once and kept, so repeated calls do not allocate a new
            ' callback each time.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' Returns at once; the reply arrives later through the callback, with userState passed
            ' back unchanged.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' arg is the InvokeCompletedEventArgs the base class built when the call finished.
        ''' </summary>
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' HelloWorldCompletedEvent is the hidden backing field Visual Basic creates for the
            ' event; when no handler is attached the result is dropped without building args.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged; reading Result
                ' on a failed call rethrows.
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends two strings, a whole DataSet and a Boolean, and receives a DataSet back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegistraMovsCxC", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegistraMovsCxC(ByVal Empresa As String, ByVal Sucursal As String, ByVal ds As System.Data.DataSet, ByVal Oficina As Boolean) As System.Data.DataSet
            ' The array order must match the parameter order of the service operation; the DataSet
            ' is serialized into the SOAP body as XML.
            Dim results() As Object = Me.Invoke("RegistraMovsCxC", New Object() {Empresa, Sucursal, ds, Oficina})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub RegistraMovsCxCAsync(ByVal Empresa As String, ByVal Sucursal As String, ByVal ds As System.Data.DataSet, ByVal Oficina As Boolean)
            Me.RegistraMovsCxCAsync(Empresa, Sucursal, ds, Oficina, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-callback pattern as HelloWorldAsync; the four arguments are packed in the same
        ''' order as the blocking call.
        ''' </summary>
        Public Overloads Sub RegistraMovsCxCAsync(ByVal Empresa As String, ByVal Sucursal As String, ByVal ds As System.Data.DataSet, ByVal Oficina As Boolean, ByVal userState As Object)
            If (Me.RegistraMovsCxCOperationCompleted Is Nothing) Then
                Me.RegistraMovsCxCOperationCompleted = AddressOf Me.OnRegistraMovsCxCOperationCompleted
            End If
            Me.InvokeAsync("RegistraMovsCxC", New Object() {Empresa, Sucursal, ds, Oficina}, Me.RegistraMovsCxCOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for RegistraMovsCxC, with the same handler check as the HelloWorld
        ''' callback.
        ''' </summary>
        Private Sub OnRegistraMovsCxCOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegistraMovsCxCCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegistraMovsCxCCompleted(Me, New RegistraMovsCxCCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Single DataSet in, DataSet out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegistraMovsOficinaCxC", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegistraMovsOficinaCxC(ByVal ds As System.Data.DataSet) As System.Data.DataSet
            ' The DataSet is the only argument, so it sits alone in element 0.
            Dim results() As Object = Me.Invoke("RegistraMovsOficinaCxC", New Object() {ds})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub RegistraMovsOficinaCxCAsync(ByVal ds As System.Data.DataSet)
            Me.RegistraMovsOficinaCxCAsync(ds, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy callback setup followed by a non-blocking call, as in the other async overloads.
        ''' </summary>
        Public Overloads Sub RegistraMovsOficinaCxCAsync(ByVal ds As System.Data.DataSet, ByVal userState As Object)
            If (Me.RegistraMovsOficinaCxCOperationCompleted Is Nothing) Then
                Me.RegistraMovsOficinaCxCOperationCompleted = AddressOf Me.OnRegistraMovsOficinaCxCOperationCompleted
            End If
            Me.InvokeAsync("RegistraMovsOficinaCxC", New Object() {ds}, Me.RegistraMovsOficinaCxCOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completion data in RegistraMovsOficinaCxCCompletedEventArgs only when a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnRegistraMovsOficinaCxCOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegistraMovsOficinaCxCCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegistraMovsOficinaCxCCompleted(Me, New RegistraMovsOficinaCxCCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a branch code, an Integer count and two Boolean switches and returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DescargaMovsCxC", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DescargaMovsCxC(ByVal Sucursal As String, ByVal Cuantos As Integer, ByVal Cabezas As Boolean, ByVal Partidas As Boolean) As System.Data.DataSet
            ' Cuantos and the two Booleans are boxed into the object array; their order must match
            ' the service operation.
            Dim results() As Object = Me.Invoke("DescargaMovsCxC", New Object() {Sucursal, Cuantos, Cabezas, Partidas})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub DescargaMovsCxCAsync(ByVal Sucursal As String, ByVal Cuantos As Integer, ByVal Cabezas As Boolean, ByVal Partidas As Boolean)
            Me.DescargaMovsCxCAsync(Sucursal, Cuantos, Cabezas, Partidas, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form with the same four arguments in the same order, plus userState.
        ''' </summary>
        Public Overloads Sub DescargaMovsCxCAsync(ByVal Sucursal As String, ByVal Cuantos As Integer, ByVal Cabezas As Boolean, ByVal Partidas As Boolean, ByVal userState As Object)
            If (Me.DescargaMovsCxCOperationCompleted Is Nothing) Then
                Me.DescargaMovsCxCOperationCompleted = AddressOf Me.OnDescargaMovsCxCOperationCompleted
            End If
            Me.InvokeAsync("DescargaMovsCxC", New Object() {Sucursal, Cuantos, Cabezas, Partidas}, Me.DescargaMovsCxCOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for DescargaMovsCxC; Result on the args is the returned DataSet.
        ''' </summary>
        Private Sub OnDescargaMovsCxCOperationCompleted(ByVal arg As Object)
            If (Not (Me.DescargaMovsCxCCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DescargaMovsCxCCompleted(Me, New DescargaMovsCxCCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a DataSet and gets back an Integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaldaDetallesCxC", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaldaDetallesCxC(ByVal ds As System.Data.DataSet) As Integer
            Dim results() As Object = Me.Invoke("SaldaDetallesCxC", New Object() {ds})
            ' CType unboxes element 0; under Visual Basic conversion rules a Nothing result
            ' becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub SaldaDetallesCxCAsync(ByVal ds As System.Data.DataSet)
            Me.SaldaDetallesCxCAsync(ds, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern as the other async overloads; the Integer result is read later from
        ''' SaldaDetallesCxCCompletedEventArgs.Result.
        ''' </summary>
        Public Overloads Sub SaldaDetallesCxCAsync(ByVal ds As System.Data.DataSet, ByVal userState As Object)
            If (Me.SaldaDetallesCxCOperationCompleted Is Nothing) Then
                Me.SaldaDetallesCxCOperationCompleted = AddressOf Me.OnSaldaDetallesCxCOperationCompleted
            End If
            Me.InvokeAsync("SaldaDetallesCxC", New Object() {ds}, Me.SaldaDetallesCxCOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for SaldaDetallesCxC, skipped when no handler is attached.
        ''' </summary>
        Private Sub OnSaldaDetallesCxCOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaldaDetallesCxCCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaldaDetallesCxCCompleted(Me, New SaldaDetallesCxCCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one client string and receives a Double.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DameSaldo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DameSaldo(ByVal Cliente As String) As Double
            Dim results() As Object = Me.Invoke("DameSaldo", New Object() {Cliente})
            ' Unboxes element 0 as Double.
            Return CType(results(0),Double)
        End Function
        
        Public Overloads Sub DameSaldoAsync(ByVal Cliente As String)
            Me.DameSaldoAsync(Cliente, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form; the Double arrives through DameSaldoCompletedEventArgs.Result.
        ''' </summary>
        Public Overloads Sub DameSaldoAsync(ByVal Cliente As String, ByVal userState As Object)
            If (Me.DameSaldoOperationCompleted Is Nothing) Then
                Me.DameSaldoOperationCompleted = AddressOf Me.OnDameSaldoOperationCompleted
            End If
            Me.InvokeAsync("DameSaldo", New Object() {Cliente}, Me.DameSaldoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for DameSaldo, same handler check as the other callbacks.
        ''' </summary>
        Private Sub OnDameSaldoOperationCompleted(ByVal arg As Object)
            If (Not (Me.DameSaldoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DameSaldoCompleted(Me, New DameSaldoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the query text exactly as given and receives a Long.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EjecutaSQL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EjecutaSQL(ByVal Query As String) As Long
            Dim results() As Object = Me.Invoke("EjecutaSQL", New Object() {Query})
            ' Unboxes element 0 as Long.
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub EjecutaSQLAsync(ByVal Query As String)
            Me.EjecutaSQLAsync(Query, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of EjecutaSQL; the Long arrives through EjecutaSQLCompletedEventArgs.Result.
        ''' </summary>
        Public Overloads Sub EjecutaSQLAsync(ByVal Query As String, ByVal userState As Object)
            If (Me.EjecutaSQLOperationCompleted Is Nothing) Then
                Me.EjecutaSQLOperationCompleted = AddressOf Me.OnEjecutaSQLOperationCompleted
            End If
            Me.InvokeAsync("EjecutaSQL", New Object() {Query}, Me.EjecutaSQLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for EjecutaSQL, same pattern as the other callbacks.
        ''' </summary>
        Private Sub OnEjecutaSQLOperationCompleted(ByVal arg As Object)
            If (Not (Me.EjecutaSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EjecutaSQLCompleted(Me, New EjecutaSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending asynchronous call that was started with this same userState object;
        ''' calls started with Nothing share that key.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an endpoint counts as local, which controls the credential defaults in
        ''' the constructor and the Url setter.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL returns False before the Uri constructor, which would throw on it.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw UriFormatException,
            ' which reaches the caller of the constructor or of the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Examples: host localhost on port 8080, or LOCALHOST on port 1024, gives True
            ' (case-insensitive, 1024 inclusive); localhost on default port 80 gives False, and so
            ' does a numeric loopback address, since only the host name is compared.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Event data for HelloWorldCompleted; Result is the string the service returned.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HelloWorldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Called only from OnHelloWorldOperationCompleted with the results array the base class
        ''' received.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws if the call failed or was cancelled; otherwise returns element 0 as a string.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for RegistraMovsCxCCompleted, exposing the returned DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegistraMovsCxCCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Rethrows on failure or cancel before the cast, as in every args class here.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for RegistraMovsOficinaCxCCompleted, exposing the returned DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegistraMovsOficinaCxCCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Same guard-then-cast pattern; the DataSet comes straight from element 0.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for DescargaMovsCxCCompleted, exposing the returned DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DescargaMovsCxCCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Same guard-then-cast pattern; a Nothing reply returns Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for SaldaDetallesCxCCompleted, exposing the Integer reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaldaDetallesCxCCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Rethrows on failure or cancel; otherwise unboxes element 0 as Integer.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for DameSaldoCompleted, exposing the Double reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DameSaldoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Rethrows on failure or cancel; otherwise unboxes element 0 as Double.
        ''' </summary>
        Public ReadOnly Property Result() As Double
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Double)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for EjecutaSQLCompleted, exposing the Long reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EjecutaSQLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Rethrows on failure or cancel; otherwise unboxes element 0 as Long.
        ''' </summary>
        Public ReadOnly Property Result() As Long
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
    
End Namespace
