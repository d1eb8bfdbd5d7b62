Option Strict Off
Option Explicit On

Imports System.ComponentModel

Namespace Cancelacion

    ''' <summary>
    ''' Credentials of the cancellation service, sent with every operation.
    ''' </summary>
    <System.SerializableAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wservicios/")>
    Public Class accesos

        Private passwordField As String

        Private usuarioField As String

        ''' <summary>
        ''' Unqualified form writes the element without the type's namespace, so the service
        ''' receives a bare password element inside accesos.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public Property password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = Value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public Property usuario() As String
            Get
                Return Me.usuarioField
            End Get
            Set
                Me.usuarioField = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Kind of signature of Cancelacion40_2; no caller sets one.
    ''' </summary>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wservicios/")>
    Public Class SignatureType
    End Class

    ''' <summary>
    ''' Each delegate's name matches the event-args class of the same operation, which its event
    ''' passes along.
    ''' </summary>
    Public Delegate Sub Cancelacion40_1CompletedEventHandler(ByVal sender As Object, ByVal e As Cancelacion40_1CompletedEventArgs)

    Public Delegate Sub Cancelacion40_2CompletedEventHandler(ByVal sender As Object, ByVal e As Cancelacion40_2CompletedEventArgs)

    Public Delegate Sub Cancelacion40_3CompletedEventHandler(ByVal sender As Object, ByVal e As Cancelacion40_3CompletedEventArgs)

    Public Class Cancelacion40_1CompletedEventArgs
        Inherits AsyncCompletedEventArgs

        ''' <summary>
        ''' The results array is received but not kept; only the exception, the cancelled flag and
        ''' the user state reach the base class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class Cancelacion40_2CompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class Cancelacion40_3CompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class
End Namespace
