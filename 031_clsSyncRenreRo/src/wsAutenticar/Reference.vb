' Wraps one SOAP endpoint as a typed client. Autenticar sends two strings and returns the Integer
' in the first response element, either as a blocking call or through AutenticarAsync, whose
' completion arrives as an AutenticarCompleted event carrying AutenticarCompletedEventArgs. The
' constructor reads the endpoint from application settings. The shadowed Url and
' UseDefaultCredentials properties share the useDefaultCredentialsSetExplicitly flag: default
' credentials are switched on automatically for a localhost endpoint on port 1024 or above, and
' switched off again when the URL moves elsewhere, unless a caller assigned them.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsAutenticar
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsAutenticarSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class wsAutenticar
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback handed to InvokeAsync. It is built on the first asynchronous call
        ''' and then reused, so every pending call finishes in OnAutenticarOperationCompleted.
        ''' </summary>
        Private AutenticarOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once credentials count as the caller's choice. While it is False, the Url setter
        ''' may turn default credentials off on its own.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigned through the shadowed setter, so the local-endpoint check there already runs
            ' during construction.
            Me.Url = Global.clsSyncRenreRo.My.MySettings.Default.clsSyncRenreRo_wsAutenticar_wsAutenticar
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' The shadowed setter marks the flag True, so the next line must follow it to
                ' record that this value was chosen automatically and may be undone by a later Url
                ' change.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote starting endpoint the flag is set, so later Url changes never touch
                ' UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Checks the URL still held by the base class before replacing it. Credentials are
                ' cleared only on a move from a local endpoint to a non-local one while the flag
                ' is False. Example: localhost on port 8080 to another host turns them off.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False.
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
                ' Any caller assignment, even False, stops the Url setter from overriding
                ' credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event AutenticarCompleted As AutenticarCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Autenticar", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Autenticar(ByVal Sucursal As String, ByVal Empresa As String) As Integer
            ' Invoke serializes the array in order into the request element, so the order must
            ' match the service's parameters; a SOAP fault surfaces as an exception here.
            Dim results() As Object = Me.Invoke("Autenticar", New Object() {Sucursal, Empresa})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AutenticarAsync(ByVal Sucursal As String, ByVal Empresa As String)
            Me.AutenticarAsync(Sucursal, Empresa, Nothing)
        End Sub
        
        Public Overloads Sub AutenticarAsync(ByVal Sucursal As String, ByVal Empresa As String, ByVal userState As Object)
            If (Me.AutenticarOperationCompleted Is Nothing) Then
                Me.AutenticarOperationCompleted = AddressOf Me.OnAutenticarOperationCompleted
            End If
            ' userState comes back in the event arguments and is what CancelAsync uses to find
            ' this call.
            Me.InvokeAsync("Autenticar", New Object() {Sucursal, Empresa}, Me.AutenticarOperationCompleted, userState)
        End Sub
        
        Private Sub OnAutenticarOperationCompleted(ByVal arg As Object)
            ' AutenticarCompletedEvent is the event's backing delegate; with no subscribers the
            ' result is dropped without being unpacked.
            If (Not (Me.AutenticarCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AutenticarCompleted(Me, New AutenticarCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw, which also aborts the
            ' constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Local means host localhost in any letter case on port 1024 or higher: localhost:8080
            ' qualifies, while localhost on the default HTTP port 80 does not.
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
    Public Class AutenticarCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw response values taken from InvokeCompletedEventArgs; element 0 holds the return
        ''' value.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws instead of returning when the call failed or was cancelled, so handlers
                ' should check Error and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
End Namespace
