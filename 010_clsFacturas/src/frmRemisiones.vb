' Declares a Windows Forms form: its constructor, its disposal override, the designer-managed
' controls and the private and public fields that hold the form's working state. The constructor
' must run InitializeComponent before any control field is used. Dispose releases the component
' container before handing off to the base form.
#Region "Imports"

Imports clsConexiones.MySQL
Imports clsFacturas.frmFacturas
Imports clsFormasPago
Imports clsAccesos.clsAccesos
Imports clsMensaje
Imports clsFacturas.clsDocumentosVentas
Imports clsFacturas.clsFacturasVentas
Imports clsProcedures
Imports Newtonsoft.Json
Imports System.Web.HttpUtility
Imports clsCxC.clsCxC
Imports clsFacturas.modSDK
Imports clsCFDI.clsEcfdi
Imports clsFiltroVistas.FiltroVistas
Imports clsAyudaClientes.clsAyudaClientes
Imports System.Data.OleDb
Imports System.Threading
Imports clsMinv.Minv
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataGridView

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRemisiones

#Region "Declarations"
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent creates and lays out the controls, so every WithEvents control field
    ''' stays Nothing until this call returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'frmRemisiones overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if releasing the components throws.
        Try
            ' The components container is released only when disposing is True, meaning Dispose
            ' was called explicitly rather than from a finalizer. The container can be Nothing
            ' when the designer added no components, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls through Handles clauses. Assigning a new
    ''' object to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents btnWS As System.Windows.Forms.Button
    Friend WithEvents txtDescuentoGeneral As ClassLibrary1.UserControl1
    Friend WithEvents lblAfectoCxC As System.Windows.Forms.Label
    Friend WithEvents lblDesctoGeneral As System.Windows.Forms.Label
    Friend WithEvents btnHistory As System.Windows.Forms.Button
    Friend WithEvents panelCredito As System.Windows.Forms.Panel
    Friend WithEvents txtlimCredito As ClassLibrary1.UserControl1
    Friend WithEvents txtMontoMax As ClassLibrary1.UserControl1
    Friend WithEvents lblLim As System.Windows.Forms.Label
    Friend WithEvents txtSaldoTotal As ClassLibrary1.UserControl1
    Friend WithEvents lblSaldoGrupo As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents imgSync As System.Windows.Forms.PictureBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents gridDescuento As System.Windows.Forms.DataGridView
    Friend WithEvents panelPrecios As System.Windows.Forms.Panel
    Friend WithEvents gridPrecios As System.Windows.Forms.DataGridView
    Friend WithEvents tmrPosicionarPrecios As System.Windows.Forms.Timer
    ''' <summary>
    ''' These PrintDocument fields raise their printing events through WithEvents handlers, the same
    ''' way the controls do.
    ''' </summary>
    Friend WithEvents PrintNordavio As System.Drawing.Printing.PrintDocument
    Friend WithEvents btnExtras As System.Windows.Forms.Button
    Friend WithEvents chkIVA As System.Windows.Forms.CheckBox
    Friend WithEvents lblNombreVendedor As System.Windows.Forms.Label
    Friend WithEvents tmrMostr As System.Windows.Forms.Timer
    Friend WithEvents printFresnos As System.Drawing.Printing.PrintDocument
    Friend WithEvents txtTC As ClassLibrary1.UserControl1
    Friend WithEvents lblTC As System.Windows.Forms.Label

    Private DesctoAnterior As Double
    Private RengloPrecios As Integer
    Private PrecioPOS As Boolean
    Private FormaPago As Boolean = False
    ''' <summary>
    ''' VB array bounds are inclusive upper bounds, so Doctos(10) holds 11 elements, indexed 0
    ''' through 10.
    ''' </summary>
    Private Doctos(10) As Documentos
    Private IniciarEdicion As Boolean = False
    Private PrecioActual As Integer
    Private NotaActual As String
    Private Renglon As Integer
    Private Columna As Integer
    Private PV As Boolean = False
    Private CapturaIVA As Boolean = False
    Private CapturarDesctoCabeza As Boolean = False
    Private CapturarDesctoPartidas As Boolean = False
    Private AfectaCxC As Boolean = False
    Private auxAfectaCxC As Boolean = False
    Private AfectaCtoPromedio As Boolean = False
    Private AfectaUltCosto As Boolean = False
    Private ConceptoCxC As String
    Private CapturaVendedor As Boolean = False
    Private SePuedeCancelar As Boolean
    Private PRECIO_CABEZA As Boolean
    Private MODIFICAR_PRECIOS As Boolean
    Private LISTA_PRECIOS As Integer
    ''' <summary>
    ''' These fields are Public, so code outside the form can set or read them directly. They get no
    ''' initial values, so they keep the type defaults: False, Nothing or 0.
    ''' </summary>
    Public Editar As Boolean
    Public Cancelar As Boolean
    Public Concepto As String
    Public Serie As String
    ''' <summary>
    ''' Folio is a Long, a 64-bit integer, so folio values beyond the Integer range fit.
    ''' </summary>
    Public Folio As Long
    Public Tipo As String
    Public Familia As String
    Public strTipo As String
    Private strEnlace As String
    Private Abonos As Double
    Private ID As Long
    Private Paper As Boolean
    Private Belmelia As Boolean = False
    ''' <summary>
    ''' These promotion arrays are declared without bounds, so each is Nothing until ReDim or an
    ''' assignment gives it storage. Indexing one before that throws a NullReferenceException.
    ''' </summary>
    Private PromoPart() As PromoParts
    Private PromoPrecio() As PromoPrecios
    Private PromoDescto() As PromoDesctos
    Private PromoKitt() As PromoKitts
    Private PromoCabeza() As PromoCabezas
    Private strCodigoPrecios As String
    Private strDescripcionPrecios As String
    ''' <summary>
    ''' ColorBase is a Color structure, so before any assignment it holds Color.Empty rather than
    ''' Nothing.
    ''' </summary>
    Private ColorBase As System.Drawing.Color
    Private VenderAbajo As Boolean
    Private NoCortar As Boolean = False
    Private IDP As Long

#End Region

End Class
