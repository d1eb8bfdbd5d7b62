<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompraVidrios
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnImportar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cboBodega As System.Windows.Forms.ComboBox
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnProveedor As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents cboDocumento As System.Windows.Forms.ComboBox
    Friend WithEvents btnHistory As System.Windows.Forms.Button
    Friend WithEvents btnExportar As System.Windows.Forms.Button
    Friend WithEvents lblCancelado As System.Windows.Forms.Label
    Friend WithEvents txtDoctoReferencia As ClassLibrary1.UserControl1
    Friend WithEvents lblReferencia As System.Windows.Forms.Label
    Friend WithEvents cboElaboracion As System.Windows.Forms.ComboBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents lblElaboracion As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtSubTotal As ClassLibrary1.UserControl1
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtDescuento As ClassLibrary1.UserControl1
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaVencimiento As ClassLibrary1.UserControl1
    Friend WithEvents lblFechaVenc As System.Windows.Forms.Label
    Friend WithEvents lblDesctoCabeza As System.Windows.Forms.Label
    Friend WithEvents lblDiasCredito As System.Windows.Forms.Label
    Friend WithEvents txtDescuentoGeneral As ClassLibrary1.UserControl1
    Friend WithEvents txtDiasCredito As ClassLibrary1.UserControl1
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents txtNombreProveedor As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtSerie As ClassLibrary1.UserControl1
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents tmrPosicionar As System.Windows.Forms.Timer
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents tmrInicio As System.Windows.Forms.Timer
    Friend WithEvents lblF9 As System.Windows.Forms.Label
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents tmrBascula As System.Windows.Forms.Timer
    Friend WithEvents lblTallaColor As System.Windows.Forms.Label
    Friend WithEvents txtDescto3 As ClassLibrary1.UserControl1
    Friend WithEvents txtDescto2 As ClassLibrary1.UserControl1
    Friend WithEvents lblCalculadora As System.Windows.Forms.Label
    Friend WithEvents btnExtras As System.Windows.Forms.Button
    Friend WithEvents lblAfectoCxP As System.Windows.Forms.Label

    Private ReferenciaOrden As String
    Private VariosDescuentos As Boolean
    Private DesctoAnterior2 As Double
    Private DesctoAnterior3 As Double
    Private Puerto As String
    Private Basculin As Boolean = False
    Private Bascula As Boolean = False
    Private Doctos(10) As Documentos
    Private DesctoAnterior As Double
    Private ID As Long
    Private strTipo As String
    Private Renglon As Integer
    Private Columna As Integer
    Private PV As Boolean = False
    Private Abonos As Double
    Private CapturaIVA As Boolean = False
    Private CapturarDesctoCabeza As Boolean = False
    Private CapturarDesctoPartidas As Boolean = False
    Private AfectaCxP As Boolean = False
    Private ConceptoCxP As String = ""
    Private IniciarEdicion As Boolean
    Private AfectaCtoPromedio As Boolean = False
    Private AfectaUltCosto As Boolean = False
    Public Editar As Boolean
    Public Cancelar As Boolean
    Public Concepto As String
    Public Serie As String
    Public Folio As Long
    Private strEnlace As String
    Public Tipo As String
    Public Familia As String
    Private auxAfectaCxP As Boolean
    Private Talla() As modCompras.PrincipalTallaOColor
    Private ColorIn() As modCompras.PrincipalTallaOColor
    Private TallaYColor() As modCompras.PrincipalTallaYColor
    Private ContColor As Integer = 0
    Private ContTalla As Integer = 0
    Private ContTallaYColor As Integer
    Private Aux As String
    Private ValorRecibido As Double
End Class
