' Declares one part of a Windows Forms partial class: the controls it holds as WithEvents fields,
' the state its other parts share, and small value structures for concepts, payment forms and mail
' summary rows. Disposal frees the component container and then hands off to the base form. The
' constructor runs InitializeComponent first, so every control field is Nothing until construction
' has finished. Public fields such as SehizoCorte, Ok, FolioCorteZ and IDCorte are visible to code
' outside the form, and SehizoCorte and Ok start as False.
Imports System.ComponentModel
Imports System.Deployment.Application
Imports Microsoft.VisualBasic.Devices
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Drawing.Printing
Imports EASendMail


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCorteY2021
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws.
        Try
            ' disposing is False on the finalizer path, where other managed objects must not be
            ' touched; components stays Nothing when the form has no designer components.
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
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new instance to a
    ''' field moves those handlers to it.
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

    Public SehizoCorte As Boolean = False
    Public FolioCorteZ As Long
    Public Caja, UsuarioCorte As String
    Public IDCorte As Long
    Public FechaCorte As Date

    ''' <summary>
    ''' FolioIni and FolioFin are Long and default to 0 until assigned.
    ''' </summary>
    Private FolioIni, FolioFin As Long

    ''' <summary>
    ''' TotalVentas and GranTotal are set to 0 explicitly; DineroVentas and DineroCredito below also
    ''' start at 0, because that is the Double default.
    ''' </summary>
    Private TotalVentas As Double = 0

    Private GranTotal As Double = 0
    Private DineroVentas, DineroCredito As Double

    Dim TablaCabezas, TablaPartidas As String

    Dim SoloVer As Boolean = False
    Public Ok As Boolean = False

    Dim FondoCaja As Double

    ''' <summary>
    ''' Conceptos is Nothing until it is sized with ReDim, so indexing it or reading its length
    ''' before then throws.
    ''' </summary>
    Dim Conceptos() As SConceptos

    ''' <summary>
    ''' Asunto and eto are fixed values assigned when the form object is created.
    ''' </summary>
    Dim Asunto As String = "PRUEBA ENVIO CORTE"

    Dim eto As String = "cortes@correo.example"


    Structure SConceptos
        Dim Clave As String
        Dim Descrip As String
        Dim Descripcion As String
        Dim Tipo As String

    End Structure

    Dim GranCosto, GranPrecio As Double
    ''' <summary>
    ''' Contador starts at -1, so one increment brings it to 0, the first array index.
    ''' </summary>
    Dim Contador As Integer = -1

    Dim CorteCiego As Boolean
    Dim MetePend As Boolean = False

    '<--- MAIL VARIABLES 

    Dim mailFechaCorte As String
    Dim mailUsuario As String
    Dim mailTotalVentas As Double
    Dim mailFolios As String
    ''' <summary>
    ''' mailMovsCajas and mailLineas are Nothing until ReDim gives them a size, like Conceptos and
    ''' FPago.
    ''' </summary>
    Dim mailMovsCajas() As mailMovsCaja

    Dim mailLineas() As mailLinea

    Dim HayAbonos As Boolean = False

    ''' <summary>
    ''' Private, so only this class can create or read these rows; Color is a System.Drawing.Color
    ''' value.
    ''' </summary>
    Private Structure mailMovsCaja
        Dim FormaPago As String
        Dim Total As Double
        Dim Color As Color
        Dim Titulo As Boolean
        Dim GranTotal As Boolean
        Dim Monto As Double
        Dim Concepto As String
        Dim Observaciones As String
        Dim Devolucion As Boolean
        Dim Concepto1 As String
        Dim Monto1 As Double
        Dim Concepto2 As String
        Dim Monto2 As Double
    End Structure

    Private Structure mailLinea
        Dim Codigo As String
        Dim Descrip As String
        Dim Tipo As String
        Dim Cantidad As Double
        Dim Precio As Double
        Dim Importe As Double
        Dim Color As Color
        Dim Total As Double
        Dim Linea As String
        Dim Monto As Double
    End Structure


    '<-- FIN MAIL VARIABLES

    '<-- FORMAS PAGO

    Structure FormasPago
        Dim FormaPago As String
        Dim Importe As Double
        Dim Permitido As Boolean
        Dim Descripcion As String
        Dim Concepto As String
        Dim Monto As Double
    End Structure

    Dim FPago() As FormasPago

    '<-- FIN FORMAS PAGO

    Dim TotalPedidos As Double
    Dim AbonosPedidos As Double

    Dim strFecha As String

    ''' <summary>
    ''' YaRealizado and HuboRetiroFinal both start as False.
    ''' </summary>
    Dim YaRealizado As Boolean = False

    Dim HInicio As String
    Dim HFinal As String

    Dim HuboRetiroFinal As Boolean = False

    ''' <summary>
    ''' Control fields must not be used before InitializeComponent returns, because until then they
    ''' are Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
