<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIngresosEgresos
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
        Me.Label1.Text = "Tipo"
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.Label1)
        Me.cboTipo = New System.Windows.Forms.ComboBox
        Me.cboTipo.Name = "cboTipo"
        Me.cboTipo.Location = New System.Drawing.Point(120, 12)
        Me.cboTipo.Size = New System.Drawing.Size(170, 22)
        Me.cboTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.cboTipo)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Concepto"
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.Label2)
        Me.txtConcepto = New System.Windows.Forms.TextBox
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Location = New System.Drawing.Point(120, 42)
        Me.txtConcepto.Size = New System.Drawing.Size(170, 22)
        Me.Controls.Add(Me.txtConcepto)
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Monto"
        Me.Label3.Location = New System.Drawing.Point(12, 75)
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.Label3)
        Me.txtMonto = New System.Windows.Forms.TextBox
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Location = New System.Drawing.Point(120, 72)
        Me.txtMonto.Size = New System.Drawing.Size(170, 22)
        Me.Controls.Add(Me.txtMonto)
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Observaciones"
        Me.Label4.Location = New System.Drawing.Point(12, 105)
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.Label4)
        Me.txtObservaciones = New System.Windows.Forms.TextBox
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Location = New System.Drawing.Point(120, 102)
        Me.txtObservaciones.Size = New System.Drawing.Size(170, 22)
        Me.Controls.Add(Me.txtObservaciones)
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.Location = New System.Drawing.Point(110, 132)
        Me.btnAceptar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnAceptar)
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.Location = New System.Drawing.Point(205, 132)
        Me.btnCancelar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnCancelar)
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(310, 170)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIngresosEgresos"
        Me.Text = "Ingresos y retiros"
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboTipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtConcepto As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMonto As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
