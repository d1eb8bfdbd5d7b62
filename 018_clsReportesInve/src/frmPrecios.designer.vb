<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrecios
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
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rad30 = New System.Windows.Forms.RadioButton()
        Me.rad20 = New System.Windows.Forms.RadioButton()
        Me.btnZebra = New System.Windows.Forms.Button()
        Me.btnImprimirEtiquetas = New System.Windows.Forms.Button()
        Me.btnExpExcel = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.PrintDocument30 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument20 = New System.Drawing.Printing.PrintDocument()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grid.Location = New System.Drawing.Point(12, 12)
        Me.grid.Name = "grid"
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(686, 334)
        Me.grid.TabIndex = 22
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.rad30)
        Me.Panel1.Controls.Add(Me.rad20)
        Me.Panel1.Controls.Add(Me.btnZebra)
        Me.Panel1.Controls.Add(Me.btnImprimirEtiquetas)
        Me.Panel1.Controls.Add(Me.btnExpExcel)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 352)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(710, 24)
        Me.Panel1.TabIndex = 106
        '
        'rad30
        '
        Me.rad30.AutoSize = True
        Me.rad30.Checked = True
        Me.rad30.Location = New System.Drawing.Point(285, 3)
        Me.rad30.Name = "rad30"
        Me.rad30.Size = New System.Drawing.Size(125, 17)
        Me.rad30.TabIndex = 93
        Me.rad30.TabStop = True
        Me.rad30.Text = "30 Etiquetas por hoja"
        Me.rad30.UseVisualStyleBackColor = True
        '
        'rad20
        '
        Me.rad20.AutoSize = True
        Me.rad20.Location = New System.Drawing.Point(154, 4)
        Me.rad20.Name = "rad20"
        Me.rad20.Size = New System.Drawing.Size(125, 17)
        Me.rad20.TabIndex = 93
        Me.rad20.Text = "20 Etiquetas por hoja"
        Me.rad20.UseVisualStyleBackColor = True
        '
        'btnZebra
        '
        Me.btnZebra.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnZebra.Image = My.Resources.Resources.Bar_Code
        Me.btnZebra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnZebra.Location = New System.Drawing.Point(0, 0)
        Me.btnZebra.Name = "btnZebra"
        Me.btnZebra.Size = New System.Drawing.Size(128, 24)
        Me.btnZebra.TabIndex = 92
        Me.btnZebra.Text = "&Imp Etiquetas Zebra"
        Me.btnZebra.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnZebra.UseVisualStyleBackColor = True
        '
        'btnImprimirEtiquetas
        '
        Me.btnImprimirEtiquetas.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimirEtiquetas.Image = My.Resources.Resources.Bar_Code
        Me.btnImprimirEtiquetas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimirEtiquetas.Location = New System.Drawing.Point(419, 0)
        Me.btnImprimirEtiquetas.Name = "btnImprimirEtiquetas"
        Me.btnImprimirEtiquetas.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimirEtiquetas.TabIndex = 91
        Me.btnImprimirEtiquetas.Text = "&Imp Etiquetas"
        Me.btnImprimirEtiquetas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImprimirEtiquetas.UseVisualStyleBackColor = True
        '
        'btnExpExcel
        '
        Me.btnExpExcel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExpExcel.Image = My.Resources.Resources._1378088890_export_excel
        Me.btnExpExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpExcel.Location = New System.Drawing.Point(516, 0)
        Me.btnExpExcel.Name = "btnExpExcel"
        Me.btnExpExcel.Size = New System.Drawing.Size(97, 24)
        Me.btnExpExcel.TabIndex = 90
        Me.btnExpExcel.Text = "&Exp Excel"
        Me.btnExpExcel.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(613, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 34
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'PrintDocument30
        '
        '
        'PrintDocument20
        '
        '
        'frmPrecios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(710, 376)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grid)
        Me.Name = "frmPrecios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Archivo de Lista de Precios"
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExpExcel As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnImprimirEtiquetas As System.Windows.Forms.Button
    Friend WithEvents PrintDocument30 As System.Drawing.Printing.PrintDocument
    Friend WithEvents btnZebra As System.Windows.Forms.Button
    Friend WithEvents rad30 As System.Windows.Forms.RadioButton
    Friend WithEvents rad20 As System.Windows.Forms.RadioButton
    Friend WithEvents PrintDocument20 As System.Drawing.Printing.PrintDocument
End Class
