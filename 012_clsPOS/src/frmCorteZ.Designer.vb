<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCorteZ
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
        Me.Label1.Text = "Fecha"
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.Label1)
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Location = New System.Drawing.Point(120, 12)
        Me.dtpFecha.Size = New System.Drawing.Size(170, 22)
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.Controls.Add(Me.dtpFecha)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Notas"
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.Label2)
        Me.lblNotas = New System.Windows.Forms.Label
        Me.lblNotas.Name = "lblNotas"
        Me.lblNotas.Text = "0"
        Me.lblNotas.Location = New System.Drawing.Point(120, 45)
        Me.lblNotas.Size = New System.Drawing.Size(170, 20)
        Me.Controls.Add(Me.lblNotas)
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Ventas"
        Me.Label3.Location = New System.Drawing.Point(12, 70)
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.Label3)
        Me.lblVentas = New System.Windows.Forms.Label
        Me.lblVentas.Name = "lblVentas"
        Me.lblVentas.Text = "0.00"
        Me.lblVentas.Location = New System.Drawing.Point(120, 70)
        Me.lblVentas.Size = New System.Drawing.Size(170, 20)
        Me.Controls.Add(Me.lblVentas)
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Ingresos"
        Me.Label4.Location = New System.Drawing.Point(12, 95)
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.Label4)
        Me.lblIngresos = New System.Windows.Forms.Label
        Me.lblIngresos.Name = "lblIngresos"
        Me.lblIngresos.Text = "0.00"
        Me.lblIngresos.Location = New System.Drawing.Point(120, 95)
        Me.lblIngresos.Size = New System.Drawing.Size(170, 20)
        Me.Controls.Add(Me.lblIngresos)
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Retiros"
        Me.Label5.Location = New System.Drawing.Point(12, 120)
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.Label5)
        Me.lblEgresos = New System.Windows.Forms.Label
        Me.lblEgresos.Name = "lblEgresos"
        Me.lblEgresos.Text = "0.00"
        Me.lblEgresos.Location = New System.Drawing.Point(120, 120)
        Me.lblEgresos.Size = New System.Drawing.Size(170, 20)
        Me.Controls.Add(Me.lblEgresos)
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Total"
        Me.Label6.Location = New System.Drawing.Point(12, 145)
        Me.Label6.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.Label6)
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Text = "0.00"
        Me.lblTotal.Location = New System.Drawing.Point(120, 145)
        Me.lblTotal.Size = New System.Drawing.Size(170, 20)
        Me.Controls.Add(Me.lblTotal)
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.Location = New System.Drawing.Point(110, 172)
        Me.btnAceptar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnAceptar)
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.Location = New System.Drawing.Point(205, 172)
        Me.btnCancelar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnCancelar)
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(310, 210)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCorteZ"
        Me.Text = "Corte Z"
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblNotas As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblVentas As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblIngresos As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblEgresos As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
