' Declares the state of a Windows Forms window for building an invoice document: designer controls
' for the issuer and client address, the tax and total amounts, currency and payment choices, a
' related-UUID entry, and a QR code tab with colour, scale and correction-level settings.
' Alongside the controls, public fields let the calling code pass invoice values in and read the
' outcome back. Private fields hold the stamp results, and a shared FenlaTix.FachadaCfdiV4
' reference is common to every instance. The constructor builds the controls, and Dispose releases
' the component container before the base form cleans up.
Imports FenlaTix
Imports BrataVan
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Imports Microsoft.VisualBasic.FileIO
Imports System.Diagnostics
Imports System.Threading.Thread
Imports System.Web.Services

Imports System.Net.WebClient

Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.PowerPacks
Imports clsConexiones.clsCnxElriLor
Imports clsCrearTablas
Imports QuasaRo
Imports clsMensaje
Imports System.Data.SqlClient
Imports System.Web
Imports clsDocto
Imports clsProcedures
Imports ReportesImpresiones
Imports clsCFDI.DisenoComprobante


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTimbrado40
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field stays Nothing until InitializeComponent runs in the constructor.
    ''' WithEvents lets Handles clauses follow whichever instance is assigned, so replacing a
    ''' control at runtime moves its event handlers to the new instance.
    ''' </summary>
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents txtEstado As ClassLibrary1.UserControl1
    Friend WithEvents chkPrevio As System.Windows.Forms.CheckBox
    Friend WithEvents gridPartidas As System.Windows.Forms.DataGridView
    Friend WithEvents cboRelacion As System.Windows.Forms.ComboBox
    Friend WithEvents lblRelacion As System.Windows.Forms.Label
    Friend WithEvents lblUUIDRelacion As System.Windows.Forms.Label
    Friend WithEvents txtUUIDRelacion As ClassLibrary1.UserControl1
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents optUnaSola As System.Windows.Forms.RadioButton
    Friend WithEvents optParcialidades As System.Windows.Forms.RadioButton
    Friend WithEvents lblMostrador As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtSubtotal As ClassLibrary1.UserControl1
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents cboUSOCFDI As System.Windows.Forms.ComboBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents tabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCostoProm As System.Windows.Forms.Button
    Friend WithEvents txtEmailCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtPaisCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtReferenciaCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtEstadoCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtLocalidadCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtCPCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtMunicipioCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtColoniaCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtNoIntCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtNoExtCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtCalleCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtRFCCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents txtPRetISR As ClassLibrary1.UserControl1
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents cboRegimen As System.Windows.Forms.ComboBox
    Friend WithEvents txtPRetIVA As ClassLibrary1.UserControl1
    Friend WithEvents txtCP As ClassLibrary1.UserControl1
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents txtLocalidad As ClassLibrary1.UserControl1
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtMunicipio As ClassLibrary1.UserControl1
    Friend WithEvents txtColonia As ClassLibrary1.UserControl1
    Friend WithEvents txtNoInterior As ClassLibrary1.UserControl1
    Friend WithEvents txtNoExterior As ClassLibrary1.UserControl1
    Friend WithEvents txtCalle As ClassLibrary1.UserControl1
    Friend WithEvents txtRFC As ClassLibrary1.UserControl1
    Friend WithEvents txtNombreRazon As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSubTotalAntes As ClassLibrary1.UserControl1
    Friend WithEvents txtRetencionISR As ClassLibrary1.UserControl1
    Friend WithEvents txtRetencionIVA As ClassLibrary1.UserControl1
    ''' <summary>
    ''' txtUUID is a plain TextBox, unlike most entry fields here, which use
    ''' ClassLibrary1.UserControl1, so code that reads it uses the standard TextBox members.
    ''' </summary>
    Friend WithEvents txtUUID As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnUUID As System.Windows.Forms.Button
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents lblTipoCambio As System.Windows.Forms.Label
    Friend WithEvents cboMoneda As System.Windows.Forms.ComboBox
    Friend WithEvents lblMoneda As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents txtCtaPago As ClassLibrary1.UserControl1
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblCuenta As System.Windows.Forms.Label
    Friend WithEvents cboForma As System.Windows.Forms.ComboBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtLugarExpedicion As ClassLibrary1.UserControl1
    Friend WithEvents cboTipoDocto As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtDescuento As ClassLibrary1.UserControl1
    Friend WithEvents tabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtSerie As ClassLibrary1.UserControl1
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents TabQR As System.Windows.Forms.TabPage
    Friend WithEvents tabResultadoQR As System.Windows.Forms.TabControl
    Friend WithEvents tabQRConfiguracion As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents opForzarUTF As System.Windows.Forms.CheckBox
    Friend WithEvents pColorQR As System.Windows.Forms.Panel
    Friend WithEvents pColorFondo As System.Windows.Forms.Panel
    Friend WithEvents btColorQR As System.Windows.Forms.Button
    Friend WithEvents btColorFondo As System.Windows.Forms.Button
    ''' <summary>
    ''' A MaskedTextBox restricts what can be typed for the pixel scale, but its Text can still be
    ''' empty or partly filled, so any numeric conversion must handle that case.
    ''' </summary>
    Friend WithEvents txtEscalaPixel As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents lsNivelCorreccion As System.Windows.Forms.ComboBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents imgQR As System.Windows.Forms.PictureBox
    Friend WithEvents btImprimirQR As System.Windows.Forms.Button
    Friend WithEvents btGuardarQR As System.Windows.Forms.Button
    Friend WithEvents btGenerarQR As System.Windows.Forms.Button
    Friend WithEvents tabQRTextoResultante As System.Windows.Forms.TabPage
    Friend WithEvents txtTextoQR As System.Windows.Forms.TextBox
    Friend WithEvents btnCancelarsat As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtTipoCambio As ClassLibrary1.UserControl1
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents lblPRetISR As System.Windows.Forms.Label
    Friend WithEvents lblPRetIVA As System.Windows.Forms.Label
    Friend WithEvents txtRegimenCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents lblVigencia As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level makes these branch fields Private. They start as Nothing, not as empty
    ''' strings, until something assigns them.
    ''' </summary>
    Dim NombreSucursal As String
    Dim DireccionSucursal As String
    Dim CiudadSucursal As String
    Dim CPSucursal As String

    ''' <summary>
    ''' A Public Const is copied into any assembly that references it at compile time, so changing
    ''' this value means rebuilding those callers.
    ''' </summary>
    Public Const _Namespaceuri As String = _
   "http://www.sat.gob.mx/cfd/3"
    ''' <summary>
    ''' This is a mutable field, but _SchemaLocation below is a constant that repeats the same
    ''' namespace. If _NameSpace is reassigned, the two no longer agree. The schema location string
    ''' pairs the namespace with its XSD location, separated by one space.
    ''' </summary>
    Private _NameSpace As String = "http://factura.proveedor.example/addenda/ad"
    Private Const _SchemaLocation As String = _
      "http://factura.proveedor.example/addenda/ad http://factura.proveedor.example/addenda/ad/AD_Addenda.xsd"

    ''' <summary>
    ''' As public fields, these can be set or read directly by any caller, with no validation and no
    ''' change notification to the controls.
    ''' </summary>
    Public Cliente As String
    Public TipoComprobante As tipoTimbrado
    Public FacturaPeriodo As Boolean

    ''' <summary>
    ''' The public UUID and the private strUUID below are separate fields. Nothing shown copies one
    ''' into the other.
    ''' </summary>
    Public UUID As String

    Private FechaEmisionTimbrado As String
    Public Observaciones As String
    ''' <summary>
    ''' Both arrays are Nothing until assigned, so indexing or reading Length before assignment
    ''' throws a NullReferenceException.
    ''' </summary>
    Private ClaveUSO() As String
    Private FormaPago() As String

    ''' <summary>
    ''' All amounts below are kept as strings, so code that does arithmetic with them must parse
    ''' them first, and the result depends on the current culture's decimal separator.
    ''' </summary>
    Public Serie As String
    Public Folio As String
    Public Vendedor As String
    Public FechaVenc As String
    Public ListaPrecio As String
    ''' <summary>
    ''' Ok starts False and stays False unless something sets it, so a caller that reads it after
    ''' the form closes sees failure by default.
    ''' </summary>
    Public Ok As Boolean = False
    Public Ver As Boolean
    Public Subtotal As String
    Public Descuento As String
    Public IVA As String
    Public IEPS As String
    Public RetencionIVA As String
    Public RetencionISR As String
    Public PRetencionIVA As String
    Public PRetencionISR As String
    Public Total As String
    ''' <summary>
    ''' A new empty DataTable, with no columns, is created for each form instance. The field is
    ''' never Nothing unless it is reassigned.
    ''' </summary>
    Public dtPartidas As New DataTable


    ''' <summary>
    ''' Colours are stored as packed ARGB integers. Opaque white, 255,255,255,255, packs to
    ''' 0xFFFFFFFF, which is -1 as an Int32, and opaque black below packs to 0xFF000000, which is
    ''' -16777216. Color.FromArgb with a single Integer turns these back into colours.
    ''' </summary>
    Private colorFondoQR As Integer = Color.FromArgb(255, 255, 255, 255).ToArgb
    Private colorQR As Integer = Color.FromArgb(255, 0, 0, 0).ToArgb

    ''' <summary>
    ''' Shared means one reference is used by all instances of this form, so assigning it in one
    ''' window changes it for every other open window.
    ''' </summary>
    Private Shared factura As FenlaTix.FachadaCfdiV4


    ''' <summary>
    ''' Inside this class the unqualified name Path refers to this string field, not to
    ''' System.IO.Path, so static path helpers must be written as IO.Path or System.IO.Path.
    ''' </summary>
    Private Path As String
    ' Variables para almacenar la informacion del timbre
    Private strSelloSAT As String
    ''' <summary>
    ''' These strings are Nothing until the stamping result is stored, so reading them before that
    ''' yields Nothing, not an empty string.
    ''' </summary>
    Private strSelloCFD As String
    Private strUUID As String
    Private strCertificadoSAT As String
    Private fechaTimbrado As String
    Private noCertificado As String
    Private RfcProvCertif As String
    ''' <summary>
    ''' CadenaOriginal and SelloDigital are instance state, so each open window keeps its own copy,
    ''' unlike the shared factura reference.
    ''' </summary>
    Private CadenaOriginal As String
    Private SelloDigital As String
    Private strXML As String
    Private nombreDelArchivoXMLTimbrado As String


    ''' <summary>
    ''' RutaXML is public, so callers can read the XML path after the form has done its work.
    ''' </summary>
    Public RutaXML As String


    ''' <summary>
    ''' Paper defaults to False.
    ''' </summary>
    Private Paper As Boolean

    ''' <summary>
    ''' RegimenCliente is a separate string from the txtRegimenCliente control. Values typed into
    ''' the control do not reach this field unless code copies them.
    ''' </summary>
    Private RegimenCliente As String

    ''' <summary>
    ''' InitializeComponent must run before any control is touched. Any setup added to this
    ''' constructor has to come after that call, or the control fields are still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' When disposing is False, the call comes from finalization, and managed components
            ' are left alone because they may already have been finalized. The components check
            ' also covers forms that never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
