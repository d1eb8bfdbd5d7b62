<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPagoSysalor
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPago = New System.Windows.Forms.Label
        Me.lblPago.Text = "Pago"
        Me.lblPago.Location = New System.Drawing.Point(12, 15)
        Me.lblPago.Size = New System.Drawing.Size(95, 18)
        Me.Controls.Add(Me.lblPago)
        Me.txtPago = New System.Windows.Forms.TextBox
        Me.txtPago.Location = New System.Drawing.Point(110, 12)
        Me.txtPago.Size = New System.Drawing.Size(180, 22)
        Me.Controls.Add(Me.txtPago)
        Me.lblDireccion = New System.Windows.Forms.Label
        Me.lblDireccion.Text = "Direccion"
        Me.lblDireccion.Location = New System.Drawing.Point(12, 45)
        Me.lblDireccion.Size = New System.Drawing.Size(95, 18)
        Me.Controls.Add(Me.lblDireccion)
        Me.txtDireccion = New System.Windows.Forms.TextBox
        Me.txtDireccion.Location = New System.Drawing.Point(110, 42)
        Me.txtDireccion.Size = New System.Drawing.Size(180, 22)
        Me.Controls.Add(Me.txtDireccion)
        Me.chkImprimir = New System.Windows.Forms.CheckBox
        Me.chkImprimir.Text = "Imprimir"
        Me.chkImprimir.Location = New System.Drawing.Point(110, 72)
        Me.chkImprimir.Size = New System.Drawing.Size(180, 22)
        Me.Controls.Add(Me.chkImprimir)
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.Location = New System.Drawing.Point(110, 108)
        Me.btnAceptar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnAceptar)
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.Location = New System.Drawing.Point(205, 108)
        Me.btnCancelar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnCancelar)
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(310, 148)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPagoSysalor"
        Me.Text = "Pago"
    End Sub

    Friend WithEvents lblPago As System.Windows.Forms.Label
    Friend WithEvents txtPago As System.Windows.Forms.TextBox
    Friend WithEvents lblDireccion As System.Windows.Forms.Label
    Friend WithEvents txtDireccion As System.Windows.Forms.TextBox
    Friend WithEvents chkImprimir As System.Windows.Forms.CheckBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
