' Declares the control fields and per-instance state of a Windows Forms form, releases its
' component container on disposal, and builds its controls from the constructor. Control fields
' are declared WithEvents so event handlers declared with Handles can attach to them. The plain
' fields hold state that lives as long as the form instance.
Imports clsAccesos.clsConexiones
Imports clsAccesos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even if disposing the component container
        ' throws, so the form's own resources are still released.
        Try
            ' When disposing is False the call comes from the finalizer, so managed components are
            ' left alone. The null check covers a container that was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind handlers to these controls. Friend makes them reachable
    ''' from any code in the same assembly.
    ''' </summary>
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSubTotal As ClassLibrary1.UserControl1
    Friend WithEvents txtDescuento As ClassLibrary1.UserControl1
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so their handlers can update controls
    ''' directly without marshalling.
    ''' </summary>
    Friend WithEvents tmrCantidad As System.Windows.Forms.Timer
    Friend WithEvents tmrPrecio As System.Windows.Forms.Timer
    Friend WithEvents tmrCodigo As System.Windows.Forms.Timer
    Friend WithEvents tmrMensaje As System.Windows.Forms.Timer
    Friend WithEvents tmrLimpiar As System.Windows.Forms.Timer
    ''' <summary>
    ''' PowerPacks shapes such as the RectangleShape below draw only when placed inside a
    ''' ShapeContainer.
    ''' </summary>
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Borde As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents lblTallaColor As System.Windows.Forms.Label
    Friend WithEvents lblF9 As System.Windows.Forms.Label
    Friend WithEvents txtIEPSP As ClassLibrary1.UserControl1
    Friend WithEvents lblPIEPS As System.Windows.Forms.Label
    Friend WithEvents txtIVAP As ClassLibrary1.UserControl1
    Friend WithEvents lblPIVA As System.Windows.Forms.Label
    Friend WithEvents chkIVA As System.Windows.Forms.CheckBox
    Friend WithEvents chkDescuento As System.Windows.Forms.CheckBox
    Friend WithEvents chkProveedor As System.Windows.Forms.CheckBox
    Friend WithEvents btnPreciar As System.Windows.Forms.Button
    Friend WithEvents tmrIniciar As System.Windows.Forms.Timer
    Friend WithEvents btnNuevoP As System.Windows.Forms.Button

    ''' <summary>
    ''' Class-level Dim fields are private. Those without an initializer start at zero, False or
    ''' Nothing, so the explicit "= False" values match the defaults.
    ''' </summary>
    Dim DesctoAnterior As Double
    Dim RengloPrecios As Integer
    Dim PrecioPOS As Boolean
    Dim FormaPago As Boolean = False
    Dim Bool2 As Boolean = False
    Dim Avanzo As Integer
    Dim BasculaAbierta As Boolean
    Dim CantidadOriginal As Double
    ''' <summary>
    ''' In VB the bound is the upper index, so this array has 11 slots, indices 0 through 10, each
    ''' starting empty.
    ''' </summary>
    Dim Doctos(10) As Documentos
    Dim IniciarEdicion As Boolean = False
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
    Dim ConceptoCxP As String
    Dim CapturaVendedor As Boolean = False
    Dim SePuedeCancelar As Boolean
    Dim PRECIO_CABEZA As Boolean
    Dim MODIFICAR_PRECIOS As Boolean
    Dim LISTA_PRECIOS As Integer
    ''' <summary>
    ''' These Public fields are the only state here that code outside the form can read or set
    ''' directly. Nothing in this file validates them.
    ''' </summary>
    Public Editar As Boolean
    Public Cancelar As Boolean
    Public Concepto As String
    Public Serie As String
    ''' <summary>
    ''' Long is 64-bit, so folio values beyond the Integer range still fit.
    ''' </summary>
    Public Folio As Long
    Public Tipo As String
    Public Familia As String
    Public strTipo As String
    Dim strEnlace As String
    Dim Abonos As Double
    Dim ID As Long
    Dim NoCortar As Boolean = False
    Dim CANTIDAD_ As Double
    Dim IVA_PORC As Double
    Dim IEPS_PORC As Double
    Dim UMEDIDA As String
    Dim CapturarCantidad As Boolean
    Dim CapturarPrecio As Boolean
    Dim MostrarExistencias As Boolean
    Dim APP As Boolean

    ''' <summary>
    ''' Private here has the same effect as Dim above.
    ''' </summary>
    Private Agrupar As Boolean
    Private CodigoMeter As String
    Dim LongitudDigitos As Integer = 6

    ''' <summary>
    ''' InitializeComponent must run first, since the control fields stay Nothing until it creates
    ''' them. Any added code that touches controls belongs after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
