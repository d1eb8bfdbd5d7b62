#Region "Tablas Utilizadas"
'*MINV, CXP, CLIE, MCXP, DOCTOS
'*_N
#End Region
#Region "Importaciones"

Imports clsConexiones.clsConexiones
Imports clsDocto.clsDocto
Imports clsProveedores.clsProveedores
Imports clsCalculos.clsCalculos
Imports clsAccesos.clsAccesos
Imports clsCrearTablas.clsCrearTablas
Imports clsProveedores
Imports clsInventario
Imports clsMensaje.clsMensaje
Imports clsFiltroVistas.clsFiltroVistas
Imports clsCompras20.clsCompras
Imports clsCxP.clsCxP
Imports System.Runtime.InteropServices
Imports System.IO.Ports
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Math
#End Region
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDevCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent creates every control field below; until it runs they are all Nothing,
    ''' so no code may touch them before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects must not be touched. The container stays Nothing when no designer components
            ' were added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Declaraciones"
    ''' <summary>
    ''' meFolio is text while the public Folio is a Long, so moving a folio between them needs a
    ''' conversion.
    ''' </summary>
    Private meDocumento As String
    Private meFolio As String
    Private meSerie As String
    ''' <summary>
    ''' At class level Dim declares a Private field, the same as the Private fields above.
    ''' </summary>
    Dim Referencia As String
    Dim ReferenciaCxP As String

    Dim DesctoAnterior As Double

    Dim RengloPrecios As Integer
    Dim PrecioPOS As Boolean


    Dim FormaPago As Boolean = False
    Private Bool2 As Boolean = False
    Dim Avanzo As Integer
    Dim BasculaAbierta As Boolean
    Dim CantidadOriginal As Double

    ''' <summary>
    ''' A VB array bound is the upper index, so this holds 11 elements, indices 0 through 10.
    ''' </summary>
    Dim Doctos(10) As Documentos

#End Region
#Region "Variables publicas"
    ''' <summary>
    ''' These are public fields, so code outside this form can change them at any time.
    ''' </summary>
    Public Editar As Boolean
    Public Cancelar As Boolean
    Public Concepto As String
    Public Serie As String
    Public Folio As Long
    Public Tipo As String
    Public Familia As String
    Public strTipo As String
#End Region
#Region "Variables Buscador"
    Dim IniciarEdicion As Boolean = False
    Dim PrecioActual As Integer
    Dim NotaActual As String
    ''' <summary>
    ''' In VB.NET a shared As clause types every name in the list, so Renglon and Columna are both
    ''' Integer.
    ''' </summary>
    Dim Renglon, Columna As Integer
#End Region
    '<Permisos>
    Dim PV As Boolean = False                        ' ¿El usuario esta autorizado pata usar el Punto de Venta?
    Dim CapturaIVA As Boolean = False                ' ¿El usuario tiene permiso de capturar el IVA?
    Dim CapturarDesctoCabeza As Boolean = False      ' ¿El usuario tiene permiso de capturar el descuento global?
    Dim CapturarDesctoPartidas As Boolean = False    ' ¿El usuario tiene permiso de capturar el descuento por partida?
    Dim AfectaCxP As Boolean = False                 ' ¿El concepto actual afecta Cuentas x Pagar (INV+)?
    Dim auxAfectaCxP As Boolean = False
    Dim AfectaCtoPromedio As Boolean = False
    Dim AfectaUltCosto As Boolean = False
    Dim ConceptoCxP As String                        ' Concepto que tiene asignado en DOCTOSP
    Dim CapturaVendedor As Boolean = False           ' ¿El usuario tiene permiso de capturar el cod. de Vendedor?
    ''' <summary>
    ''' With no initializer this Boolean starts False, the same as the flags above that set False
    ''' explicitly.
    ''' </summary>
    Dim SePuedeCancelar As Boolean                   ' No, si no es el vendedor que se ha asignado.
    '</Permisos>
    Dim PRECIO_CABEZA As Boolean
    Dim MODIFICAR_PRECIOS As Boolean
    Dim LISTA_PRECIOS As Integer

    Dim strEnlace As String
    Dim Abonos As Double

    Dim NoCortar As Boolean = False
    Dim ID As Long
    Dim CANTIDAD_ As Double
    Dim IVA_PORC As Double
    Dim IEPS_PORC As Double
    Dim UMEDIDA As String
    ''' <summary>
    ''' All three names are Boolean because they share the one As clause.
    ''' </summary>
    Dim CapturarCantidad, CapturarPrecio, MostrarExistencias As Boolean
    Dim APP As Boolean, Agrupar As Boolean
    Dim CodigoMeter As String
    Dim LongitudDigitos As Integer = 6


End Class
