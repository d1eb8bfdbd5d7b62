<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSincronizarCxPSAPy
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtSucursal = New System.Windows.Forms.TextBox()
        Me.btnObtener = New System.Windows.Forms.Button()
        Me.btnProcesar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grid = New System.Windows.Forms.DataGridView()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.txtSucursal.Name = "txtSucursal"
        Me.txtSucursal.Location = New System.Drawing.Point(12, 12)
        Me.txtSucursal.Size = New System.Drawing.Size(120, 20)
        Me.btnObtener.Name = "btnObtener"
        Me.btnObtener.Location = New System.Drawing.Point(140, 10)
        Me.btnObtener.Size = New System.Drawing.Size(90, 24)
        Me.btnObtener.Text = "Obtener"
        Me.btnProcesar.Enabled = False
        Me.btnProcesar.Name = "btnProcesar"
        Me.btnProcesar.Location = New System.Drawing.Point(236, 10)
        Me.btnProcesar.Size = New System.Drawing.Size(90, 24)
        Me.btnProcesar.Text = "Procesar"
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Location = New System.Drawing.Point(332, 10)
        Me.btnCerrar.Size = New System.Drawing.Size(90, 24)
        Me.btnCerrar.Text = "Cerrar"
        Me.grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grid.Name = "grid"
        Me.grid.Location = New System.Drawing.Point(12, 42)
        Me.grid.ReadOnly = True
        Me.grid.Size = New System.Drawing.Size(660, 300)
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(684, 354)
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnProcesar)
        Me.Controls.Add(Me.btnObtener)
        Me.Controls.Add(Me.txtSucursal)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmSincronizarCxPSAPy"
        Me.Text = "Sincronizar CxP"
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents txtSucursal As System.Windows.Forms.TextBox
    Friend WithEvents btnObtener As System.Windows.Forms.Button
    Friend WithEvents btnProcesar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents grid As System.Windows.Forms.DataGridView
End Class
