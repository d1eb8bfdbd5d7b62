' Declares the controls and state fields of a Windows Forms form, along with its constructor and
' its disposal logic. The many private fields keep values across the form's event handlers, and
' the public ones can also be read and set from outside the form. Field initializers create
' FMensajeRetiro and proces when an instance is constructed, before the constructor body calls
' InitializeComponent. Dispose releases the components container and then always hands off to the
' base Form.
Imports clsConexiones.clsConexiones
Imports System.Data.OleDb
Imports System.IO.Ports
Imports clsInventario.clsInventario
Imports clsPOS.clsMinv
Imports clsInventario
Imports clsCrearTablas.clsCrearTablas
Imports clsIngresos.clsIngresos
Imports clsConexiones
Imports clsMensaje
Imports clsMinv
Imports clsCxC.clsCxC
Imports LibPrintTicketMatriz.clsPrint
Imports clsProcedures.clsProcedures
Imports clsClientes


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets Handles clauses in this class bind to these controls, and assigning a
    ''' different instance to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents lblAbierta As System.Windows.Forms.Label
    Friend WithEvents btnPagar As System.Windows.Forms.Button
    Friend WithEvents lblCredi As System.Windows.Forms.Label
    Friend WithEvents imgDevolucion As System.Windows.Forms.PictureBox
    Friend WithEvents PrintNordavio As System.Drawing.Printing.PrintDocument
    Friend WithEvents lblVendedor As System.Windows.Forms.Label
    Friend WithEvents cboVendedor As System.Windows.Forms.ComboBox
    Friend WithEvents picTop As System.Windows.Forms.PictureBox
    Friend WithEvents PrintSysalor As System.Drawing.Printing.PrintDocument
    Friend WithEvents btnSelectivo As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnRutas As System.Windows.Forms.Button
    Friend WithEvents PanelTouch As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents panelLineas As System.Windows.Forms.Panel
    Friend WithEvents btnMuestra As System.Windows.Forms.Button
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnSig As System.Windows.Forms.Button
    Friend WithEvents btnAnt As System.Windows.Forms.Button
    Friend WithEvents panelInventario As System.Windows.Forms.Panel

    Private Linea As String
    ''' <summary>
    ''' These unsized arrays stay Nothing until a ReDim gives them bounds, so reading Length or an
    ''' element before that throws NullReferenceException.
    ''' </summary>
    Private Catalogo() As sCatalogo
    Private oBoton() As Button
    Private oBotonInv() As Button
    Private lblPrecios() As Label
    Private ImagenLinea() As String
    Private strCaption() As String
    Private intTop As Integer = 0
    Private intLeft As Integer = 0
    Private strTag() As String
    Private Cont As Integer = 0
    Private Inc As Integer = 3
    Private Indice As Integer = 0
    Private UltIndice As Integer
    Private Pagina As Integer = 0
    Private IconoLinea As String
    Private Promos() As Promo
    Private Bool2 As Boolean = False
    Private BasculaAbierta As Boolean
    Private ComodinPOS As Boolean
    Private PagoServicios As Boolean
    Private CantidadOriginal As Double
    Private CodigoOriginal As String
    Private Norrolia As Boolean = False
    Private PermisoEdicion As Boolean = False
    Public Observaciones As String = ""
    Public Direccion As String = ""
    Private LongitudDigitos As Integer
    Private Retiros As Boolean
    Private MontoRetiro As Double
    ''' <summary>
    ''' This instance is created once per form, at construction, and it stays the same object unless
    ''' the field is reassigned.
    ''' </summary>
    Private FMensajeRetiro As New frmMensaje
    Private AutoConversiones As Boolean
    Private CodigoAnt As String
    Private TamFuente As Integer = 15
    Private AltoRenglon As Integer = 40
    Private VentaCredito As Boolean = False
    Private CreditoPOS As Boolean = False
    Private CxCPOS As Boolean = False
    Private Basculin As Boolean = False
    Private Bascula As Boolean = False
    Private Agrupar As Boolean
    Private CobrarComision As Boolean
    '//CERRAR
    Private _enabledCerrar As Boolean = False
    Private Puerto As String
    Private proces As New Process
    Private Invocado As Boolean = False
    Private Fpago As String
    Private RengloPrecios As Integer
    Private PVez As Boolean = False
    Private IndiceSaldar As Integer
    Private IDentificadorNota As Integer
    Private NotaDefault As Integer
    Private TotalAntesDesc As Double
    Private AfectaInventarioPOS As Boolean
    Private IniciarEdicion As Boolean = False

    ''' <summary>
    ''' At class level Dim declares Private fields; these start as Nothing, so the connection,
    ''' table, adapter, builder and reader must each be assigned before use.
    ''' </summary>
    Dim conexion As OleDbConnection
    Dim tabla As DataTable
    Dim adaptador As OleDbDataAdapter
    Dim constructor As OleDbCommandBuilder
    Dim reader As OleDbDataReader
    ''' <summary>
    ''' A single As clause covers every name in the list, so Renglon and Columna are both Integer
    ''' and both start at 0.
    ''' </summary>
    Private Renglon, Columna As Integer
    Private PV As Boolean = False
    Private PrecioActual As Integer
    Private NotaActual As String
    Private Status As String
    Public Pagado As Double
    Public Cambio As Double
    Private Total As Double
    Public ID As Long
    Public Editar As Boolean = False
    Public Cancelar As Boolean = False
    Private IDSaldar As Long
    Public TicketPagado As Boolean = False
    Public CreditoPermitido As Boolean = False
    Private tFPAUx As DataTable
    ''' <summary>
    ''' The declared upper bound is 10, so the array holds 11 elements, indices 0 through 10, and
    ''' each starts at 0.
    ''' </summary>
    Private ASaldar(10) As Long
    ''' <summary>
    ''' The shared As clause makes all eight names Boolean, and each starts False.
    ''' </summary>
    Private B1, B2, B3, B4, B5, B6, B7, B8 As Boolean
    Private AbiertaCargada As Boolean = False
    Private PrecioPOS As Boolean
    Private EtiquetaBascula As Boolean
    Private PrecioBascula As Boolean
    Private VenderAbajo As Boolean

    Private CodigoI As Integer
    Private CodigoF As Integer
    Private DigitoI As Integer
    Private DigitoF As Integer
    ''' <summary>
    ''' A declared upper bound of 8 gives nine elements, indices 0 through 8.
    ''' </summary>
    Private TNotas(8) As TiposNota
    Private PromoCabeza() As PromoCabezas
    Private PromoPart() As PromoParts
    Private PromoPrecio() As PromoPrecios
    Private PromoDescto() As PromoDesctos
    Private PromoKitt() As PromoKitts
    Private CreditoCxC As Boolean = False
    Private CapturarCantidad As Boolean
    Private CapturarPrecio As Boolean
    Private PrimeroCantidad As Boolean
    Private MostrarExistencias As Boolean
    Private APP As Boolean
    Private Multiplo As Boolean
    Private ExistenciaPOS As Boolean
    Private CANTIDAD_ As Double
    Private IVA_PORC As Double
    Private IEPS_PORC As Double
    Private UMEDIDA As String
    Private Avanzo As Integer
    Private Existencia As Double
    Private CodigoMeter As String
    Private PartidaNeta As Boolean
    Private Mesero As String
    Private Mesa As String
    Private ClienteMesa As String
    Private ReferenciaJP As String
    Private FechaAbierta As DateTime
    Private AlertasRetiro As Integer = 0
    ''' <summary>
    ''' Like B1 to B8, stBt1 to stBt8 are eight Booleans that start False.
    ''' </summary>
    Private stBt1, stBt2, stBt3, stBt4, stBt5, stBt6, stBt7, stBt8 As Boolean
    Private RenglonRemover As Integer
    Private Referencia As String
    ''' <summary>
    ''' This starts at -1 rather than 0, a value below any valid zero-based array index.
    ''' </summary>
    Private Contador As Integer = -1
    Private strCodigoPrecios As String
    Private strDescripcionPrecios As String
    Private IDPedidoAPP As Long
    Private IDP As Long
    Private txtObservaciones As String
    Private IDDetalle As Long

    ''' <summary>
    ''' Until InitializeComponent runs, the control fields above are still Nothing, so any code that
    ''' touches them belongs after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even when disposing the container throws, so the
        ' base Form still gets to release its own resources.
        Try
            ' The disposing argument is False on the finalizer path, where other managed objects
            ' may already have been finalized, so the container is disposed only on an explicit
            ' Dispose call; the Nothing check covers a form that never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
