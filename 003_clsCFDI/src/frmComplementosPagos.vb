' Designer-side partial declaration of a Windows Forms form: it declares the form's controls and a
' set of per-form state fields (serie, folio, payment id, seal and certificate strings, bank
' account data, QR colours), builds the form in its constructor and releases its components on
' disposal. Public fields such as Serie, Folio, Editar and IDPago can be set by callers before the
' form is shown.
Imports ClassLibrary1.Funciones
Imports clsMensaje.clsMensaje
Imports System.IO
Imports clsConexiones.clsConexiones
Imports FenlaTix.basGeneral
Imports clsCrearTablas.clsCrearTablas
Imports FenlaTix.clsBDRelaciones
Imports clsProcedures.clsProcedureBD
Imports QuasaRo.clsCFDI33Ingresos
Imports ReportesImpresiones.clsReportesImpresiones
Imports clsConstantesCFDI.clsCFDIConstantes
Imports System.Xml.Serialization
Imports System.Xml
Imports clsCFDI.USCFDI33
Imports clsCFDI.USCFDIIngresos
Imports BrataVan
Imports clsDocto.clsDocs
Imports QuasaRo.clsCer
Imports System.Security.Cryptography.Xml
Imports clsCFDI.USSpei
Imports ThoughtWorks.QRCode.Codec
Imports System.Drawing.Imaging
Imports AyudaClientes.USAyudaCliente
Imports ReportesImpresiones
Imports clsRepPgoSAT20

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmComplementosPagos
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True). The container
            ' may be Nothing when no container-owned components were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents lblMontoTotal As System.Windows.Forms.Label
    Friend WithEvents txtMontoTotal As ClassLibrary1.UserControl1
    Friend WithEvents lblCancelado As System.Windows.Forms.Label
    Friend WithEvents btnCancelarsat As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtRegimenCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As Label
    Friend WithEvents txtCPCliente As ClassLibrary1.UserControl1

    'Variables de la grilla y tabla
    Dim dtG As New DataTable
    ''' <summary>
    ''' drG starts as Nothing. dtG is created by its field initializer, so it already exists when
    ''' the constructor body runs.
    ''' </summary>
    Dim drG As DataRow

    Public Serie As String
    Public Folio As String

    Public Editar As Boolean


    Public IDPago As Long

    'Parametros para reconfeccionar la cadena de pago
    Private TipoCadPago As String
    Private CertPago As String
    Private CadPago As String
    Private SelloPago As String
    Private NumOperacion As String
    Private FechaEmisionTimbrado As String
    'Datos el XML
    Public Cliente As String
    ''' <summary>
    ''' ToArgb stores the colour as a signed integer: opaque white (255,255,255,255) becomes -1, and
    ''' opaque black below becomes -16777216.
    ''' </summary>
    Private colorFondoQR As Integer = Color.FromArgb(255, 255, 255, 255).ToArgb
    Private colorQR As Integer = Color.FromArgb(255, 0, 0, 0).ToArgb
    ''' <summary>
    ''' Inside this class, Path refers to this string field, so members of System.IO.Path must be
    ''' written fully qualified.
    ''' </summary>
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
    ''' Unlike its neighbours, this field has no initializer, so it starts as Nothing rather than
    ''' "".
    ''' </summary>
    Private BancoReceptor As String
    Private RFCCuentaReceptor As String = ""
    Private CuentaReceptor As String = ""


    ''' <summary>
    ''' This field starts as Date.MinValue until it is assigned.
    ''' </summary>
    Private auxFechaPago As Date
    ''' <summary>
    ''' These arrays are Nothing until assigned, so reading Length or indexing them before then
    ''' throws.
    ''' </summary>
    Private ClaveUSO() As String
    Private FormaPago() As String
    Private CuentasOrigen() As sCuentas
    Private CuentasDestino() As sCuentas
    Private ArchivoSPEI As String

    ''' <summary>
    ''' Field initializers run before this body, then InitializeComponent creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
