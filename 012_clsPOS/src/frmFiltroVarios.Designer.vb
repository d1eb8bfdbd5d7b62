<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFiltroVarios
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
        Me.Label1.Text = "Buscar"
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Size = New System.Drawing.Size(60, 20)
        Me.Controls.Add(Me.Label1)
        Me.txtFiltro = New System.Windows.Forms.TextBox
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Location = New System.Drawing.Point(75, 12)
        Me.txtFiltro.Size = New System.Drawing.Size(300, 22)
        Me.Controls.Add(Me.txtFiltro)
        Me.Grid = New System.Windows.Forms.DataGridView
        Me.Grid.Name = "Grid"
        Me.Grid.Location = New System.Drawing.Point(12, 45)
        Me.Grid.Size = New System.Drawing.Size(596, 305)
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Controls.Add(Me.Grid)
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.Location = New System.Drawing.Point(420, 362)
        Me.btnAceptar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnAceptar)
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.Location = New System.Drawing.Point(515, 362)
        Me.btnCancelar.Size = New System.Drawing.Size(85, 28)
        Me.Controls.Add(Me.btnCancelar)
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(620, 400)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MaximizeBox = True
        Me.MinimizeBox = False
        Me.Name = "frmFiltroVarios"
        Me.Text = "Productos similares"
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFiltro As System.Windows.Forms.TextBox
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
