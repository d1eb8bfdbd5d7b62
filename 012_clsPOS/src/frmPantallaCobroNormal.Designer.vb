<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPantallaCobroNormal
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPagado = New System.Windows.Forms.Label
        Me.lblPagado.Text = "Pagado"
        Me.lblPagado.Location = New System.Drawing.Point(12, 15)
        Me.lblPagado.Size = New System.Drawing.Size(95, 18)
        Me.Controls.Add(Me.lblPagado)
        Me.txtPagado = New System.Windows.Forms.TextBox
        Me.txtPagado.Location = New System.Drawing.Point(110, 12)
        Me.txtPagado.Size = New System.Drawing.Size(180, 22)
        Me.Controls.Add(Me.txtPagado)
        Me.chkImprimir = New System.Windows.Forms.CheckBox
        Me.chkImprimir.Text = "Imprimir"
        Me.chkImprimir.Location = New System.Drawing.Point(110, 42)
        Me.chkImprimir.Size = New System.Drawing.Size(180, 22)
        Me.Controls.Add(Me.chkImprimir)
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.Location = New System.Drawing.Point(110, 78)
        Me.btnAceptar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnAceptar)
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.Location = New System.Drawing.Point(205, 78)
        Me.btnCancelar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnCancelar)
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(310, 118)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPantallaCobroNormal"
        Me.Text = "Cobro"
    End Sub

    Friend WithEvents lblPagado As System.Windows.Forms.Label
    Friend WithEvents txtPagado As System.Windows.Forms.TextBox
    Friend WithEvents chkImprimir As System.Windows.Forms.CheckBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
