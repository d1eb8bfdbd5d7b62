' Wraps four SOAP operations so that each can be called blocking, with its value returned
' directly, or asynchronously, with the outcome delivered through an event. An asynchronous call
' creates its callback on first use and passes it with the arguments to the base InvokeAsync. When
' the call ends, the callback wraps the outcome in typed event arguments and raises the matching
' event, and reading Result there rethrows any failure before casting. The endpoint comes from
' application settings. Shadowed Url and UseDefaultCredentials properties turn default credentials
' on for a localhost URL and off again when the URL moves away, unless the caller chose them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsProveedores
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsProveedoresSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class wsProveedores
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Callback for RecibeProveedoresAsync. It stays Nothing until the first asynchronous call
        ''' creates it, and every later call reuses the same delegate.
        ''' </summary>
        Private RecibeProveedoresOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Created on first use by DescargaProveedoresAsync, like the field above.
        ''' </summary>
        Private DescargaProveedoresOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Created on first use by EliminaProveedoresActualizadosAsync.
        ''' </summary>
        Private EliminaProveedoresActualizadosOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Created on first use by ExisteProveedorAsync.
        ''' </summary>
        Private ExisteProveedorOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Becomes True once the caller sets UseDefaultCredentials, or once the constructor sees a
        ''' non-local URL. While it is False, the Url setter may switch default credentials off
        ''' again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigns through the shadowed Url setter below, reading the endpoint from the
            ' application setting with this name.
            Me.Url = Global.clsSyncRenreRo.My.MySettings.Default.clsSyncRenreRo_wsProveedores_wsProveedores
            ' A URL counts as local only for host localhost on port 1024 or above. For example,
            ' localhost on port 8080 matches, but localhost on port 80 does not.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Records that this constructor chose the credentials, not the caller, so moving
                ' Url off localhost later turns them back off.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local URL the credentials count as already chosen, so the Url setter
                ' never clears them by itself.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can undo the local credential
        ''' default. Assignments made through a base-class reference skip this setter.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current URL is local, the credentials were
                ' set by the constructor rather than the caller, and the new URL is not local.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes MyBase directly so the flag stays False. Going through
                    ' Me.UseDefaultCredentials would mark the choice as explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The old URL is tested above before this assignment replaces it, which is why the
                ' check reads MyBase.Url and value separately.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment by a caller is recorded as an explicit
        ''' choice.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' From now on the Url setter leaves credentials alone, whatever the old and new
                ' URLs are.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event RecibeProveedoresCompleted As RecibeProveedoresCompletedEventHandler
        
        '''<remarks/>
        Public Event DescargaProveedoresCompleted As DescargaProveedoresCompletedEventHandler
        
        '''<remarks/>
        Public Event EliminaProveedoresActualizadosCompleted As EliminaProveedoresActualizadosCompletedEventHandler
        
        '''<remarks/>
        Public Event ExisteProveedorCompleted As ExisteProveedorCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RecibeProveedores", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RecibeProveedores(ByVal Sucursal As String, ByVal ds As System.Data.DataSet) As System.Data.DataSet
            ' Invoke blocks until the reply arrives. The name string must match this method so the
            ' base class can find its SoapDocumentMethod attribute. Arguments go in the order
            ' Sucursal, ds.
            Dim results() As Object = Me.Invoke("RecibeProveedores", New Object() {Sucursal, ds})
            ' Element zero of the returned array holds the operation's return value. A SOAP fault
            ' comes back as an exception from Invoke instead.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RecibeProveedoresAsync(ByVal Sucursal As String, ByVal ds As System.Data.DataSet)
            ' Passes Nothing as userState. The base class rejects a second call with the same
            ' userState while the first is still pending.
            Me.RecibeProveedoresAsync(Sucursal, ds, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RecibeProveedoresAsync(ByVal Sucursal As String, ByVal ds As System.Data.DataSet, ByVal userState As Object)
            ' The delegate is built once and kept in the field for later calls.
            If (Me.RecibeProveedoresOperationCompleted Is Nothing) Then
                Me.RecibeProveedoresOperationCompleted = AddressOf Me.OnRecibeProveedoresOperationCompleted
            End If
            ' Returns at once. The base class later calls the callback with an
            ' InvokeCompletedEventArgs that holds results, error, cancellation and userState.
            Me.InvokeAsync("RecibeProveedores", New Object() {Sucursal, ds}, Me.RecibeProveedoresOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous RecibeProveedores call ends and turns the base class's
        ''' arguments into typed event arguments.
        ''' </summary>
        Private Sub OnRecibeProveedoresOperationCompleted(ByVal arg As Object)
            ' RecibeProveedoresCompletedEvent is the hidden field behind the event. It is Nothing
            ' when no handler is attached, and then the outcome, including any error, is dropped.
            If (Not (Me.RecibeProveedoresCompletedEvent) Is Nothing) Then
                ' The base class passes its arguments as Object, so this cast is needed before
                ' their members can be read.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are handed over unread, and a failure
                ' surfaces only when the handler reads Result.
                RaiseEvent RecibeProveedoresCompleted(Me, New RecibeProveedoresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DescargaProveedores", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DescargaProveedores(ByVal Sucursal As String, ByVal RFC As String) As String
            ' Sends Sucursal and RFC in that order and waits for the String reply.
            Dim results() As Object = Me.Invoke("DescargaProveedores", New Object() {Sucursal, RFC})
            ' CType turns a Nothing element into a Nothing String, so a reply with no value
            ' reaches the caller as Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DescargaProveedoresAsync(ByVal Sucursal As String, ByVal RFC As String)
            ' Uses Nothing as userState, so only one such call may be pending at a time.
            Me.DescargaProveedoresAsync(Sucursal, RFC, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DescargaProveedoresAsync(ByVal Sucursal As String, ByVal RFC As String, ByVal userState As Object)
            If (Me.DescargaProveedoresOperationCompleted Is Nothing) Then
                Me.DescargaProveedoresOperationCompleted = AddressOf Me.OnDescargaProveedoresOperationCompleted
            End If
            ' Argument order must match the blocking DescargaProveedores so the server sees the
            ' same parameters.
            Me.InvokeAsync("DescargaProveedores", New Object() {Sucursal, RFC}, Me.DescargaProveedoresOperationCompleted, userState)
        End Sub
        
        Private Sub OnDescargaProveedoresOperationCompleted(ByVal arg As Object)
            ' Nothing here means no subscriber, so no event arguments are built.
            If (Not (Me.DescargaProveedoresCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the outcome so that DescargaProveedoresCompletedEventArgs.Result later
                ' gives the String or rethrows.
                RaiseEvent DescargaProveedoresCompleted(Me, New DescargaProveedoresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EliminaProveedoresActualizados", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EliminaProveedoresActualizados(ByVal Sucursal As String) As Integer
            ' Sends only Sucursal and reads the reply as an Integer.
            Dim results() As Object = Me.Invoke("EliminaProveedoresActualizados", New Object() {Sucursal})
            ' If element zero is Nothing, CType yields 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub EliminaProveedoresActualizadosAsync(ByVal Sucursal As String)
            ' Forwards with Nothing as userState to the overload below.
            Me.EliminaProveedoresActualizadosAsync(Sucursal, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EliminaProveedoresActualizadosAsync(ByVal Sucursal As String, ByVal userState As Object)
            If (Me.EliminaProveedoresActualizadosOperationCompleted Is Nothing) Then
                Me.EliminaProveedoresActualizadosOperationCompleted = AddressOf Me.OnEliminaProveedoresActualizadosOperationCompleted
            End If
            ' Completion is reported through OnEliminaProveedoresActualizadosOperationCompleted,
            ' held in the field set just above.
            Me.InvokeAsync("EliminaProveedoresActualizados", New Object() {Sucursal}, Me.EliminaProveedoresActualizadosOperationCompleted, userState)
        End Sub
        
        Private Sub OnEliminaProveedoresActualizadosOperationCompleted(ByVal arg As Object)
            ' Skips all work when no handler is attached to
            ' EliminaProveedoresActualizadosCompleted.
            If (Not (Me.EliminaProveedoresActualizadosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Result on these arguments is the Integer reply, or it throws if the call failed
                ' or was cancelled.
                RaiseEvent EliminaProveedoresActualizadosCompleted(Me, New EliminaProveedoresActualizadosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExisteProveedor", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExisteProveedor(ByVal Clave As String) As Boolean
            ' Sends only Clave and waits for a Boolean reply.
            Dim results() As Object = Me.Invoke("ExisteProveedor", New Object() {Clave})
            ' A Nothing element reads as False, the same as a negative answer.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ExisteProveedorAsync(ByVal Clave As String)
            ' Forwards with Nothing as userState, so a second call started before this one
            ' completes is rejected by the base class.
            Me.ExisteProveedorAsync(Clave, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ExisteProveedorAsync(ByVal Clave As String, ByVal userState As Object)
            If (Me.ExisteProveedorOperationCompleted Is Nothing) Then
                Me.ExisteProveedorOperationCompleted = AddressOf Me.OnExisteProveedorOperationCompleted
            End If
            ' The callback field is shared by all ExisteProveedorAsync calls on this instance, and
            ' userState tells them apart.
            Me.InvokeAsync("ExisteProveedor", New Object() {Clave}, Me.ExisteProveedorOperationCompleted, userState)
        End Sub
        
        Private Sub OnExisteProveedorOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to ExisteProveedorCompleted, the reply is discarded.
            If (Not (Me.ExisteProveedorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read the Boolean answer through e.Result, which rethrows on failure.
                RaiseEvent ExisteProveedorCompleted(Me, New ExisteProveedorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call started with this userState. Its completion then arrives
            ' with Cancelled set, so reading Result throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Reports whether a URL names localhost on port 1024 or higher. Nothing and empty strings
        ''' count as not local.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws UriFormatException for a string that is not an absolute URI, so a
            ' malformed URL fails here in the constructor or Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' The host comparison ignores case, so LOCALHOST also matches. A numeric loopback
            ' address does not match, because only the host name is compared.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub RecibeProveedoresCompletedEventHandler(ByVal sender As Object, ByVal e As RecibeProveedoresCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class RecibeProveedoresCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the values returned by the finished RecibeProveedores call, and only element zero
        ''' is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Only this assembly constructs these arguments, in OnRecibeProveedoresOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws if the call failed or was cancelled, so check e.Error or e.Cancelled
                ' before reading Result.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element gives a Nothing DataSet rather than an empty one.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub DescargaProveedoresCompletedEventHandler(ByVal sender As Object, ByVal e As DescargaProveedoresCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class DescargaProveedoresCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Same guard as the other Result getters: an error or cancellation is thrown
                ' instead of returning a value.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element comes back as a Nothing String.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub EliminaProveedoresActualizadosCompletedEventHandler(ByVal sender As Object, ByVal e As EliminaProveedoresActualizadosCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class EliminaProveedoresActualizadosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws instead of returning 0 when the call failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element becomes 0, so 0 here may also mean that no value was returned.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub ExisteProveedorCompletedEventHandler(ByVal sender As Object, ByVal e As ExisteProveedorCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ExisteProveedorCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Rethrows a failure or cancellation before any value is read.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element becomes False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
