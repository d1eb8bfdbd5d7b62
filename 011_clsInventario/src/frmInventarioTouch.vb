' Holds part of an inventory editing form. The designer-managed controls are declared WithEvents
' so that event handlers elsewhere in the class can bind to them with Handles clauses. Private
' fields hold the state of the item being edited, and the public fields Codigo, OK and Editar can
' be read or set by code that holds the form. The class also declares Sub entry points in
' tsclib.dll for label printing, each passing its arguments by value.
Imports System.Data.SqlClient
Imports clsAccesos.clsSeguridad
Imports clsMensaje
Imports clsFiltroVistas.clsFiltros
Imports clsProcedures
Imports clsProcesosInventario

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmInventarioTouch
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The text-entry fields here (txtIdentificacion, txtTxt1 to txtTxt5, txtNum1 to txtNum5) share
    ''' the ClassLibrary1.UserControl1 type rather than a standard TextBox, so their members depend
    ''' on that control.
    ''' </summary>
    Friend WithEvents txtIdentificacion As ClassLibrary1.UserControl1
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents lblUnidad As System.Windows.Forms.Label
    Friend WithEvents lblIdentificación As System.Windows.Forms.Label
    ''' <summary>
    ''' The eight chkUtil boxes are numbered from 1 to 8 but declared in reverse order, so their
    ''' declaration order says nothing about layout or tab order.
    ''' </summary>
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
    ''' Each free text box txtTxtN is paired with the label lblLibreTxtN, and each numeric box
    ''' txtNumN with lblLibreNumN, both numbered from 1 to 5.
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
    ''' <summary>
    ''' gridKitt sits with btnKittAdd and btnKittDel, and gridLotes sits on tabLotes.
    ''' </summary>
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
    ''' A WinForms Timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents tmrDes As System.Windows.Forms.Timer
    Friend WithEvents btnTallas As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents chkKardex As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAjuste As System.Windows.Forms.Button
    Friend WithEvents cmdEntSal As System.Windows.Forms.Button
    Friend WithEvents imgNext As System.Windows.Forms.PictureBox

    'Datos codigo de alterno
    Private CodAlternoEditado As Boolean

    'Datos Inventario
    Public Codigo As String
    ''' <summary>
    ''' OK and Editar are public fields, not properties, so callers can set or read them with no
    ''' validation.
    ''' </summary>
    Public OK As Boolean
    Public Editar As Boolean
    Private TallaColor As Boolean

    ''' <summary>
    ''' P1 to P8 and Costo_Prom are Double values, which start at 0 until they are assigned.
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

    ''' <summary>
    ''' Imagen, Kitts, Lotes, DDM and DDU are Boolean flags that default to False.
    ''' </summary>
    Private Imagen As Boolean

    Private Kitts As Boolean
    Private Lotes As Boolean
    Private DDM As Boolean
    Private DDU As Boolean

    ''' <summary>
    ''' A Dim at class level is Private, so strFolio, Renglon, Columna and IniciarEdicion are
    ''' visible only inside this class.
    ''' </summary>
    Dim strFolio As String

    'GODEX Printer
    Private Printer As GodexPrinter
    Dim Renglon As Integer
    Dim Columna As Integer
    Dim IniciarEdicion As Boolean

    'Variables para la edicion de los combos en un Grid

    'Para las etiquetas
    Private Declare Sub openport Lib "tsclib.dll" Alias "openport" (ByVal PrinterName As String)

    ''' <summary>
    ''' Each of these Declare Subs lacks an Ansi, Unicode or Auto modifier, so VB marshals the
    ''' String arguments as ANSI. Any return value from the DLL is discarded because they are Subs.
    ''' </summary>
    Private Declare Sub closeport Lib "tsclib.dll" Alias "closeport" ()

    Private Declare Sub sendcommand Lib "tsclib.dll" Alias "sendcommand" (ByVal command_Renamed As String)

    ''' <summary>
    ''' All setup parameters are strings, so numeric settings must be formatted as text before the
    ''' call.
    ''' </summary>
    Private Declare Sub setup Lib "tsclib.dll" Alias "setup" (ByVal LabelWidth As String, _
     ByVal LabelHeight As String, _
     ByVal Speed As String, _
     ByVal Density As String, _
     ByVal Sensor As String, _
     ByVal Vertical As String, _
     ByVal Offset As String)

    ''' <summary>
    ''' downloadpcx takes a file name and an image name, both passed as ANSI strings.
    ''' </summary>
    Private Declare Sub downloadpcx Lib "tsclib.dll" Alias "downloadpcx" (ByVal Filename As String, _
     ByVal ImageName As String)

    ''' <summary>
    ''' Like setup and printerfont, barcode takes every position, size and option as a String,
    ''' including X and Y.
    ''' </summary>
    Private Declare Sub barcode Lib "tsclib.dll" Alias "barcode" (ByVal X As String, _
     ByVal Y As String, _
     ByVal CodeType As String, _
     ByVal Height_Renamed As String, _
     ByVal Readable As String, _
     ByVal rotation As String, _
     ByVal Narrow As String, _
     ByVal Wide As String, _
     ByVal Code As String)

    Private Declare Sub printerfont Lib "tsclib.dll" Alias "printerfont" (ByVal X As String, _
     ByVal Y As String, _
     ByVal FontName As String, _
     ByVal rotation As String, _
     ByVal Xmul As String, _
     ByVal Ymul As String, _
     ByVal Content As String)

    ''' <summary>
    ''' clearbuffer and formfeed take no arguments.
    ''' </summary>
    Private Declare Sub clearbuffer Lib "tsclib.dll" Alias "clearbuffer" ()

    ''' <summary>
    ''' printlabel takes the set count and copy count as strings. For example, "1" and "2" are
    ''' passed as text rather than as integers.
    ''' </summary>
    Private Declare Sub printlabel Lib "tsclib.dll" Alias "printlabel" (ByVal NumberOfSet As String, _
     ByVal NumberOfCopy As String)

    Private Declare Sub formfeed Lib "tsclib.dll" Alias "formfeed" ()

    Private Declare Sub nobackfeed Lib "tsclib.dll" Alias "nobackfeed" ()

    ''' <summary>
    ''' Unlike the other declarations, windowsfont takes its position, height, rotation, style and
    ''' underline as Short, which is a 16-bit integer. A value outside -32768 to 32767 would
    ''' overflow on conversion before the call.
    ''' </summary>
    Private Declare Sub windowsfont Lib "tsclib.dll" Alias "windowsfont" (ByVal X As Short, _
     ByVal Y As Short, _
     ByVal fontheight_Renamed As Short, _
     ByVal rotation As Short, _
     ByVal fontstyle As Short, _
     ByVal fontunderline As Short, _
     ByVal FaceName As String, _
     ByVal TextContent As String)

End Class
