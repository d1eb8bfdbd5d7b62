Partial Class frmPOS
    Inherits System.Windows.Forms.Form


    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblCambio As System.Windows.Forms.Label
    Friend WithEvents lblPago As System.Windows.Forms.Label
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents btnVenta1 As System.Windows.Forms.Button
    Friend WithEvents tmrPosicionar As System.Windows.Forms.Timer
    Friend WithEvents txtCambio As ClassLibrary1.UserControl1
    Friend WithEvents txtPago As ClassLibrary1.UserControl1
    Friend WithEvents btnGrabar As System.Windows.Forms.Button
    Friend WithEvents btnCambio As System.Windows.Forms.Button
    Friend WithEvents tmrID As System.Windows.Forms.Timer
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents panelNotas As System.Windows.Forms.Panel
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSubtotalAntes As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDescuento As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSubtotal As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tmrSplit As System.Windows.Forms.Timer
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents panelPrecios As System.Windows.Forms.Panel
    Friend WithEvents gridPrecios As System.Windows.Forms.DataGridView
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents gridDescuento As System.Windows.Forms.DataGridView
    Friend WithEvents tmrTA As System.Windows.Forms.Timer
    Friend WithEvents tmrRevisaPago As System.Windows.Forms.Timer
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents tmrBascula As System.Windows.Forms.Timer
    Friend WithEvents tmrRevisaPagoCredito As System.Windows.Forms.Timer
    Friend WithEvents tmrPosicionarPrecios As System.Windows.Forms.Timer
    Friend WithEvents btnVenta2 As System.Windows.Forms.Button
    Friend WithEvents btnVenta3 As System.Windows.Forms.Button
    Friend WithEvents btnVenta4 As System.Windows.Forms.Button
    Friend WithEvents btnVenta5 As System.Windows.Forms.Button
    Friend WithEvents btnVenta6 As System.Windows.Forms.Button
    Friend WithEvents btnVenta7 As System.Windows.Forms.Button
    Friend WithEvents btnVenta8 As System.Windows.Forms.Button
End Class
