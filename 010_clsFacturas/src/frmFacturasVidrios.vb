' Holds the construction, disposal and shared field state of a Windows Forms form that works
' against an OLE DB source. The constructor builds the designer controls, and Dispose releases the
' designer component container before handing off to the base form. The fields declared here are
' private class state, so every method of the partial class reads and writes the same values, with
' a few public fields open to outside callers.
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the designer setup first, so controls exist before any other member uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even when disposing the component container
        ' throws.
        Try
            ' Components are released only on an explicit dispose, not from the finalizer path,
            ' and only when a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

#Region "Declaraciones"
    Private FormaPago As Boolean = False
    ''' <summary>
    ''' Starts at 1, not 0, unlike the numeric fields left at their default.
    ''' </summary>
    Private ControlRenglonesTicket As Integer = 1
    Private DesctoAnterior As Double
    Private DesctoAnterior2 As Double
    Private DesctoAnterior3 As Double

    'Determina si la remision con precio posterior es de credito
    Private RemisionCredito As Boolean = False

    'Evita llenar campos con connotaciones de facturar remision
    Private ReferenciaRemision As String

    Private FPagoNota As String
    Private FAccess As Boolean
    Private EsTicket As Boolean
    Private IniciarEdicion As Boolean = False

    Private RengloPrecios As Integer
    Private strCodigoPrecios As String
    Private strDescripcionPrecios As String
    Private PrecioPos As Boolean
    ''' <summary>
    ''' VB bounds are inclusive, so this array has 11 slots, indices 0 to 10.
    ''' </summary>
    Dim Doctos(10) As Documentos
    ''' <summary>
    ''' Left as Nothing until some code assigns or sizes it.
    ''' </summary>
    Private Tickets As RTickets()
    Private StatusTicket As String
    Private CT As Integer
    Private CR As Integer

    ''' <summary>
    ''' These OLE DB objects are fields, so one connection, table and adapter are shared by all
    ''' methods of the form.
    ''' </summary>
    Private conexion As OleDbConnection
    Private tabla As DataTable
    Private adaptador As OleDbDataAdapter
    Private constructor As OleDbCommandBuilder
    Private reader As OleDbDataReader

    Private ForzosoContado As Boolean = False
    Private FactDia As Boolean = False
    Private NotaAccess As Boolean = False
    Private FactDiaAccess As Boolean = False


    Private strStatus As String

    Private Renglon As Integer
    Private Columna As Integer

    Private PV As Boolean = False
    Private CapturarDesctoCabeza As Boolean = False
    Private CapturarDesctoPartidas As Boolean = False
    Private AfectaCxC As Boolean = False
    Private auxAfectaCxC As Boolean = False
    Private AfectaCtoPromedio As Boolean = False
    Private AfectaUltCosto As Boolean = False
    Private ConceptoCxC As String

    'Vendedor
    Private CapturaVendedor As Boolean = False

    'Se puede Cancelar
    Private SePuedeCancelar As Boolean = False

    'Nuevas configuraciones agregadas 21-fEBRERO-2011
    Private PRECIO_CABEZA As Boolean
    Private MODIFICAR_PRECIOS As Boolean
    Private LISTA_PRECIOS As Integer

    ''' <summary>
    ''' These are Public, so code outside the class can read or set them directly.
    ''' </summary>
    Public Shadows Editar As Boolean
    Public Shadows Cancelar As Boolean
    Public Shadows Concepto As String
    Public Shadows Serie As String
    Public Shadows Folio As Long
    Public Shadows Tipo As String
    Public Shadows Familia As String
    Public strTipo As String
    Private strEnlace As String
    Private Abonos As Double

    'Variables para el uso de los botones
    Private ID As Long
    Private CajaSaldar As Integer
    Private IDSaldar As Long


    Private VariosDescuentos As Boolean

    'Precios de la Lista 
    Private PrecioActual As Integer
    Private NotaActual As String

    ''' <summary>
    ''' Each of these route arrays has 21 slots, indices 0 to 20.
    ''' </summary>
    Private Rutas(20) As DefineRutas
    Private RutasAccess(20) As DefineRutas

    ''' <summary>
    ''' The promotion arrays are unsized and stay Nothing until allocated.
    ''' </summary>
    Private PromoPart() As PromoParts
    Private PromoPrecio() As PromoPrecios
    Private PromoDescto() As PromoDesctos
    Private PromoKitt() As PromoKitts
    Private PromoCabeza() As PromoCabezas

    Private ColorBase As Color
    Private Paper As Boolean
    Private VenderAbajo As Boolean
    Private EsFacturaMostrCFDI33 As Boolean = False

    Private TotalBonificacionT0 As Double
    Private TotalBonificacionT16 As Double

    Private TIPOCAJA As String
    Private NoCambiarPrecios As Boolean = False

#End Region


End Class
