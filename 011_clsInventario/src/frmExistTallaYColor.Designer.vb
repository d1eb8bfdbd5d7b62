<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExistTallaYColor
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
    Me.lblCantidad = New System.Windows.Forms.Label
    Me.lblDescripcion = New System.Windows.Forms.Label
    Me.lblCodigo = New System.Windows.Forms.Label
    Me.grid = New System.Windows.Forms.DataGridView
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.btnEtiquetas = New System.Windows.Forms.Button
    Me.btnCerrar = New System.Windows.Forms.Button
    Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
    Me.gridCuantas = New System.Windows.Forms.DataGridView
    Me.pbCodigos = New System.Windows.Forms.PictureBox
    CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel1.SuspendLayout()
    CType(Me.gridCuantas, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pbCodigos, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'lblCantidad
    '
    Me.lblCantidad.AutoSize = True
    Me.lblCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCantidad.Location = New System.Drawing.Point(139, 9)
    Me.lblCantidad.Name = "lblCantidad"
    Me.lblCantidad.Size = New System.Drawing.Size(92, 24)
    Me.lblCantidad.TabIndex = 124
    Me.lblCantidad.Text = "Cantidad"
    Me.lblCantidad.Visible = False
    '
    'lblDescripcion
    '
    Me.lblDescripcion.AutoSize = True
    Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblDescripcion.Location = New System.Drawing.Point(11, 31)
    Me.lblDescripcion.Name = "lblDescripcion"
    Me.lblDescripcion.Size = New System.Drawing.Size(83, 15)
    Me.lblDescripcion.TabIndex = 123
    Me.lblDescripcion.Text = "Descripción"
    '
    'lblCodigo
    '
    Me.lblCodigo.AutoSize = True
    Me.lblCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCodigo.Location = New System.Drawing.Point(11, 9)
    Me.lblCodigo.Name = "lblCodigo"
    Me.lblCodigo.Size = New System.Drawing.Size(46, 13)
    Me.lblCodigo.TabIndex = 122
    Me.lblCodigo.Text = "Código"
    '
    'grid
    '
    Me.grid.AllowUserToAddRows = False
    Me.grid.AllowUserToDeleteRows = False
    Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.grid.Location = New System.Drawing.Point(14, 76)
    Me.grid.Name = "grid"
    Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.grid.Size = New System.Drawing.Size(667, 242)
    Me.grid.TabIndex = 120
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
    Me.Panel1.Controls.Add(Me.btnEtiquetas)
    Me.Panel1.Controls.Add(Me.btnCerrar)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel1.Location = New System.Drawing.Point(0, 332)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(694, 24)
    Me.Panel1.TabIndex = 121
    '
    'btnEtiquetas
    '
    Me.btnEtiquetas.Dock = System.Windows.Forms.DockStyle.Right
    Me.btnEtiquetas.Image = Global.clsInventario.My.Resources.Resources.Bar_Code
    Me.btnEtiquetas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnEtiquetas.Location = New System.Drawing.Point(500, 0)
    Me.btnEtiquetas.Name = "btnEtiquetas"
    Me.btnEtiquetas.Size = New System.Drawing.Size(97, 24)
    Me.btnEtiquetas.TabIndex = 74
    Me.btnEtiquetas.Text = "Etiquetas"
    Me.btnEtiquetas.UseVisualStyleBackColor = True
    '
    'btnCerrar
    '
    Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
    Me.btnCerrar.Image = Global.clsInventario.My.Resources.Resources._1358294016_close
    Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnCerrar.Location = New System.Drawing.Point(597, 0)
    Me.btnCerrar.Name = "btnCerrar"
    Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
    Me.btnCerrar.TabIndex = 15
    Me.btnCerrar.Text = "&Cerrar"
    Me.btnCerrar.UseVisualStyleBackColor = True
    '
    'gridCuantas
    '
    Me.gridCuantas.AllowUserToAddRows = False
    Me.gridCuantas.AllowUserToDeleteRows = False
    Me.gridCuantas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.gridCuantas.Location = New System.Drawing.Point(687, 76)
    Me.gridCuantas.Name = "gridCuantas"
    Me.gridCuantas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.gridCuantas.Size = New System.Drawing.Size(222, 242)
    Me.gridCuantas.TabIndex = 126
    Me.gridCuantas.Visible = False
    '
    'pbCodigos
    '
    Me.pbCodigos.Location = New System.Drawing.Point(250, 9)
    Me.pbCodigos.Name = "pbCodigos"
    Me.pbCodigos.Size = New System.Drawing.Size(565, 57)
    Me.pbCodigos.TabIndex = 125
    Me.pbCodigos.TabStop = False
    '
    'frmExistTallaYColor
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(694, 356)
    Me.ControlBox = False
    Me.Controls.Add(Me.gridCuantas)
    Me.Controls.Add(Me.pbCodigos)
    Me.Controls.Add(Me.lblCantidad)
    Me.Controls.Add(Me.lblDescripcion)
    Me.Controls.Add(Me.lblCodigo)
    Me.Controls.Add(Me.grid)
    Me.Controls.Add(Me.Panel1)
    Me.Name = "frmExistTallaYColor"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Existencia por Talla y Color"
    CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel1.ResumeLayout(False)
    CType(Me.gridCuantas, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pbCodigos, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnEtiquetas As System.Windows.Forms.Button
  Friend WithEvents pbCodigos As System.Windows.Forms.PictureBox
  Friend WithEvents lblCantidad As System.Windows.Forms.Label
  Friend WithEvents lblDescripcion As System.Windows.Forms.Label
  Friend WithEvents lblCodigo As System.Windows.Forms.Label
  Friend WithEvents grid As System.Windows.Forms.DataGridView
  Friend WithEvents btnCerrar As System.Windows.Forms.Button
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
  Friend WithEvents gridCuantas As System.Windows.Forms.DataGridView
End Class
