<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRemisionesVidrios
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSerie As ClassLibrary1.UserControl1
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents cboDocumento As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblCancelado As System.Windows.Forms.Label
    Friend WithEvents lblVendedor As System.Windows.Forms.Label
    Friend WithEvents txtVendedor As ClassLibrary1.UserControl1
    Friend WithEvents btnCliente As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtSubTotal As ClassLibrary1.UserControl1
    Friend WithEvents txtDescuento As ClassLibrary1.UserControl1
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents cboPrecio As System.Windows.Forms.ComboBox
    Friend WithEvents txtDoctoReferencia As ClassLibrary1.UserControl1
    Friend WithEvents lblReferencia As System.Windows.Forms.Label
    Friend WithEvents cboElaboracion As System.Windows.Forms.ComboBox
    Friend WithEvents lblElaboracion As System.Windows.Forms.Label
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaVencimiento As ClassLibrary1.UserControl1
    Friend WithEvents lblFechaVencimiento As System.Windows.Forms.Label
    Friend WithEvents lblDiasCredito As System.Windows.Forms.Label
    Friend WithEvents txtDiasCredito As ClassLibrary1.UserControl1
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents tmrPosicionar As System.Windows.Forms.Timer
    Friend WithEvents tmrAjusta As System.Windows.Forms.Timer
    Friend WithEvents btnExportar As System.Windows.Forms.Button
    Friend WithEvents btnImportar As System.Windows.Forms.Button
    Friend WithEvents lblContado As System.Windows.Forms.Label
    Friend WithEvents btnAnalisisCxC As System.Windows.Forms.Button
    Friend WithEvents txtSaldo As ClassLibrary1.UserControl1
    Friend WithEvents btnWS As System.Windows.Forms.Button
    Friend WithEvents txtDescuentoGeneral As ClassLibrary1.UserControl1
    Friend WithEvents lblAfectoCxC As System.Windows.Forms.Label
    Friend WithEvents lblDesctoGeneral As System.Windows.Forms.Label
    Friend WithEvents btnHistory As System.Windows.Forms.Button
    Friend WithEvents panelCredito As System.Windows.Forms.Panel
    Friend WithEvents txtlimCredito As ClassLibrary1.UserControl1
    Friend WithEvents txtMontoMax As ClassLibrary1.UserControl1
    Friend WithEvents lblLim As System.Windows.Forms.Label
    Friend WithEvents txtSaldoTotal As ClassLibrary1.UserControl1
    Friend WithEvents lblSaldoGrupo As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents imgSync As System.Windows.Forms.PictureBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents gridDescuento As System.Windows.Forms.DataGridView
    Friend WithEvents panelPrecios As System.Windows.Forms.Panel
    Friend WithEvents gridPrecios As System.Windows.Forms.DataGridView
    Friend WithEvents tmrPosicionarPrecios As System.Windows.Forms.Timer
    Friend WithEvents PrintNordavio As System.Drawing.Printing.PrintDocument
    Friend WithEvents btnExtras As System.Windows.Forms.Button
    Friend WithEvents chkIVA As System.Windows.Forms.CheckBox
    Friend WithEvents lblNombreVendedor As System.Windows.Forms.Label

    Private DesctoAnterior As Double
    Private RengloPrecios As Integer
    Private PrecioPOS As Boolean
    Private FormaPago As Boolean = False
    Private Doctos As Documentos() = New Documentos(10) {}
    Private IniciarEdicion As Boolean = False
    Private PrecioActual As Integer
    Private NotaActual As String
    Private Renglon As Integer
    Private Columna As Integer
    Private PV As Boolean = False
    Private CapturaIVA As Boolean = False
    Private CapturarDesctoCabeza As Boolean = False
    Private CapturarDesctoPartidas As Boolean = False
    Private AfectaCxC As Boolean = False
    Private auxAfectaCxC As Boolean = False
    Private AfectaCtoPromedio As Boolean = False
    Private AfectaUltCosto As Boolean = False
    Private ConceptoCxC As String
    Private CapturaVendedor As Boolean = False
    Private SePuedeCancelar As Boolean
    Private PRECIO_CABEZA As Boolean
    Private MODIFICAR_PRECIOS As Boolean
    Private LISTA_PRECIOS As Integer
    Public Editar As Boolean
    Public Cancelar As Boolean
    Public Concepto As String
    Public Serie As String
    Public Folio As Long
    Public Tipo As String
    Public Familia As String
    Public strTipo As String
    Private strEnlace As String
    Private Abonos As Double
    Private ID As Long
    Private Paper As Boolean
    Private Belmelia As Boolean = False
    Private PromoPart As PromoParts()
    Private PromoPrecio As PromoPrecios()
    Private PromoDescto As PromoDesctos()
    Private PromoKitt As PromoKitts()
    Private PromoCabeza As PromoCabezas()
    Private strCodigoPrecios As String
    Private strDescripcionPrecios As String
    Private ColorBase As System.Drawing.Color
    Private VenderAbajo As Boolean
End Class
