' Declares the designer half of a Windows Forms customer window. It holds the controls as
' WithEvents fields so that handlers in the rest of the partial class can bind to them with
' Handles clauses. It also keeps a few flags and values shared across the class. The constructor
' builds every control through InitializeComponent, so none of these fields can be used before New
' returns. Dispose frees the component container when the form closes.
Imports ClassLibrary1
Imports clsCFDI.clsConexiones
Imports clsCFDI.clsConsultas
Imports clsCFDI.clsProcedures
Imports Modelo
Imports clsCxC


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmClientes
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' ClassLibrary1.UserControl1 is the input control for many fields in this form, including the
    ''' vendor, name, key, discounts, date range and total balance, so any change to that control
    ''' reaches all of them.
    ''' </summary>
    Friend WithEvents txtVendedor As ClassLibrary1.UserControl1
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents chkCredito As System.Windows.Forms.CheckBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents tabContactos As System.Windows.Forms.TabPage
    Friend WithEvents gridContactos As System.Windows.Forms.DataGridView
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents tabControl As ExtControls.ExtendedTabControl
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    ''' <summary>
    ''' Both Windows Forms timers raise Tick on the UI thread, so their handlers can touch these
    ''' controls directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents imgMoves As System.Windows.Forms.ImageList
    ''' <summary>
    ''' ToolBarButton items take no clicks of their own; toolBarMove raises ButtonClick, and the
    ''' handler must tell the buttons apart from its event arguments.
    ''' </summary>
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents toolBarMove As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' ErrorProvider shows an icon beside a control once SetError is given a non-empty message, and
    ''' hides it again when the message is empty.
    ''' </summary>
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtNombre As ClassLibrary1.UserControl1
    Friend WithEvents txtClave As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRefreshCxC As System.Windows.Forms.Button
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents panelCredito As System.Windows.Forms.Panel
    Friend WithEvents tabPOS As System.Windows.Forms.TabPage
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents gridDetalle As System.Windows.Forms.DataGridView
    Friend WithEvents txtSaldoTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtDescto3 As ClassLibrary1.UserControl1
    Friend WithEvents txtDescto2 As ClassLibrary1.UserControl1
    Friend WithEvents UserControl11 As ClassLibrary1.UserControl1
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents tabHistorico As System.Windows.Forms.TabPage
    Friend WithEvents radRemisiones As System.Windows.Forms.RadioButton
    Friend WithEvents radFacturas As System.Windows.Forms.RadioButton
    Friend WithEvents radPOS As System.Windows.Forms.RadioButton
    Friend WithEvents txtFechaF As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaI As ClassLibrary1.UserControl1
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents btnRefreshLinea As System.Windows.Forms.Button
    Friend WithEvents gridHistorico As System.Windows.Forms.DataGridView
    Friend WithEvents tabCuentas As System.Windows.Forms.TabPage
    Friend WithEvents gridCuentas As System.Windows.Forms.DataGridView
    Friend WithEvents btnEliminarCuenta As System.Windows.Forms.Button
    Friend WithEvents btnVerCuenta As System.Windows.Forms.Button
    Friend WithEvents bntNuevaCuenta As System.Windows.Forms.Button
    Friend WithEvents tmrDes As System.Windows.Forms.Timer
    Friend WithEvents tabPuntos As System.Windows.Forms.TabPage
    Friend WithEvents lblPuntos As System.Windows.Forms.Label
    Friend WithEvents gridPuntos As System.Windows.Forms.DataGridView
    Friend WithEvents gridAplicados As System.Windows.Forms.DataGridView
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents btnEtiquetas As System.Windows.Forms.Button
    Friend WithEvents imgNext As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' These public fields let the code that opens the form pass in state and read results back
    ''' after it closes; nothing in this file sets or reads them.
    ''' </summary>
    Public Editar As Boolean

    Public Ok As Boolean

    Public Clave As String

    Public Tool As Boolean

    ''' <summary>
    ''' Private flags visible only inside this partial class; both start as False until some code
    ''' assigns them.
    ''' </summary>
    Private VariosDescuentos As Boolean
    Private CreditoPOS As Boolean

    ''' <summary>
    ''' A class-level Dim is Private and starts as Nothing, so any code that reads it must allow for
    ''' that.
    ''' </summary>
    Dim strFolio As String

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this designer-managed constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form releases its handle and child controls even
        ' if disposing the container throws.
        Try
            ' disposing is False when the finalizer calls this, and managed objects must not be
            ' touched then; components stays Nothing when the designer added no container-held
            ' items.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
