<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalculadora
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
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Command13 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Command19 = New System.Windows.Forms.Button()
        Me.Command15 = New System.Windows.Forms.Button()
        Me.Command18 = New System.Windows.Forms.Button()
        Me.Command17 = New System.Windows.Forms.Button()
        Me.Comand16 = New System.Windows.Forms.Button()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(21, 379)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(65, 23)
        Me.btnAceptar.TabIndex = 27
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(92, 379)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(65, 23)
        Me.btnCerrar.TabIndex = 26
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Command13
        '
        Me.Command13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command13.Location = New System.Drawing.Point(83, 336)
        Me.Command13.Name = "Command13"
        Me.Command13.Size = New System.Drawing.Size(30, 23)
        Me.Command13.TabIndex = 32
        Me.Command13.Text = "."
        Me.Command13.UseVisualStyleBackColor = True
        '
        'Command3
        '
        Me.Command3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command3.Location = New System.Drawing.Point(83, 307)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(30, 23)
        Me.Command3.TabIndex = 22
        Me.Command3.Text = "3"
        Me.Command3.UseVisualStyleBackColor = True
        '
        'Command6
        '
        Me.Command6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command6.Location = New System.Drawing.Point(83, 278)
        Me.Command6.Name = "Command6"
        Me.Command6.Size = New System.Drawing.Size(30, 23)
        Me.Command6.TabIndex = 25
        Me.Command6.Text = "6"
        Me.Command6.UseVisualStyleBackColor = True
        '
        'Command9
        '
        Me.Command9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command9.Location = New System.Drawing.Point(83, 249)
        Me.Command9.Name = "Command9"
        Me.Command9.Size = New System.Drawing.Size(30, 23)
        Me.Command9.TabIndex = 30
        Me.Command9.Text = "9"
        Me.Command9.UseVisualStyleBackColor = True
        '
        'Command2
        '
        Me.Command2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command2.Location = New System.Drawing.Point(47, 307)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(30, 23)
        Me.Command2.TabIndex = 21
        Me.Command2.Text = "2"
        Me.Command2.UseVisualStyleBackColor = True
        '
        'Command5
        '
        Me.Command5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command5.Location = New System.Drawing.Point(47, 278)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(30, 23)
        Me.Command5.TabIndex = 24
        Me.Command5.Text = "5"
        Me.Command5.UseVisualStyleBackColor = True
        '
        'Command8
        '
        Me.Command8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command8.Location = New System.Drawing.Point(47, 249)
        Me.Command8.Name = "Command8"
        Me.Command8.Size = New System.Drawing.Size(30, 23)
        Me.Command8.TabIndex = 29
        Me.Command8.Text = "8"
        Me.Command8.UseVisualStyleBackColor = True
        '
        'Command10
        '
        Me.Command10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command10.Location = New System.Drawing.Point(11, 336)
        Me.Command10.Name = "Command10"
        Me.Command10.Size = New System.Drawing.Size(66, 23)
        Me.Command10.TabIndex = 31
        Me.Command10.Text = "0"
        Me.Command10.UseVisualStyleBackColor = True
        '
        'Command1
        '
        Me.Command1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.Color.Blue
        Me.Command1.Location = New System.Drawing.Point(11, 307)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(30, 23)
        Me.Command1.TabIndex = 20
        Me.Command1.Text = "1"
        Me.Command1.UseVisualStyleBackColor = True
        '
        'Command4
        '
        Me.Command4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.ForeColor = System.Drawing.Color.Blue
        Me.Command4.Location = New System.Drawing.Point(11, 278)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(30, 23)
        Me.Command4.TabIndex = 23
        Me.Command4.Text = "4"
        Me.Command4.UseVisualStyleBackColor = True
        '
        'Command7
        '
        Me.Command7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command7.ForeColor = System.Drawing.Color.Blue
        Me.Command7.Location = New System.Drawing.Point(11, 249)
        Me.Command7.Name = "Command7"
        Me.Command7.Size = New System.Drawing.Size(30, 23)
        Me.Command7.TabIndex = 28
        Me.Command7.Text = "7"
        Me.Command7.UseVisualStyleBackColor = True
        '
        'Command12
        '
        Me.Command12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command12.Location = New System.Drawing.Point(119, 307)
        Me.Command12.Name = "Command12"
        Me.Command12.Size = New System.Drawing.Size(38, 52)
        Me.Command12.TabIndex = 34
        Me.Command12.Text = "="
        Me.Command12.UseVisualStyleBackColor = True
        '
        'Command19
        '
        Me.Command19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command19.Location = New System.Drawing.Point(119, 249)
        Me.Command19.Name = "Command19"
        Me.Command19.Size = New System.Drawing.Size(38, 52)
        Me.Command19.TabIndex = 33
        Me.Command19.Text = "+"
        Me.Command19.UseVisualStyleBackColor = True
        '
        'Command15
        '
        Me.Command15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command15.ForeColor = System.Drawing.Color.Red
        Me.Command15.Location = New System.Drawing.Point(119, 210)
        Me.Command15.Name = "Command15"
        Me.Command15.Size = New System.Drawing.Size(38, 23)
        Me.Command15.TabIndex = 38
        Me.Command15.Text = "C"
        Me.Command15.UseVisualStyleBackColor = True
        '
        'Command18
        '
        Me.Command18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command18.Location = New System.Drawing.Point(83, 210)
        Me.Command18.Name = "Command18"
        Me.Command18.Size = New System.Drawing.Size(30, 23)
        Me.Command18.TabIndex = 37
        Me.Command18.Text = "-"
        Me.Command18.UseVisualStyleBackColor = True
        '
        'Command17
        '
        Me.Command17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command17.Location = New System.Drawing.Point(47, 210)
        Me.Command17.Name = "Command17"
        Me.Command17.Size = New System.Drawing.Size(30, 23)
        Me.Command17.TabIndex = 36
        Me.Command17.Text = "*"
        Me.Command17.UseVisualStyleBackColor = True
        '
        'Comand16
        '
        Me.Comand16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Comand16.Location = New System.Drawing.Point(11, 210)
        Me.Comand16.Name = "Comand16"
        Me.Comand16.Size = New System.Drawing.Size(30, 23)
        Me.Comand16.TabIndex = 35
        Me.Comand16.Text = "/"
        Me.Comand16.UseVisualStyleBackColor = True
        '
        'txtTotal
        '
        Me.txtTotal.ForeColor = System.Drawing.Color.Blue
        Me.txtTotal.Location = New System.Drawing.Point(12, 171)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(145, 20)
        Me.txtTotal.TabIndex = 0
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(12, 12)
        Me.Grid.MultiSelect = False
        Me.Grid.Name = "Grid"
        Me.Grid.ReadOnly = True
        Me.Grid.Size = New System.Drawing.Size(145, 150)
        Me.Grid.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Berlin Sans FB", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 362)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 13)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Barra Espaciadora = Aceptar"
        '
        'frmCalculadora
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(164, 407)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.Command13)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.Command9)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command8)
        Me.Controls.Add(Me.Command10)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command7)
        Me.Controls.Add(Me.Command12)
        Me.Controls.Add(Me.Command19)
        Me.Controls.Add(Me.Command15)
        Me.Controls.Add(Me.Command18)
        Me.Controls.Add(Me.Command17)
        Me.Controls.Add(Me.Comand16)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.Grid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmCalculadora"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calculadora"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Command13 As System.Windows.Forms.Button
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Command6 As System.Windows.Forms.Button
    Friend WithEvents Command9 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents Command8 As System.Windows.Forms.Button
    Friend WithEvents Command10 As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents Command12 As System.Windows.Forms.Button
    Friend WithEvents Command19 As System.Windows.Forms.Button
    Friend WithEvents Command15 As System.Windows.Forms.Button
    Friend WithEvents Command18 As System.Windows.Forms.Button
    Friend WithEvents Command17 As System.Windows.Forms.Button
    Friend WithEvents Comand16 As System.Windows.Forms.Button
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
