<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTouch
  Inherits System.Windows.Forms.Form

  'Form reemplaza a Dispose para limpiar la lista de componentes.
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

  'Requerido por el Diseñador de Windows Forms
  Private components As System.ComponentModel.IContainer

  'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
  'Se puede modificar usando el Diseñador de Windows Forms.  
  'No lo modifique con el editor de código.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
        Me.panelTop = New System.Windows.Forms.Panel()
        Me.lblItems = New System.Windows.Forms.Label()
        Me.strLinea = New System.Windows.Forms.Label()
        Me.btnMuestra = New System.Windows.Forms.Button()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.panelLateral = New System.Windows.Forms.Panel()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.panelTotales = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.PanelTodos = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSig = New System.Windows.Forms.Button()
        Me.btnAnt = New System.Windows.Forms.Button()
        Me.panelTop.SuspendLayout()
        Me.panelLateral.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelTotales.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelTop
        '
        Me.panelTop.BackColor = System.Drawing.Color.DimGray
        Me.panelTop.Controls.Add(Me.lblItems)
        Me.panelTop.Controls.Add(Me.strLinea)
        Me.panelTop.Controls.Add(Me.btnMuestra)
        Me.panelTop.Controls.Add(Me.lblPrecio)
        Me.panelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelTop.Location = New System.Drawing.Point(0, 0)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(1005, 56)
        Me.panelTop.TabIndex = 16
        '
        'lblItems
        '
        Me.lblItems.AutoSize = True
        Me.lblItems.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblItems.Font = New System.Drawing.Font("Arial", 27.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItems.ForeColor = System.Drawing.Color.White
        Me.lblItems.Location = New System.Drawing.Point(889, 0)
        Me.lblItems.Name = "lblItems"
        Me.lblItems.Size = New System.Drawing.Size(116, 42)
        Me.lblItems.TabIndex = 29
        Me.lblItems.Text = "Linea"
        '
        'strLinea
        '
        Me.strLinea.AutoSize = True
        Me.strLinea.Font = New System.Drawing.Font("Arial", 27.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.strLinea.ForeColor = System.Drawing.Color.White
        Me.strLinea.Location = New System.Drawing.Point(469, 20)
        Me.strLinea.Name = "strLinea"
        Me.strLinea.Size = New System.Drawing.Size(116, 42)
        Me.strLinea.TabIndex = 28
        Me.strLinea.Text = "Linea"
        Me.strLinea.Visible = False
        '
        'btnMuestra
        '
        Me.btnMuestra.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnMuestra.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMuestra.Location = New System.Drawing.Point(0, 0)
        Me.btnMuestra.Name = "btnMuestra"
        Me.btnMuestra.Size = New System.Drawing.Size(135, 56)
        Me.btnMuestra.TabIndex = 26
        Me.btnMuestra.Text = "Muestra"
        Me.btnMuestra.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnMuestra.UseVisualStyleBackColor = True
        Me.btnMuestra.Visible = False
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio.ForeColor = System.Drawing.Color.White
        Me.lblPrecio.Location = New System.Drawing.Point(172, 20)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(76, 20)
        Me.lblPrecio.TabIndex = 6
        Me.lblPrecio.Text = "PRECIO"
        Me.lblPrecio.Visible = False
        '
        'panelLateral
        '
        Me.panelLateral.Controls.Add(Me.grid)
        Me.panelLateral.Controls.Add(Me.panelTotales)
        Me.panelLateral.Dock = System.Windows.Forms.DockStyle.Right
        Me.panelLateral.Location = New System.Drawing.Point(854, 56)
        Me.panelLateral.Name = "panelLateral"
        Me.panelLateral.Size = New System.Drawing.Size(151, 643)
        Me.panelLateral.TabIndex = 30
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grid.Location = New System.Drawing.Point(0, 0)
        Me.grid.Name = "grid"
        Me.grid.RowTemplate.Height = 24
        Me.grid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(151, 571)
        Me.grid.TabIndex = 1
        '
        'panelTotales
        '
        Me.panelTotales.Controls.Add(Me.Button1)
        Me.panelTotales.Controls.Add(Me.btnCerrar)
        Me.panelTotales.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelTotales.Location = New System.Drawing.Point(0, 571)
        Me.panelTotales.Name = "panelTotales"
        Me.panelTotales.Size = New System.Drawing.Size(151, 72)
        Me.panelTotales.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Location = New System.Drawing.Point(42, 136)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.Image = My.Resources.Resources.arrow_skip_right
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCerrar.Location = New System.Drawing.Point(26, 6)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(112, 61)
        Me.btnCerrar.TabIndex = 0
        Me.btnCerrar.Text = "Continuar"
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'PanelTodos
        '
        Me.PanelTodos.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PanelTodos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTodos.Location = New System.Drawing.Point(0, 56)
        Me.PanelTodos.Name = "PanelTodos"
        Me.PanelTodos.Size = New System.Drawing.Size(854, 602)
        Me.PanelTodos.TabIndex = 33
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnSig)
        Me.Panel1.Controls.Add(Me.btnAnt)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 658)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(854, 41)
        Me.Panel1.TabIndex = 32
        '
        'btnSig
        '
        Me.btnSig.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSig.Enabled = False
        Me.btnSig.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSig.Image = My.Resources.Resources.forward1
        Me.btnSig.Location = New System.Drawing.Point(693, 0)
        Me.btnSig.Name = "btnSig"
        Me.btnSig.Size = New System.Drawing.Size(161, 41)
        Me.btnSig.TabIndex = 2
        Me.btnSig.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSig.UseVisualStyleBackColor = True
        '
        'btnAnt
        '
        Me.btnAnt.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAnt.Enabled = False
        Me.btnAnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnt.Image = My.Resources.Resources.back2
        Me.btnAnt.Location = New System.Drawing.Point(0, 0)
        Me.btnAnt.Name = "btnAnt"
        Me.btnAnt.Size = New System.Drawing.Size(161, 41)
        Me.btnAnt.TabIndex = 1
        Me.btnAnt.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAnt.UseVisualStyleBackColor = True
        '
        'frmTouch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(1005, 699)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelTodos)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.panelLateral)
        Me.Controls.Add(Me.panelTop)
        Me.Name = "frmTouch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        Me.panelLateral.ResumeLayout(False)
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelTotales.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelTop As System.Windows.Forms.Panel
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents btnMuestra As System.Windows.Forms.Button
    Friend WithEvents strLinea As System.Windows.Forms.Label
    Friend WithEvents panelLateral As System.Windows.Forms.Panel
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents panelTotales As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents PanelTodos As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnSig As System.Windows.Forms.Button
    Friend WithEvents btnAnt As System.Windows.Forms.Button
    Friend WithEvents lblItems As System.Windows.Forms.Label
  Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
