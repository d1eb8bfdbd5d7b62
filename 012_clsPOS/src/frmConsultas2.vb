' Declares a Windows Form together with its controls and the private fields that carry its running
' state. The constructor builds the control tree, and Dispose releases it. Every control field is
' declared WithEvents, so event handlers declared with Handles attach to whichever object the
' field holds. The private fields below the controls keep totals, identifiers, text values and
' flags between event handlers for the lifetime of one form instance.
Imports clsConexiones.clsConexiones
Imports Newtonsoft.Json
Imports System.Net.Mail
Imports EASendMail
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports LibPrintTicket


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmConsultas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because until it assigns the WithEvents fields they are
    ''' Nothing and no Handles-based handler is attached.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even when disposing the component container
        ' throws, so the form's own window handle is still released.
        Try
            ' Managed components are released only when disposing is True, which is the call from
            ' Dispose(); a False value comes from finalization, where other managed objects may
            ' already be gone. The Nothing check covers a form whose designer added no components.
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
    ''' Because these fields are WithEvents, assigning a new object to one of them detaches handlers
    ''' from the old object and reattaches them to the new one.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents txtPartidas As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtArticulos As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtFechaIni As ClassLibrary1.UserControl1
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    ''' <summary>
    ''' Each of the three timers raises its own Tick event independently; a disabled timer raises
    ''' none.
    ''' </summary>
    Friend WithEvents tmrCodigo As System.Windows.Forms.Timer
    Friend WithEvents tmrCantidad As System.Windows.Forms.Timer
    Friend WithEvents tmrMensaje As System.Windows.Forms.Timer
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridListado As System.Windows.Forms.DataGridView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents GridDetalle As System.Windows.Forms.DataGridView
    Friend WithEvents panelBoton As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDescripción As ClassLibrary1.UserControl1
    Friend WithEvents txtCaja As ClassLibrary1.UserControl1
    Friend WithEvents btnMostrar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents txtFechaFin As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnDevolucion As System.Windows.Forms.Button
    Friend WithEvents txtMontoDevolucion As ClassLibrary1.UserControl1
    Friend WithEvents lblDevolucion As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents lblCredito As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblNota As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnCFDI As System.Windows.Forms.Button
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSubtotal As ClassLibrary1.UserControl1
    Friend WithEvents txtDescuento As ClassLibrary1.UserControl1
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents UserControl11 As ClassLibrary1.UserControl1
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents Folio As System.Windows.Forms.Label
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtPrecio As ClassLibrary1.UserControl1
    ''' <summary>
    ''' PrintNordavio and PrintSysalor are separate PrintDocument objects, so each raises its own
    ''' PrintPage events and keeps its own printer settings.
    ''' </summary>
    Friend WithEvents PrintNordavio As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As ClassLibrary1.UserControl1
    Friend WithEvents gridIngreso As System.Windows.Forms.DataGridView
    Friend WithEvents PrintSysalor As System.Drawing.Printing.PrintDocument
    Friend WithEvents txtSaldo As ClassLibrary1.UserControl1
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents pbCodigos As System.Windows.Forms.PictureBox

	''' <summary>
	''' These fields start at the language defaults: 0 for the numeric fields, Nothing for the
	''' strings, False for the Booleans and the minimum Date for FechaHoy. Code that reads them
	''' before assignment sees those values.
	''' </summary>
	Private FechaHoy As Date
    ''' <summary>
    ''' The monetary fields use Double, so sums of fractional amounts can carry binary rounding
    ''' error unless they are rounded before display or comparison.
    ''' </summary>
    Private Total As Double
    Private SubTotal As Double
    Private IVA As Double
    Private IEPS As Double
    Private IDNota As Long
    Private UsuarioElaboro As String
    Private Fecha As String
    Private FolioNota As String
    Private NotaActual As String
    Private Observaciones As String
    ''' <summary>
    ''' DevolucionAUsuario, Suma and Resta are independent Booleans, so nothing here stops more than
    ''' one of them from being True at the same time.
    ''' </summary>
    Private DevolucionAUsuario As Boolean
    Private Suma As Boolean
    Private Resta As Boolean
    Private FolioDev As String
    Private PosicionC As Integer
    Private Cliente As String
    Private IDDetalle As Long
    Private FP As String
End Class
