' Designer half of a Windows Forms form that holds the data of an invoice to be stamped: issuer,
' emission and client address fields, document type, payment, currency and totals, a line-item
' grid, related-UUID input, and a QR-code generator with colour, scale and correction settings.
' The constructor calls InitializeComponent, which must run before any control field is used,
' because every WithEvents field stays Nothing until then. Public fields are the form's exchange
' surface: any code holding the form can set client, series, folio, totals and a DataTable of line
' items, and can read Ok and UUID. Private String fields hold stamping results such as seals,
' certificate data, the original string and XML text, and the form's methods share them. Dispose
' releases the designer component container and then the form itself.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTimbrado33
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even when disposing the component container
        ' throws, so the form's window handle and base resources are still released.
        Try
            ' disposing is False on the finalizer path, and managed objects are skipped then
            ' because they may already be finalized. components stays Nothing when the designer
            ' created no container-owned components, hence the null check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing disposing through lets the Form base class take the same managed or
            ' unmanaged cleanup path as this override.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind through Handles clauses. Reassigning any of these fields
    ''' detaches handlers from the old control and attaches them to the new one. Each field is
    ''' Nothing until InitializeComponent creates the control.
    ''' </summary>
    Friend WithEvents tabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Most address and contact inputs use the ClassLibrary1.UserControl1 type rather than TextBox,
    ''' so reading or writing their values goes through that type's members.
    ''' </summary>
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
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents cboUSOCFDI As System.Windows.Forms.ComboBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents txtPRetISR As ClassLibrary1.UserControl1
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtPRetIVA As ClassLibrary1.UserControl1
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txtRetencionISR As ClassLibrary1.UserControl1
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtRetencionIVA As ClassLibrary1.UserControl1
    Friend WithEvents Label47 As System.Windows.Forms.Label
    ''' <summary>
    ''' txtUUID is a plain TextBox, unlike the UserControl1 inputs around it, so its value is read
    ''' through the standard Text property.
    ''' </summary>
    Friend WithEvents txtUUID As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnUUID As System.Windows.Forms.Button
    Friend WithEvents Label49 As System.Windows.Forms.Label
    ''' <summary>
    ''' When optParcialidades and optUnaSola share a container, WinForms keeps at most one of them
    ''' checked, so code can test either one to learn the chosen mode.
    ''' </summary>
    Friend WithEvents optParcialidades As System.Windows.Forms.RadioButton
    Friend WithEvents optUnaSola As System.Windows.Forms.RadioButton
    Friend WithEvents txtCtaPago As ClassLibrary1.UserControl1
    Friend WithEvents lblCuenta As System.Windows.Forms.Label
    Friend WithEvents txtCondicionesPago As ClassLibrary1.UserControl1
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents cboForma As System.Windows.Forms.ComboBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtLugarExpedicion As ClassLibrary1.UserControl1
    Friend WithEvents cboTipoDocto As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtDescuento As ClassLibrary1.UserControl1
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
    ''' A MaskedTextBox admits only characters its Mask allows, yet its Text can still be blank or
    ''' partly filled, so parsing the pixel scale must handle empty input.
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
    ''' <summary>
    ''' Timer1 and Timer2 raise Tick on the UI thread and only while Enabled, so their handlers can
    ''' touch controls without marshalling.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    ''' <summary>
    ''' OpenFileDialog1 yields a usable FileName only when ShowDialog returns DialogResult.OK. On
    ''' Cancel, FileName keeps whatever value it held before.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cboRegimen As System.Windows.Forms.ComboBox
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents txtEstado As ClassLibrary1.UserControl1
    Friend WithEvents txtLocalidad As ClassLibrary1.UserControl1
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
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkExpedicion As System.Windows.Forms.CheckBox
    Friend WithEvents txtReferenciaEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtEstadoEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtLocalidadEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtCPEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtMunicipioEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtColoniaEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtNoInteriorEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtNoExteriorEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtCalleEmision As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents txtSubtotal As ClassLibrary1.UserControl1
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtSubTotalAntes As ClassLibrary1.UserControl1
    Friend WithEvents lblMostrador As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents lblUUIDRelacion As System.Windows.Forms.Label
    Friend WithEvents txtUUIDRelacion As ClassLibrary1.UserControl1
    Friend WithEvents cboRelacion As System.Windows.Forms.ComboBox
    Friend WithEvents lblRelacion As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    ''' <summary>
    ''' If gridPartidas is bound to dtPartidas, edits made in the grid flow straight into that
    ''' DataTable's rows.
    ''' </summary>
    Friend WithEvents gridPartidas As System.Windows.Forms.DataGridView
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents btnCancelarsat As System.Windows.Forms.Button
    Friend WithEvents chkPrevio As System.Windows.Forms.CheckBox
    Friend WithEvents lblMoneda As System.Windows.Forms.Label
    Friend WithEvents cboMoneda As System.Windows.Forms.ComboBox
    Friend WithEvents lblTipoCambio As System.Windows.Forms.Label
    Friend WithEvents txtTipoCambio As ClassLibrary1.UserControl1
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents btnCostoProm As System.Windows.Forms.Button
    Friend WithEvents lblVigencia As System.Windows.Forms.Label

    ''' <summary>
    ''' No value in the public fields below is validated here, so empty strings or Nothing pass
    ''' through unchanged to whatever reads them.
    ''' </summary>
    Public Cliente As String
    Public TipoComprobante As clsCFDI.frmTimbrado33.tipoTimbrado
    Public FacturaPeriodo As Boolean

    Public UUID As String

    'Agregado 
    Private FechaEmisionTimbrado As String
    ''' <summary>
    ''' Observaciones starts as Nothing, not as an empty string, so string methods called on it
    ''' before assignment throw.
    ''' </summary>
    Public Observaciones As String

    ''' <summary>
    ''' ClaveUSO and FormaPago are declared without a size, so they are Nothing until an array is
    ''' assigned. Indexing them or reading Length before that throws NullReferenceException.
    ''' </summary>
    Private ClaveUSO() As String
    Private FormaPago() As String

    Public Serie As String
    Public Folio As String
    Public Vendedor As String

    Public FechaVenc As String
    Public ListaPrecio As String
    ''' <summary>
    ''' Ok starts as False explicitly, so a reader sees False unless the form's code sets it.
    ''' </summary>
    Public Ok As Boolean = False
    Public Ver As Boolean

    ''' <summary>
    ''' Amounts are kept as String, so no rounding or numeric formatting happens in these fields.
    ''' Arithmetic needs a culture-aware parse: for example, "1,234.50" parses to 1234.5 only under
    ''' a culture that uses the comma as the group separator and the dot as the decimal separator.
    ''' </summary>
    Public Subtotal As String
    Public Descuento As String
    Public IVA As String
    Public IEPS As String
    Public RetencionIVA As String
    Public RetencionISR As String
    Public Total As String
    ''' <summary>
    ''' dtPartidas is created with each form instance but starts with no columns and no rows.
    ''' Columns must be defined before added rows can carry any values.
    ''' </summary>
    Public dtPartidas As New DataTable


    ''-------------------------------------------------------------------------------------------------------
    '' Inicia Generador de QR
    ''-------------------------------------------------------------------------------------------------------

    Private colorFondoQR As Integer = Color.FromArgb(255, 255, 255, 255).ToArgb()
    ''' <summary>
    ''' Both QR colours are stored as packed ARGB Integers. Opaque white (255,255,255,255) packs to
    ''' &amp;HFFFFFFFF, which is -1 as a signed Integer, and opaque black (255,0,0,0) packs to
    ''' &amp;HFF000000, which is -16777216. Color.FromArgb on the Integer turns either value back
    ''' into a Color.
    ''' </summary>
    Private colorQR As Integer = Color.FromArgb(255, 0, 0, 0).ToArgb()

    ''' <summary>
    ''' This field named Path shadows System.IO.Path inside the class, so calls to the IO helper
    ''' here must write the full System.IO.Path qualifier.
    ''' </summary>
    Private Path As String
    ''-------------------------------------------------------------------------------------------------------
    '' Termina Generador de QR
    ''-------------------------------------------------------------------------------------------------------

    Private strSelloSAT As String
    ''' <summary>
    ''' The stamping results (seals, UUID, certificate, stamp date, certificate number, provider
    ''' RFC, original string, digital seal and XML text) are private Strings shared among the form's
    ''' methods, and each is Nothing until assigned.
    ''' </summary>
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
    ''' <summary>
    ''' RutaXML is public, unlike the neighbouring stamping fields, so outside code can read or set
    ''' the XML path directly.
    ''' </summary>
    Public RutaXML As String
    Private Paper As Boolean

    ''' <summary>
    ''' InitializeComponent must stay the first call. Any statement added here that touches a
    ''' control must come after it, or it will hit fields that are still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
