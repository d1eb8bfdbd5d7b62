' Declares part of a Windows Forms window: its component container, a timer, picture box, print
' document, a custom input control with its label, and fields holding pricing, discount, cost,
' document and editing state. The constructor builds the controls, and Dispose releases the
' component container before the base form is disposed.
Imports ClassLibrary1.PrevFiles
Imports ClassLibrary1.PrevFiles2
Imports clsConexiones.Funciones
Imports System.IO.Directory
Imports Newtonsoft.Json
Imports ClassLibrary1.Archivo

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCotizaciones
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose, not during finalization, and
            ' the container is Nothing when no components were added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class bind to these controls' events with Handles clauses.
    ''' </summary>
    Friend WithEvents tmrMostr As System.Windows.Forms.Timer
    Friend WithEvents imgSync As System.Windows.Forms.PictureBox
    Friend WithEvents PrintNordavio As System.Drawing.Printing.PrintDocument
    Friend WithEvents txtTC As ClassLibrary1.UserControl1
    Friend WithEvents lblTC As System.Windows.Forms.Label

    Private PrecioPOS As Boolean

    ''' <summary>
    ''' An upper bound of 10 gives eleven slots, indices 0 through 10, each starting as Nothing.
    ''' </summary>
    Private Doctos(10) As Documentos

    Dim DesctoAnterior As Double
    Dim IniciarEdicion As Boolean = False
    Dim ID As Long
    Dim Renglon As Integer
    Dim Columna As Integer

    Dim PV As Boolean = False
    'SI
    Dim RengloPrecios As Integer
    Dim strCodigoPrecios As String
    Dim strDescripcionPrecios As String
    'SI
    Dim CapturarDesctoCabeza As Boolean = False
    Dim CapturarDesctoPartidas As Boolean = False
    Dim AfectaCtoPromedio As Boolean = False
    Dim AfectaUltCosto As Boolean = False
    Dim ConceptoCxC As String
    Dim CapturaVendedor As Boolean = False
    Dim SePuedeCancelar As Boolean
    'TRAER DE CONFIGURACIONES
    Dim PRECIO_CABEZA As Boolean
    'TRAER DE CONFIGURACIONES
    Dim MODIFICAR_PRECIOS As Boolean
    'TRAER DE CONFIGURACIONES
    Dim LISTA_PRECIOS As Integer
    Dim CapturaIVA As Boolean = False

    'TRAER DE CONFIGURACIONES
    Public Editar As Boolean
    Public Cancelar As Boolean
    'SI
    Dim Concepto As String
    Public Serie As String
    Public Folio As Long
    Public Tipo As String
    Public Familia As String
    Dim ColorBase As Color
    Dim Paper As Boolean
    Dim VenderAbajo As Boolean
    Dim Editando As Boolean = False
    Dim CuantosRows As Integer
    Dim IDP As Long

    ''' <summary>
    ''' Controls exist only after InitializeComponent, so any setup that touches them must follow
    ''' this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
