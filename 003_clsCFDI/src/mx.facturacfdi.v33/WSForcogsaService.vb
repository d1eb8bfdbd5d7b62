Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace mx.facturacfdi.v33

    ''' <summary>
    ''' SOAP client of the PAC's stamping service (WSForcogsaServicePortBinding): Autenticar gives a
    ''' token, Timbrar sends the sealed CFDI with that token and returns it stamped.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="WSForcogsaServicePortBinding", [Namespace]:="http://wservicios/")>
    Public Class WSForcogsaService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Url comes from application settings.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The endpoint is set once here from the settings entry; assigning Url on the instance
            ' afterwards sends the calls elsewhere.
            Me.Url = My.MySettings.Default.clsCFDI_mx_facturacfdi_v33_WSForcogsaService
        End Sub

        ''' <summary>
        ''' With the wrapped style, the request body is one Autenticar element holding usuario and
        ''' contrasena as child elements, in that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://wservicios/", ResponseNamespace:="http://wservicios/", Use:=System.Web.Services.[Description].SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Autenticar(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal usuario As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal contrasena As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> wsAutenticarResponse
            ' Invoke sends the request synchronously and blocks until the reply arrives; a SOAP
            ' fault is raised as a SoapException instead of returning a result.
            Dim results() As Object = Me.Invoke("Autenticar", New Object() {usuario, contrasena})
            ' The wrapped reply carries only the return element, so its deserialized object is at
            ' index 0.
            Return CType(results(0), wsAutenticarResponse)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://wservicios/", ResponseNamespace:="http://wservicios/", Use:=System.Web.Services.[Description].SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Timbrar(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal cfdi As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal token As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> wsTimbradoResponse
            ' Invoke maps this array by position onto the method's parameters, so cfdi must come
            ' before token.
            Dim results() As Object = Me.Invoke("Timbrar", New Object() {cfdi, token})
            Return CType(results(0), wsTimbradoResponse)
        End Function
    End Class

    ''' <summary>
    ''' XmlSerializer maps the return element's children onto the properties below by their element
    ''' names.
    ''' </summary>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wservicios/")>
    Public Class wsAutenticarResponse

        Private tokenField As String

        ''' <summary>
        ''' Unqualified means the token child element has no namespace, so it is matched by its bare
        ''' name.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' cfdi holds the stamped CFDI; when the PAC refuses it, cfdi is empty and mensaje says why.
    ''' </summary>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wservicios/")>
    Public Class wsTimbradoResponse

        Private cfdiField As String

        Private mensajeField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public Property cfdi() As String
            Get
                Return Me.cfdiField
            End Get
            Set
                Me.cfdiField = Value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set
                Me.mensajeField = Value
            End Set
        End Property
    End Class
End Namespace
