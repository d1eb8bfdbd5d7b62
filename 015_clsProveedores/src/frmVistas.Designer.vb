<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVistas
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstVistas = New System.Windows.Forms.ListBox()
        Me.btnEstablecer = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lstVistas
        '
        Me.lstVistas.Location = New System.Drawing.Point(12, 12)
        Me.lstVistas.Name = "lstVistas"
        Me.lstVistas.Size = New System.Drawing.Size(360, 199)
        Me.lstVistas.TabIndex = 0
        '
        'btnEstablecer
        '
        Me.btnEstablecer.Location = New System.Drawing.Point(12, 220)
        Me.btnEstablecer.Name = "btnEstablecer"
        Me.btnEstablecer.Size = New System.Drawing.Size(170, 28)
        Me.btnEstablecer.TabIndex = 1
        Me.btnEstablecer.Text = "Establecer por default"
        '
        'btnCerrar
        '
        Me.btnCerrar.Location = New System.Drawing.Point(282, 220)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(90, 28)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "Cerrar"
        '
        'frmVistas
        '
        Me.ClientSize = New System.Drawing.Size(384, 260)
        Me.Controls.Add(Me.lstVistas)
        Me.Controls.Add(Me.btnEstablecer)
        Me.Controls.Add(Me.btnCerrar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmVistas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Vistas de Proveedores"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lstVistas As System.Windows.Forms.ListBox
    Friend WithEvents btnEstablecer As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
