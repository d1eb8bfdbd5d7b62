<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientesGartevik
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

    Friend WithEvents txtFechaIni As ClassLibrary1.UserControl1
    Friend WithEvents cboTipoMov As System.Windows.Forms.ComboBox
    Friend WithEvents gridCxC As System.Windows.Forms.DataGridView
    Friend WithEvents txtFechaFin As ClassLibrary1.UserControl1
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents tabEdoCta As System.Windows.Forms.TabPage
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtCargos As ClassLibrary1.UserControl1
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtAbonos As ClassLibrary1.UserControl1
    Friend WithEvents txtSaldoTot As ClassLibrary1.UserControl1
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents cboPrecios As System.Windows.Forms.ComboBox
    Friend WithEvents lblPrecioVta As System.Windows.Forms.Label
    Friend WithEvents btnZona As System.Windows.Forms.Button
    Friend WithEvents cboZona As System.Windows.Forms.ComboBox
    Friend WithEvents txtUltVta As ClassLibrary1.UserControl1
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtDesctoCredito As ClassLibrary1.UserControl1
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtDesctoContado As ClassLibrary1.UserControl1
    Friend WithEvents lblDescuentos As System.Windows.Forms.Label
    Friend WithEvents txtDiaCobro As ClassLibrary1.UserControl1
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents tabGenerales As System.Windows.Forms.TabPage
    Friend WithEvents txtNoInt As ClassLibrary1.UserControl1
    Friend WithEvents txtRFC As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCP As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCalle As ClassLibrary1.UserControl1
    Friend WithEvents txtNoExt As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtLocalidad As ClassLibrary1.UserControl1
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtMunicipio As ClassLibrary1.UserControl1
    Friend WithEvents txtPais As ClassLibrary1.UserControl1
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtEstado As ClassLibrary1.UserControl1
    Friend WithEvents txtTelefono3 As ClassLibrary1.UserControl1
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtTelefono1 As ClassLibrary1.UserControl1
    Friend WithEvents txtTelefono2 As ClassLibrary1.UserControl1
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tabComerciales As System.Windows.Forms.TabPage
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCC As ClassLibrary1.UserControl1
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents btnRefreshClasif As System.Windows.Forms.Button
    Friend WithEvents cboClasificacion As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtVtasAcumuladas As ClassLibrary1.UserControl1
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtDiasCredito As ClassLibrary1.UserControl1
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtSaldo As ClassLibrary1.UserControl1
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtLimCredito As ClassLibrary1.UserControl1
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtVendedor As ClassLibrary1.UserControl1
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents chkCredito As System.Windows.Forms.CheckBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents tabContactos As System.Windows.Forms.TabPage
    Friend WithEvents gridContactos As System.Windows.Forms.DataGridView
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents tabControl As ExtControls.ExtendedTabControl
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents imgMoves As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents toolBarMove As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtNombre As ClassLibrary1.UserControl1
    Friend WithEvents txtClave As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRefreshCxC As System.Windows.Forms.Button
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents panelCredito As System.Windows.Forms.Panel
    Friend WithEvents tabPOS As System.Windows.Forms.TabPage
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents gridDetalle As System.Windows.Forms.DataGridView
    Friend WithEvents txtSaldoTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtDescto3 As ClassLibrary1.UserControl1
    Friend WithEvents txtDescto2 As ClassLibrary1.UserControl1
    Friend WithEvents UserControl11 As ClassLibrary1.UserControl1
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents tabHistorico As System.Windows.Forms.TabPage
    Friend WithEvents radRemisiones As System.Windows.Forms.RadioButton
    Friend WithEvents radFacturas As System.Windows.Forms.RadioButton
    Friend WithEvents radPOS As System.Windows.Forms.RadioButton
    Friend WithEvents txtFechaF As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaI As ClassLibrary1.UserControl1
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents btnRefreshLinea As System.Windows.Forms.Button
    Friend WithEvents gridHistorico As System.Windows.Forms.DataGridView
    Friend WithEvents tabCuentas As System.Windows.Forms.TabPage
    Friend WithEvents gridCuentas As System.Windows.Forms.DataGridView
    Friend WithEvents btnEliminarCuenta As System.Windows.Forms.Button
    Friend WithEvents btnVerCuenta As System.Windows.Forms.Button
    Friend WithEvents bntNuevaCuenta As System.Windows.Forms.Button
    Friend WithEvents tmrDes As System.Windows.Forms.Timer
    Friend WithEvents tabPuntos As System.Windows.Forms.TabPage
    Friend WithEvents lblPuntos As System.Windows.Forms.Label
    Friend WithEvents gridPuntos As System.Windows.Forms.DataGridView
    Friend WithEvents gridAplicados As System.Windows.Forms.DataGridView
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents btnEtiquetas As System.Windows.Forms.Button
    Friend WithEvents cboColonia As System.Windows.Forms.ComboBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents cboRegimen As System.Windows.Forms.ComboBox
    Friend WithEvents imgNext As System.Windows.Forms.PictureBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtFechaEvento As ClassLibrary1.UserControl1
    Friend WithEvents btnImagen As System.Windows.Forms.Button
    Friend WithEvents Img1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtTxt1 As ClassLibrary1.UserControl1
    Friend WithEvents imgNot As System.Windows.Forms.PictureBox
End Class
