<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatosPedido
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDireccion = New System.Windows.Forms.Label
        Me.lblDireccion.Text = "Direccion"
        Me.lblDireccion.Location = New System.Drawing.Point(12, 15)
        Me.lblDireccion.Size = New System.Drawing.Size(95, 18)
        Me.Controls.Add(Me.lblDireccion)
        Me.txtDireccion = New System.Windows.Forms.TextBox
        Me.txtDireccion.Location = New System.Drawing.Point(110, 12)
        Me.txtDireccion.Size = New System.Drawing.Size(180, 22)
        Me.Controls.Add(Me.txtDireccion)
        Me.lblObservaciones = New System.Windows.Forms.Label
        Me.lblObservaciones.Text = "Observaciones"
        Me.lblObservaciones.Location = New System.Drawing.Point(12, 45)
        Me.lblObservaciones.Size = New System.Drawing.Size(95, 18)
        Me.Controls.Add(Me.lblObservaciones)
        Me.txtObservaciones = New System.Windows.Forms.TextBox
        Me.txtObservaciones.Location = New System.Drawing.Point(110, 42)
        Me.txtObservaciones.Size = New System.Drawing.Size(180, 22)
        Me.Controls.Add(Me.txtObservaciones)
        Me.lblTipoNota = New System.Windows.Forms.Label
        Me.lblTipoNota.Text = "TipoNota"
        Me.lblTipoNota.Location = New System.Drawing.Point(12, 75)
        Me.lblTipoNota.Size = New System.Drawing.Size(95, 18)
        Me.Controls.Add(Me.lblTipoNota)
        Me.txtTipoNota = New System.Windows.Forms.TextBox
        Me.txtTipoNota.Location = New System.Drawing.Point(110, 72)
        Me.txtTipoNota.Size = New System.Drawing.Size(180, 22)
        Me.Controls.Add(Me.txtTipoNota)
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
        Me.Name = "frmDatosPedido"
        Me.Text = "Datos del pedido"
    End Sub

    Friend WithEvents lblDireccion As System.Windows.Forms.Label
    Friend WithEvents txtDireccion As System.Windows.Forms.TextBox
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents lblTipoNota As System.Windows.Forms.Label
    Friend WithEvents txtTipoNota As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
