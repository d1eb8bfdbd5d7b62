' Declares one partial part of a Windows Forms form: its state fields, the constructor, disposal,
' and the control fields its layout uses. The constructor calls InitializeComponent before
' anything else, so the controls exist by the time other members read them. Dispose releases the
' components container first and then hands off to the base Form. Controls are declared
' WithEvents, so any method with a matching Handles clause is attached to their events
' automatically.
Imports ClassLibrary1
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmClientes40
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public fields, so code outside the form can set or read them before or after showing it;
    ''' nothing in this part assigns them, so they keep their defaults of False and Nothing until
    ''' set.
    ''' </summary>
    Public Editar, Ok As Boolean
    Public Clave As String
    Public Tool As Boolean
    ''' <summary>
    ''' Private flags and a string kept only within the form; they stay False and Nothing unless
    ''' other members of the class assign them.
    ''' </summary>
    Private VariosDescuentos, CreditoPOS As Boolean
    Private strFolio As String

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor; InitializeComponent must
    ''' run before any control field is used, or those fields are still Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base Form is disposed even if disposing the components container
        ' throws.
        Try
            ' Disposing is True only when called through Dispose, not from finalization, so
            ' managed components are released only then; components is Nothing when the form owns
            ' no container-held components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in every case, letting the base Form release its own handle and child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend gives code in the same assembly access to these controls; WithEvents rewires any
    ''' Handles-clause handlers whenever a new instance is assigned to the field.
    ''' </summary>
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents chkCredito As System.Windows.Forms.CheckBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents tabContactos As System.Windows.Forms.TabPage
    Friend WithEvents gridContactos As System.Windows.Forms.DataGridView
    Friend WithEvents Label36 As System.Windows.Forms.Label
    ''' <summary>
    ''' The tab container is a type from the ExtControls library rather than the standard
    ''' TabControl, so its extra members come from that library.
    ''' </summary>
    Friend WithEvents tabControl As ExtControls.ExtendedTabControl
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    ''' <summary>
    ''' Timers raise Tick on the UI thread only while Enabled is True.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents imgMoves As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents toolBarMove As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' UserControl1 comes from the imported ClassLibrary1, so its behaviour is defined there rather
    ''' than in this form.
    ''' </summary>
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
    Friend WithEvents cboColonia As System.Windows.Forms.ComboBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents cboRegimen As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Last control field; every field above must be created in InitializeComponent before use, or
    ''' it stays Nothing.
    ''' </summary>
    Friend WithEvents imgNext As System.Windows.Forms.PictureBox

End Class
