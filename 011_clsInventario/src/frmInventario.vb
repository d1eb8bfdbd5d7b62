' Declares part of a partial form class: the controls it holds, its working state, and a set of
' native label-printer entry points. Control fields are Friend WithEvents, so handlers in the
' class can bind to them with Handles clauses; most input fields use ClassLibrary1.UserControl1
' instead of a TextBox. State fields such as the price slots, folio text and flags keep their VB
' defaults until the rest of the class assigns them. The Declare Sub statements bind managed names
' to functions exported by tsclib.dll, and every argument is a String except the position, size
' and style values of windowsfont.
Imports clsConexiones
Imports clsCrearTablas
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmInventario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container field of the usual designer pattern for non-visual components; it stays Nothing
    ''' until it is assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtDiasStockMin As ClassLibrary1.UserControl1
    Friend WithEvents Label61 As System.Windows.Forms.Label
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread and only while Enabled, so their handlers
    ''' never run at the same time as other form events.
    ''' </summary>
    Friend WithEvents tmrPosicionar As System.Windows.Forms.Timer
    Friend WithEvents groupSAT As System.Windows.Forms.GroupBox
    Friend WithEvents txtClaveUnidad As ClassLibrary1.UserControl1
    Friend WithEvents txtIdentificacion As ClassLibrary1.UserControl1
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
    Friend WithEvents tmrDes As System.Windows.Forms.Timer
    Friend WithEvents btnTallas As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents chkKardex As System.Windows.Forms.CheckBox
    Friend WithEvents imgNext As System.Windows.Forms.PictureBox
    Friend WithEvents lblMoneda As System.Windows.Forms.Label
    Friend WithEvents cboMoneda As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Dim at class level makes a field Private; Boolean fields start False, Double fields start 0
    ''' and String fields start as Nothing.
    ''' </summary>
    Dim CodAlternoEditado As Boolean
    ''' <summary>
    ''' These Public fields can be read and set by code outside the form, so a caller can pass a
    ''' code in or read the OK and Editar flags back.
    ''' </summary>
    Public Codigo As String
    ''' <summary>
    ''' One As clause types both names, so OK and Editar are both Boolean.
    ''' </summary>
    Public OK, Editar As Boolean
    Dim TallaColor As Boolean

    'Declaracion de precios para Tramoss
    Dim P1 As Double
    Dim P2 As Double
    Dim P3 As Double
    Dim P4 As Double
    Dim P5 As Double
    Dim P6 As Double
    Dim P7 As Double
    Dim P8 As Double
    Dim Costo_Prom As Double
    Dim Descripcion As String
    ''' <summary>
    ''' All three names share the Boolean type from the single As clause.
    ''' </summary>
    Dim Imagen, Kitts, Lotes As Boolean
    Dim strFolio As String
    Dim DDLinea As Boolean
    Dim DDM As Boolean
    Dim DDU As Boolean

#Region "COSTOS Y KARDEX"

    ''' <summary>
    ''' Stays Nothing until the class assigns it, so any use before then must allow for Nothing.
    ''' </summary>
    Private Printer As GodexPrinter
    ''' <summary>
    ''' Row and column indexes both start at 0 until they are assigned.
    ''' </summary>
    Private Renglon, Columna As Integer
    Private IniciarEdicion As Boolean

#End Region

    ''' <summary>
    ''' The WithEvents field only raises events to Handles clauses after a grid's current editing
    ''' control is assigned to it, and it stops when another control replaces it.
    ''' </summary>
    Friend WithEvents cellTextBox As System.Windows.Forms.DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' A Declare with no Ansi, Unicode or Auto modifier marshals strings as ANSI, and ByRef String
    ''' arguments are copied back to the managed variable after the call.
    ''' </summary>
    Private Declare Sub openport Lib "tsclib.dll" (ByRef PrinterName As String)
    Private Declare Sub closeport Lib "tsclib.dll" ()
    Private Declare Sub sendcommand Lib "tsclib.dll" (ByRef command_Renamed As String)
    ''' <summary>
    ''' All seven settings, numeric ones included, go to the library as text, so callers must format
    ''' numbers as strings first.
    ''' </summary>
    Private Declare Sub setup Lib "tsclib.dll" (ByRef LabelWidth As String, ByRef LabelHeight As String, ByRef Speed As String, ByRef Density As String, ByRef Sensor As String, ByRef Vertical As String, ByRef Offset As String)
    Private Declare Sub downloadpcx Lib "tsclib.dll" (ByRef Filename As String, ByRef ImageName As String)
    ''' <summary>
    ''' Coordinates, height, rotation and bar widths are passed as strings like the code data
    ''' itself.
    ''' </summary>
    Private Declare Sub barcode Lib "tsclib.dll" (ByRef X As String, ByRef Y As String, ByRef CodeType As String, ByRef Height_Renamed As String, ByRef Readable As String, ByRef rotation As String, ByRef Narrow As String, ByRef Wide As String, ByRef Code As String)
    Private Declare Sub printerfont Lib "tsclib.dll" (ByRef X As String, ByRef Y As String, ByRef FontName As String, ByRef rotation As String, ByRef Xmul As String, ByRef Ymul As String, ByRef Content As String)
    Private Declare Sub clearbuffer Lib "tsclib.dll" ()
    ''' <summary>
    ''' The number of sets and the number of copies are both passed as text.
    ''' </summary>
    Private Declare Sub printlabel Lib "tsclib.dll" (ByRef NumberOfSet As String, ByRef NumberOfCopy As String)
    Private Declare Sub formfeed Lib "tsclib.dll" ()
    Private Declare Sub nobackfeed Lib "tsclib.dll" ()
    ''' <summary>
    ''' Position, height, rotation, style and underline are Short, so a value above 32767 overflows
    ''' when it is converted for the call.
    ''' </summary>
    Private Declare Sub windowsfont Lib "tsclib.dll" (ByVal X As Short, ByVal Y As Short, ByVal fontheight_Renamed As Short, ByVal rotation As Short, ByVal fontstyle As Short, ByVal fontunderline As Short, ByRef FaceName As String, ByRef TextContent As String)

End Class
