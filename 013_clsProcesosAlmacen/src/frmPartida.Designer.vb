<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPartida
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.lblCantidad = New System.Windows.Forms.Label()
        Me.txtCantidad = New System.Windows.Forms.TextBox()
        Me.lblCosto = New System.Windows.Forms.Label()
        Me.txtCosto = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblDescripcion.SetBounds(12, 12, 300, 20)
        Me.lblCantidad.SetBounds(12, 44, 80, 20)
        Me.lblCantidad.Text = "Cantidad"
        Me.txtCantidad.SetBounds(100, 42, 120, 20)
        Me.txtCantidad.Name = "txtCantidad"
        Me.lblCosto.SetBounds(12, 74, 80, 20)
        Me.lblCosto.Text = "Costo"
        Me.txtCosto.SetBounds(100, 72, 120, 20)
        Me.txtCosto.Name = "txtCosto"
        Me.btnAceptar.SetBounds(140, 110, 80, 26)
        Me.btnAceptar.Text = "Aceptar"
        Me.btnCerrar.SetBounds(230, 110, 80, 26)
        Me.btnCerrar.Text = "Cerrar"
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(324, 148)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblDescripcion, Me.lblCantidad, Me.txtCantidad, Me.lblCosto, Me.txtCosto, Me.btnAceptar, Me.btnCerrar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmPartida"
        Me.Text = "Partida"
        Me.ResumeLayout(False)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents lblCantidad As System.Windows.Forms.Label
    Friend WithEvents txtCantidad As System.Windows.Forms.TextBox
    Friend WithEvents lblCosto As System.Windows.Forms.Label
    Friend WithEvents txtCosto As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
