' Declares the per-instance state of a Windows Forms form (flags, counters, document settings and
' a document array), and its constructor builds the form's controls.
Imports clsCompras20.clsMinv
Imports System.Drawing.Printing
Imports clsCompras20.clsTermica80
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Drawing
Partial Public Class frmOrdenCompra : Inherits System.Windows.Forms.Form


#Region "Variables"

    Dim DesctoAnterior As Double

    Dim RengloPrecios As Integer
    Dim PrecioPOS As Boolean
    Dim FormaPago As Boolean = False

    Dim Bool2 As Boolean = False

    Dim Avanzo As Integer
    Dim BasculaAbierta As Boolean
    Dim CantidadOriginal As Double
    ''' <summary>
    ''' The doubled parentheses still give an upper bound of 10, so the array has 11 elements,
    ''' indices 0 through 10.
    ''' </summary>
    Dim Doctos((10)) As Documentos
    Dim IniciarEdicion As Boolean = False

#Region "Herencia"

    Dim PrecioActual As Integer
    Dim NotaActual As String
    Dim Renglon As Integer
    Dim Columna As Integer
    Dim PV As Boolean = False
    Dim CapturaIVA As Boolean = False
    Dim CapturarDesctoCabeza As Boolean = False
    Dim CapturarDesctoPartidas As Boolean = False
    Dim AfectaCxP As Boolean = False
    Dim auxAfectaCxP As Boolean = False
    Dim AfectaCtoPromedio As Boolean = False
    Dim AfectaUltCosto As Boolean = False
    ''' <summary>
    ''' Like the other String fields declared without a value, this stays Nothing until assigned.
    ''' </summary>
    Dim ConceptoCxP As String
    Dim CapturaVendedor As Boolean = False
    Dim SePuedeCancelar As Boolean
    Dim PRECIO_CABEZA As Boolean
    Dim MODIFICAR_PRECIOS As Boolean
    Dim LISTA_PRECIOS As Integer
    ''' <summary>
    ''' Both names share the one As clause, so each is a Boolean that starts False and can be set
    ''' from outside the form.
    ''' </summary>
    Public Editar, Cancelar As Boolean
    Public Concepto As String
    Public Serie As String
    Public Folio As Long
    ''' <summary>
    ''' All three names are Strings.
    ''' </summary>
    Public Tipo, Familia, strTipo As String
    Dim strEnlace As String
    Dim Abonos As Double
    Dim ID As Long

#End Region

    Dim NoCortar As Boolean = False
    Dim CANTIDAD_ As Double
    Dim IVA_PORC As Double
    Dim IEPS_PORC As Double
    Dim UMEDIDA As String
    Dim CapturarCantidad As Boolean
    Dim CapturarPrecio As Boolean
    Dim MostrarExistencias As Boolean
    Dim APP As Boolean = False
    Dim Agrupar As Boolean
    Dim CodigoMeter As String
    ''' <summary>
    ''' This is the only numeric field given a non-zero starting value.
    ''' </summary>
    Dim LongitudDigitos As Integer = 6
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
