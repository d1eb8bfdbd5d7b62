' Declares the designer-managed half of a Windows Forms window: its controls, the disposal of
' their container, and state fields that the rest of the partial class reads and writes. The
' constructor builds the controls through InitializeComponent before anything can use them, and
' Dispose releases the component container before the base form.
#Region "Imports"
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports System.Drawing.Printing
Imports BigText
Imports ClassLibrary1
Imports clsPOS.ReportesImpresiones.Descargas
#End Region
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRapida
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is still disposed even if disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose call and only if it was
            ' created; finalizer calls skip it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkCosto As System.Windows.Forms.CheckBox
    Friend WithEvents chkAfectar As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrecio As System.Windows.Forms.CheckBox
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    ''' <summary>
    ''' The price and supplier-reference boxes are custom controls from the BigText and
    ''' ClassLibrary1 libraries, not standard TextBoxes.
    ''' </summary>
    Friend WithEvents txtPrecio As BigText.UserControl1
    Friend WithEvents lblTallaColor As System.Windows.Forms.Label
    Friend WithEvents lblF9 As System.Windows.Forms.Label
    Friend WithEvents lblRefProv As System.Windows.Forms.Label
    Friend WithEvents txtRefProv As ClassLibrary1.UserControl1
    Friend WithEvents btnPreciar As System.Windows.Forms.Button

#Region "Declaraciones"

    Public Editar As Boolean = False

    Private Avanzo As Integer
    Private CodigoMeter As String
    Private CapturarCantidad As Boolean = True
    Private PrimeroCantidad As Boolean = False
    Private CANTIDAD_ As Double
    Private IVA_PORC As Double
    Private IEPS_PORC As Double
    Private UMEDIDA As String
    Private Status As String
    Private AfectaCtoPromedio As Boolean = False
    Private AfectaUltCosto As Boolean = False

    Public Serie As String
    Public Folio As Long
    Public Tipo As String
    Public Familia As String

    Private EsCompra As Boolean = True

    Private ID As Long

    Private Conceptos() As SConceptos
    ''' <summary>
    ''' Doctos has an upper bound of 10, so it holds eleven elements (indexes 0 through 10), while
    ''' Conceptos stays Nothing until it is sized.
    ''' </summary>
    Private Doctos(10) As Documentos

    Public Concepto As String

    Private HayLote As Boolean = False
    Private Precio1 As Double
    Private FechaV As Date
    Private DiasCredito As Integer
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
