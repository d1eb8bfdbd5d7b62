' Declares the controls and state fields of a Windows Forms form that gathers issuer, customer,
' payment and amount data, lists line items in a grid, and holds QR image settings and text. The
' constructor builds every control through InitializeComponent before anything else runs. The
' public fields are how calling code passes values in or reads results back. The private string
' fields hold values kept between the form's own methods, and all start as Nothing. Dispose
' releases the designer's component container and then always hands off to the base form.
Imports ClassLibrary1
Imports ThoughtWorks.QRCode.Codec
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Xml.XPath
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTimbradoFer
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents so that Handles clauses can bind event procedures to it.
    ''' Assigning a new control to one of these fields moves those handlers to the new instance and
    ''' detaches them from the old one. The fields stay Nothing until InitializeComponent assigns
    ''' them, so any code that reaches a control earlier fails.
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
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents cboRegimen As System.Windows.Forms.ComboBox
    Friend WithEvents txtPRetIVA As ClassLibrary1.UserControl1
    Friend WithEvents txtCP As ClassLibrary1.UserControl1
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents txtLocalidad As ClassLibrary1.UserControl1
    Friend WithEvents Label20 As System.Windows.Forms.Label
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
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txtRetencionISR As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCalleEmision As ClassLibrary1.UserControl1
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtRetencionIVA As ClassLibrary1.UserControl1
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtNoExteriorEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtCPEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtUUID As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtMunicipioEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtNoInteriorEmision As ClassLibrary1.UserControl1
    Friend WithEvents btnUUID As System.Windows.Forms.Button
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtColoniaEmision As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblTipoCambio As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cboMoneda As System.Windows.Forms.ComboBox
    Friend WithEvents lblMoneda As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents txtCtaPago As ClassLibrary1.UserControl1
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblCuenta As System.Windows.Forms.Label
    Friend WithEvents txtCondicionesPago As ClassLibrary1.UserControl1
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtLocalidadEmision As ClassLibrary1.UserControl1
    Friend WithEvents cboForma As System.Windows.Forms.ComboBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtLugarExpedicion As ClassLibrary1.UserControl1
    Friend WithEvents cboTipoDocto As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtDescuento As ClassLibrary1.UserControl1
    Friend WithEvents txtEstadoEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtReferenciaEmision As ClassLibrary1.UserControl1
    Friend WithEvents tabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkExpedicion As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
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

    ''' <summary>
    ''' These public fields have no property wrapper or validation. Whatever a caller writes is
    ''' stored exactly as given, and a field nobody sets stays Nothing or False.
    ''' </summary>
    Public Cliente As String
    Public TipoComprobante As tipoTimbrado
    Public FacturaPeriodo As Boolean
    Public UUID As String
    ''' <summary>
    ''' Unlike the neighbouring public fields, this value can only be set and read from inside the
    ''' form.
    ''' </summary>
    Private FechaEmisionTimbrado As String
    Public Observaciones As String
    ''' <summary>
    ''' These two arrays are declared without a size and start as Nothing. Indexing them, or reading
    ''' their Length, before an array is assigned throws a NullReferenceException.
    ''' </summary>
    Dim ClaveUSO() As String
    Dim FormaPago() As String

    Public Serie As String
    Public Folio As String
    Public Vendedor As String
    Public FechaVenc As String
    Public ListaPrecio As String
    ''' <summary>
    ''' Ok starts as False. A caller that reads it without any code in the form setting it gets
    ''' False, not an uninitialised value.
    ''' </summary>
    Public Ok As Boolean = False
    ''' <summary>
    ''' Ver is a Boolean with no initializer, so it defaults to False.
    ''' </summary>
    Public Ver As Boolean
    ''' <summary>
    ''' The amounts are held as text, not as numbers. Any arithmetic or comparison on them needs an
    ''' explicit conversion first. A Nothing or empty value has no numeric meaning until code
    ''' supplies a default.
    ''' </summary>
    Public Subtotal As String
    Public Descuento As String
    Public IVA As String
    Public IEPS As String
    Public RetencionIVA As String
    Public RetencionISR As String
    Public Total As String
    ''' <summary>
    ''' The table is created together with the form, so dtPartidas is never Nothing. It starts with
    ''' no columns and no rows. Anything that binds it, for example to gridPartidas, sees an empty
    ''' table until it is filled.
    ''' </summary>
    Public dtPartidas As New DataTable
    ''' <summary>
    ''' Colors are kept as packed ARGB integers rather than Color values. Opaque white, with alpha,
    ''' red, green and blue all 255, packs to &amp;HFFFFFFFF. Read as a signed Int32 that is -1.
    ''' Color.FromArgb(colorFondoQR) turns it back into a Color.
    ''' </summary>
    Dim colorFondoQR As Integer = Color.FromArgb(255, 255, 255, 255).ToArgb
    ''' <summary>
    ''' Opaque black, with alpha 255 and red, green and blue 0, packs to &amp;HFF000000, which is
    ''' -16777216 as a signed Int32. Because the value is a plain Integer, it can be stored or
    ''' compared without keeping a Color structure.
    ''' </summary>
    Dim colorQR As Integer = Color.FromArgb(255, 0, 0, 0).ToArgb
    ''' <summary>
    ''' Inside this class the unqualified name Path resolves to this String field, not to
    ''' System.IO.Path. A call such as Path.Combine in this form therefore has to be written as
    ''' System.IO.Path.Combine.
    ''' </summary>
    Dim Path As String

    ''' <summary>
    ''' These strings have no initializer and stay Nothing until assigned. Concatenation treats
    ''' Nothing as an empty string, but calling a method on one, such as .Length or .Trim, throws.
    ''' </summary>
    Dim strSelloSAT As String
    Dim strSelloCFD As String
    Dim strUUID As String
    Dim strCertificadoSAT As String
    Dim fechaTimbrado As String
    Dim noCertificado As String
    Dim RfcProvCertif As String
    Dim CadenaOriginal As String
    Dim SelloDigital As String
    Dim strXML As String
    Dim nombreDelArchivoXMLTimbrado As String
    ''' <summary>
    ''' RutaXML is public, unlike the surrounding private strings, so code outside the form can read
    ''' or set it directly.
    ''' </summary>
    Public RutaXML As String
    ''' <summary>
    ''' Paper defaults to False until something in the form assigns it.
    ''' </summary>
    Dim Paper As Boolean

    ''' <summary>
    ''' InitializeComponent must be the first call. It creates the controls, assigns the WithEvents
    ''' fields and wires their handlers. Any code added to this constructor that touches a control
    ''' has to come after it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block guarantees that MyBase.Dispose runs even if disposing the component
        ' container throws. Without it, the form's window handle and base resources could be left
        ' unreleased.
        Try
            ' When disposing is False the call comes from the finalizer. Other managed objects may
            ' already have been finalized at that point, so the container is only disposed on an
            ' explicit Dispose call. The IsNot Nothing check covers the case where no component
            ' container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The disposing flag is passed through unchanged, so the base form makes the same
            ' choice about managed resources as this override did.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
