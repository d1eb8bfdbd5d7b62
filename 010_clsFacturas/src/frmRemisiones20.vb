' Declares the controls and form-level state of a Windows Forms form. The controls include custom
' UserControl1 inputs, labels, five timers, a border rectangle inside a shape container, and an
' error provider. Many private flags, counters and texts are kept alongside them, and a few public
' fields are exposed to outside code. The constructor builds the controls through
' InitializeComponent. Dispose releases the component container before handing off to the base
' form's disposal.
Imports System.ComponentModel.DescriptionAttribute
Imports System.Drawing.Image
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Drawing.Brush
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports System.Data.SqlClient
Imports ClassLibrary1
Imports clsConexiones
Imports clsMensaje
Imports clsFiltroVistas
Imports clsAccesos
Imports clsProcedures
Imports clsFacturas.clsFacturas
Imports clsInventario
Imports clsInventario.clsInventario
Imports clsCalculos
Imports clsClientes
Imports clsCrearTablas
Imports clsDocto
Imports ReportesImpresiones
Imports clsMinv
Imports clsMinv.clsMinv
Imports clsFormasPago
Imports clsSyncRenreRo
Imports clsCxC
Imports clsCxC.clsCxC
Imports clsCFDI
Imports Newtonsoft.Json
Imports clsCrypto
Imports Newtonsoft
Imports clsReportesCxC.clsReportesCxC
Imports AyudaClientes
Imports clsReportesFacturas
Imports clsTermica80
Imports System.Threading
Imports System.Drawing.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRemisiones20
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls Friend WithEvents means any Handles clause on them is detached from
    ''' the old instance and attached to the new one whenever a field is reassigned, and other code
    ''' in the same assembly can reach them directly.
    ''' </summary>
    Friend WithEvents txtDiasCredito As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Borde As Microsoft.VisualBasic.PowerPacks.RectangleShape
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
    Friend WithEvents txtFacturarA As ClassLibrary1.UserControl1
    Friend WithEvents lblFacturarA As System.Windows.Forms.Label
    Friend WithEvents txtPrecio As ClassLibrary1.UserControl1
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents btnDevoluciones As System.Windows.Forms.Button

    ''' <summary>
    ''' These private fields have no initializer, so they start at the language defaults: False for
    ''' Boolean, 0 for the numeric types and Nothing for String, until other code assigns them.
    ''' </summary>
    Private EtiquetaBascula As Boolean
    Private PrecioBascula As Boolean
    Private VenderAbajo As Boolean

    Private CodigoI As Integer
    Private CodigoF As Integer
    Private DigitoI As Integer
    Private DigitoF As Integer
    Private DesctoAnterior As Double

    ''' <summary>
    ''' Because this field is WithEvents, handlers that name it in a Handles clause only receive
    ''' events after an editing control has been assigned to it. Assigning Nothing detaches them
    ''' again.
    ''' </summary>
    Private WithEvents cellTextBox As System.Windows.Forms.DataGridViewTextBoxEditingControl

    Private RengloPrecios As Integer
    Private PrecioPOS As Boolean
    Private FormaPago As Boolean = False
    Private Bool2 As Boolean = False
    Private Avanzo As Integer

    Private BasculaAbierta As Boolean

    Private CantidadOriginal As Double

    ''' <summary>
    ''' The declared upper bound is 10, so the array has 11 slots, indexes 0 through 10. A loop that
    ''' stops at 9 would skip the last slot.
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
    ''' These fields are Public, so code outside the form can set or read them, for example before
    ''' the form is shown, without going through properties or validation.
    ''' </summary>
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

    Private Existencia As Double
    Private Status As String
    Private Agrupar As Boolean
    Private CodigoMeter As String

    Private PartidaNeta As Boolean = False
    ''' <summary>
    ''' The initializer runs each time the form is constructed, before the rest of the Sub New body,
    ''' so the field reads 6 unless other code changes it.
    ''' </summary>
    Private LongitudDigitos As Integer = 6

    Private EsDevolucion As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run before anything touches the WithEvents control fields, because
    ''' until it does they are all Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base form's Dispose run even if disposing the components
        ' container throws, so the form's own handle and resources are still released.
        Try
            ' Components are only disposed on the explicit path, where disposing is True. When
            ' disposing is False the call comes from finalization, and managed objects must not be
            ' touched; the Nothing check covers a form that never created its container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
