<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFacturasFer
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents panelPrecios As System.Windows.Forms.Panel
    Friend WithEvents gridPrecios As System.Windows.Forms.DataGridView
    Friend WithEvents btnSort As System.Windows.Forms.Button
    Friend WithEvents gridDescuento As System.Windows.Forms.DataGridView
    Friend WithEvents txtDescto2 As ClassLibrary1.UserControl1
    Friend WithEvents lblNombreVendedor As System.Windows.Forms.Label
    Friend WithEvents imgSync As System.Windows.Forms.PictureBox
    Friend WithEvents chkIVA As System.Windows.Forms.CheckBox
    Friend WithEvents txtDescto3 As ClassLibrary1.UserControl1
    Friend WithEvents btnCompPago As System.Windows.Forms.Button
    Friend WithEvents tmrPosicionarPrecios As System.Windows.Forms.Timer
    Friend WithEvents btnBonificacion As System.Windows.Forms.Button
    Friend WithEvents txtSaldoTotal As ClassLibrary1.UserControl1
    Friend WithEvents lblDesctoGeneral As System.Windows.Forms.Label
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents groupDia As System.Windows.Forms.GroupBox
    Friend WithEvents radRemisiones As System.Windows.Forms.RadioButton
    Friend WithEvents radNotas As System.Windows.Forms.RadioButton
    Friend WithEvents chkNF As System.Windows.Forms.CheckBox
    Friend WithEvents txtFechaFactFin As ClassLibrary1.UserControl1
    Friend WithEvents chkPagadas As System.Windows.Forms.CheckBox
    Friend WithEvents chkActivas As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtFechaFactIni As ClassLibrary1.UserControl1
    Friend WithEvents btnCloseFactDia As System.Windows.Forms.Button
    Friend WithEvents btnDia As System.Windows.Forms.Button
    Friend WithEvents fraFolio As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents UserControl13 As ClassLibrary1.UserControl1
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtFechaFolio As ClassLibrary1.UserControl1
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents lblLim As System.Windows.Forms.Label
    Friend WithEvents lblSaldoGrupo As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblAfectoCxC As System.Windows.Forms.Label
    Friend WithEvents txtDescuentoGeneral As ClassLibrary1.UserControl1
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents panelCredito As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtlimCredito As ClassLibrary1.UserControl1
    Friend WithEvents txtMontoMax As ClassLibrary1.UserControl1
    Friend WithEvents txtSaldo As ClassLibrary1.UserControl1
    Friend WithEvents btnFactDia As System.Windows.Forms.Button
    Friend WithEvents btnWS As System.Windows.Forms.Button
    Friend WithEvents btnAnalisisCxC As System.Windows.Forms.Button
    Friend WithEvents btnHistory As System.Windows.Forms.Button
    Friend WithEvents btnFactNotas As System.Windows.Forms.Button
    Friend WithEvents groupNota As System.Windows.Forms.GroupBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnShow As System.Windows.Forms.Button
    Friend WithEvents txtID As ClassLibrary1.UserControl1
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cboDocumento As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblVendedor As System.Windows.Forms.Label
    Friend WithEvents lblCancelado As System.Windows.Forms.Label
    Friend WithEvents lblContado As System.Windows.Forms.Label
    Friend WithEvents txtVendedor As ClassLibrary1.UserControl1
    Friend WithEvents txtDoctoReferencia As ClassLibrary1.UserControl1
    Friend WithEvents txtSubTotal As ClassLibrary1.UserControl1
    Friend WithEvents txtDescuento As ClassLibrary1.UserControl1
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaVencimiento As ClassLibrary1.UserControl1
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtDiasCredito As ClassLibrary1.UserControl1
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents txtSerie As ClassLibrary1.UserControl1
    Friend WithEvents lblCFDI As System.Windows.Forms.Label
    Friend WithEvents btnCliente As System.Windows.Forms.Button
    Friend WithEvents cboPrecio As System.Windows.Forms.ComboBox
    Friend WithEvents lblReferencia As System.Windows.Forms.Label
    Friend WithEvents cboElaboracion As System.Windows.Forms.ComboBox
    Friend WithEvents lblElaboracion As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnConsultaComplemento As System.Windows.Forms.Button
    Friend WithEvents btnExtras As System.Windows.Forms.Button
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents btnExportar As System.Windows.Forms.Button
    Friend WithEvents btnImportar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnCFDI As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblFechaVenc As System.Windows.Forms.Label
    Friend WithEvents lblDiasCredito As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents tmrPosicionar As System.Windows.Forms.Timer
    Friend WithEvents radPoncho As System.Windows.Forms.RadioButton
    Friend WithEvents radMemo As System.Windows.Forms.RadioButton
    Friend WithEvents radFer As System.Windows.Forms.RadioButton

End Class
