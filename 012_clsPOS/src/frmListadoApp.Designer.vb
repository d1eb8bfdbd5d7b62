<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoApp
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnPrecio3 = New System.Windows.Forms.Button()
        Me.btnPrecio2 = New System.Windows.Forms.Button()
        Me.btnPrecio1 = New System.Windows.Forms.Button()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.btnPrecio3)
        Me.Panel1.Controls.Add(Me.btnPrecio2)
        Me.Panel1.Controls.Add(Me.btnPrecio1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 428)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(813, 70)
        Me.Panel1.TabIndex = 133
        '
        'btnPrecio3
        '
        Me.btnPrecio3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnPrecio3.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPrecio3.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio3.Location = New System.Drawing.Point(444, 0)
        Me.btnPrecio3.Name = "btnPrecio3"
        Me.btnPrecio3.Size = New System.Drawing.Size(222, 70)
        Me.btnPrecio3.TabIndex = 2
        Me.btnPrecio3.Text = "Mayoreo"
        Me.btnPrecio3.UseVisualStyleBackColor = False
        '
        'btnPrecio2
        '
        Me.btnPrecio2.BackColor = System.Drawing.Color.DarkGray
        Me.btnPrecio2.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPrecio2.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio2.Location = New System.Drawing.Point(222, 0)
        Me.btnPrecio2.Name = "btnPrecio2"
        Me.btnPrecio2.Size = New System.Drawing.Size(222, 70)
        Me.btnPrecio2.TabIndex = 1
        Me.btnPrecio2.Text = "Tienda"
        Me.btnPrecio2.UseVisualStyleBackColor = False
        '
        'btnPrecio1
        '
        Me.btnPrecio1.BackColor = System.Drawing.Color.Lime
        Me.btnPrecio1.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPrecio1.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio1.Location = New System.Drawing.Point(0, 0)
        Me.btnPrecio1.Name = "btnPrecio1"
        Me.btnPrecio1.Size = New System.Drawing.Size(222, 70)
        Me.btnPrecio1.TabIndex = 0
        Me.btnPrecio1.Text = "Publico"
        Me.btnPrecio1.UseVisualStyleBackColor = False
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(0, 0)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(813, 428)
        Me.Grid.TabIndex = 134
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Red
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(672, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(141, 70)
        Me.btnClose.TabIndex = 17
        Me.btnClose.Text = "Cerrar"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'frmListadoApp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(813, 498)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmListadoApp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado de pedidos"
        Me.Panel1.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnPrecio3 As System.Windows.Forms.Button
    Friend WithEvents btnPrecio2 As System.Windows.Forms.Button
    Friend WithEvents btnPrecio1 As System.Windows.Forms.Button
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
