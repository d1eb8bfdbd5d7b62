<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTecladoNormal
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPrecio = New System.Windows.Forms.Label
        Me.lblPrecio.Text = "Precio"
        Me.lblPrecio.Location = New System.Drawing.Point(12, 15)
        Me.lblPrecio.Size = New System.Drawing.Size(95, 18)
        Me.Controls.Add(Me.lblPrecio)
        Me.txtPrecio = New System.Windows.Forms.TextBox
        Me.txtPrecio.Location = New System.Drawing.Point(110, 12)
        Me.txtPrecio.Size = New System.Drawing.Size(180, 22)
        Me.Controls.Add(Me.txtPrecio)
        Me.lblValorNuero = New System.Windows.Forms.Label
        Me.lblValorNuero.Text = "ValorNuero"
        Me.lblValorNuero.Location = New System.Drawing.Point(12, 45)
        Me.lblValorNuero.Size = New System.Drawing.Size(95, 18)
        Me.Controls.Add(Me.lblValorNuero)
        Me.txtValorNuero = New System.Windows.Forms.TextBox
        Me.txtValorNuero.Location = New System.Drawing.Point(110, 42)
        Me.txtValorNuero.Size = New System.Drawing.Size(180, 22)
        Me.Controls.Add(Me.txtValorNuero)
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
        Me.Name = "frmTecladoNormal"
        Me.Text = "Precio y cantidad"
    End Sub

    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents txtPrecio As System.Windows.Forms.TextBox
    Friend WithEvents lblValorNuero As System.Windows.Forms.Label
    Friend WithEvents txtValorNuero As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
