' Declares part of the partial Windows Forms class frmCompra. It holds the constructor, the
' disposal of designer components, the WithEvents controls and the state fields the rest of the
' form reads and writes. New runs InitializeComponent first, so the controls exist once
' construction returns. The Public fields Editar, Cancelar, Concepto, Serie, Folio, Tipo and
' Familia can be set by calling code, while the others are private working state.
Imports ClassLibrary1
Imports clsConexiones.clsConexiones
Imports clsFiltroVistas.clsFiltroVistas
Imports clsAccesos.clsAccesos
Imports clsMensaje.clsMensaje
Imports System.Data.SqlClient
Imports clsProcedures.clsGeneral
Imports clsLotes.clsLotes
Imports clsCalculadora.clsCalculos
Imports clsInventario.clsInventario
Imports clsCalculos.clsCalculo
Imports clsProveedores.clsProveedor
Imports clsDocto.clsDocto
Imports clsCrearTablas.clsTablas
Imports clsMinv.clsMinv
Imports clsSyncRenreRo.clsSyncRenreRo
Imports clsCxP.clsCxP
Imports ReportesImpresiones.clsReportesCompras

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, so any code added here that touches controls belongs
    ''' after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' Components are released only on an explicit Dispose call, when disposing is True.
            ' The container stays Nothing when the designer added none, hence the check.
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
    ''' WithEvents lets handler methods bind to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents tmrInicio As System.Windows.Forms.Timer
    Friend WithEvents lblF9 As System.Windows.Forms.Label
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents lblTallaColor As System.Windows.Forms.Label
    Friend WithEvents txtDescto3 As ClassLibrary1.UserControl1
    Friend WithEvents txtDescto2 As ClassLibrary1.UserControl1
    Friend WithEvents lblCalculadora As System.Windows.Forms.Label
    Friend WithEvents btnExtras As System.Windows.Forms.Button
    Friend WithEvents lblAfectoCxP As System.Windows.Forms.Label
    Friend WithEvents btnRelacion As System.Windows.Forms.Button
    Friend WithEvents radRelacionada As System.Windows.Forms.RadioButton
    Friend WithEvents radSinAfectacion As System.Windows.Forms.RadioButton
    Friend WithEvents radDirecta As System.Windows.Forms.RadioButton

    Private ReferenciaOrden As String


#Region "Declaraciones"

    Private DesctoAnterior2 As Double
    Private DesctoAnterior3 As Double

    Private Puerto As String
    Private Basculin As Boolean = False
    Private Bascula As Boolean = False
    ''' <summary>
    ''' VB array bounds are inclusive, so Doctos holds 11 elements, at indices 0 through 10.
    ''' </summary>
    Private Doctos(10) As Documentos

    Private DesctoAnterior As Double

    Dim ID As Long
    Private strTipo As String
    Dim PV As Boolean = False
    Dim Abonos As Double
    Dim CapturaIVA As Boolean = False
    Dim CapturarDesctoCabeza As Boolean = False
    Dim CapturarDesctoPartidas As Boolean = False

    Dim AfectaCxP As Boolean = False
    Dim ConceptoCxP As String = ""

    Dim AfectaCtoPromedio As Boolean = False
    Dim AfectaUltCosto As Boolean = False

    Public Editar As Boolean
    Public Cancelar As Boolean
    Public Concepto As String
    Public Serie As String
    Public Folio As Long
    Dim strEnlace As String
    Public Tipo As String
    Public Familia As String

    Dim auxAfectaCxP As Boolean

    ''' <summary>
    ''' These arrays start as Nothing and must be sized, for example with ReDim, before any element
    ''' is read or written.
    ''' </summary>
    Dim Talla() As PrincipalTallaOColor
    Dim ColorIn() As PrincipalTallaOColor
    Dim TallaYColor() As PrincipalTallaYColor
    Dim ContColor As Integer = 0
    Dim ContTalla As Integer = 0
    ''' <summary>
    ''' Without an initializer, this Integer still starts at 0, like ContColor and ContTalla.
    ''' </summary>
    Dim ContTallaYColor As Integer
    Dim NoCortar As Boolean = False
    Dim Aux As String
    Dim strID As String

#End Region

End Class
