' Declares a Windows Forms form with its controls and per-instance state, kept in a
' designer-generated partial class. The constructor builds the controls through
' InitializeComponent. Dispose releases the form's component container and then always hands off
' to the base form. Apart from the two QR colours, the fields here are only declared and never
' read or assigned in these lines.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmComplementosPagosCxC
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure MyBase.Dispose still runs if disposing the container
        ' throws.
        Try
            ' components stays Nothing when no designer component needed a container. disposing is
            ' False on the finalizer path, where other managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Container owned by the form; its contents are released only through Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents radTalvobex As System.Windows.Forms.RadioButton
    Friend WithEvents radGeyser As System.Windows.Forms.RadioButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents lblMontoTotal As System.Windows.Forms.Label
    Friend WithEvents txtMontoTotal As ClassLibrary1.UserControl1
    Friend WithEvents lblCancelado As System.Windows.Forms.Label
    Friend WithEvents btnCancelarsat As System.Windows.Forms.Button
    Friend WithEvents cboConceptoCxC As System.Windows.Forms.ComboBox
    Friend WithEvents lblDocumento As System.Windows.Forms.Label
    Friend WithEvents txtDocumento As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMonto As ClassLibrary1.UserControl1


#End Region

#Region " Declaraciones "

    'Declaraciones de Pagos
    Dim dtG As New DataTable
    Dim drG As DataRow

    '---------- POS ---
    Public Serie As String
    Public Folio As String
    '------------------

    Public Editar As Boolean
    Public IDPago As Long
    '----
    Private TipoCadPago As String
    Private CertPago As String
    Private CadPago As String
    Private SelloPago As String
    Private NumOperacion As String

    ''' <summary>
    ''' Arrays declared without a size, like this one and the ones below, stay Nothing until they
    ''' are assigned or ReDim'd.
    ''' </summary>
    Private Concepto() As String

    Private FechaEmisionTimbrado As String

    '----


    'Codigo para QR
    Private colorFondoQR As Integer = Color.FromArgb(255, 255, 255, 255).ToArgb
    ''' <summary>
    ''' Opaque black packs to &amp;HFF000000, which is -16777216 as a signed Integer.
    ''' </summary>
    Private colorQR As Integer = Color.FromArgb(255, 0, 0, 0).ToArgb

    Public Cliente As String
    Private Path As String
    Private strSelloSAT As String
    Private strSelloCFD As String
    Private strUUID As String
    Private strCertificadoSAT As String
    Private fechaTimbrado As String
    Private noCertificado As String
    Private RfcProvCertif As String
    Private CadenaOriginal As String
    Private SelloDigital As String
    Private strXML As String
    Private nombreDelArchivoXMLTimbrado As String
    Public Ok As Boolean

    Private BancoEmisor As String = ""
    Private RFCCuentaEmisor As String = ""
    Private CuentaEmisor As String = ""
    ''' <summary>
    ''' Unlike the other bank fields, this one has no initializer, so it starts as Nothing rather
    ''' than an empty string.
    ''' </summary>
    Private BancoReceptor As String
    Private RFCCuentaReceptor As String = ""
    Private CuentaReceptor As String = ""

    Private auxFechaPago As Date

    Private ClaveUSO() As String
    Private FormaPago() As String
    Private CuentasOrigen() As sCuentas
    Private CuentasDestino() As sCuentas

    Private ClaveCliente As String
    Private ArchivoSPEI As String

#End Region

End Class
