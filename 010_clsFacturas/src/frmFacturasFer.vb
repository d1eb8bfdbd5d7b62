' Declares the state of a Windows Forms form (flags, counters, OleDb data objects and arrays of
' record types) and a constructor that builds the form's designer-defined controls.
Imports clsInventario
Imports System.Data.OleDb
Imports Newtonsoft.Json.Linq
Imports System.Math
Imports Newtonsoft.Json
Imports clsFormasPago
Imports Newtonsoft.Json.Linq.JObject
Imports System.Windows.Forms.DataFormats
Imports System.Data.SqlClient
Imports clsSyncRenreRo
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports ClassLibrary1
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form
    Dim FormaPago As Boolean = False
    Dim ControlRenglonesTicket As Integer
    Dim DesctoAnterior As Double
    Dim DesctoAnterior2 As Double
    Dim DesctoAnterior3 As Double

    Dim RemisionCredito As Boolean = False
    Dim ReferenciaRemision As String
    ''' <summary>
    ''' Declared WithEvents, so any handler with a Handles clause on this field follows whatever
    ''' editing control is assigned to it; it stays Nothing until assigned.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl
    Dim FPagoNota As String
    Dim FAccess As Boolean
    Dim EsTicket As Boolean
    Dim IniciarEdicion As Boolean = False
    Dim RengloPrecios As Integer
    Dim strCodigoPrecios As String
    Dim strDescripcionPrecios As String
    Dim PrecioPos As Boolean
    Public Quanolia As Boolean
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds 11 elements, indexes 0 to 10.
    ''' </summary>
    Dim Doctos(10) As Documentos
    ''' <summary>
    ''' Declared without bounds, so it is Nothing until a ReDim sizes it; indexing it before then
    ''' throws NullReferenceException.
    ''' </summary>
    Dim Tickets() As RTickets
    Dim StatusTicket As String
    Dim CT As Integer
    Dim CR As Integer
    ''' <summary>
    ''' These OleDb objects start as Nothing and must be created before use.
    ''' </summary>
    Dim conexion As OleDbConnection
    Dim tabla As DataTable
    Dim adaptador As OleDbDataAdapter
    Dim constructor As OleDb.OleDbCommandBuilder
    Dim reader As OleDbDataReader
    Dim ForzosoContado As Boolean = False
    Dim FactDia As Boolean = False
    Dim NotaAccess As Boolean = False
    Dim FactDiaAccess As Boolean = False

    Dim strStatus As String
    Dim Renglon As Integer
    Dim Columna As Integer
    Dim PV As Boolean = False
    Dim CapturarDesctoCabeza As Boolean = False
    Dim CapturarDesctoPartidas As Boolean = False
    Dim AfectaCxC As Boolean = False
    Dim auxAfectaCxC As Boolean = False
    Dim AfectaCtoPromedio As Boolean = False
    Dim AfectaUltCosto As Boolean = False
    Dim ConceptoCxC As String
    Dim CapturaVendedor As Boolean = False
    Dim SePuedeCancelar As Boolean
    Dim PRECIO_CABEZA As Boolean
    Dim MODIFICAR_PRECIOS As Boolean
    Dim LISTA_PRECIOS As Integer


    ''' <summary>
    ''' These fields are Public, so code outside the form can read or set them directly.
    ''' </summary>
    Public Editar As Boolean
    Public Cancelar As Boolean
    Public Concepto As String
    Public Serie As String
    Public Folio As Long
    Public Tipo As String
    Public Familia As String
    Public strTipo As String
    Dim strEnlace As String
    Dim Abonos As Double
    Dim ID As Long
    Dim CajaSaldar As Integer
    Dim IDSaldar As Long
    Dim VariosDescuentos As Boolean
    Dim PrecioActual As Integer
    Dim NotaActual As String
    ''' <summary>
    ''' Both route arrays hold 21 elements, indexes 0 to 20.
    ''' </summary>
    Dim Rutas(20) As DefineRutas
    Dim RutasAccess(20) As DefineRutas
    ''' <summary>
    ''' The promotion arrays have no bounds, so each is Nothing until a ReDim sizes it.
    ''' </summary>
    Dim PromoPart() As PromoParts
    Dim PromoPrecio() As PromoPrecios
    Dim PromoDescto() As PromoDesctos
    Dim PromoKitt() As PromoKitts
    Dim PromoCabeza() As PromoCabezas
    Dim ColorBase As Color
    Dim Paper As Boolean
    Dim VenderAbajo As Boolean
    Dim NoCortar As Boolean = False
    Dim Fer As Boolean
    Dim Memo As Boolean
    Dim Poncho As Boolean
    Dim EsFacturaMostrCFDI33 As Boolean = False
    Dim TotalBonificacionT0 As Double
    Dim TotalBonificacionT16 As Double
    Dim TIPOCAJA As String
    Dim NoCambiarPrecios As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first, because the form's controls are Nothing until it creates
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
