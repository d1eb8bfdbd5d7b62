' Declares the controls, data fields and disposal logic of a Windows Forms window whose fields
' hold customer and issuer address values, line items, amount strings, relation and currency
' choices, and QR code settings. The constructor runs the designer's InitializeComponent to create
' the controls, and Dispose releases the components container when the form is torn down. Public
' fields are set or read by the code that opens the form, while private fields keep intermediate
' string results between event handlers of the same instance. Field initializers run before the
' constructor body, so defaults such as the empty DataTable and the two colours exist before any
' control is built.
#Region "imports"

Imports System.IO
Imports System.Data.SqlClient
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports ClassLibrary1.Procedures
Imports clsMensaje.Mensaje
Imports clsDocto.Documento
Imports CFDI40.ComprobanteCFDI
Imports ClassLibrary1
Imports ClassLibrary1.Conexiones
Imports ThoughtWorks.QRCode.Codec
Imports ClassLibrary1.Billing
Imports NumeroaLetra


#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTimbrado33Vidrios
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets handlers bind with Handles clauses; assigning a different
    ''' control to one of these fields moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents lsNivelCorreccion As System.Windows.Forms.ComboBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents imgQR As System.Windows.Forms.PictureBox
    Friend WithEvents btImprimirQR As System.Windows.Forms.Button
    Friend WithEvents btGuardarQR As System.Windows.Forms.Button
    Friend WithEvents btGenerarQR As System.Windows.Forms.Button
    Friend WithEvents tabQRTextoResultante As System.Windows.Forms.TabPage
    Friend WithEvents txtTextoQR As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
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
    Friend WithEvents gridPartidas As System.Windows.Forms.DataGridView
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents chkPrevio As CheckBox
    Friend WithEvents lblMoneda As Label
    Friend WithEvents cboMoneda As ComboBox
    Friend WithEvents lblTipoCambio As Label
    Friend WithEvents txtTipoCambio As ClassLibrary1.UserControl1

#Region "Declaracion de variables"

    ''' <summary>
    ''' Amounts and identifiers are held as strings, so nothing here checks that they are numeric;
    ''' each one starts as Nothing until assigned.
    ''' </summary>
    Public Cliente As String
    Public TipoComprobante As tipoTimbrado
    Public FacturaPeriodo As Boolean 'bandera para indicar si es factura para periodos
    Public UUID As String
    Private FechaEmisionTimbrado As String
    Public Observaciones As String
    ''' <summary>
    ''' Declared without a size, these arrays stay Nothing until assigned, so indexing or reading
    ''' Length before that throws NullReferenceException.
    ''' </summary>
    Private ClaveUSO() As String
    Private FormaPago() As String
    Public Serie As String
    Public Folio As String
    Public Vendedor As String
    Public FechaVenc As String
    Public ListaPrecio As String
    ''' <summary>
    ''' As a field of the instance, it stays readable after the form is hidden or closed, until the
    ''' object is released.
    ''' </summary>
    Public Ok As Boolean = False
    Public Ver As Boolean
    Public Subtotal As String
    Public Descuento As String
    Public IVA As String
    Public IEPS As String
    Public RetencionIVA As String
    Public RetencionISR As String
    Public Total As String

    ''' <summary>
    ''' Built per instance with no columns and no rows, so code that reads it must first add columns
    ''' or fill it.
    ''' </summary>
    Public dtPartidas As New DataTable

    ''' <summary>
    ''' Stored as a signed ARGB integer: alpha 255 with red, green and blue 255 gives 0xFFFFFFFF,
    ''' which reads as -1.
    ''' </summary>
    Private colorFondoQR As Integer = Color.FromArgb(255, 255, 255, 255).ToArgb 'System.Drawing.Color.White
    ''' <summary>
    ''' Alpha 255 with all colour channels 0 gives 0xFF000000, which as a signed integer is
    ''' -16777216.
    ''' </summary>
    Private colorQR As Integer = Color.FromArgb(255, 0, 0, 0).ToArgb


    ''' <summary>
    ''' Inside this class an unqualified Path resolves to this string field, not to System.IO.Path,
    ''' so file path helpers need the qualified name IO.Path or System.IO.Path.
    ''' </summary>
    Private Path As String
    ''' <summary>
    ''' These strings begin as Nothing and carry results from one handler to another within the same
    ''' form instance; callers see only RutaXML.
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
    ''' Defaults to False until some handler sets it.
    ''' </summary>
    Private Paper As Boolean

#End Region

    ''' <summary>
    ''' InitializeComponent must run before any control field is touched; until it does, every
    ''' WithEvents field above is Nothing.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees that the base Form disposal runs even if releasing the components
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose, not on the finalizer path
            ' where disposing is False; it can be Nothing when no designer component was added,
            ' hence the IsNot check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing the same flag through lets the base class release its own window handle and
            ' child controls in the matching manner.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
