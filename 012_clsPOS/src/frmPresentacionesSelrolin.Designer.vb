<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPresentacionesSelrolin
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
        Me.lbl6 = New System.Windows.Forms.Label
        Me.btn6 = New System.Windows.Forms.Button
        Me.lbl5 = New System.Windows.Forms.Label
        Me.btn5 = New System.Windows.Forms.Button
        Me.lbl4 = New System.Windows.Forms.Label
        Me.btn4 = New System.Windows.Forms.Button
        Me.lbl3 = New System.Windows.Forms.Label
        Me.btn3 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnClose = New System.Windows.Forms.Button
        Me.btn1 = New System.Windows.Forms.Button
        Me.lbl2 = New System.Windows.Forms.Label
        Me.btn2 = New System.Windows.Forms.Button
        Me.lbl1 = New System.Windows.Forms.Label
        Me.lblPrecio1 = New System.Windows.Forms.Label
        Me.lblPrecio2 = New System.Windows.Forms.Label
        Me.lblPrecio3 = New System.Windows.Forms.Label
        Me.lblPrecio4 = New System.Windows.Forms.Label
        Me.lblPrecio5 = New System.Windows.Forms.Label
        Me.lblPrecio6 = New System.Windows.Forms.Label
        Me.lblPresentacion1 = New System.Windows.Forms.Label
        Me.lblPresentacion2 = New System.Windows.Forms.Label
        Me.lblPresentacion3 = New System.Windows.Forms.Label
        Me.lblPresentacion4 = New System.Windows.Forms.Label
        Me.lblPresentacion5 = New System.Windows.Forms.Label
        Me.lblPresentacion6 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl6
        '
        Me.lbl6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl6.Location = New System.Drawing.Point(107, 466)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(281, 43)
        Me.lbl6.TabIndex = 186
        Me.lbl6.Text = "Label1"
        Me.lbl6.Visible = False
        '
        'btn6
        '
        Me.btn6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn6.Location = New System.Drawing.Point(24, 462)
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
        Me.lbl5.Location = New System.Drawing.Point(107, 376)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(281, 43)
        Me.lbl5.TabIndex = 184
        Me.lbl5.Text = "Label1"
        Me.lbl5.Visible = False
        '
        'btn5
        '
        Me.btn5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn5.Location = New System.Drawing.Point(24, 372)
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
        Me.lbl4.Location = New System.Drawing.Point(107, 286)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(281, 43)
        Me.lbl4.TabIndex = 182
        Me.lbl4.Text = "Label1"
        Me.lbl4.Visible = False
        '
        'btn4
        '
        Me.btn4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn4.Location = New System.Drawing.Point(24, 282)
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
        Me.lbl3.Location = New System.Drawing.Point(107, 196)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(281, 43)
        Me.lbl3.TabIndex = 180
        Me.lbl3.Text = "Label1"
        Me.lbl3.Visible = False
        '
        'btn3
        '
        Me.btn3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn3.Location = New System.Drawing.Point(24, 192)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(72, 72)
        Me.btn3.TabIndex = 179
        Me.btn3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn3.UseVisualStyleBackColor = True
        Me.btn3.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 552)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(496, 49)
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
        Me.btnClose.Location = New System.Drawing.Point(335, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(161, 49)
        Me.btnClose.TabIndex = 42
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btn1
        '
        Me.btn1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1.Location = New System.Drawing.Point(24, 12)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(72, 72)
        Me.btn1.TabIndex = 174
        Me.btn1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn1.UseVisualStyleBackColor = True
        Me.btn1.Visible = False
        '
        'lbl2
        '
        Me.lbl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2.Location = New System.Drawing.Point(107, 106)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(281, 43)
        Me.lbl2.TabIndex = 178
        Me.lbl2.Text = "Label1"
        Me.lbl2.Visible = False
        '
        'btn2
        '
        Me.btn2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn2.Location = New System.Drawing.Point(24, 102)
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
        Me.lbl1.Location = New System.Drawing.Point(107, 16)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(281, 43)
        Me.lbl1.TabIndex = 176
        Me.lbl1.Text = "Label1"
        Me.lbl1.Visible = False
        '
        'lblPrecio1
        '
        Me.lblPrecio1.AutoSize = True
        Me.lblPrecio1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio1.ForeColor = System.Drawing.Color.Red
        Me.lblPrecio1.Location = New System.Drawing.Point(107, 59)
        Me.lblPrecio1.Name = "lblPrecio1"
        Me.lblPrecio1.Size = New System.Drawing.Size(55, 16)
        Me.lblPrecio1.TabIndex = 187
        Me.lblPrecio1.Text = "Label1"
        Me.lblPrecio1.Visible = False
        '
        'lblPrecio2
        '
        Me.lblPrecio2.AutoSize = True
        Me.lblPrecio2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio2.ForeColor = System.Drawing.Color.Red
        Me.lblPrecio2.Location = New System.Drawing.Point(107, 149)
        Me.lblPrecio2.Name = "lblPrecio2"
        Me.lblPrecio2.Size = New System.Drawing.Size(55, 16)
        Me.lblPrecio2.TabIndex = 188
        Me.lblPrecio2.Text = "Label1"
        Me.lblPrecio2.Visible = False
        '
        'lblPrecio3
        '
        Me.lblPrecio3.AutoSize = True
        Me.lblPrecio3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio3.ForeColor = System.Drawing.Color.Red
        Me.lblPrecio3.Location = New System.Drawing.Point(107, 239)
        Me.lblPrecio3.Name = "lblPrecio3"
        Me.lblPrecio3.Size = New System.Drawing.Size(55, 16)
        Me.lblPrecio3.TabIndex = 189
        Me.lblPrecio3.Text = "Label1"
        Me.lblPrecio3.Visible = False
        '
        'lblPrecio4
        '
        Me.lblPrecio4.AutoSize = True
        Me.lblPrecio4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio4.ForeColor = System.Drawing.Color.Red
        Me.lblPrecio4.Location = New System.Drawing.Point(107, 329)
        Me.lblPrecio4.Name = "lblPrecio4"
        Me.lblPrecio4.Size = New System.Drawing.Size(55, 16)
        Me.lblPrecio4.TabIndex = 190
        Me.lblPrecio4.Text = "Label1"
        Me.lblPrecio4.Visible = False
        '
        'lblPrecio5
        '
        Me.lblPrecio5.AutoSize = True
        Me.lblPrecio5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio5.ForeColor = System.Drawing.Color.Red
        Me.lblPrecio5.Location = New System.Drawing.Point(107, 419)
        Me.lblPrecio5.Name = "lblPrecio5"
        Me.lblPrecio5.Size = New System.Drawing.Size(55, 16)
        Me.lblPrecio5.TabIndex = 191
        Me.lblPrecio5.Text = "Label1"
        Me.lblPrecio5.Visible = False
        '
        'lblPrecio6
        '
        Me.lblPrecio6.AutoSize = True
        Me.lblPrecio6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio6.ForeColor = System.Drawing.Color.Red
        Me.lblPrecio6.Location = New System.Drawing.Point(107, 509)
        Me.lblPrecio6.Name = "lblPrecio6"
        Me.lblPrecio6.Size = New System.Drawing.Size(55, 16)
        Me.lblPrecio6.TabIndex = 192
        Me.lblPrecio6.Text = "Label1"
        Me.lblPrecio6.Visible = False
        '
        'lblPresentacion1
        '
        Me.lblPresentacion1.AutoSize = True
        Me.lblPresentacion1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPresentacion1.ForeColor = System.Drawing.Color.Red
        Me.lblPresentacion1.Location = New System.Drawing.Point(429, 19)
        Me.lblPresentacion1.Name = "lblPresentacion1"
        Me.lblPresentacion1.Size = New System.Drawing.Size(55, 16)
        Me.lblPresentacion1.TabIndex = 193
        Me.lblPresentacion1.Text = "Label1"
        Me.lblPresentacion1.Visible = False
        '
        'lblPresentacion2
        '
        Me.lblPresentacion2.AutoSize = True
        Me.lblPresentacion2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPresentacion2.ForeColor = System.Drawing.Color.Red
        Me.lblPresentacion2.Location = New System.Drawing.Point(429, 102)
        Me.lblPresentacion2.Name = "lblPresentacion2"
        Me.lblPresentacion2.Size = New System.Drawing.Size(55, 16)
        Me.lblPresentacion2.TabIndex = 194
        Me.lblPresentacion2.Text = "Label2"
        Me.lblPresentacion2.Visible = False
        '
        'lblPresentacion3
        '
        Me.lblPresentacion3.AutoSize = True
        Me.lblPresentacion3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPresentacion3.ForeColor = System.Drawing.Color.Red
        Me.lblPresentacion3.Location = New System.Drawing.Point(429, 192)
        Me.lblPresentacion3.Name = "lblPresentacion3"
        Me.lblPresentacion3.Size = New System.Drawing.Size(55, 16)
        Me.lblPresentacion3.TabIndex = 195
        Me.lblPresentacion3.Text = "Label3"
        Me.lblPresentacion3.Visible = False
        '
        'lblPresentacion4
        '
        Me.lblPresentacion4.AutoSize = True
        Me.lblPresentacion4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPresentacion4.ForeColor = System.Drawing.Color.Red
        Me.lblPresentacion4.Location = New System.Drawing.Point(429, 282)
        Me.lblPresentacion4.Name = "lblPresentacion4"
        Me.lblPresentacion4.Size = New System.Drawing.Size(55, 16)
        Me.lblPresentacion4.TabIndex = 196
        Me.lblPresentacion4.Text = "Label4"
        Me.lblPresentacion4.Visible = False
        '
        'lblPresentacion5
        '
        Me.lblPresentacion5.AutoSize = True
        Me.lblPresentacion5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPresentacion5.ForeColor = System.Drawing.Color.Red
        Me.lblPresentacion5.Location = New System.Drawing.Point(429, 372)
        Me.lblPresentacion5.Name = "lblPresentacion5"
        Me.lblPresentacion5.Size = New System.Drawing.Size(55, 16)
        Me.lblPresentacion5.TabIndex = 197
        Me.lblPresentacion5.Text = "Label5"
        Me.lblPresentacion5.Visible = False
        '
        'lblPresentacion6
        '
        Me.lblPresentacion6.AutoSize = True
        Me.lblPresentacion6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPresentacion6.ForeColor = System.Drawing.Color.Red
        Me.lblPresentacion6.Location = New System.Drawing.Point(429, 462)
        Me.lblPresentacion6.Name = "lblPresentacion6"
        Me.lblPresentacion6.Size = New System.Drawing.Size(55, 16)
        Me.lblPresentacion6.TabIndex = 198
        Me.lblPresentacion6.Text = "Label6"
        Me.lblPresentacion6.Visible = False
        '
        'frmPresentacionesSelrolin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 601)
        Me.Controls.Add(Me.lblPresentacion6)
        Me.Controls.Add(Me.lblPresentacion5)
        Me.Controls.Add(Me.lblPresentacion4)
        Me.Controls.Add(Me.lblPresentacion3)
        Me.Controls.Add(Me.lblPresentacion2)
        Me.Controls.Add(Me.lblPresentacion1)
        Me.Controls.Add(Me.lblPrecio6)
        Me.Controls.Add(Me.lblPrecio5)
        Me.Controls.Add(Me.lblPrecio4)
        Me.Controls.Add(Me.lblPrecio3)
        Me.Controls.Add(Me.lblPrecio2)
        Me.Controls.Add(Me.lblPrecio1)
        Me.Controls.Add(Me.lbl6)
        Me.Controls.Add(Me.btn6)
        Me.Controls.Add(Me.lbl5)
        Me.Controls.Add(Me.btn5)
        Me.Controls.Add(Me.lbl4)
        Me.Controls.Add(Me.btn4)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.btn3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btn1)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.btn2)
        Me.Controls.Add(Me.lbl1)
        Me.Name = "frmPresentacionesSelrolin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmPresentacionesSelrolin"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents btn6 As System.Windows.Forms.Button
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lblPrecio1 As System.Windows.Forms.Label
    Friend WithEvents lblPrecio2 As System.Windows.Forms.Label
    Friend WithEvents lblPrecio3 As System.Windows.Forms.Label
    Friend WithEvents lblPrecio4 As System.Windows.Forms.Label
    Friend WithEvents lblPrecio5 As System.Windows.Forms.Label
    Friend WithEvents lblPrecio6 As System.Windows.Forms.Label
    Friend WithEvents lblPresentacion1 As System.Windows.Forms.Label
    Friend WithEvents lblPresentacion2 As System.Windows.Forms.Label
    Friend WithEvents lblPresentacion3 As System.Windows.Forms.Label
    Friend WithEvents lblPresentacion4 As System.Windows.Forms.Label
    Friend WithEvents lblPresentacion5 As System.Windows.Forms.Label
    Friend WithEvents lblPresentacion6 As System.Windows.Forms.Label
End Class
