' Declares the designer part of a Windows Forms window built around CFDI stamping: it disposes the
' designer's component container, declares the form's controls as WithEvents fields, and holds the
' state the rest of the class works with. Public fields carry data in and out, such as the client,
' series, folio, the amounts as strings and the Ok flag. Private fields, named for stamping
' results, hold seals, certificate, UUID and XML text, along with the QR colors. One FachadaCfdiV4
' reference sits in a Shared field, so every instance of this form sees the same object. The
' constructor only runs InitializeComponent.
Imports System.Math
Imports System.Xml.Serialization
Imports System.Web.Services
Imports System.IO
Imports System.Data.SqlClient
Imports clsCFDI.BrataVan.DetallePago
Imports clsCFDI.FenlaTix.FachadaCfdiV4
Imports quasaro.cfdi
Imports System.Drawing.Drawing2D
Imports System.Web
Imports System.Drawing.Imaging
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTimbradoPeriodo40
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if disposing the component container
        ' throws, so the base form still releases its handle and child controls.
        Try
            ' The container is disposed only on an explicit Dispose call, when disposing is True,
            ' not on the finalizer path. The field can be Nothing, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls through Handles clauses.
    ''' Assigning a different object to one of these fields moves those handlers to the new object,
    ''' so swap controls only through the field.
    ''' </summary>
    Friend WithEvents tabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCliente As System.Windows.Forms.Button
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
    Friend WithEvents chkPrevio As System.Windows.Forms.CheckBox
    Friend WithEvents gridPartidas As System.Windows.Forms.DataGridView
    Friend WithEvents cboRelacion As System.Windows.Forms.ComboBox
    Friend WithEvents lblRelacion As System.Windows.Forms.Label
    Friend WithEvents lblUUIDRelacion As System.Windows.Forms.Label
    Friend WithEvents cboRegimen As System.Windows.Forms.ComboBox
    Friend WithEvents txtUUIDRelacion As ClassLibrary1.UserControl1
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents optUnaSola As System.Windows.Forms.RadioButton
    Friend WithEvents optParcialidades As System.Windows.Forms.RadioButton
    Friend WithEvents lblMostrador As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtSubTotalAntes As ClassLibrary1.UserControl1
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents cboUSOCFDI As System.Windows.Forms.ComboBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents txtPRetISR As ClassLibrary1.UserControl1
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents txtPRetIVA As ClassLibrary1.UserControl1
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txtEstado As ClassLibrary1.UserControl1
    Friend WithEvents txtLocalidad As ClassLibrary1.UserControl1
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtCP As ClassLibrary1.UserControl1
    Friend WithEvents txtMunicipio As ClassLibrary1.UserControl1
    Friend WithEvents txtColonia As ClassLibrary1.UserControl1
    Friend WithEvents txtNoInterior As ClassLibrary1.UserControl1
    Friend WithEvents txtNoExterior As ClassLibrary1.UserControl1
    Friend WithEvents txtCalle As ClassLibrary1.UserControl1
    Friend WithEvents txtRFC As ClassLibrary1.UserControl1
    Friend WithEvents txtNombreRazon As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSubtotal As ClassLibrary1.UserControl1
    Friend WithEvents tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRetencionISR As ClassLibrary1.UserControl1
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtCalleEmision As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNoExteriorEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtRetencionIVA As ClassLibrary1.UserControl1
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtUUID As System.Windows.Forms.TextBox
    Friend WithEvents txtNoInteriorEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtLocalidadEmision As ClassLibrary1.UserControl1
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnUUID As System.Windows.Forms.Button
    Friend WithEvents txtCPEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtColoniaEmision As ClassLibrary1.UserControl1
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents txtMunicipioEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtCtaPago As ClassLibrary1.UserControl1
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblTipoCambio As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cboMoneda As System.Windows.Forms.ComboBox
    Friend WithEvents lblMoneda As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblCuenta As System.Windows.Forms.Label
    Friend WithEvents txtCondicionesPago As ClassLibrary1.UserControl1
    Friend WithEvents txtEstadoEmision As ClassLibrary1.UserControl1
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents cboForma As System.Windows.Forms.ComboBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtLugarExpedicion As ClassLibrary1.UserControl1
    Friend WithEvents cboTipoDocto As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtDescuento As ClassLibrary1.UserControl1
    Friend WithEvents txtReferenciaEmision As ClassLibrary1.UserControl1
    Friend WithEvents chkExpedicion As System.Windows.Forms.CheckBox
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents tabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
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
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so a Tick handler can read and change
    ''' these controls directly without Invoke.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtTipoCambio As ClassLibrary1.UserControl1
    Friend WithEvents lblVigencia As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents cboPeriodicidad As System.Windows.Forms.ComboBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents cboPeriodo As System.Windows.Forms.ComboBox
    Friend WithEvents lblPeriodo As System.Windows.Forms.Label

    ''' <summary>
    ''' Cliente starts as Nothing. Apart from Ok and dtPartidas, none of the fields from here down
    ''' get a value at construction, so they stay Nothing or default until assigned after New.
    ''' </summary>
    Public Cliente As String

    ''' <summary>
    ''' Establece el tipo de comprobante a generar
    ''' </summary>
    Public TipoComprobante As tipoTimbrado

    ''' <summary>
    ''' Determina si se va a generar factura periódica
    ''' </summary>
    Public FacturaPeriodo As Boolean

    ''' <summary>
    ''' UUID is public and separate from the private strUUID. Nothing in these declarations links
    ''' the two, so assigning one leaves the other unchanged.
    ''' </summary>
    Public UUID As String
    ''' <summary>
    ''' Dim at class level declares a Private field, so FechaEmisionTimbrado is reachable only
    ''' inside this form, unlike the Public fields next to it.
    ''' </summary>
    Dim FechaEmisionTimbrado As String
    Public Observaciones As String
    ''' <summary>
    ''' ClaveUSO and FormaPago stay Nothing until assigned, so indexing them or reading Length
    ''' before then throws NullReferenceException.
    ''' </summary>
    Private ClaveUSO As String()
    Private FormaPago As String()
    Public Serie As String
    Public Folio As String
    Public Vendedor As String
    Public FechaVenc As String
    Public ListaPrecio As String

    ''' <summary>
    ''' Ok starts False explicitly, so a caller reading it after the form closes sees False unless
    ''' code in the class set it.
    ''' </summary>
    Public Ok As Boolean = False
    Public Ver As Boolean
    ''' <summary>
    ''' The amounts are held as String rather than Decimal, so they must be converted before any
    ''' arithmetic, and their format and rounding depend on whatever assigns them.
    ''' </summary>
    Public Subtotal As String
    Public Descuento As String
    Public IVA As String
    Public IEPS As String
    Public RetencionIVA As String
    Public RetencionISR As String
    Public Total As String

    ''' <summary>
    ''' dtPartidas is created along with the form, so it is never Nothing. It starts with no columns
    ''' and no rows until something defines and fills them.
    ''' </summary>
    Public dtPartidas As New System.Data.DataTable


    ''' <summary>
    ''' Colors are kept as packed ARGB integers. Opaque white (alpha 255, red 255, green 255, blue
    ''' 255) packs to &amp;HFFFFFFFF, which is -1 as a signed Integer.
    ''' </summary>
    Private colorFondoQR As Integer = System.Drawing.Color.FromArgb(255, 255, 255, 255).ToArgb
    ''' <summary>
    ''' Opaque black (255, 0, 0, 0) packs to &amp;HFF000000, or -16777216. Color.FromArgb on this
    ''' value gives the Color back, so the defaults pair black for colorQR with white for
    ''' colorFondoQR.
    ''' </summary>
    Private colorQR As Integer = System.Drawing.Color.FromArgb(255, 0, 0, 0).ToArgb


    ''' <summary>
    ''' This field shares its name with System.IO.Path, which is imported above. Inside this class
    ''' the bare name Path binds to this String field, so members of the IO class must be written as
    ''' IO.Path or System.IO.Path.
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
    Public RutaXML As String
    ''' <summary>
    ''' As a Const, _Namespaceuri belongs to the type and can be read as
    ''' frmTimbradoPeriodo40._Namespaceuri without creating a form. Its value is the SAT CFDI
    ''' version 3 namespace URI.
    ''' </summary>
    Public Const _Namespaceuri As String = "http://www.sat.gob.mx/cfd/3"
    ''' <summary>
    ''' _NameSpace is an instance field, not a Const, so each form holds its own copy and code in
    ''' the class can reassign it.
    ''' </summary>
    Private _NameSpace As String = "http://factura.empresa.example/addenda/em"
    ''' <summary>
    ''' Shared puts one factura on the type rather than on each form. Two open instances therefore
    ''' read and overwrite the same reference, and it outlives any single form until something
    ''' reassigns it.
    ''' </summary>
    Private Shared factura As FenlaTix.FachadaCfdiV4

    ''' <summary>
    ''' Only InitializeComponent runs here. No field beyond those with initializers above receives a
    ''' value during construction.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
