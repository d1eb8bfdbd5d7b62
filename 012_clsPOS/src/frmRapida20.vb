' Declares the designer half of a partial Windows Forms class: its controls, its working fields, a
' constructor that builds the controls, and disposal of the component container. The controls are
' declared WithEvents, so handler methods can attach to them with Handles clauses.
Imports clsPOS.clsConexion
Imports clsPOS.clsProcedures
Imports clsPOS.clsDocto

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRapida20
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkCosto As System.Windows.Forms.CheckBox
    Friend WithEvents chkAfectar As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrecio As System.Windows.Forms.CheckBox
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents txtPrecio As BigText.UserControl1
    Friend WithEvents lblTallaColor As System.Windows.Forms.Label
    Friend WithEvents lblF9 As System.Windows.Forms.Label
    Friend WithEvents lblRefProv As System.Windows.Forms.Label
    Friend WithEvents txtRefProv As ClassLibrary1.UserControl1
    Friend WithEvents btnPreciar As System.Windows.Forms.Button

    Public Editar As Boolean = False
    Dim Avanzo As Integer
    Dim CodigoMeter As String
    Dim CapturarCantidad As Boolean = True
    Dim PrimeroCantidad As Boolean = False
    Dim CANTIDAD_ As Double
    Dim IVA_PORC As Double
    Dim IEPS_PORC As Double
    Dim UMEDIDA As String
    Dim Status As String
    Dim AfectaCtoPromedio As Boolean = False
    Dim AfectaUltCosto As Boolean = False
    Public Serie As String
    Public Folio As Long
    Public Tipo As String
    Public Familia As String

    Dim EsCompra As Boolean = True

    Dim ID As Long

    ''' <summary>
    ''' Conceptos has no size, so it stays Nothing until it is assigned or ReDim'd.
    ''' </summary>
    Dim Conceptos() As SConceptos

    ''' <summary>
    ''' Visual Basic array bounds are upper bounds, so Doctos holds eleven elements, indexes 0
    ''' through 10.
    ''' </summary>
    Dim Doctos(10) As Documentos

    Public Concepto As String

    Dim HayLote As Boolean = False

    Dim Precio1 As Double
    Dim Precio2 As Double
    Dim Precio3 As Double
    Dim Precio4 As Double
    Dim FechaV As Date
    Dim DiasCredito As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' On a finalizer call disposing is False, so managed components are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Running the base Dispose in Finally releases the form's resources even if disposing
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
