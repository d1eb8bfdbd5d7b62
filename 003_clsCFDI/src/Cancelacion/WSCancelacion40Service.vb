' SOAP client for a cancellation web service with three operations. Each operation has a blocking
' method and a pair of Async methods. On the async path, the Async method creates a
' SendOrPostCallback on first use and hands the arguments to InvokeAsync. The completion handler
' wraps the base InvokeCompletedEventArgs in typed event args and raises an event only when
' something is subscribed. Url and UseDefaultCredentials are shadowed so that default credentials
' set up for a local endpoint are dropped when the URL moves elsewhere, unless the caller chose
' the credentials. The request nests wsFolio inside wsFolios40, and the reply is a
' wsCancelacionResponse holding an array of folio.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Cancelacion
    
    ''' <summary>
    ''' SoapHttpClientProtocol supplies Invoke, InvokeAsync and CancelAsync. The binding attribute
    ''' and each method's SoapDocumentMethod attribute decide the element names and namespace
    ''' written on the wire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WSCancelacion40PortBinding", [Namespace]:="http://wservicios/")>  _
    Public Class WSCancelacion40Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegates, one per operation. Each stays Nothing until the first Async call
        ''' of its operation, then is reused for every later call.
        ''' </summary>
        Private Cancelacion40_2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private Cancelacion40_1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private Cancelacion40_3OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has chosen credentials, or when the starting URL is not local.
        ''' While it is False, the Url setter may switch default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The setting named ..._WSTimbradoCFDIService is assigned through the shadowed Url
            ' setter, so the local-endpoint check already runs here.
            Me.Url = My.MySettings.Default.clsCFDI_Cancelacion_WSTimbradoCFDIService
            ' A local endpoint gets the current user's credentials without marking them as
            ' explicit, so moving Url off localhost later clears them again. Any other start marks
            ' them explicit, and the Url setter then leaves them alone.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold. Example: Url moves from localhost on port 8080
                ' to a remote host while the caller never set UseDefaultCredentials; default
                ' credentials are then turned off before the new URL is stored. Going from one
                ' local URL to another changes nothing.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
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
                ' Any assignment, even one that repeats the current value, marks the choice as
                ' explicit, so the Url setter stops overriding it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised on the thread or context captured by InvokeAsync when the matching Async call
        ''' finishes, fails or is cancelled. Results, Error and Cancelled come from that call.
        ''' </summary>
        Public Event Cancelacion40_2Completed As Cancelacion40_2CompletedEventHandler
        
        Public Event Cancelacion40_1Completed As Cancelacion40_1CompletedEventHandler
        
        Public Event Cancelacion40_3Completed As Cancelacion40_3CompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://wservicios/", ResponseNamespace:="http://wservicios/", Use:=System.Web.Services.[Description].SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Cancelacion40_2(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal rfcEmisor As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal fecha As String, <System.Xml.Serialization.XmlElementAttribute("folios", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal folios() As wsFolios40, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal signatureType As SignatureType, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal accesos As accesos) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> wsCancelacionResponse
            ' Invoke serializes the array by position against this method's parameter list, so the
            ' order must match the signature. It waits for the reply, and element 0 is the
            ' deserialized "return" element. SOAP faults and transport errors surface as
            ' exceptions here.
            Dim results() As Object = Me.Invoke("Cancelacion40_2", New Object() {rfcEmisor, fecha, folios, signatureType, accesos})
            Return CType(results(0),wsCancelacionResponse)
        End Function
        
        Public Overloads Sub Cancelacion40_2Async(ByVal rfcEmisor As String, ByVal fecha As String, ByVal folios() As wsFolios40, ByVal signatureType As SignatureType, ByVal accesos As accesos)
            Me.Cancelacion40_2Async(rfcEmisor, fecha, folios, signatureType, accesos, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is handed back in the event args and is also the key CancelAsync uses, so pass
        ''' a distinct object per concurrent call if you need to cancel or tell calls apart.
        ''' </summary>
        Public Overloads Sub Cancelacion40_2Async(ByVal rfcEmisor As String, ByVal fecha As String, ByVal folios() As wsFolios40, ByVal signatureType As SignatureType, ByVal accesos As accesos, ByVal userState As Object)
            If (Me.Cancelacion40_2OperationCompleted Is Nothing) Then
                Me.Cancelacion40_2OperationCompleted = AddressOf Me.OnCancelacion40_2OperationCompleted
            End If
            Me.InvokeAsync("Cancelacion40_2", New Object() {rfcEmisor, fecha, folios, signatureType, accesos}, Me.Cancelacion40_2OperationCompleted, userState)
        End Sub
        
        Private Sub OnCancelacion40_2OperationCompleted(ByVal arg As Object)
            ' Checks the implicit backing field of the event. With no handlers attached, the
            ' result and any error of the async call are dropped without notice.
            If (Not (Me.Cancelacion40_2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Cancelacion40_2Completed(Me, New Cancelacion40_2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://wservicios/", ResponseNamespace:="http://wservicios/", Use:=System.Web.Services.[Description].SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Cancelacion40_1(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal rfcEmisor As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal fecha As String, <System.Xml.Serialization.XmlElementAttribute("folios", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal folios() As wsFolios40, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary", IsNullable:=true)> ByVal publicKey() As Byte, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary", IsNullable:=true)> ByVal privateKey() As Byte, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal password As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal accesos As accesos) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> wsCancelacionResponse
            ' publicKey and privateKey are written as base64Binary. Because IsNullable is True, a
            ' Nothing array is still sent as a nil element instead of being left out. password
            ' travels as a plain element in the same body.
            Dim results() As Object = Me.Invoke("Cancelacion40_1", New Object() {rfcEmisor, fecha, folios, publicKey, privateKey, password, accesos})
            Return CType(results(0),wsCancelacionResponse)
        End Function
        
        Public Overloads Sub Cancelacion40_1Async(ByVal rfcEmisor As String, ByVal fecha As String, ByVal folios() As wsFolios40, ByVal publicKey() As Byte, ByVal privateKey() As Byte, ByVal password As String, ByVal accesos As accesos)
            Me.Cancelacion40_1Async(rfcEmisor, fecha, folios, publicKey, privateKey, password, accesos, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup as Cancelacion40_2Async, but the argument array has the seven
        ''' values in Cancelacion40_1's parameter order.
        ''' </summary>
        Public Overloads Sub Cancelacion40_1Async(ByVal rfcEmisor As String, ByVal fecha As String, ByVal folios() As wsFolios40, ByVal publicKey() As Byte, ByVal privateKey() As Byte, ByVal password As String, ByVal accesos As accesos, ByVal userState As Object)
            If (Me.Cancelacion40_1OperationCompleted Is Nothing) Then
                Me.Cancelacion40_1OperationCompleted = AddressOf Me.OnCancelacion40_1OperationCompleted
            End If
            Me.InvokeAsync("Cancelacion40_1", New Object() {rfcEmisor, fecha, folios, publicKey, privateKey, password, accesos}, Me.Cancelacion40_1OperationCompleted, userState)
        End Sub
        
        Private Sub OnCancelacion40_1OperationCompleted(ByVal arg As Object)
            If (Not (Me.Cancelacion40_1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Cancelacion40_1Completed(Me, New Cancelacion40_1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://wservicios/", ResponseNamespace:="http://wservicios/", Use:=System.Web.Services.[Description].SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Cancelacion40_3(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal nocertificado As String, <System.Xml.Serialization.XmlElementAttribute("folios", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal folios() As wsFolios40, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal accesos As accesos) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> wsCancelacionResponse
            ' Unlike the other two operations, this one sends no issuer RFC or date: only the
            ' certificate number, the folios and accesos.
            Dim results() As Object = Me.Invoke("Cancelacion40_3", New Object() {nocertificado, folios, accesos})
            Return CType(results(0),wsCancelacionResponse)
        End Function
        
        Public Overloads Sub Cancelacion40_3Async(ByVal nocertificado As String, ByVal folios() As wsFolios40, ByVal accesos As accesos)
            Me.Cancelacion40_3Async(nocertificado, folios, accesos, Nothing)
        End Sub
        
        Public Overloads Sub Cancelacion40_3Async(ByVal nocertificado As String, ByVal folios() As wsFolios40, ByVal accesos As accesos, ByVal userState As Object)
            If (Me.Cancelacion40_3OperationCompleted Is Nothing) Then
                Me.Cancelacion40_3OperationCompleted = AddressOf Me.OnCancelacion40_3OperationCompleted
            End If
            Me.InvokeAsync("Cancelacion40_3", New Object() {nocertificado, folios, accesos}, Me.Cancelacion40_3OperationCompleted, userState)
        End Sub
        
        Private Sub OnCancelacion40_3OperationCompleted(ByVal arg As Object)
            If (Not (Me.Cancelacion40_3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Cancelacion40_3Completed(Me, New Cancelacion40_3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base, which cancels the pending call registered with the same userState.
        ''' Its Completed event is then raised with Cancelled set to True.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only when the host equals localhost, ignoring case, and the port is 1024 or
        ''' higher. Example: localhost on port 8080 gives True; localhost on port 80 gives False;
        ''' any other host gives False. A relative or malformed non-empty string makes New Uri throw
        ''' UriFormatException.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Request wrapper holding one wsFolio. The operations take an array of these, and
    ''' XmlElementAttribute on that parameter writes each item as a repeated "folios" element with
    ''' no enclosing list element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wservicios/")>  _
    Public Class wsFolios40
        
        Private folioField As wsFolio
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property folio() As wsFolio
            Get
                Return Me.folioField
            End Get
            Set
                Me.folioField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One document to cancel: its uuid, the motivo code and, where used, folioSustitucion.
    ''' Properties left as Nothing are omitted from the XML, because these elements are not marked
    ''' nullable.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wservicios/")>  _
    Public Class wsFolio
        
        Private folioSustitucionField As String
        
        Private motivoField As String
        
        Private uuidField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property folioSustitucion() As String
            Get
                Return Me.folioSustitucionField
            End Get
            Set
                Me.folioSustitucionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property motivo() As String
            Get
                Return Me.motivoField
            End Get
            Set
                Me.motivoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set
                Me.uuidField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One item of the reply, giving the service's status and message for a single uuid. It is
    ''' filled only by deserialization of wsCancelacionResponse.folios.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wservicios/")>  _
    Public Class folio
        
        Private estatusUUIDField As String
        
        Private mensajeField As String
        
        Private uuidField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property estatusUUID() As String
            Get
                Return Me.estatusUUIDField
            End Get
            Set
                Me.estatusUUIDField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set
                Me.mensajeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set
                Me.uuidField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply shared by all three operations. codEstatus and mensaje describe the whole request,
    ''' acuse holds the receipt text, and folios lists per-document outcomes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wservicios/")>  _
    Public Class wsCancelacionResponse
        
        Private acuseField As String
        
        Private codEstatusField As String
        
        Private foliosField() As folio
        
        Private mensajeField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property acuse() As String
            Get
                Return Me.acuseField
            End Get
            Set
                Me.acuseField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property codEstatus() As String
            Get
                Return Me.codEstatusField
            End Get
            Set
                Me.codEstatusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArray plus XmlArrayItem means a "folios" wrapper element containing "folio" items. If
        ''' the wrapper is absent the property stays Nothing, while an empty wrapper yields an empty
        ''' array, so check for Nothing before looping.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.Xml.Serialization.XmlArrayItemAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property folios() As folio()
            Get
                Return Me.foliosField
            End Get
            Set
                Me.foliosField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set
                Me.mensajeField = value
            End Set
        End Property
    End Class
End Namespace
