' Declares a Windows Forms form's child controls as WithEvents fields, so any handler that names
' one of them in a Handles clause is attached whenever a control is assigned to that field. It
' also holds Boolean, Double, Integer, String and DataTable fields that persist for the lifetime
' of each form instance.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents fields can be reached from anywhere in the assembly, and reassigning one
    ''' moves its Handles-bound event handlers to the new control instance.
    ''' </summary>
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents lblUnidad As System.Windows.Forms.Label
    Friend WithEvents lblIdentificación As System.Windows.Forms.Label
    Friend WithEvents chkUtil8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUtil7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUtil6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUtil5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUtil4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUtil3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUtil2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUtil1 As System.Windows.Forms.CheckBox
    Friend WithEvents tabLibres As System.Windows.Forms.TabPage
    Friend WithEvents chkBool2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBool1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These text-entry fields use the control type ClassLibrary1.UserControl1, not a standard
    ''' TextBox, so members used on them must exist on that type.
    ''' </summary>
    Friend WithEvents txtTxt1 As ClassLibrary1.UserControl1
    Friend WithEvents lblLibreTxt5 As System.Windows.Forms.Label
    Friend WithEvents lblLibreTxt4 As System.Windows.Forms.Label
    Friend WithEvents lblLibreTxt3 As System.Windows.Forms.Label
    Friend WithEvents lblLibreTxt2 As System.Windows.Forms.Label
    Friend WithEvents txtTxt5 As ClassLibrary1.UserControl1
    Friend WithEvents txtTxt4 As ClassLibrary1.UserControl1
    Friend WithEvents txtTxt3 As ClassLibrary1.UserControl1
    Friend WithEvents txtTxt2 As ClassLibrary1.UserControl1
    Friend WithEvents lblLibreTxt1 As System.Windows.Forms.Label
    Friend WithEvents groupNumericos As System.Windows.Forms.GroupBox
    Friend WithEvents txtNum1 As ClassLibrary1.UserControl1
    Friend WithEvents lblLibreNum5 As System.Windows.Forms.Label
    Friend WithEvents lblLibreNum4 As System.Windows.Forms.Label
    Friend WithEvents lblLibreNum3 As System.Windows.Forms.Label
    Friend WithEvents lblLibreNum2 As System.Windows.Forms.Label
    Friend WithEvents txtNum5 As ClassLibrary1.UserControl1
    Friend WithEvents txtNum4 As ClassLibrary1.UserControl1
    Friend WithEvents txtNum3 As ClassLibrary1.UserControl1
    Friend WithEvents txtNum2 As ClassLibrary1.UserControl1
    Friend WithEvents lblLibreNum1 As System.Windows.Forms.Label
    Friend WithEvents btnCascada As System.Windows.Forms.Button
    Friend WithEvents tabKitts As System.Windows.Forms.TabPage
    Friend WithEvents btnKittAdd As System.Windows.Forms.Button
    Friend WithEvents gridKitt As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnKittDel As System.Windows.Forms.Button
    Friend WithEvents tabLotes As System.Windows.Forms.TabPage
    Friend WithEvents gridLotes As System.Windows.Forms.DataGridView
    Friend WithEvents btnImagen As System.Windows.Forms.Button
    Friend WithEvents Img1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgNot As System.Windows.Forms.PictureBox
    Friend WithEvents btnLote As System.Windows.Forms.Button

    ''' <summary>
    ''' The New in the declaration creates one clsAcceso per form instance as part of construction.
    ''' </summary>
    Private Acceso As New clsAccesos.clsAcceso
    ''' <summary>
    ''' Starts as Nothing, so any code that reads it before a DataTable is assigned gets a null
    ''' reference.
    ''' </summary>
    Private dtAlternos As DataTable
    Private CodAlternoEditado As Boolean

    ''' <summary>
    ''' These three are Public, so code holding the form can set or read them directly, unlike the
    ''' Private state below.
    ''' </summary>
    Public Codigo As String
    Public OK As Boolean
    Public Editar As Boolean
    Private TallaColor As Boolean
    ''' <summary>
    ''' One As clause gives all eight names type Double, and each starts at 0 until assigned.
    ''' </summary>
    Private P1, P2, P3, P4, P5, P6, P7, P8 As Double
    Private Costo_Prom As Double
    Private Descripcion As String
    Private Imagen As Boolean
    Private CFDI33 As Boolean
    Private gloPromedio As Boolean
    Private Kitts As Boolean
    Private Lotes As Boolean
    ''' <summary>
    ''' Renglon and Columna start at 0, and the Booleans in this block start as False.
    ''' </summary>
    Private Renglon As Integer
    Private Columna As Integer
    Private IniciarEdicion As Boolean

End Class
