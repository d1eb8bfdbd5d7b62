' Declares the fields of a Windows Forms dialog but none of its behaviour. The form holds free
' text and numeric inputs, check boxes, kit and extras grids, image buttons and a timer, plus
' private Double values and Boolean feature flags. Other code sets Codigo and Editar and reads OK
' directly, because all three are Public. Labels are printed through a GodexPrinter field and
' through native routines in tsclib.dll, declared at the end, which take most numeric settings as
' strings.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmInventarioComanda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts as Nothing, since nothing in this declaration creates it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because these fields are WithEvents, methods can attach to the controls' events with Handles
    ''' clauses. Assigning a different control to one of these fields moves those handlers to the
    ''' new instance.
    ''' </summary>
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
    ''' The txtTxt and txtNum fields use the custom ClassLibrary1.UserControl1 type rather than a
    ''' standard TextBox. Their properties and events are whatever that control defines.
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
    Friend WithEvents tabKitts As System.Windows.Forms.TabPage
    Friend WithEvents btnKittAdd As System.Windows.Forms.Button
    Friend WithEvents gridKitt As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnKittDel As System.Windows.Forms.Button
    Friend WithEvents btnImagen As System.Windows.Forms.Button
    Friend WithEvents Img1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgNot As System.Windows.Forms.PictureBox
    Friend WithEvents btnLote As System.Windows.Forms.Button
    Friend WithEvents tmrDes As System.Windows.Forms.Timer
    Friend WithEvents btnTallas As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents chkKardex As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAjuste As System.Windows.Forms.Button
    Friend WithEvents cmdEntSal As System.Windows.Forms.Button
    Friend WithEvents imgNext As System.Windows.Forms.PictureBox
    Friend WithEvents tabExtras As System.Windows.Forms.TabPage
    Friend WithEvents txtLlegarA As ClassLibrary1.UserControl1
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents btnExtraDel As System.Windows.Forms.Button
    Friend WithEvents btnExtraMas As System.Windows.Forms.Button
    Friend WithEvents gridExtras As System.Windows.Forms.DataGridView
    Friend WithEvents Label29 As System.Windows.Forms.Label

    ''' <summary>
    ''' Starts as False until code sets it.
    ''' </summary>
    Private CodAlternoEditado As Boolean
    ''' <summary>
    ''' Other code reads and writes these Public fields directly, with no validation. Codigo starts
    ''' as Nothing, and OK and Editar start as False.
    ''' </summary>
    Public Codigo As String
    Public OK As Boolean
    Public Editar As Boolean
    'Variables
    Private TallaColor As Boolean
    ''' <summary>
    ''' P1 to P8 and Costo_Prom are Double, so they carry binary rounding: 0.1 + 0.2 is not exactly
    ''' 0.3. Each starts at 0.0.
    ''' </summary>
    Private P1 As Double
    Private P2 As Double
    Private P3 As Double
    Private P4 As Double
    Private P5 As Double
    Private P6 As Double
    Private P7 As Double
    Private P8 As Double
    Private Costo_Prom As Double
    Private Descripcion As String
    Private Imagen As Boolean
    Private Kitts As Boolean
    Private Lotes As Boolean
    Private DDM As Boolean
    Private DDU As Boolean
    'Etiquetas
    'Variables para etiquetas
    Private strFolio As String
    Private Printer As GodexPrinter
    ''' <summary>
    ''' A single declaration with two As clauses creates two separate Integer fields, both starting
    ''' at 0.
    ''' </summary>
    Private Renglon As Integer, Columna As Integer
    Private IniciarEdicion As Boolean
    ''' <summary>
    ''' DataGridView creates this control only for a text cell that is being edited. The field
    ''' therefore stays Nothing until code assigns one, and WithEvents then routes its events to
    ''' this form.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' A Declare with no charset modifier marshals each ByVal String as an ANSI copy. Characters
    ''' outside the system code page may be replaced before they reach the printer.
    ''' </summary>
    Private Declare Sub openport Lib "tsclib.dll" (ByVal PrinterName As String)
    Private Declare Sub closeport Lib "tsclib.dll" ()
    Private Declare Sub sendcommand Lib "tsclib.dll" (ByVal command_Renamed As String)
    ''' <summary>
    ''' setup takes every dimension and setting as text, so numbers must be formatted into strings
    ''' first. Culture-specific formatting, such as a decimal comma, would reach the library
    ''' unchanged.
    ''' </summary>
    Private Declare Sub setup Lib "tsclib.dll" (ByVal LabelWidth As String, ByVal LabelHeight As String, ByVal Speed As String, ByVal Density As String, ByVal Sensor As String, ByVal Vertical As String, ByVal Offset As String)
    Private Declare Sub downloadpcx Lib "tsclib.dll" (ByVal Filename As String, ByVal ImageName As String)
    Private Declare Sub barcode Lib "tsclib.dll" (ByVal X As String, ByVal Y As String, ByVal CodeType As String, ByVal Height_Renamed As String, ByVal Readable As String, ByVal rotation As String, ByVal Narrow As String, ByVal Wide As String, ByVal Code As String)
    Private Declare Sub printerfont Lib "tsclib.dll" (ByVal X As String, ByVal Y As String, ByVal FontName As String, ByVal rotation As String, ByVal Xmul As String, ByVal Ymul As String, ByVal Content As String)
    Private Declare Sub clearbuffer Lib "tsclib.dll" ()
    ''' <summary>
    ''' The set count and the copy count are also passed as strings.
    ''' </summary>
    Private Declare Sub printlabel Lib "tsclib.dll" (ByVal NumberOfSet As String, ByVal NumberOfCopy As String)
    Private Declare Sub formfeed Lib "tsclib.dll" ()
    Private Declare Sub nobackfeed Lib "tsclib.dll" ()
    ''' <summary>
    ''' windowsfont is the only declaration that takes numeric arguments as Short, which limits them
    ''' to -32768 through 32767. The face name and text are still passed as ANSI strings.
    ''' </summary>
    Private Declare Sub windowsfont Lib "tsclib.dll" (ByVal X As Short, ByVal Y As Short, ByVal fontheight_Renamed As Short, ByVal rotation As Short, ByVal fontstyle As Short, ByVal fontunderline As Short, ByVal FaceName As String, ByVal TextContent As String)
End Class
