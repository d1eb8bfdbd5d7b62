Imports clsAccesos
Imports clsMensaje
Imports clsConexiones
Imports clsMinv
Imports clsInventario
Imports clsCrearTablas
Imports clsCalculos
Imports clsProcedures
Imports clsDocto
Imports clsCFDI
Imports clsClientes
Imports clsProveedores
Imports clsCxC
Imports clsCxP
Imports clsTermica80
Imports System.Data.SqlClient


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCorteY2020
    Inherits System.Windows.Forms.Form

#Region "Declaraciones Publicas "
    Public SehizoCorte As Boolean = False
    Public FolioCorteZ As Long              'Aqui en el corte habra un parametro que me asigne un FolioCorteZ
    Public Caja As String                   'Necesito saber cual caja es la que va a hacer el corte
    Public IDCorte As Long                  'Necesito el ID del corte para modificaciones posteriores que haga en PedidosCortes
    Public FechaCorte As Date               'Para saber la fecha de corte cuando se contó el dinero
    Public UsuarioCorte As String           'Para saber cual fue el usuario que hizo el corte.

#End Region

#Region "Declaraciones Privadas"

    'Folios Usados para el corte
    Private FolioIni As Long
    Private FolioFin As Long

    'Variables para el manejo de Totales
    Private TotalVentas As Double = 0
    Private GranTotal As Double = 0
    ''' <summary>
    ''' With no initializer these start at 0, the same as the totals above.
    ''' </summary>
    Private DineroVentas As Double
    Private DineroCredito As Double
    Private DineroEfectivo As Double

    'Tablas para las Vistas
    Private TablaCabezas As String
    Private TablaPartidas As String

    'Variables para el Arreglo de Conceptos de Corte Final
    Private SoloVer As Boolean = False
    ''' <summary>
    ''' Public, unlike its neighbours, so the caller can still read it after the dialog closes.
    ''' </summary>
    Public Ok As Boolean = False
    Private CorteCiegoUsuario As Boolean
    Dim FondoCaja As Double

    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until ReDim; check for Nothing before
    ''' reading Length or looping.
    ''' </summary>
    Dim Conceptos() As SConceptos

    'EnviarMail
    Private Asunto As String = "PRUEBA ENVIO CORTE"
    Private eto As String = "corte@tienda.example"
    Private GranCosto As Double
    Private GranPrecio As Double
    Private Caracteres As String
    Private Contador As Integer = -1
    Private CorteCiego As Boolean
    Private MetePend As Boolean = False
    'Datos que requiero del Corte para el Mail 
    Private mailFechaCorte As String
    Private mailUsuario As String
    Private mailTotalVentas As Double
    Private mailFolios As String
    ''' <summary>
    ''' Nothing until filled; the mail code must handle a closing with no cash movements.
    ''' </summary>
    Private mailMovsCajas() As mailMovsCaja

    Private mailLineas() As mailLinea


    'Formas de Pago que haya en el Corte Z
    Private HayAbonos As Boolean = False
    ''' <summary>
    ''' Like Conceptos, this is Nothing until sized; a closing with no payment methods may leave it
    ''' unset.
    ''' </summary>
    Private FPago() As FormasPago

    'Variables Extra
    Private TotalPedidos As Double = 0
    Private AbonosPedidos As Double = 0
    Private strFecha As String

    Private YaRealizado As Boolean = False

    'Para saber las horas de una visita 
    Private HInicio As String
    Private HFinal As String
    Private HuboRetiroFinal As Boolean = False
#End Region

    ''' <summary>
    ''' InitializeComponent must run before any control is touched; until then every WithEvents
    ''' field below is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even when disposing the components throws, so the
        ' form's own handles are still released.
        Try
            ' Components is Nothing when the designer added no non-visual components, so it is
            ' checked before disposing.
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
    ''' Because these fields are WithEvents, any handler with a Handles clause is attached when the
    ''' field is assigned, and is moved if the field is assigned again.
    ''' </summary>
    Friend WithEvents txtObservaciones As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents txtMorralla As ClassLibrary1.UserControl1
    Friend WithEvents chkPagados As System.Windows.Forms.CheckBox
    Friend WithEvents tabControl As ExtControls.ExtendedTabControl
    Friend WithEvents tabRetiroFinal As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblConcepto As System.Windows.Forms.Label
    Friend WithEvents GridMontos As System.Windows.Forms.DataGridView
    Friend WithEvents txtRetiroFinal As ClassLibrary1.UserControl1
    Friend WithEvents cboConcepto As System.Windows.Forms.ComboBox
    Friend WithEvents btnAplicar As System.Windows.Forms.Button
    Friend WithEvents tabImpresión As System.Windows.Forms.TabPage
    Friend WithEvents lstImprimir As System.Windows.Forms.ListBox
    Friend WithEvents txtFolioCorte As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnMostrar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkCanceladas As System.Windows.Forms.CheckBox
    Friend WithEvents lblCaja As System.Windows.Forms.Label
    Friend WithEvents chkAgrupar As System.Windows.Forms.CheckBox
    Friend WithEvents btnRetFinal As System.Windows.Forms.Button
    Friend WithEvents txtCaja As System.Windows.Forms.TextBox
    Friend WithEvents chkFacturas As System.Windows.Forms.CheckBox
    Friend WithEvents chkActivos As System.Windows.Forms.CheckBox
    Friend WithEvents chkTotalesLinea As System.Windows.Forms.CheckBox
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnMail As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button

End Class
