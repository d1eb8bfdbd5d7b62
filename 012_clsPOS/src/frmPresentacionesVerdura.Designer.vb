<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPresentacionesVerdura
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
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.btn6 = New System.Windows.Forms.Button()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.btn5 = New System.Windows.Forms.Button()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.btn4 = New System.Windows.Forms.Button()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl6
        '
        Me.lbl6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl6.Location = New System.Drawing.Point(135, 480)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(281, 43)
        Me.lbl6.TabIndex = 186
        Me.lbl6.Text = "Label1"
        Me.lbl6.Visible = False
        '
        'btn6
        '
        Me.btn6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn6.Location = New System.Drawing.Point(57, 460)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(72, 72)
        Me.btn6.TabIndex = 185
        Me.btn6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn6.UseVisualStyleBackColor = True
        Me.btn6.Visible = False
        '
        'lbl5
        '
        Me.lbl5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl5.Location = New System.Drawing.Point(135, 390)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(281, 43)
        Me.lbl5.TabIndex = 184
        Me.lbl5.Text = "Label1"
        Me.lbl5.Visible = False
        '
        'btn5
        '
        Me.btn5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn5.Location = New System.Drawing.Point(57, 370)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(72, 72)
        Me.btn5.TabIndex = 183
        Me.btn5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn5.UseVisualStyleBackColor = True
        Me.btn5.Visible = False
        '
        'lbl4
        '
        Me.lbl4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl4.Location = New System.Drawing.Point(135, 300)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(281, 43)
        Me.lbl4.TabIndex = 182
        Me.lbl4.Text = "Label1"
        Me.lbl4.Visible = False
        '
        'btn4
        '
        Me.btn4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn4.Location = New System.Drawing.Point(57, 280)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(72, 72)
        Me.btn4.TabIndex = 181
        Me.btn4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn4.UseVisualStyleBackColor = True
        Me.btn4.Visible = False
        '
        'lbl3
        '
        Me.lbl3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3.Location = New System.Drawing.Point(135, 210)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(281, 43)
        Me.lbl3.TabIndex = 180
        Me.lbl3.Text = "Label1"
        Me.lbl3.Visible = False
        '
        'btn3
        '
        Me.btn3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn3.Location = New System.Drawing.Point(57, 190)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(72, 72)
        Me.btn3.TabIndex = 179
        Me.btn3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn3.UseVisualStyleBackColor = True
        Me.btn3.Visible = False
        '
        'lbl2
        '
        Me.lbl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2.Location = New System.Drawing.Point(135, 120)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(281, 43)
        Me.lbl2.TabIndex = 178
        Me.lbl2.Text = "Label1"
        Me.lbl2.Visible = False
        '
        'btn2
        '
        Me.btn2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn2.Location = New System.Drawing.Point(57, 100)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(72, 72)
        Me.btn2.TabIndex = 177
        Me.btn2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn2.UseVisualStyleBackColor = True
        Me.btn2.Visible = False
        '
        'lbl1
        '
        Me.lbl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.Location = New System.Drawing.Point(135, 30)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(281, 43)
        Me.lbl1.TabIndex = 176
        Me.lbl1.Text = "Label1"
        Me.lbl1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 547)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(604, 49)
        Me.Panel1.TabIndex = 175
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.btnClose.Image = My.Resources.Resources.close__1_4
        Me.btnClose.Location = New System.Drawing.Point(443, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(161, 49)
        Me.btnClose.TabIndex = 42
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btn1
        '
        Me.btn1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1.Location = New System.Drawing.Point(57, 10)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(72, 72)
        Me.btn1.TabIndex = 174
        Me.btn1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn1.UseVisualStyleBackColor = True
        Me.btn1.Visible = False
        '
        'frmPresentacionesVerdura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(604, 596)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl6)
        Me.Controls.Add(Me.btn6)
        Me.Controls.Add(Me.lbl5)
        Me.Controls.Add(Me.btn5)
        Me.Controls.Add(Me.lbl4)
        Me.Controls.Add(Me.btn4)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.btn3)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.btn2)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btn1)
        Me.Name = "frmPresentacionesVerdura"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Presentaciones"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents btn6 As System.Windows.Forms.Button
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btn1 As System.Windows.Forms.Button
End Class
