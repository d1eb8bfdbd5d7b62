' Declares the controls and shared state of a Windows Forms dialog whose fields hold customer and
' issuer address data, amounts, a line-item table, QR code settings and signature and stamp
' strings. Callers set the public fields (serie, folio, amounts, observations, customer) before
' showing the form and read the public fields, such as Ok, UUID and RutaXML, after it closes. The
' private string fields keep stamp results that the form's other members share. The constructor
' builds the controls, and the Dispose override releases the designer's component container before
' the base form cleans up.
Imports FenlaTix
Imports System
Imports System.IO
Imports System.Math
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports clsCFDI.ComprobanteTimbre

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTimbrado33Ret
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even if releasing the component container
        ' throws, so the form's window handle and base resources are still freed.
        Try
            ' disposing is True only on an explicit Dispose call, not during finalization, so
            ' managed objects such as the container are touched only then. components stays
            ' Nothing when the designer added no component that needs a container, which is why it
            ' is checked first.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call comes last so the form's own cleanup runs after the child components
            ' are released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents fields can be wired to handlers through Handles clauses, and they are
    ''' Nothing until the constructor creates the controls.
    ''' </summary>
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    ''' <summary>
    ''' Most text inputs use the ClassLibrary1.UserControl1 type rather than TextBox. Only txtUUID
    ''' and txtTextoQR are plain TextBoxes.
    ''' </summary>
    Friend WithEvents txtEstado As ClassLibrary1.UserControl1
    Friend WithEvents chkPrevio As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The grid and the dtPartidas table are separate objects, and nothing here links one to the
    ''' other.
    ''' </summary>
    Friend WithEvents gridPartidas As System.Windows.Forms.DataGridView
    Friend WithEvents cboRelacion As System.Windows.Forms.ComboBox
    Friend WithEvents lblRelacion As System.Windows.Forms.Label
    Friend WithEvents lblUUIDRelacion As System.Windows.Forms.Label
    Friend WithEvents txtUUIDRelacion As ClassLibrary1.UserControl1
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label56 As System.Windows.Forms.Label
    ''' <summary>
    ''' optUnaSola and optParcialidades are radio buttons, so they exclude each other only if they
    ''' share the same parent container.
    ''' </summary>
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
    ''' <summary>
    ''' A single dialog instance is kept as a field, so it can be reused and keeps its last settings
    ''' between openings.
    ''' </summary>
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
    Friend WithEvents txtRetencionISR As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCalleEmision As ClassLibrary1.UserControl1
    Friend WithEvents txtRetencionIVA As ClassLibrary1.UserControl1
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
    ''' <summary>
    ''' Timer2 and Timer1 each raise their own Tick events, which handlers attach to independently
    ''' through WithEvents.
    ''' </summary>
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
    ''' <summary>
    ''' A MaskedTextBox limits what the user can type to its mask, but the text still has to be
    ''' converted to a number before use as a pixel scale.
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
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label

    ''' <summary>
    ''' Unlike the public fields below, rutaPFX is private, so only this class can set it.
    ''' </summary>
    Private rutaPFX As String
    Public Cliente As String
    Public TipoComprobante As tipoTimbrado
    Public FacturaPeriodo As Boolean
    Public UUID As String
    Private FechaEmisionTimbrado As String
    Public Observaciones As String
    ''' <summary>
    ''' ClaveUSO and FormaPago are declared without a size, so they are Nothing until an array is
    ''' assigned, and indexing them before that throws.
    ''' </summary>
    Private ClaveUSO() As String
    Private FormaPago() As String
    Public Serie As String
    Public Folio As String
    Public Vendedor As String
    Public FechaVenc As String
    Public ListaPrecio As String
    ''' <summary>
    ''' Because Ok starts as False, closing the form without setting it reports that nothing was
    ''' accepted.
    ''' </summary>
    Public Ok As Boolean = False ' devuelve si aceptó el timbrado
    Public Ver As Boolean
    ''' <summary>
    ''' The amounts and percentages are kept as strings, so callers must parse them before doing
    ''' arithmetic, and the decimal separator they expect depends on how they were written.
    ''' </summary>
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
    ''' The table is created with the form, so it is never Nothing unless reassigned, but it starts
    ''' with no columns or rows.
    ''' </summary>
    Public dtPartidas As New DataTable

    ' propiedades  para los datos del sello del SAT

    Private colorFondoQR As Integer = Color.FromArgb(255, 255, 255, 255).ToArgb
    ''' <summary>
    ''' Opaque black, FromArgb(255, 0, 0, 0), packs to 0xFF000000, which is -16777216 as a signed
    ''' Int32.
    ''' </summary>
    Private colorQR As Integer = Color.FromArgb(255, 0, 0, 0).ToArgb
    ''' <summary>
    ''' Inside this class an unqualified Path refers to this string field, not to System.IO.Path,
    ''' even though System.IO is imported. Calls to the static file path methods need the full
    ''' System.IO.Path name.
    ''' </summary>
    Private Path As String
    ''' <summary>
    ''' The stamp-result strings from here to strXML start as Nothing, so code that reads them
    ''' before they are filled has to handle Nothing rather than an empty string.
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
    ''' <summary>
    ''' RutaXML is public so the caller can read the location of the XML file after the form closes.
    ''' </summary>
    Public RutaXML As String
    ''' <summary>
    ''' Paper defaults to False.
    ''' </summary>
    Private Paper As Boolean

    ''' <summary>
    ''' InitializeComponent has to run before any control field is used, because every WithEvents
    ''' control is Nothing until it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
