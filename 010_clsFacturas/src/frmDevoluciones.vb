' Designer-generated part of a Windows Forms form: it declares the form's controls, option flags
' and document fields, disposes the component container, and builds the controls in its
' constructor.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDevoluciones
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the component container
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents lets Handles clauses follow whatever editing control is later assigned here; it
    ''' starts as Nothing.
    ''' </summary>
    Friend WithEvents cellTextBox As System.Windows.Forms.DataGridViewTextBoxEditingControl


    ''' <summary>
    ''' Boolean option fields start False unless set otherwise; fields without an initializer get
    ''' the same default.
    ''' </summary>
    Private FormaPago As Boolean = False
    ''' <summary>
    ''' Doctos(10) allocates eleven slots, indexes 0 to 10, each holding the default value of
    ''' Documentos.
    ''' </summary>
    Private Doctos(10) As Documentos
    Private TD As String 'Tipo de Documento
    Private IniciarEdicion As Boolean
    Private ID As Long
    Private Renglon As Integer
    Private Columna As Integer
    Private PV As Boolean = False ' Indica que se va a devolver por el punto de venta. 20/Oct/09
    Private CapturarDesctoCabeza As Boolean = False
    Private CapturarDesctoPartidas As Boolean = False
    Private AfectaCxC As Boolean = False
    Private AfectaCtoPromedio As Boolean = False
    Private AfectaUltCosto As Boolean = False
    Private ConceptoCxC As String
    Private CapturaVendedor As Boolean = False
    Private SePuedeCancelar As Boolean
    Private PRECIO_CABEZA As Boolean
    Private MODIFICAR_PRECIOS As Boolean
    Private LISTA_PRECIOS As Integer
    Private CapturaIVA As Boolean


    Public Editar As Boolean
    Public Cancelar As Boolean
    Public Concepto As String
    Public Serie As String
    Public Folio As Long
    Public Tipo As String
    Public Familia As String


#Region " W i n d o w s   F o r m   D e s i g n e r   G e n e r a t e d   C o d e "

    Private meDocumento As String
    ''' <summary>
    ''' meFolio holds the folio as text, unlike the public numeric Folio.
    ''' </summary>
    Private meFolio As String
    Private meSerie As String
    Private Referencia As String
    Private strTabla As String
#End Region

    ''' <summary>
    ''' Field initializers such as FormaPago and PV run before this body, so they are already set
    ''' when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
