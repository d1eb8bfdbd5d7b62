' Client proxy for a SOAP web service. The wsInventario class sends each named operation as a
' document/literal wrapped SOAP request over HTTP, either blocking through Invoke or in the
' background through InvokeAsync. Every operation takes the same path: a public method packs its
' arguments into an object array in parameter order, the base protocol class sends it, and element
' 0 of the returned array is cast to that operation's return type. For async calls, a callback per
' operation, created on first use, turns the base class's InvokeCompletedEventArgs into a typed
' event whose argument classes below expose the result. The class also tracks whether the caller
' chose the credentials, so that moving the endpoint off a localhost URL can switch default
' credentials off.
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
    
    ''' <summary>
    ''' The binding Name ties this class to the service's SOAP binding. Every operation below uses
    ''' the URL and credentials handling of SoapHttpClientProtocol.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsInventarioSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class wsInventario
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' These fields hold one completion callback per operation. Each stays Nothing until that
        ''' operation's first async call, and is then reused for every later call of the same
        ''' operation.
        ''' </summary>
        Private RecibeInventarioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DescargaInventarioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InventarioPruebasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EliminaInventarioActualizadoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ActualizaExistenciasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegresaExistenciasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LLeerSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EEjecutaSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credentials count as decided, either by any assignment through
        ''' UseDefaultCredentials or by the constructor for a non-local URL. The Url setter resets
        ''' credentials only while this is False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings. Assigning it through the shadowed Url
            ' property, not MyBase.Url, runs the setter's credential check.
            Me.Url = Global.clsSyncRenreRo.My.MySettings.Default.clsSyncRenreRo_wsInventario_wsInventario
            ' For a localhost URL on port 1024 or higher, default credentials are switched on. The
            ' flag is then cleared, because the property setter has just set it True. This order
            ' marks the choice as implicit, so a later move to a remote URL can undo it.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting URL counts as an explicit choice. The flag is never cleared
                ' again for this instance, so the Url setter never changes UseDefaultCredentials
                ' here.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can also change the credential
        ''' choice. Code holding this object as SoapHttpClientProtocol reaches the base property and
        ''' skips this check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the object is built with a localhost URL on port 8080 and credentials
                ' are never set by the caller, then the Url is changed to a remote host. All three
                ' tests pass, so default credentials are turned off. Moving from one localhost URL
                ' to another keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                ' The old URL must still be in MyBase.Url when the test above reads it, so the
                ' assignment comes last.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadowed like Url. Any assignment here, even of the current value, marks the credentials
        ''' as the caller's choice and stops the Url setter from resetting them.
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
        ''' Each event is raised once per completed async call of the matching operation, from its
        ''' completion callback. With no handler attached, the callback builds nothing.
        ''' </summary>
        Public Event RecibeInventarioCompleted As RecibeInventarioCompletedEventHandler
        
        Public Event DescargaInventarioCompleted As DescargaInventarioCompletedEventHandler
        
        Public Event InventarioPruebasCompleted As InventarioPruebasCompletedEventHandler
        
        Public Event EliminaInventarioActualizadoCompleted As EliminaInventarioActualizadoCompletedEventHandler
        
        Public Event ActualizaExistenciasCompleted As ActualizaExistenciasCompletedEventHandler
        
        Public Event RegresaExistenciasCompleted As RegresaExistenciasCompletedEventHandler
        
        Public Event LLeerSQLCompleted As LLeerSQLCompletedEventHandler
        
        Public Event EEjecutaSQLCompleted As EEjecutaSQLCompletedEventHandler
        
        ''' <summary>
        ''' Blocks until the reply arrives. It sends Empresa, Sucursal and json as the wrapped
        ''' request's elements in that order and returns the single response value as a String. A
        ''' SOAP fault or HTTP failure comes out of Invoke as an exception.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RecibeInventario", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RecibeInventario(ByVal Empresa As String, ByVal Sucursal As String, ByVal json As String) As String
            Dim results() As Object = Me.Invoke("RecibeInventario", New Object() {Empresa, Sucursal, json})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload that passes Nothing as the user state, so the event's UserState is Nothing.
        ''' </summary>
        Public Overloads Sub RecibeInventarioAsync(ByVal Empresa As String, ByVal Sucursal As String, ByVal json As String)
            Me.RecibeInventarioAsync(Empresa, Sucursal, json, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate is built on the first call and cached. InvokeAsync returns at once and
        ''' later hands the outcome to OnRecibeInventarioOperationCompleted. userState comes back
        ''' unchanged in the event arguments and is also the key CancelAsync matches.
        ''' </summary>
        Public Overloads Sub RecibeInventarioAsync(ByVal Empresa As String, ByVal Sucursal As String, ByVal json As String, ByVal userState As Object)
            If (Me.RecibeInventarioOperationCompleted Is Nothing) Then
                Me.RecibeInventarioOperationCompleted = AddressOf Me.OnRecibeInventarioOperationCompleted
            End If
            Me.InvokeAsync("RecibeInventario", New Object() {Empresa, Sucursal, json}, Me.RecibeInventarioOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Tests the event's hidden backing field, so no argument object is built when nothing is
        ''' subscribed. arg is the InvokeCompletedEventArgs supplied by InvokeAsync, which is why
        ''' the cast holds.
        ''' </summary>
        Private Sub OnRecibeInventarioOperationCompleted(ByVal arg As Object)
            If (Not (Me.RecibeInventarioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, error, cancellation flag and user state pass through untouched. The
                ' typed Result property checks them only when read.
                RaiseEvent RecibeInventarioCompleted(Me, New RecibeInventarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern with two arguments: Empresa then Sucursal, with a String reply taken from
        ''' element 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DescargaInventario", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DescargaInventario(ByVal Empresa As String, ByVal Sucursal As String) As String
            Dim results() As Object = Me.Invoke("DescargaInventario", New Object() {Empresa, Sucursal})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DescargaInventarioAsync(ByVal Empresa As String, ByVal Sucursal As String)
            Me.DescargaInventarioAsync(Empresa, Sucursal, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches its callback on first use, exactly like the other async methods.
        ''' </summary>
        Public Overloads Sub DescargaInventarioAsync(ByVal Empresa As String, ByVal Sucursal As String, ByVal userState As Object)
            If (Me.DescargaInventarioOperationCompleted Is Nothing) Then
                Me.DescargaInventarioOperationCompleted = AddressOf Me.OnDescargaInventarioOperationCompleted
            End If
            Me.InvokeAsync("DescargaInventario", New Object() {Empresa, Sucursal}, Me.DescargaInventarioOperationCompleted, userState)
        End Sub
        
        Private Sub OnDescargaInventarioOperationCompleted(ByVal arg As Object)
            ' Raises nothing, and does no cast, when no handler is attached.
            If (Not (Me.DescargaInventarioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DescargaInventarioCompleted(Me, New DescargaInventarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation takes no parameters and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InventarioPruebas", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InventarioPruebas() As String
            ' New Object(-1) {} has upper bound -1, which means zero elements, so the wrapped
            ' request carries no child elements.
            Dim results() As Object = Me.Invoke("InventarioPruebas", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub InventarioPruebasAsync()
            Me.InventarioPruebasAsync(Nothing)
        End Sub
        
        Public Overloads Sub InventarioPruebasAsync(ByVal userState As Object)
            If (Me.InventarioPruebasOperationCompleted Is Nothing) Then
                Me.InventarioPruebasOperationCompleted = AddressOf Me.OnInventarioPruebasOperationCompleted
            End If
            ' The same empty argument array is used for the async form.
            Me.InvokeAsync("InventarioPruebas", New Object(-1) {}, Me.InventarioPruebasOperationCompleted, userState)
        End Sub
        
        Private Sub OnInventarioPruebasOperationCompleted(ByVal arg As Object)
            ' The event args carry the raw results array; its Result property reads element 0.
            If (Not (Me.InventarioPruebasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InventarioPruebasCompleted(Me, New InventarioPruebasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends only Sucursal. The reply is converted to Integer, not String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EliminaInventarioActualizado", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EliminaInventarioActualizado(ByVal Sucursal As String) As Integer
            Dim results() As Object = Me.Invoke("EliminaInventarioActualizado", New Object() {Sucursal})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub EliminaInventarioActualizadoAsync(ByVal Sucursal As String)
            Me.EliminaInventarioActualizadoAsync(Sucursal, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion arrives later through OnEliminaInventarioActualizadoOperationCompleted,
        ''' carrying userState.
        ''' </summary>
        Public Overloads Sub EliminaInventarioActualizadoAsync(ByVal Sucursal As String, ByVal userState As Object)
            If (Me.EliminaInventarioActualizadoOperationCompleted Is Nothing) Then
                Me.EliminaInventarioActualizadoOperationCompleted = AddressOf Me.OnEliminaInventarioActualizadoOperationCompleted
            End If
            Me.InvokeAsync("EliminaInventarioActualizado", New Object() {Sucursal}, Me.EliminaInventarioActualizadoOperationCompleted, userState)
        End Sub
        
        Private Sub OnEliminaInventarioActualizadoOperationCompleted(ByVal arg As Object)
            ' The handler check and cast follow the same rule as the other callbacks.
            If (Not (Me.EliminaInventarioActualizadoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EliminaInventarioActualizadoCompleted(Me, New EliminaInventarioActualizadoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends Empresa, Sucursal and Json in that order and returns the reply converted to
        ''' Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ActualizaExistencias", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActualizaExistencias(ByVal Empresa As String, ByVal Sucursal As String, ByVal Json As String) As Boolean
            Dim results() As Object = Me.Invoke("ActualizaExistencias", New Object() {Empresa, Sucursal, Json})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub ActualizaExistenciasAsync(ByVal Empresa As String, ByVal Sucursal As String, ByVal Json As String)
            Me.ActualizaExistenciasAsync(Empresa, Sucursal, Json, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the callback, then queues the request without waiting.
        ''' </summary>
        Public Overloads Sub ActualizaExistenciasAsync(ByVal Empresa As String, ByVal Sucursal As String, ByVal Json As String, ByVal userState As Object)
            If (Me.ActualizaExistenciasOperationCompleted Is Nothing) Then
                Me.ActualizaExistenciasOperationCompleted = AddressOf Me.OnActualizaExistenciasOperationCompleted
            End If
            Me.InvokeAsync("ActualizaExistencias", New Object() {Empresa, Sucursal, Json}, Me.ActualizaExistenciasOperationCompleted, userState)
        End Sub
        
        Private Sub OnActualizaExistenciasOperationCompleted(ByVal arg As Object)
            ' The Boolean result is read later through
            ' ActualizaExistenciasCompletedEventArgs.Result.
            If (Not (Me.ActualizaExistenciasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ActualizaExistenciasCompleted(Me, New ActualizaExistenciasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends five strings in the fixed order Linea, Marca, Proveedor, Codigo, Descripcion. The
        ''' argument order must match the service's parameter order. The reply is deserialized and
        ''' cast to a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegresaExistencias", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegresaExistencias(ByVal Linea As String, ByVal Marca As String, ByVal Proveedor As String, ByVal Codigo As String, ByVal Descripcion As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("RegresaExistencias", New Object() {Linea, Marca, Proveedor, Codigo, Descripcion})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub RegresaExistenciasAsync(ByVal Linea As String, ByVal Marca As String, ByVal Proveedor As String, ByVal Codigo As String, ByVal Descripcion As String)
            Me.RegresaExistenciasAsync(Linea, Marca, Proveedor, Codigo, Descripcion, Nothing)
        End Sub
        
        ''' <summary>
        ''' All five values are packed in the same order as the synchronous call.
        ''' </summary>
        Public Overloads Sub RegresaExistenciasAsync(ByVal Linea As String, ByVal Marca As String, ByVal Proveedor As String, ByVal Codigo As String, ByVal Descripcion As String, ByVal userState As Object)
            If (Me.RegresaExistenciasOperationCompleted Is Nothing) Then
                Me.RegresaExistenciasOperationCompleted = AddressOf Me.OnRegresaExistenciasOperationCompleted
            End If
            Me.InvokeAsync("RegresaExistencias", New Object() {Linea, Marca, Proveedor, Codigo, Descripcion}, Me.RegresaExistenciasOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegresaExistenciasOperationCompleted(ByVal arg As Object)
            ' The DataSet reaches handlers through RegresaExistenciasCompletedEventArgs.
            If (Not (Me.RegresaExistenciasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegresaExistenciasCompleted(Me, New RegresaExistenciasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' strSQL travels as text in the single request element, and the DataSet the service
        ''' returns is taken from element 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LLeerSQL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LLeerSQL(ByVal strSQL As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("LLeerSQL", New Object() {strSQL})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub LLeerSQLAsync(ByVal strSQL As String)
            Me.LLeerSQLAsync(strSQL, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback is cached in LLeerSQLOperationCompleted on first use.
        ''' </summary>
        Public Overloads Sub LLeerSQLAsync(ByVal strSQL As String, ByVal userState As Object)
            If (Me.LLeerSQLOperationCompleted Is Nothing) Then
                Me.LLeerSQLOperationCompleted = AddressOf Me.OnLLeerSQLOperationCompleted
            End If
            Me.InvokeAsync("LLeerSQL", New Object() {strSQL}, Me.LLeerSQLOperationCompleted, userState)
        End Sub
        
        Private Sub OnLLeerSQLOperationCompleted(ByVal arg As Object)
            ' The handler check and cast follow the same rule as the other callbacks; results,
            ' error, cancellation and state are passed through.
            If (Not (Me.LLeerSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LLeerSQLCompleted(Me, New LLeerSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends Query as the only argument and returns the reply converted to Long.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EEjecutaSQL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EEjecutaSQL(ByVal Query As String) As Long
            Dim results() As Object = Me.Invoke("EEjecutaSQL", New Object() {Query})
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub EEjecutaSQLAsync(ByVal Query As String)
            Me.EEjecutaSQLAsync(Query, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback is cached in EEjecutaSQLOperationCompleted, then the request is queued.
        ''' </summary>
        Public Overloads Sub EEjecutaSQLAsync(ByVal Query As String, ByVal userState As Object)
            If (Me.EEjecutaSQLOperationCompleted Is Nothing) Then
                Me.EEjecutaSQLOperationCompleted = AddressOf Me.OnEEjecutaSQLOperationCompleted
            End If
            Me.InvokeAsync("EEjecutaSQL", New Object() {Query}, Me.EEjecutaSQLOperationCompleted, userState)
        End Sub
        
        Private Sub OnEEjecutaSQLOperationCompleted(ByVal arg As Object)
            ' The handler check and cast follow the same rule as the other callbacks.
            If (Not (Me.EEjecutaSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EEjecutaSQLCompleted(Me, New EEjecutaSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Hands the call to the base class. The base class stops a pending async call started with
        ''' the same userState object, and that call's completion event then reports Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' True only for a URL whose host is localhost, compared without regard to case, and whose
        ''' port is 1024 or higher. The constructor and the Url setter use it to decide about
        ''' default credentials.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Is compares references. Only Nothing or the String.Empty instance returns early;
            ' every other string goes to New Uri, which throws for text that is not an absolute
            ' URI.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' A localhost URL on port 8080 gives 8080 >= 1024 and a matching host, so the result
            ' is True. A localhost URL with no port uses the scheme default of 80, so the result
            ' is False.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Typed completion arguments for RecibeInventarioAsync. The completion callback builds one
    ''' from the raw results array together with the error, the cancel flag and the user state.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RecibeInventarioCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply values, with the operation's return value at element 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly creates it. The base class keeps the error, cancel
        ''' flag and user state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error if
                ' the call failed, and an InvalidOperationException if it was cancelled. As a
                ' result, results(0) is read only after a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same layout for DescargaInventarioAsync, with a String result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DescargaInventarioCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws on failure or cancellation before element 0 is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for InventarioPruebasAsync.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InventarioPruebasCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Failure or cancellation throws before the cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for EliminaInventarioActualizadoAsync, with an Integer result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EliminaInventarioActualizadoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws on failure or cancellation; otherwise element 0 is converted to Integer.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for ActualizaExistenciasAsync, with a Boolean result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ActualizaExistenciasCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on failure or cancellation before element 0 is converted.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for RegresaExistenciasAsync, with a DataSet result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegresaExistenciasCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws on failure or cancellation; otherwise returns the DataSet from element 0.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
End Namespace
