' Lets the program call a remote SOAP web service over HTTP as if its operations were ordinary
' methods. Every operation comes in two forms. The blocking form passes the operation name and a
' positional argument array to the base class Invoke, then casts the first returned value to
' String. The Async form starts the same request through InvokeAsync and later raises the matching
' Completed event through a callback delegate that is created on first use and then kept in a
' per-operation field. The constructor takes the endpoint from application settings. The shadowed
' Url and UseDefaultCredentials properties share a flag that decides whether moving the endpoint
' away from a local port turns default credentials off.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ws
    
    ''' <summary>
    ''' The binding name ties every SoapDocumentMethod below to one SOAP binding, and
    ''' DebuggerStepThrough makes the debugger step over these methods instead of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsPedidosOffSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class wsPedidosOff
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Holds the callback handed to InvokeAsync for HelloWorld. It stays Nothing until the
        ''' first HelloWorldAsync call creates it, and that one delegate is then reused for every
        ''' later async HelloWorld call on this instance.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' One callback per operation, as with HelloWorld. All concurrent LeerSQLAsync calls on the
        ''' instance share it, and their results can be told apart only by the userState each call
        ''' passed.
        ''' </summary>
        Private LeerSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegresaPreciosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BajaInventarioIOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegresaClientesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegresaPedidosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegresaContenidoPedidoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The field keeps the accented spelling of the operation name, matching the handler and
        ''' the Async method that assign and pass it.
        ''' </summary>
        Private DescripciónOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EjecutaSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegresaSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditaPedidoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RecibePedidoRefOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RecibePedidoFolioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RecibeZalnovikOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegresaZalnovikOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegresaSQLZalnovikOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials are on because the constructor chose them for a
        ''' local endpoint. It becomes True once a caller sets UseDefaultCredentials, or when the
        ''' starting endpoint is not local. The Url setter reads it to decide whether it may undo
        ''' the constructor's choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Builds the proxy against the endpoint stored in the application settings under
        ''' clsPOS_ws_wsDaemon, so changing that setting redirects every call without touching this
        ''' class.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' This assignment goes through the shadowed Url setter below, before the constructor
            ' has set the credentials flag.
            Me.Url = My.MySettings.Default.clsPOS_ws_wsDaemon
            ' A localhost endpoint on a port of 1024 or higher gets default credentials
            ' automatically.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the previous line. The shadowed UseDefaultCredentials setter has
                ' just set the flag to True, and resetting it to False marks the credentials as
                ' the constructor's choice, so a later move to a non-local Url can turn them off.
                ' Swapping the two lines would leave the flag True and the credentials on for any
                ' later endpoint.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local starting endpoint the credentials keep the base class default,
                ' and setting the flag to True means no later Url change alters them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that endpoint changes made through this type pass through the
        ''' credential check. Code holding the object as a SoapHttpClientProtocol reference reaches
        ''' the base property directly and skips the check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current endpoint is local, the credentials
                ' were switched on only by the constructor, and the new endpoint is not local. For
                ' example, going from localhost on port 8080 to a remote host turns default
                ' credentials off. Going from one local port to another, or any change after a
                ' caller set UseDefaultCredentials, leaves them as they are.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Set through MyBase so the flag stays False; going through the shadowed
                    ' property here would record the change as the caller's.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored whether or not the check above changed anything, and
                ' every later Invoke and InvokeAsync call uses it.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property only to record that a caller decided. After any set through
        ''' this property, the Url setter never changes the credentials again. As with Url, a set
        ''' made through a base class reference bypasses this.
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
        ''' Raised once for each finished HelloWorldAsync call. It carries the result, any error,
        ''' the cancelled state and the caller's userState. The events that follow do the same for
        ''' their own operations.
        ''' </summary>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        Public Event LeerSQLCompleted As LeerSQLCompletedEventHandler
        
        Public Event RegresaPreciosCompleted As RegresaPreciosCompletedEventHandler
        
        Public Event BajaInventarioICompleted As BajaInventarioICompletedEventHandler
        
        Public Event RegresaClientesCompleted As RegresaClientesCompletedEventHandler
        
        Public Event RegresaPedidosCompleted As RegresaPedidosCompletedEventHandler
        
        Public Event RegresaContenidoPedidoCompleted As RegresaContenidoPedidoCompletedEventHandler
        
        Public Event DescripciónCompleted As DescripciónCompletedEventHandler
        
        Public Event EjecutaSQLCompleted As EjecutaSQLCompletedEventHandler
        
        Public Event RegresaSQLCompleted As RegresaSQLCompletedEventHandler
        
        Public Event EditaPedidoCompleted As EditaPedidoCompletedEventHandler
        
        Public Event RecibePedidoRefCompleted As RecibePedidoRefCompletedEventHandler
        
        Public Event RecibePedidoFolioCompleted As RecibePedidoFolioCompletedEventHandler
        
        Public Event RecibeZalnovikCompleted As RecibeZalnovikCompletedEventHandler
        
        Public Event RegresaZalnovikCompleted As RegresaZalnovikCompletedEventHandler
        
        Public Event RegresaSQLZalnovikCompleted As RegresaSQLZalnovikCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped style: the request and response bodies are each a single
        ''' element named after the operation, with the parameters as child elements. The first
        ''' argument is the SOAPAction header value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HelloWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' The argument array is empty because the operation takes no parameters. The name
            ' passed to Invoke must equal this method's name, because the base class reads the
            ' SOAP attributes of the method with that name.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            ' The response carries its return value at index 0. If the server sends no value, the
            ' cast yields Nothing instead of failing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState, so the Completed handler receives
        ''' Nothing in UserState.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync()
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' Creates the callback lazily, so an instance that only uses the blocking methods
            ' never allocates it.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' Returns at once. The reply arrives later through the stored callback, which the base
            ' class calls with an InvokeCompletedEventArgs.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the base class completion data into the operation's own event arguments.
        ''' </summary>
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' HelloWorldCompletedEvent is the hidden field Visual Basic creates for the
            ' HelloWorldCompleted event. It is Nothing when no handler is attached, and then the
            ' outcome, including any error, is dropped without notice.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged to the
                ' typed event arguments.
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' LeerSQL sends a single string element and returns the string the server sends back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LeerSQL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LeerSQL(ByVal strSQL As String) As String
            ' The text goes out as given. The XML serializer escapes characters such as angle
            ' brackets and ampersands, so the caller does no encoding.
            Dim results() As Object = Me.Invoke("LeerSQL", New Object() {strSQL})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LeerSQLAsync(ByVal strSQL As String)
            Me.LeerSQLAsync(strSQL, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument array must list the values in the same order as the blocking LeerSQL
        ''' signature.
        ''' </summary>
        Public Overloads Sub LeerSQLAsync(ByVal strSQL As String, ByVal userState As Object)
            If (Me.LeerSQLOperationCompleted Is Nothing) Then
                Me.LeerSQLOperationCompleted = AddressOf Me.OnLeerSQLOperationCompleted
            End If
            Me.InvokeAsync("LeerSQL", New Object() {strSQL}, Me.LeerSQLOperationCompleted, userState)
        End Sub
        
        Private Sub OnLeerSQLOperationCompleted(ByVal arg As Object)
            ' With no LeerSQLCompleted handler attached, the reply and any error are discarded.
            If (Not (Me.LeerSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LeerSQLCompleted(Me, New LeerSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends Empresa, Descripcion and Comienza in that order. The serializer takes the element
        ''' names from this method's parameter names, so renaming a parameter here changes what is
        ''' sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegresaPrecios", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegresaPrecios(ByVal Empresa As String, ByVal Descripcion As String, ByVal Comienza As Boolean) As String
            ' The Boolean Comienza is serialized as an XML boolean, true or false, not as a
            ' number.
            Dim results() As Object = Me.Invoke("RegresaPrecios", New Object() {Empresa, Descripcion, Comienza})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegresaPreciosAsync(ByVal Empresa As String, ByVal Descripcion As String, ByVal Comienza As Boolean)
            Me.RegresaPreciosAsync(Empresa, Descripcion, Comienza, Nothing)
        End Sub
        
        Public Overloads Sub RegresaPreciosAsync(ByVal Empresa As String, ByVal Descripcion As String, ByVal Comienza As Boolean, ByVal userState As Object)
            If (Me.RegresaPreciosOperationCompleted Is Nothing) Then
                Me.RegresaPreciosOperationCompleted = AddressOf Me.OnRegresaPreciosOperationCompleted
            End If
            ' The async array repeats the blocking call's order. A mismatch would put values under
            ' the wrong element names.
            Me.InvokeAsync("RegresaPrecios", New Object() {Empresa, Descripcion, Comienza}, Me.RegresaPreciosOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegresaPreciosOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegresaPreciosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegresaPreciosCompleted(Me, New RegresaPreciosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends two strings, Linea and Condicion, and returns the server's string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/BajaInventarioI", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BajaInventarioI(ByVal Linea As String, ByVal Condicion As String) As String
            Dim results() As Object = Me.Invoke("BajaInventarioI", New Object() {Linea, Condicion})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub BajaInventarioIAsync(ByVal Linea As String, ByVal Condicion As String)
            Me.BajaInventarioIAsync(Linea, Condicion, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own callback field, so BajaInventarioI completions reach only
        ''' BajaInventarioICompleted, even while other kinds of call are in flight.
        ''' </summary>
        Public Overloads Sub BajaInventarioIAsync(ByVal Linea As String, ByVal Condicion As String, ByVal userState As Object)
            If (Me.BajaInventarioIOperationCompleted Is Nothing) Then
                Me.BajaInventarioIOperationCompleted = AddressOf Me.OnBajaInventarioIOperationCompleted
            End If
            Me.InvokeAsync("BajaInventarioI", New Object() {Linea, Condicion}, Me.BajaInventarioIOperationCompleted, userState)
        End Sub
        
        Private Sub OnBajaInventarioIOperationCompleted(ByVal arg As Object)
            If (Not (Me.BajaInventarioICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BajaInventarioICompleted(Me, New BajaInventarioICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as RegresaPrecios: Empresa, Nombre and the Comienza flag, in that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegresaClientes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegresaClientes(ByVal Empresa As String, ByVal Nombre As String, ByVal Comienza As Boolean) As String
            Dim results() As Object = Me.Invoke("RegresaClientes", New Object() {Empresa, Nombre, Comienza})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegresaClientesAsync(ByVal Empresa As String, ByVal Nombre As String, ByVal Comienza As Boolean)
            Me.RegresaClientesAsync(Empresa, Nombre, Comienza, Nothing)
        End Sub
        
        Public Overloads Sub RegresaClientesAsync(ByVal Empresa As String, ByVal Nombre As String, ByVal Comienza As Boolean, ByVal userState As Object)
            If (Me.RegresaClientesOperationCompleted Is Nothing) Then
                Me.RegresaClientesOperationCompleted = AddressOf Me.OnRegresaClientesOperationCompleted
            End If
            Me.InvokeAsync("RegresaClientes", New Object() {Empresa, Nombre, Comienza}, Me.RegresaClientesOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegresaClientesOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegresaClientesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegresaClientesCompleted(Me, New RegresaClientesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes Empresa and Agente and returns a single string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegresaPedidos", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegresaPedidos(ByVal Empresa As String, ByVal Agente As String) As String
            Dim results() As Object = Me.Invoke("RegresaPedidos", New Object() {Empresa, Agente})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegresaPedidosAsync(ByVal Empresa As String, ByVal Agente As String)
            Me.RegresaPedidosAsync(Empresa, Agente, Nothing)
        End Sub
        
        Public Overloads Sub RegresaPedidosAsync(ByVal Empresa As String, ByVal Agente As String, ByVal userState As Object)
            If (Me.RegresaPedidosOperationCompleted Is Nothing) Then
                Me.RegresaPedidosOperationCompleted = AddressOf Me.OnRegresaPedidosOperationCompleted
            End If
            ' Agente follows Empresa in the array, as in the blocking signature.
            Me.InvokeAsync("RegresaPedidos", New Object() {Empresa, Agente}, Me.RegresaPedidosOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegresaPedidosOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegresaPedidosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegresaPedidosCompleted(Me, New RegresaPedidosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' IDPedido is a Long, so it is serialized as a 64-bit XML long, and no range check happens
        ''' here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegresaContenidoPedido", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegresaContenidoPedido(ByVal Empresa As String, ByVal IDPedido As Long) As String
            Dim results() As Object = Me.Invoke("RegresaContenidoPedido", New Object() {Empresa, IDPedido})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegresaContenidoPedidoAsync(ByVal Empresa As String, ByVal IDPedido As Long)
            Me.RegresaContenidoPedidoAsync(Empresa, IDPedido, Nothing)
        End Sub
        
        Public Overloads Sub RegresaContenidoPedidoAsync(ByVal Empresa As String, ByVal IDPedido As Long, ByVal userState As Object)
            If (Me.RegresaContenidoPedidoOperationCompleted Is Nothing) Then
                Me.RegresaContenidoPedidoOperationCompleted = AddressOf Me.OnRegresaContenidoPedidoOperationCompleted
            End If
            ' The Long is boxed into the Object array together with Empresa.
            Me.InvokeAsync("RegresaContenidoPedido", New Object() {Empresa, IDPedido}, Me.RegresaContenidoPedidoOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegresaContenidoPedidoOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegresaContenidoPedidoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegresaContenidoPedidoCompleted(Me, New RegresaContenidoPedidoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation name contains an accented character. It appears identically in the
        ''' SOAPAction, the Invoke name, the callback field, the handler and the event, and all of
        ''' them must keep the same spelling or the base class cannot find the method's SOAP
        ''' metadata.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Descripción", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Descripción(ByVal Codigo As String, ByVal Empresa As String) As String
            ' Codigo is sent before Empresa, the reverse of the operations that start with
            ' Empresa, so the array follows this method's own signature.
            Dim results() As Object = Me.Invoke("Descripción", New Object() {Codigo, Empresa})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DescripciónAsync(ByVal Codigo As String, ByVal Empresa As String)
            Me.DescripciónAsync(Codigo, Empresa, Nothing)
        End Sub
        
        Public Overloads Sub DescripciónAsync(ByVal Codigo As String, ByVal Empresa As String, ByVal userState As Object)
            If (Me.DescripciónOperationCompleted Is Nothing) Then
                Me.DescripciónOperationCompleted = AddressOf Me.OnDescripciónOperationCompleted
            End If
            Me.InvokeAsync("Descripción", New Object() {Codigo, Empresa}, Me.DescripciónOperationCompleted, userState)
        End Sub
        
        Private Sub OnDescripciónOperationCompleted(ByVal arg As Object)
            If (Not (Me.DescripciónCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DescripciónCompleted(Me, New DescripciónCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' EjecutaSQL has the same single-string shape as LeerSQL and RegresaSQL, but it is a
        ''' separate SOAP operation with its own action, callback and event.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EjecutaSQL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EjecutaSQL(ByVal strSQL As String) As String
            Dim results() As Object = Me.Invoke("EjecutaSQL", New Object() {strSQL})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub EjecutaSQLAsync(ByVal strSQL As String)
            Me.EjecutaSQLAsync(strSQL, Nothing)
        End Sub
        
        Public Overloads Sub EjecutaSQLAsync(ByVal strSQL As String, ByVal userState As Object)
            If (Me.EjecutaSQLOperationCompleted Is Nothing) Then
                Me.EjecutaSQLOperationCompleted = AddressOf Me.OnEjecutaSQLOperationCompleted
            End If
            ' Results arrive only through EjecutaSQLCompleted, never through the events of the
            ' other single-string operations.
            Me.InvokeAsync("EjecutaSQL", New Object() {strSQL}, Me.EjecutaSQLOperationCompleted, userState)
        End Sub
        
        Private Sub OnEjecutaSQLOperationCompleted(ByVal arg As Object)
            If (Not (Me.EjecutaSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EjecutaSQLCompleted(Me, New EjecutaSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Another operation that takes one SQL string and returns the server's string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegresaSQL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegresaSQL(ByVal strSQL As String) As String
            Dim results() As Object = Me.Invoke("RegresaSQL", New Object() {strSQL})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegresaSQLAsync(ByVal strSQL As String)
            Me.RegresaSQLAsync(strSQL, Nothing)
        End Sub
        
        Public Overloads Sub RegresaSQLAsync(ByVal strSQL As String, ByVal userState As Object)
            If (Me.RegresaSQLOperationCompleted Is Nothing) Then
                Me.RegresaSQLOperationCompleted = AddressOf Me.OnRegresaSQLOperationCompleted
            End If
            ' Shares no state with LeerSQLAsync or EjecutaSQLAsync beyond the base class request
            ' machinery.
            Me.InvokeAsync("RegresaSQL", New Object() {strSQL}, Me.RegresaSQLOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegresaSQLOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegresaSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegresaSQLCompleted(Me, New RegresaSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends Empresa, the Long ID, the Double Total, Observaciones and json. The json is
        ''' carried as plain text inside one XML element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditaPedido", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditaPedido(ByVal Empresa As String, ByVal ID As Long, ByVal Total As Double, ByVal Observaciones As String, ByVal json As String) As String
            Dim results() As Object = Me.Invoke("EditaPedido", New Object() {Empresa, ID, Total, Observaciones, json})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub EditaPedidoAsync(ByVal Empresa As String, ByVal ID As Long, ByVal Total As Double, ByVal Observaciones As String, ByVal json As String)
            Me.EditaPedidoAsync(Empresa, ID, Total, Observaciones, json, Nothing)
        End Sub
        
        Public Overloads Sub EditaPedidoAsync(ByVal Empresa As String, ByVal ID As Long, ByVal Total As Double, ByVal Observaciones As String, ByVal json As String, ByVal userState As Object)
            If (Me.EditaPedidoOperationCompleted Is Nothing) Then
                Me.EditaPedidoOperationCompleted = AddressOf Me.OnEditaPedidoOperationCompleted
            End If
            ' Five values in signature order; ID and Total are boxed, and the serializer writes
            ' them in their declared numeric types.
            Me.InvokeAsync("EditaPedido", New Object() {Empresa, ID, Total, Observaciones, json}, Me.EditaPedidoOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditaPedidoOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditaPedidoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EditaPedidoCompleted(Me, New EditaPedidoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fecha is a String, so whatever date text the caller builds is sent unchanged, with no
        ''' date conversion here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RecibePedidoRef", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RecibePedidoRef(ByVal Empresa As String, ByVal Referencia As String, ByVal Usuario As String, ByVal Fecha As String, ByVal Total As Double, ByVal json As String, ByVal Observaciones As String) As String
            ' Here json comes before Observaciones, while EditaPedido sends Observaciones before
            ' json, so each array follows its own method's signature.
            Dim results() As Object = Me.Invoke("RecibePedidoRef", New Object() {Empresa, Referencia, Usuario, Fecha, Total, json, Observaciones})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RecibePedidoRefAsync(ByVal Empresa As String, ByVal Referencia As String, ByVal Usuario As String, ByVal Fecha As String, ByVal Total As Double, ByVal json As String, ByVal Observaciones As String)
            Me.RecibePedidoRefAsync(Empresa, Referencia, Usuario, Fecha, Total, json, Observaciones, Nothing)
        End Sub
        
        Public Overloads Sub RecibePedidoRefAsync(ByVal Empresa As String, ByVal Referencia As String, ByVal Usuario As String, ByVal Fecha As String, ByVal Total As Double, ByVal json As String, ByVal Observaciones As String, ByVal userState As Object)
            If (Me.RecibePedidoRefOperationCompleted Is Nothing) Then
                Me.RecibePedidoRefOperationCompleted = AddressOf Me.OnRecibePedidoRefOperationCompleted
            End If
            Me.InvokeAsync("RecibePedidoRef", New Object() {Empresa, Referencia, Usuario, Fecha, Total, json, Observaciones}, Me.RecibePedidoRefOperationCompleted, userState)
        End Sub
        
        Private Sub OnRecibePedidoRefOperationCompleted(ByVal arg As Object)
            If (Not (Me.RecibePedidoRefCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RecibePedidoRefCompleted(Me, New RecibePedidoRefCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Adds Cliente and a Long Folio, for eight values in all.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RecibePedidoFolio", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RecibePedidoFolio(ByVal Empresa As String, ByVal Cliente As String, ByVal Usuario As String, ByVal Fecha As String, ByVal Total As Double, ByVal Folio As Long, ByVal json As String, ByVal Observaciones As String) As String
            ' Folio sits between Total and json, and the same order is repeated in the async
            ' array.
            Dim results() As Object = Me.Invoke("RecibePedidoFolio", New Object() {Empresa, Cliente, Usuario, Fecha, Total, Folio, json, Observaciones})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RecibePedidoFolioAsync(ByVal Empresa As String, ByVal Cliente As String, ByVal Usuario As String, ByVal Fecha As String, ByVal Total As Double, ByVal Folio As Long, ByVal json As String, ByVal Observaciones As String)
            Me.RecibePedidoFolioAsync(Empresa, Cliente, Usuario, Fecha, Total, Folio, json, Observaciones, Nothing)
        End Sub
        
        Public Overloads Sub RecibePedidoFolioAsync(ByVal Empresa As String, ByVal Cliente As String, ByVal Usuario As String, ByVal Fecha As String, ByVal Total As Double, ByVal Folio As Long, ByVal json As String, ByVal Observaciones As String, ByVal userState As Object)
            If (Me.RecibePedidoFolioOperationCompleted Is Nothing) Then
                Me.RecibePedidoFolioOperationCompleted = AddressOf Me.OnRecibePedidoFolioOperationCompleted
            End If
            Me.InvokeAsync("RecibePedidoFolio", New Object() {Empresa, Cliente, Usuario, Fecha, Total, Folio, json, Observaciones}, Me.RecibePedidoFolioOperationCompleted, userState)
        End Sub
        
        Private Sub OnRecibePedidoFolioOperationCompleted(ByVal arg As Object)
            If (Not (Me.RecibePedidoFolioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RecibePedidoFolioCompleted(Me, New RecibePedidoFolioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no Empresa; the first value is Cliente, followed by Usuario, Fecha, Total and
        ''' json.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RecibeZalnovik", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RecibeZalnovik(ByVal Cliente As String, ByVal Usuario As String, ByVal Fecha As String, ByVal Total As Double, ByVal json As String) As String
            Dim results() As Object = Me.Invoke("RecibeZalnovik", New Object() {Cliente, Usuario, Fecha, Total, json})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RecibeZalnovikAsync(ByVal Cliente As String, ByVal Usuario As String, ByVal Fecha As String, ByVal Total As Double, ByVal json As String)
            Me.RecibeZalnovikAsync(Cliente, Usuario, Fecha, Total, json, Nothing)
        End Sub
        
        Public Overloads Sub RecibeZalnovikAsync(ByVal Cliente As String, ByVal Usuario As String, ByVal Fecha As String, ByVal Total As Double, ByVal json As String, ByVal userState As Object)
            If (Me.RecibeZalnovikOperationCompleted Is Nothing) Then
                Me.RecibeZalnovikOperationCompleted = AddressOf Me.OnRecibeZalnovikOperationCompleted
            End If
            ' Five values in the order of the blocking signature.
            Me.InvokeAsync("RecibeZalnovik", New Object() {Cliente, Usuario, Fecha, Total, json}, Me.RecibeZalnovikOperationCompleted, userState)
        End Sub
        
        Private Sub OnRecibeZalnovikOperationCompleted(ByVal arg As Object)
            If (Not (Me.RecibeZalnovikCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RecibeZalnovikCompleted(Me, New RecibeZalnovikCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a single Long and returns the server's string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegresaZalnovik", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegresaZalnovik(ByVal IDPedido As Long) As String
            Dim results() As Object = Me.Invoke("RegresaZalnovik", New Object() {IDPedido})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegresaZalnovikAsync(ByVal IDPedido As Long)
            Me.RegresaZalnovikAsync(IDPedido, Nothing)
        End Sub
        
        Public Overloads Sub RegresaZalnovikAsync(ByVal IDPedido As Long, ByVal userState As Object)
            If (Me.RegresaZalnovikOperationCompleted Is Nothing) Then
                Me.RegresaZalnovikOperationCompleted = AddressOf Me.OnRegresaZalnovikOperationCompleted
            End If
            Me.InvokeAsync("RegresaZalnovik", New Object() {IDPedido}, Me.RegresaZalnovikOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegresaZalnovikOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegresaZalnovikCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegresaZalnovikCompleted(Me, New RegresaZalnovikCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes one SQL string, like RegresaSQL, but is a separate SOAP operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegresaSQLZalnovik", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegresaSQLZalnovik(ByVal strSQL As String) As String
            Dim results() As Object = Me.Invoke("RegresaSQLZalnovik", New Object() {strSQL})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegresaSQLZalnovikAsync(ByVal strSQL As String)
            Me.RegresaSQLZalnovikAsync(strSQL, Nothing)
        End Sub
        
        Public Overloads Sub RegresaSQLZalnovikAsync(ByVal strSQL As String, ByVal userState As Object)
            If (Me.RegresaSQLZalnovikOperationCompleted Is Nothing) Then
                Me.RegresaSQLZalnovikOperationCompleted = AddressOf Me.OnRegresaSQLZalnovikOperationCompleted
            End If
            ' Completion is routed through its own callback to RegresaSQLZalnovikCompleted.
            Me.InvokeAsync("RegresaSQLZalnovik", New Object() {strSQL}, Me.RegresaSQLZalnovikOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegresaSQLZalnovikOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegresaSQLZalnovikCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegresaSQLZalnovikCompleted(Me, New RegresaSQLZalnovikCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class, which finds the pending call by the userState object given
        ''' to the Async method that started it.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' An endpoint counts as local only when its host is localhost, compared without regard to
        ''' case, and its port is 1024 or above.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and empty strings count as not local and never reach the Uri constructor.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address makes the Uri constructor throw UriFormatException.
            ' That exception leaves through the Url setter or the constructor that asked.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Localhost on port 8080 gives True. An http localhost address with no explicit port
            ' reports 80, which is below 1024, so it gives False. A remote host on port 8080 gives
            ' False, and so does a numeric loopback address, because it is not the text localhost.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
