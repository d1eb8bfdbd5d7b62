<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPoliticas2021
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblClaveP = New System.Windows.Forms.Label
        Me.lblClaveP.Text = "ClaveP"
        Me.lblClaveP.Location = New System.Drawing.Point(12, 15)
        Me.lblClaveP.Size = New System.Drawing.Size(95, 18)
        Me.Controls.Add(Me.lblClaveP)
        Me.txtClaveP = New System.Windows.Forms.TextBox
        Me.txtClaveP.Location = New System.Drawing.Point(110, 12)
        Me.txtClaveP.Size = New System.Drawing.Size(180, 22)
        Me.Controls.Add(Me.txtClaveP)
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.Location = New System.Drawing.Point(110, 48)
        Me.btnAceptar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnAceptar)
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.Location = New System.Drawing.Point(205, 48)
        Me.btnCancelar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnCancelar)
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(310, 88)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPoliticas2021"
        Me.Text = "Politica"
    End Sub

    Friend WithEvents lblClaveP As System.Windows.Forms.Label
    Friend WithEvents txtClaveP As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
