<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoretiro
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Efectivo en caja"
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.Label1)
        Me.lblEfectivo = New System.Windows.Forms.Label
        Me.lblEfectivo.Name = "lblEfectivo"
        Me.lblEfectivo.Text = "0.00"
        Me.lblEfectivo.Location = New System.Drawing.Point(120, 15)
        Me.lblEfectivo.Size = New System.Drawing.Size(170, 20)
        Me.Controls.Add(Me.lblEfectivo)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Monto a retirar"
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.Label2)
        Me.txtMonto = New System.Windows.Forms.TextBox
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Location = New System.Drawing.Point(120, 42)
        Me.txtMonto.Size = New System.Drawing.Size(170, 22)
        Me.Controls.Add(Me.txtMonto)
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Observaciones"
        Me.Label3.Location = New System.Drawing.Point(12, 75)
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.Label3)
        Me.txtObservaciones = New System.Windows.Forms.TextBox
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Location = New System.Drawing.Point(120, 72)
        Me.txtObservaciones.Size = New System.Drawing.Size(170, 22)
        Me.Controls.Add(Me.txtObservaciones)
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.Location = New System.Drawing.Point(110, 104)
        Me.btnAceptar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnAceptar)
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.Location = New System.Drawing.Point(205, 104)
        Me.btnCancelar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnCancelar)
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(310, 140)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutoretiro"
        Me.Text = "Retiro de efectivo"
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblEfectivo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMonto As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
