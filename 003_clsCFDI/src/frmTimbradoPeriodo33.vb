' Declares the controls and working state of a Windows Forms window. The constructor builds the
' controls, and Dispose releases the designer's component container. The other fields hold values
' that callers can read and write, private text results, QR colour defaults, two namespace strings
' and one object shared by every instance of the form. Public fields have no validation between a
' caller and the stored value. The control fields stay Nothing until the constructor has run.
Imports System.IO
Imports ThoughtWorks.QRCode.Codec
Imports ThoughtWorks.QRCode.Codec.Util

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTimbradoPeriodo33
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every WithEvents control field below is Nothing until InitializeComponent runs, so nothing
    ''' may touch a control before this call returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if releasing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, where other managed
            ' objects must not be touched. components can also be Nothing when no designer
            ' component needs a container, so both checks are needed.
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
    ''' Because these fields are WithEvents, assigning a control to one attaches any Handles clauses
    ''' for it, and assigning a different control moves those handlers to the new one.
    ''' </summary>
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
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtTipoCambio As ClassLibrary1.UserControl1
    Friend WithEvents lblVigencia As System.Windows.Forms.Label

    ''' <summary>
    ''' These Public fields can be written directly from outside the form, so their values are
    ''' whatever the caller last assigned.
    ''' </summary>
    Public Cliente As String
    Public TipoComprobante As tipoTimbrado
    Public FacturaPeriodo As Boolean
    Public UUID As String
    Private FechaEmisionTimbrado As String
    Public Observaciones As String
    ''' <summary>
    ''' Both arrays start as Nothing, so indexing or reading Length before one is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Private ClaveUSO, FormaPago As String()
    Public Serie, Folio, Vendedor, FechaVenc, ListaPrecio As String
    ''' <summary>
    ''' Ok is set explicitly to False. Ver also starts False because it is a Boolean with no
    ''' initializer.
    ''' </summary>
    Public Ok As Boolean = False
    Public Ver As Boolean
    ''' <summary>
    ''' The amounts are stored as text, so any arithmetic on them needs an explicit conversion
    ''' first, and an empty or non-numeric string fails at that point.
    ''' </summary>
    Public Subtotal, Descuento, IVA, IEPS, RetencionIVA, RetencionISR, Total As String
    ''' <summary>
    ''' Each instance gets its own empty table here, so dtPartidas is never Nothing at construction,
    ''' but it has no columns until some are added.
    ''' </summary>
    Public dtPartidas As New DataTable

    ''' <summary>
    ''' ToArgb packs alpha, red, green and blue into one signed Integer. Opaque white (255, 255,
    ''' 255, 255) gives &amp;HFFFFFFFF, which is -1.
    ''' </summary>
    Dim colorFondoQR As Integer = Drawing.Color.FromArgb(255, 255, 255, 255).ToArgb
    ''' <summary>
    ''' Opaque black (255, 0, 0, 0) packs to &amp;HFF000000, which is -16777216 as a signed Integer.
    ''' </summary>
    Dim colorQR As Integer = Drawing.Color.FromArgb(255, 0, 0, 0).ToArgb
    ''' <summary>
    ''' Inside this class the simple name Path resolves to this String field rather than to the
    ''' imported System.IO.Path type, so that type must be written with its full namespace here.
    ''' </summary>
    Dim Path As String

    ''' <summary>
    ''' The stamp-related strings below all start as Nothing until they are assigned.
    ''' </summary>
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
    ''' As a Const this value is implicitly Shared and fixed at compile time. It is the SAT
    ''' namespace used by version 3 CFDI documents.
    ''' </summary>
    Public Const _Namespaceuri As String = "http://www.sat.gob.mx/cfd/3"
    ''' <summary>
    ''' Unlike the constant above, this is an ordinary instance field, so each form holds its own
    ''' copy and can change it.
    ''' </summary>
    Private _NameSpace As String = "http://facturas.proveedor.example/addenda/adn"

    ''' <summary>
    ''' Being Shared, this single reference is seen by every instance of the form, so assigning it
    ''' from one window replaces it for all of them.
    ''' </summary>
    Private Shared factura As QuasaRo.FachadaCfdv33

End Class
