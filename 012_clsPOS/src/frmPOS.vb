' Holds the state of a Windows Forms form: designer-managed disposal, a few WithEvents control
' references, and many private and public fields that the form's methods read and write. When the
' form is constructed, the field initializers run first. They set default flags and create the
' message form and the Process object. The constructor body then calls InitializeComponent, which
' assigns the control fields. Public fields such as Pagado, Cambio, ID and the Editar, Cancelar
' and TicketPagado flags can be read or set by whatever code holds the form instance.
Imports System.Data.OleDb
Imports clsConexiones.clsConexiones
Imports clsTermica80.clsTermica80
Imports clsCrearTablas.clsCrearTablas
Imports clsMinv.clsMinv
Imports clsInventario.clsinventario
Imports clsClientes.AyudaClientes
Imports clsIngresos.clsIngresos
Imports clsCxC.clsCxC
Imports ReportesImpresiones.ReportesImpresiones
Imports AyudaClientes.AyudaClientes
Imports clsProcedures.clsProcedures
Imports clsDocto.clsdocto
Imports clsCFDI.clsCFDI
Imports AyudaInventario.AyudaInventario
Imports AyudaProveedores.AyudaProveedores
Imports clsCalculos.clscalculos
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose runs even if disposing the component container
        ' throws, so the form's own resources are still released.
        Try
            ' The component container is disposed only on an explicit Dispose call, when disposing
            ' is True. During finalization it is skipped. It is also skipped when components is
            ' Nothing.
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
    ''' WithEvents lets methods handle these controls' events through Handles clauses once
    ''' InitializeComponent has assigned the references.
    ''' </summary>
    Friend WithEvents btnSig As System.Windows.Forms.Button
    Friend WithEvents btnObservaciones As System.Windows.Forms.Button
    Friend WithEvents lblTal As System.Windows.Forms.Label
    Friend WithEvents btnQuanolia As System.Windows.Forms.Button
    Friend WithEvents lblCredi As System.Windows.Forms.Label

    Private CantidadOriginal As Double
    Private CodigoOriginal As String
    Dim Norrolia As Boolean = False

    Private PermisoEdicion As Boolean = False
    Private LongitudDigitos As Integer

    Private Retiros As Boolean
    Private MontoRetiro As Double
    ''' <summary>
    ''' This message form is created along with the form instance, so the same instance is reused
    ''' for the lifetime of this form.
    ''' </summary>
    Dim FMensajeRetiro As New frmMensaje
    Private AutoConversiones As Boolean
    Private CodigoAnt As String

    Private TamFuente As Integer = 15
    Private AltoRenglon As Integer = 40
    Private VentaCredito As Boolean = False
    Private CreditoPOS As Boolean = False
    Private Basculin As Boolean = False

    Private Bascula As Boolean = False
    Private Agrupar As Boolean
    Private CobrarComision As Boolean

    Private _enabledCerrar As Boolean = False
    Private Puerto As String

    Private Observaciones As String = ""
    Private Quanolia As Boolean

    ''' <summary>
    ''' A single Process object is likewise created at construction and kept for the form's
    ''' lifetime.
    ''' </summary>
    Dim proces As New Process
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


#Region "DEClaraciones"

    Private conexion As OleDbConnection
    Private tabla As DataTable
    Private adaptador As OleDbDataAdapter
    Private constructor As OleDbCommandBuilder
    Private reader As OleDbDataReader

    Private Renglon As Integer
    Private Columna As Integer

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
    Public ClienteCredito As String
    Public CreditoPermitido As Boolean = False
    Private tFPAUx As DataTable
    ''' <summary>
    ''' In VB an array declaration gives the upper index, so ASaldar has 11 elements, indexes 0
    ''' through 10.
    ''' </summary>
    Private ASaldar(10) As Long

#End Region

    ''' <summary>
    ''' Because of WithEvents, events on the grid's text editing control can be handled once this
    ''' field is set to the control currently being edited.
    ''' </summary>
    Private WithEvents cellTextBox As System.Windows.Forms.DataGridViewTextBoxEditingControl
    Private B1 As Boolean
    Private B2 As Boolean
    Private B3 As Boolean
    Private B4 As Boolean
    Private B5 As Boolean
    Private B6 As Boolean
    Private B7 As Boolean
    Private B8 As Boolean

    Private AbiertaCargada As Boolean = False

    Private TaCo() As sTallaColor
    Private PromoPart() As PromoParts
    Private PromoPrecio() As PromoPrecios
    Private PromoDescto() As PromoDesctos
    Private PromoKitt() As PromoKitts
    Private PromoCabeza() As PromoCabezas
    ''' <summary>
    ''' TNotas(8) likewise has 9 elements, indexes 0 through 8.
    ''' </summary>
    Private TNotas(8) As TiposNota
    Private strCodigoPrecios As String
    Private strDescripcionPrecios As String
    Private ColorBase As Color

    Private TAIN As Boolean
    Private PrecioPOS As Boolean
    Private EtiquetaBascula As Boolean
    Private PrecioBascula As Boolean
    Private VenderAbajo As Boolean

    Private CodigoI As Integer
    Private CodigoF As Integer
    Private DigitoI As Integer
    Private DigitoF As Integer

    Private FormaDePago As Boolean = False

    Private PuertoConfigurado As Boolean = False
    Private Aux As String
    Private ValorRecibido As Double

    Private NoHacerNada As Boolean
    Private UsoAdicionales As Boolean = False
    Private EsCreditazo As Boolean = False
    Private Cargando As Boolean
    Private Actual As Long

    ''' <summary>
    ''' The field initializers above run before this body. InitializeComponent then creates the
    ''' controls, so no control field may be used before this call returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
