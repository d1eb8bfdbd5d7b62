<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEligePresentacion
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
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

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.Grid = New System.Windows.Forms.DataGridView
    Me.Panel2 = New System.Windows.Forms.Panel
    Me.btnAceptar = New System.Windows.Forms.Button
    Me.btnCerrar = New System.Windows.Forms.Button
    CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'Grid
    '
    Me.Grid.AllowUserToAddRows = False
    Me.Grid.AllowUserToDeleteRows = False
    Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.Grid.Location = New System.Drawing.Point(12, 12)
    Me.Grid.Name = "Grid"
    Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.Grid.Size = New System.Drawing.Size(478, 175)
    Me.Grid.TabIndex = 77
    '
    'Panel2
    '
    Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
    Me.Panel2.Controls.Add(Me.btnAceptar)
    Me.Panel2.Controls.Add(Me.btnCerrar)
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel2.Location = New System.Drawing.Point(0, 196)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(502, 24)
    Me.Panel2.TabIndex = 82
    '
    'btnAceptar
    '
    Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
    Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
    Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnAceptar.Location = New System.Drawing.Point(308, 0)
    Me.btnAceptar.Name = "btnAceptar"
    Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
    Me.btnAceptar.TabIndex = 46
    Me.btnAceptar.Text = "&Aceptar"
    Me.btnAceptar.UseVisualStyleBackColor = True
    '
    'btnCerrar
    '
    Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
    Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
    Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnCerrar.Location = New System.Drawing.Point(405, 0)
    Me.btnCerrar.Name = "btnCerrar"
    Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
    Me.btnCerrar.TabIndex = 44
    Me.btnCerrar.Text = "&Cerrar"
    Me.btnCerrar.UseVisualStyleBackColor = True
    '
    'frmEligePresentacion
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnCerrar
    Me.ClientSize = New System.Drawing.Size(502, 220)
    Me.ControlBox = False
    Me.Controls.Add(Me.Panel2)
    Me.Controls.Add(Me.Grid)
    Me.Name = "frmEligePresentacion"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Selección de la presentación"
    CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel2.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Grid As System.Windows.Forms.DataGridView
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents btnAceptar As System.Windows.Forms.Button
  Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
