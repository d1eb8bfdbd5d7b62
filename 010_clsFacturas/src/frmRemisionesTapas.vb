' Declares a Windows Forms window that combines designer-declared controls with a block of private
' and public fields holding its working state, and it releases its components container when
' disposed. The Public fields can be set or read by other code before or after the form is shown,
' while the Private ones are reachable only inside the class. The constructor runs
' InitializeComponent before anything else so the controls declared below exist before any other
' code touches them.
Imports clsConexiones.Conexion
Imports clsAccesos.Accesos
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRemisionesTapas
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base Form still releases its window handle and child controls
        ' even if disposing the components container throws.
        Try
            ' Managed components are released only on an explicit Dispose (disposing True), not
            ' from the finalizer path, and only if the container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call must run last so the form's own resources are gone before the
            ' underlying control is torn down.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents declaration lets handlers bind to these controls with Handles clauses; the
    ''' field is shared by every such handler.
    ''' </summary>
    Friend WithEvents lblDiasCredito As System.Windows.Forms.Label
    Friend WithEvents txtDiasCredito As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Borde As Microsoft.VisualBasic.PowerPacks.RectangleShape
    ''' <summary>
    ''' Five timers are declared here; each raises Tick on the UI thread, so handlers can touch
    ''' controls directly.
    ''' </summary>
    Friend WithEvents tmrCantidad As System.Windows.Forms.Timer
    Friend WithEvents tmrPrecio As System.Windows.Forms.Timer
    Friend WithEvents tmrCodigo As System.Windows.Forms.Timer
    Friend WithEvents tmrMensaje As System.Windows.Forms.Timer
    Friend WithEvents txtPartidas As ClassLibrary1.UserControl1
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtArticulos As ClassLibrary1.UserControl1
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblExistencia As System.Windows.Forms.Label
    Friend WithEvents panelCredito As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtlimCredito As ClassLibrary1.UserControl1
    Friend WithEvents txtMontoMax As ClassLibrary1.UserControl1
    Friend WithEvents lblLim As System.Windows.Forms.Label
    Friend WithEvents txtSaldoTotal As ClassLibrary1.UserControl1
    Friend WithEvents lblSaldoGrupo As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents tmrLimpiar As System.Windows.Forms.Timer

#Region " Variables Generales "
    ''' <summary>
    ''' Flags without an initializer start as False, numeric fields as 0 and strings as Nothing
    ''' until code assigns them.
    ''' </summary>
    Private EtiquetaBascula As Boolean
    Private PrecioBascula As Boolean
    Private VenderAbajo As Boolean
    Private CodigoI As Integer
    Private CodigoF As Integer
    Private DigitoI As Integer
    Private DigitoF As Integer
    Private FormaPago As Boolean = False
    Private Bool2 As Boolean = False
    Private Avanzo As Integer
    Private BasculaAbierta As Boolean
    Private CantidadOriginal As Double
    ''' <summary>
    ''' In Visual Basic the declared bound is the upper index, so this array holds 11 elements,
    ''' indexes 0 through 10, each starting as the default value of the element type.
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
    Private DesctoAnterior As Double
    Private RengloPrecios As Integer
    Private PrecioPOS As Boolean
    Public Editar As Boolean
    Public Cancelar As Boolean
    Public Concepto As String
    Public Serie As String
    Public Folio As Long
    Public Tipo As String
    Public Familia As String
    Public strTipo As String
    Private strEnlace As String
    Private Abonos As Double
    Private ID As Long
    Private NoCortar As Boolean = False
    Private CANTIDAD_ As Double
    Private IVA_PORC As Double
    Private IEPS_PORC As Double
    Private UMEDIDA As String
    Private CapturarCantidad As Boolean
    Private CapturarPrecio As Boolean
    Private PrimeroCantidad As Boolean
    Private MostrarExistencias As Boolean
    Private APP As Boolean
    Private Agrupar As Boolean
    Private CodigoMeter As String
    ''' <summary>
    ''' Starts at 6 unless other code reassigns it; unlike the fields above, it carries an explicit
    ''' non-default initial value.
    ''' </summary>
    Private LongitudDigitos As Integer = 6
#End Region

#Region "Inicializadores"
    ''' <summary>
    ''' Instance field initializers such as FormaPago = False and LongitudDigitos = 6 run before
    ''' this body, so they are already set when InitializeComponent executes.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub
#End Region

End Class
