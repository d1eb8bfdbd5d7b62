<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImprimeTallaColor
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
        Me.btnEtiquetas = New System.Windows.Forms.Button
        Me.lblCantidad = New System.Windows.Forms.Label
        Me.lblDescripcion = New System.Windows.Forms.Label
        Me.lblCodigo = New System.Windows.Forms.Label
        Me.grid = New System.Windows.Forms.DataGridView
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.radColores = New System.Windows.Forms.RadioButton
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.radTallas = New System.Windows.Forms.RadioButton
        Me.pbCodigos = New System.Windows.Forms.PictureBox
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pbCodigos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEtiquetas
        '
        Me.btnEtiquetas.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEtiquetas.Image = Global.clsCompras.My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnEtiquetas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEtiquetas.Location = New System.Drawing.Point(114, 0)
        Me.btnEtiquetas.Name = "btnEtiquetas"
        Me.btnEtiquetas.Size = New System.Drawing.Size(97, 24)
        Me.btnEtiquetas.TabIndex = 74
        Me.btnEtiquetas.Text = "Etiquetas"
        Me.btnEtiquetas.UseVisualStyleBackColor = True
        '
        'lblCantidad
        '
        Me.lblCantidad.AutoSize = True
        Me.lblCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCantidad.Location = New System.Drawing.Point(137, 9)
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
        Me.lblDescripcion.Location = New System.Drawing.Point(9, 31)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(83, 15)
        Me.lblDescripcion.TabIndex = 123
        Me.lblDescripcion.Text = "Descripción"
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(9, 9)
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
        Me.grid.Location = New System.Drawing.Point(12, 76)
        Me.grid.Name = "grid"
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grid.Size = New System.Drawing.Size(283, 242)
        Me.grid.TabIndex = 120
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsCompras.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(211, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 15
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnEtiquetas)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 330)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(308, 24)
        Me.Panel1.TabIndex = 121
        '
        'radColores
        '
        Me.radColores.AutoSize = True
        Me.radColores.Enabled = False
        Me.radColores.Location = New System.Drawing.Point(129, 53)
        Me.radColores.Name = "radColores"
        Me.radColores.Size = New System.Drawing.Size(113, 17)
        Me.radColores.TabIndex = 119
        Me.radColores.Text = "Manejo de Colores"
        Me.radColores.UseVisualStyleBackColor = True
        '
        'radTallas
        '
        Me.radTallas.AutoSize = True
        Me.radTallas.Checked = True
        Me.radTallas.Enabled = False
        Me.radTallas.Location = New System.Drawing.Point(14, 53)
        Me.radTallas.Name = "radTallas"
        Me.radTallas.Size = New System.Drawing.Size(106, 17)
        Me.radTallas.TabIndex = 118
        Me.radTallas.TabStop = True
        Me.radTallas.Text = "Manejo de Tallas"
        Me.radTallas.UseVisualStyleBackColor = True
        '
        'pbCodigos
        '
        Me.pbCodigos.Location = New System.Drawing.Point(248, 9)
        Me.pbCodigos.Name = "pbCodigos"
        Me.pbCodigos.Size = New System.Drawing.Size(225, 57)
        Me.pbCodigos.TabIndex = 125
        Me.pbCodigos.TabStop = False
        '
        'frmImprimeTallaColor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(308, 354)
        Me.ControlBox = False
        Me.Controls.Add(Me.pbCodigos)
        Me.Controls.Add(Me.lblCantidad)
        Me.Controls.Add(Me.lblDescripcion)
        Me.Controls.Add(Me.lblCodigo)
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.radColores)
        Me.Controls.Add(Me.radTallas)
        Me.Name = "frmImprimeTallaColor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Impresión de Talla/Color"
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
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
    Friend WithEvents radColores As System.Windows.Forms.RadioButton
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents radTallas As System.Windows.Forms.RadioButton
End Class
