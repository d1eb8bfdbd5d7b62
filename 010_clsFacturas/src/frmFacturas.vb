' Holds the designer-side declarations for the invoice form frmFacturas: its construction, its
' disposal, its child controls and the form-level state fields. The constructor runs
' InitializeComponent, and Dispose releases the components container before disposing the base
' form. The fields shared across the form's methods hold flags, document and ticket arrays, OleDb
' data-access objects, route tables, promotion arrays and pricing options. Fields without an
' initializer start at the type default: False, 0 or Nothing.
Imports System.Data.OleDb
Imports clsAccesos.clsAccesos
Imports System.Data.SqlClient
Imports clsCrypto.clsCrypto
Imports clsProcedures.General
Imports clsCalculos.Calculos
Imports ClassLibrary1.UserControl1
Imports Newtonsoft.Json
Imports System.Security.Cryptography

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls declared WithEvents get their handlers attached when they are assigned, so
    ''' InitializeComponent must run before any code uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure MyBase.Dispose runs even if disposing the components
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed components
            ' are skipped; components stays Nothing when no component was added.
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
    ''' This button is Public while the other controls are Friend, so code outside this assembly can
    ''' reach it.
    ''' </summary>
    Public WithEvents btnFactNotas As System.Windows.Forms.Button
    Friend WithEvents btnConsultaComplemento As System.Windows.Forms.Button
    ''' <summary>
    ''' The retention inputs for ISR and IVA, their percentages and the exchange rate use
    ''' ClassLibrary1.UserControl1 instead of TextBox, each paired with a Label.
    ''' </summary>
    Friend WithEvents txtRetencionISR As ClassLibrary1.UserControl1
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtRetencionIVA As ClassLibrary1.UserControl1
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtPRetISR As ClassLibrary1.UserControl1
    Friend WithEvents lblPRetISR As System.Windows.Forms.Label
    Friend WithEvents txtPRetIVA As ClassLibrary1.UserControl1
    Friend WithEvents lblPRetIVA As System.Windows.Forms.Label
    Friend WithEvents txtTC As ClassLibrary1.UserControl1
    Friend WithEvents lblTC As System.Windows.Forms.Label

    Dim FormaPago As Boolean = False   'Aqui se guardara el status de las txts, si estan habilitadas o no, para que no cambien de status mientras que se este utilizando la opcion de forma de pago
    Dim ControlRenglonesTicket As Integer
    Dim DesctoAnterior As Double
    Dim DesctoAnterior2 As Double
    Dim DesctoAnterior3 As Double
    Dim RemisionCredito As Boolean = False
    Dim ReferenciaRemision As String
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
    ''' The VB upper bound of 10 gives eleven slots, indexes 0 through 10.
    ''' </summary>
    Dim Doctos(10) As Documentos
    ''' <summary>
    ''' Tickets has no size here and stays Nothing until it is ReDim'd.
    ''' </summary>
    Dim Tickets() As RTickets
    Dim StatusTicket As String
    Dim CT As Integer
    Dim CR As Integer
    ''' <summary>
    ''' These OleDb objects are form-wide, so every method that uses them shares one connection,
    ''' table, adapter, command builder and reader.
    ''' </summary>
    Dim conexion As OleDb.OleDbConnection
    Dim tabla As DataTable
    Dim adaptador As OleDbDataAdapter
    Dim constructor As OleDbCommandBuilder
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
    ''' Each route array holds 21 entries, indexes 0 through 20.
    ''' </summary>
    Dim Rutas(20) As DefineRutas
    Dim RutasAccess(20) As DefineRutas

    ''' <summary>
    ''' The promotion arrays are Nothing until they are sized, so code reading them must handle
    ''' Nothing or a zero length.
    ''' </summary>
    Dim PromoPart() As PromoParts
    Dim PromoPrecio() As PromoPrecios
    Dim PromoDescto() As PromoDesctos
    Dim PromoKitt() As PromoKitts
    Dim PromoCabeza() As PromoCabezas
    Private ColorBase As Color

    ''' <summary>
    ''' Paper and VenderAbajo have no initializer, so they start as False.
    ''' </summary>
    Dim Paper As Boolean
    Dim VenderAbajo As Boolean
    Dim NoCortar As Boolean = False
    Dim EsFacturaMostrCFDI33 As Boolean = False
    Dim TotalBonificacionT0 As Double
    Dim TotalBonificacionT16 As Double
    Dim TIPOCAJA As String
    Dim NoCambiarPrecios As Boolean = False

End Class
