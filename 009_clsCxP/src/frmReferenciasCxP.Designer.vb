<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReferenciasCxP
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
    Me.Label11 = New System.Windows.Forms.Label
    Me.Grid = New System.Windows.Forms.DataGridView
    Me.txtProveedor = New ClassLibrary1.UserControl1
    Me.txtNombreProveedor = New ClassLibrary1.UserControl1
    Me.btnAceptar = New System.Windows.Forms.Button
    Me.Panel2 = New System.Windows.Forms.Panel
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.btnCerrar = New System.Windows.Forms.Button
    CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel2.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.Location = New System.Drawing.Point(4, 12)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(39, 13)
    Me.Label11.TabIndex = 84
    Me.Label11.Text = "Proveedor"
    Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'Grid
    '
    Me.Grid.AllowUserToAddRows = False
    Me.Grid.AllowUserToDeleteRows = False
    Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.Grid.Location = New System.Drawing.Point(0, 37)
    Me.Grid.Margin = New System.Windows.Forms.Padding(5)
    Me.Grid.Name = "Grid"
    Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.Grid.Size = New System.Drawing.Size(706, 312)
    Me.Grid.TabIndex = 87
    '
    'txtProveedor
    '
    Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
    Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
    Me.txtProveedor.ButtonVisible = True
    Me.txtProveedor.Enabled = False
    Me.txtProveedor.Fecha = New Date(CType(0, Long))
    Me.txtProveedor.Hora = Nothing
    Me.txtProveedor.Location = New System.Drawing.Point(66, 12)
    Me.txtProveedor.MaxCaracteres = 16
    Me.txtProveedor.Name = "txtProveedor"
    Me.txtProveedor.Size = New System.Drawing.Size(95, 20)
    Me.txtProveedor.TabIndex = 83
    Me.txtProveedor.Texto = Nothing
    Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
    Me.txtProveedor.Valor = 0
    '
    'txtNombreProveedor
    '
    Me.txtNombreProveedor.AccessibleDescription = "Caja de Texto Personalizada"
    Me.txtNombreProveedor.BackColor = System.Drawing.SystemColors.Control
    Me.txtNombreProveedor.ButtonVisible = False
    Me.txtNombreProveedor.Enabled = False
    Me.txtNombreProveedor.Fecha = New Date(CType(0, Long))
    Me.txtNombreProveedor.Hora = Nothing
    Me.txtNombreProveedor.Location = New System.Drawing.Point(167, 12)
    Me.txtNombreProveedor.MaxCaracteres = 16
    Me.txtNombreProveedor.Name = "txtNombreProveedor"
    Me.txtNombreProveedor.Size = New System.Drawing.Size(367, 20)
    Me.txtNombreProveedor.TabIndex = 82
    Me.txtNombreProveedor.Texto = Nothing
    Me.txtNombreProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
    Me.txtNombreProveedor.Valor = 0
    '
    'btnAceptar
    '
    Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
    Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnAceptar.Location = New System.Drawing.Point(512, 0)
    Me.btnAceptar.Name = "btnAceptar"
    Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
    Me.btnAceptar.TabIndex = 52
    Me.btnAceptar.Text = "&Aceptar"
    Me.btnAceptar.UseVisualStyleBackColor = True
    '
    'Panel2
    '
    Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
    Me.Panel2.Controls.Add(Me.Label11)
    Me.Panel2.Controls.Add(Me.txtProveedor)
    Me.Panel2.Controls.Add(Me.txtNombreProveedor)
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel2.Location = New System.Drawing.Point(0, 0)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(706, 37)
    Me.Panel2.TabIndex = 86
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
    Me.Panel1.Controls.Add(Me.btnAceptar)
    Me.Panel1.Controls.Add(Me.btnCerrar)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel1.Location = New System.Drawing.Point(0, 349)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(706, 24)
    Me.Panel1.TabIndex = 85
    '
    'btnCerrar
    '
    Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
    Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnCerrar.Location = New System.Drawing.Point(609, 0)
    Me.btnCerrar.Name = "btnCerrar"
    Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
    Me.btnCerrar.TabIndex = 51
    Me.btnCerrar.Text = "&Cerrar"
    Me.btnCerrar.UseVisualStyleBackColor = True
    '
    'frmReferenciasCxP
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(706, 373)
    Me.Controls.Add(Me.Grid)
    Me.Controls.Add(Me.Panel2)
    Me.Controls.Add(Me.Panel1)
    Me.Name = "frmReferenciasCxP"
    Me.Text = "Documentos pendientes"
    CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.Panel1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents Grid As System.Windows.Forms.DataGridView
  Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
  Friend WithEvents txtNombreProveedor As ClassLibrary1.UserControl1
  Friend WithEvents btnAceptar As System.Windows.Forms.Button
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
