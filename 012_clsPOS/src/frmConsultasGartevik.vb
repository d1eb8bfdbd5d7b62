' Declares the controls and form-level state of a Windows Forms window built from two data grids
' in a split container, many single-field inputs of the ClassLibrary1.UserControl1 type, buttons,
' timers, an error provider and two print documents. The constructor builds the control tree, and
' Dispose releases the component container when the form is closed. The private fields hold
' amounts, identifiers, text and Boolean flags shared by the form's methods between events.
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports clsCFDI
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmConsultasGartevik
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend gives other code in the same assembly direct access to each control, and WithEvents
    ''' lets methods bind to its events with Handles clauses; assigning a new object to one of these
    ''' fields moves those bindings to the new object.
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
    ''' The three timers raise Tick events on the UI thread, so their handlers can touch the
    ''' controls without marshalling.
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
    ''' PrintPage events and can carry a different page layout.
    ''' </summary>
    Friend WithEvents PrintNordavio As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As ClassLibrary1.UserControl1
    Friend WithEvents PrintSysalor As System.Drawing.Printing.PrintDocument
    Friend WithEvents txtSaldo As ClassLibrary1.UserControl1
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents pbCodigos As System.Windows.Forms.PictureBox
    Friend WithEvents btnImpDia As System.Windows.Forms.Button

    ''' <summary>
    ''' Dim at class level makes these fields private to the form. Until assigned, the Double fields
    ''' read 0, the Long fields 0, the Booleans False, the Date field its minimum value, and the
    ''' String fields Nothing.
    ''' </summary>
    Dim FechaHoy As Date
    ''' <summary>
    ''' Amounts are binary Double values, so sums such as SubTotal plus IVA can carry small
    ''' fractional differences unless rounded.
    ''' </summary>
    Dim Total As Double
    Dim SubTotal As Double
    Dim IVA As Double
    Dim IEPS As Double
    ''' <summary>
    ''' Long keeps IDNota and IDDetalle 64-bit.
    ''' </summary>
    Dim IDNota As Long
    Dim UsuarioElaboro As String
    Dim Fecha As String
    Dim FolioNota As String
    Dim NotaActual As String
    Dim Observaciones As String
    Dim DevolucionAUsuario As Boolean
    Dim Suma As Boolean
    Dim Resta As Boolean
    Dim FolioDev As String
    Dim PosicionC As Integer
    Dim Cliente As String
    Dim IDDetalle As Long
    Dim FP As String
    Dim Area As String

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try with Finally makes the base Dispose run even when releasing the components throws.
        Try
            ' The disposing flag is True only on an explicit Dispose call, and the container can
            ' be Nothing, so both are checked before touching it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form call releases the window handle and the child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
