Partial Class frmDevCompra
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label7 As Label
    Friend WithEvents txtSubTotal As ClassLibrary1.UserControl1
    Friend WithEvents txtDescuento As ClassLibrary1.UserControl1
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents txtObservaciones As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnNuevo As Button
    Friend WithEvents btnImprimir As Button
    Friend WithEvents tmrCantidad As Timer
    Friend WithEvents tmrPrecio As Timer
    Friend WithEvents tmrCodigo As Timer
    Friend WithEvents tmrMensaje As Timer
    Friend WithEvents tmrLimpiar As Timer
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Borde As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Grid As DataGridView
    Friend WithEvents Panel3 As Panel
    Friend WithEvents btnExcel As Button
    Friend WithEvents txtIEPSP As ClassLibrary1.UserControl1
    Friend WithEvents lblPIEPS As Label
    Friend WithEvents txtIVAP As ClassLibrary1.UserControl1
    Friend WithEvents lblPIVA As Label
    Friend WithEvents chkIVA As CheckBox
    Friend WithEvents chkDescuento As CheckBox
    Friend WithEvents panelReferencia As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtAbono As ClassLibrary1.UserControl1
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents UserControl11 As ClassLibrary1.UserControl1
    Friend WithEvents txtCargo As ClassLibrary1.UserControl1
    Friend WithEvents txtDoctoReferencia As ClassLibrary1.UserControl1
    Friend WithEvents lblReferencia As System.Windows.Forms.Label
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl
End Class
