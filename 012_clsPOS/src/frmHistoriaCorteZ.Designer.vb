<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHistoriaCorteZ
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
        Me.Label1.Text = "Del"
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Size = New System.Drawing.Size(40, 20)
        Me.Controls.Add(Me.Label1)
        Me.dtpDesde = New System.Windows.Forms.DateTimePicker
        Me.dtpDesde.Name = "dtpDesde"
        Me.dtpDesde.Location = New System.Drawing.Point(55, 12)
        Me.dtpDesde.Size = New System.Drawing.Size(110, 22)
        Me.dtpDesde.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.Controls.Add(Me.dtpDesde)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Al"
        Me.Label2.Location = New System.Drawing.Point(175, 15)
        Me.Label2.Size = New System.Drawing.Size(30, 20)
        Me.Controls.Add(Me.Label2)
        Me.dtpHasta = New System.Windows.Forms.DateTimePicker
        Me.dtpHasta.Name = "dtpHasta"
        Me.dtpHasta.Location = New System.Drawing.Point(205, 12)
        Me.dtpHasta.Size = New System.Drawing.Size(110, 22)
        Me.dtpHasta.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.Controls.Add(Me.dtpHasta)
        Me.Grid = New System.Windows.Forms.DataGridView
        Me.Grid.Name = "Grid"
        Me.Grid.Location = New System.Drawing.Point(12, 45)
        Me.Grid.Size = New System.Drawing.Size(596, 305)
        Me.Grid.ReadOnly = True
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Controls.Add(Me.Grid)
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Text = "Consultar"
        Me.btnAceptar.Location = New System.Drawing.Point(330, 362)
        Me.btnAceptar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnAceptar)
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Text = "Cerrar"
        Me.btnCancelar.Location = New System.Drawing.Point(425, 362)
        Me.btnCancelar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnCancelar)
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(620, 400)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MaximizeBox = True
        Me.MinimizeBox = False
        Me.Name = "frmHistoriaCorteZ"
        Me.Text = "Historial de cortes Z"
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
