<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrecioSimple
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
        Me.components = New System.ComponentModel.Container
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnPrecio5 = New System.Windows.Forms.Button
        Me.btnPrecio4 = New System.Windows.Forms.Button
        Me.picImagen = New System.Windows.Forms.PictureBox
        Me.btndel = New System.Windows.Forms.Button
        Me.btn7 = New System.Windows.Forms.Button
        Me.btn9 = New System.Windows.Forms.Button
        Me.btnPrecio3 = New System.Windows.Forms.Button
        Me.txtNumeros = New System.Windows.Forms.TextBox
        Me.btnPrecio2 = New System.Windows.Forms.Button
        Me.btn4 = New System.Windows.Forms.Button
        Me.btn6 = New System.Windows.Forms.Button
        Me.btn1 = New System.Windows.Forms.Button
        Me.btn8 = New System.Windows.Forms.Button
        Me.btnPrecio1 = New System.Windows.Forms.Button
        Me.btn3 = New System.Windows.Forms.Button
        Me.btn5 = New System.Windows.Forms.Button
        Me.btn0 = New System.Windows.Forms.Button
        Me.btnD = New System.Windows.Forms.Button
        Me.btn2 = New System.Windows.Forms.Button
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblPrecio = New System.Windows.Forms.Label
        Me.lblDescripcion = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.tmrColor = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.picImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Panel1.Controls.Add(Me.btnPrecio5)
        Me.Panel1.Controls.Add(Me.btnPrecio4)
        Me.Panel1.Controls.Add(Me.picImagen)
        Me.Panel1.Controls.Add(Me.btndel)
        Me.Panel1.Controls.Add(Me.btn7)
        Me.Panel1.Controls.Add(Me.btn9)
        Me.Panel1.Controls.Add(Me.btnPrecio3)
        Me.Panel1.Controls.Add(Me.txtNumeros)
        Me.Panel1.Controls.Add(Me.btnPrecio2)
        Me.Panel1.Controls.Add(Me.btn4)
        Me.Panel1.Controls.Add(Me.btn6)
        Me.Panel1.Controls.Add(Me.btn1)
        Me.Panel1.Controls.Add(Me.btn8)
        Me.Panel1.Controls.Add(Me.btnPrecio1)
        Me.Panel1.Controls.Add(Me.btn3)
        Me.Panel1.Controls.Add(Me.btn5)
        Me.Panel1.Controls.Add(Me.btn0)
        Me.Panel1.Controls.Add(Me.btnD)
        Me.Panel1.Controls.Add(Me.btn2)
        Me.Panel1.Location = New System.Drawing.Point(35, 124)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(422, 489)
        Me.Panel1.TabIndex = 58
        '
        'btnPrecio5
        '
        Me.btnPrecio5.BackColor = System.Drawing.Color.White
        Me.btnPrecio5.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio5.Location = New System.Drawing.Point(262, 290)
        Me.btnPrecio5.Name = "btnPrecio5"
        Me.btnPrecio5.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio5.TabIndex = 58
        Me.btnPrecio5.Text = "Precio5"
        Me.btnPrecio5.UseVisualStyleBackColor = False
        '
        'btnPrecio4
        '
        Me.btnPrecio4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrecio4.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio4.Location = New System.Drawing.Point(262, 228)
        Me.btnPrecio4.Name = "btnPrecio4"
        Me.btnPrecio4.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio4.TabIndex = 57
        Me.btnPrecio4.Text = "Precio4"
        Me.btnPrecio4.UseVisualStyleBackColor = False
        '
        'picImagen
        '
        Me.picImagen.Image = My.Resources.Resources.xpeso
        Me.picImagen.Location = New System.Drawing.Point(273, 363)
        Me.picImagen.Name = "picImagen"
        Me.picImagen.Size = New System.Drawing.Size(138, 119)
        Me.picImagen.TabIndex = 56
        Me.picImagen.TabStop = False
        '
        'btndel
        '
        Me.btndel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btndel.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btndel.Location = New System.Drawing.Point(90, 398)
        Me.btndel.Name = "btndel"
        Me.btndel.Size = New System.Drawing.Size(149, 65)
        Me.btndel.TabIndex = 13
        Me.btndel.Text = "<"
        Me.btndel.UseVisualStyleBackColor = False
        '
        'btn7
        '
        Me.btn7.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn7.Location = New System.Drawing.Point(12, 110)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(78, 69)
        Me.btn7.TabIndex = 10
        Me.btn7.Text = "7"
        Me.btn7.UseVisualStyleBackColor = True
        '
        'btn9
        '
        Me.btn9.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn9.Location = New System.Drawing.Point(165, 110)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(78, 69)
        Me.btn9.TabIndex = 12
        Me.btn9.Text = "9"
        Me.btn9.UseVisualStyleBackColor = True
        '
        'btnPrecio3
        '
        Me.btnPrecio3.BackColor = System.Drawing.Color.Silver
        Me.btnPrecio3.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio3.Location = New System.Drawing.Point(264, 167)
        Me.btnPrecio3.Name = "btnPrecio3"
        Me.btnPrecio3.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio3.TabIndex = 54
        Me.btnPrecio3.Text = "Precio3"
        Me.btnPrecio3.UseVisualStyleBackColor = False
        '
        'txtNumeros
        '
        Me.txtNumeros.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeros.Location = New System.Drawing.Point(15, 45)
        Me.txtNumeros.Name = "txtNumeros"
        Me.txtNumeros.Size = New System.Drawing.Size(229, 48)
        Me.txtNumeros.TabIndex = 1
        '
        'btnPrecio2
        '
        Me.btnPrecio2.BackColor = System.Drawing.Color.DarkGray
        Me.btnPrecio2.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio2.Location = New System.Drawing.Point(264, 107)
        Me.btnPrecio2.Name = "btnPrecio2"
        Me.btnPrecio2.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio2.TabIndex = 53
        Me.btnPrecio2.Text = "Precio2"
        Me.btnPrecio2.UseVisualStyleBackColor = False
        '
        'btn4
        '
        Me.btn4.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn4.Location = New System.Drawing.Point(13, 185)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(78, 67)
        Me.btn4.TabIndex = 7
        Me.btn4.Text = "4"
        Me.btn4.UseVisualStyleBackColor = True
        '
        'btn6
        '
        Me.btn6.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn6.Location = New System.Drawing.Point(166, 185)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(78, 67)
        Me.btn6.TabIndex = 9
        Me.btn6.Text = "6"
        Me.btn6.UseVisualStyleBackColor = True
        '
        'btn1
        '
        Me.btn1.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1.Location = New System.Drawing.Point(12, 258)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(78, 65)
        Me.btn1.TabIndex = 4
        Me.btn1.Text = "1"
        Me.btn1.UseVisualStyleBackColor = True
        '
        'btn8
        '
        Me.btn8.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn8.Location = New System.Drawing.Point(90, 110)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(75, 69)
        Me.btn8.TabIndex = 11
        Me.btn8.Text = "8"
        Me.btn8.UseVisualStyleBackColor = True
        '
        'btnPrecio1
        '
        Me.btnPrecio1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrecio1.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrecio1.Location = New System.Drawing.Point(264, 47)
        Me.btnPrecio1.Name = "btnPrecio1"
        Me.btnPrecio1.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio1.TabIndex = 14
        Me.btnPrecio1.Text = "Publico"
        Me.btnPrecio1.UseVisualStyleBackColor = False
        '
        'btn3
        '
        Me.btn3.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn3.Location = New System.Drawing.Point(165, 258)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(78, 65)
        Me.btn3.TabIndex = 6
        Me.btn3.Text = "3"
        Me.btn3.UseVisualStyleBackColor = True
        '
        'btn5
        '
        Me.btn5.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn5.Location = New System.Drawing.Point(91, 185)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(75, 67)
        Me.btn5.TabIndex = 8
        Me.btn5.Text = "5"
        Me.btn5.UseVisualStyleBackColor = True
        '
        'btn0
        '
        Me.btn0.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn0.Location = New System.Drawing.Point(12, 330)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(79, 62)
        Me.btn0.TabIndex = 2
        Me.btn0.Text = "0"
        Me.btn0.UseVisualStyleBackColor = True
        '
        'btnD
        '
        Me.btnD.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD.Location = New System.Drawing.Point(91, 330)
        Me.btnD.Name = "btnD"
        Me.btnD.Size = New System.Drawing.Size(152, 62)
        Me.btnD.TabIndex = 3
        Me.btnD.Text = "."
        Me.btnD.UseVisualStyleBackColor = True
        '
        'btn2
        '
        Me.btn2.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn2.Location = New System.Drawing.Point(90, 258)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(75, 65)
        Me.btn2.TabIndex = 5
        Me.btn2.Text = "2"
        Me.btn2.UseVisualStyleBackColor = True
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.Color.Red
        Me.lblTotal.Location = New System.Drawing.Point(319, 65)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(135, 55)
        Me.lblTotal.TabIndex = 63
        Me.lblTotal.Text = "Total"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio.ForeColor = System.Drawing.Color.Black
        Me.lblPrecio.Location = New System.Drawing.Point(28, 65)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(117, 37)
        Me.lblPrecio.TabIndex = 62
        Me.lblPrecio.Text = "Label1"
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripcion.Location = New System.Drawing.Point(28, 9)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(137, 42)
        Me.lblDescripcion.TabIndex = 61
        Me.lblDescripcion.Text = "Label1"
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Image = My.Resources.Resources._1370831291_close
        Me.btnClose.Location = New System.Drawing.Point(0, 629)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(490, 49)
        Me.btnClose.TabIndex = 64
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'tmrColor
        '
        Me.tmrColor.Interval = 50
        '
        'frmPrecioSimple
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 678)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.lblPrecio)
        Me.Controls.Add(Me.lblDescripcion)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmPrecioSimple"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.picImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnPrecio5 As System.Windows.Forms.Button
    Friend WithEvents btnPrecio4 As System.Windows.Forms.Button
    Friend WithEvents btndel As System.Windows.Forms.Button
    Friend WithEvents btn7 As System.Windows.Forms.Button
    Friend WithEvents btn9 As System.Windows.Forms.Button
    Friend WithEvents btnPrecio3 As System.Windows.Forms.Button
    Friend WithEvents txtNumeros As System.Windows.Forms.TextBox
    Friend WithEvents btnPrecio2 As System.Windows.Forms.Button
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents btn6 As System.Windows.Forms.Button
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents btn8 As System.Windows.Forms.Button
    Friend WithEvents btnPrecio1 As System.Windows.Forms.Button
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents btn0 As System.Windows.Forms.Button
    Friend WithEvents btnD As System.Windows.Forms.Button
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents picImagen As System.Windows.Forms.PictureBox
    Friend WithEvents tmrColor As System.Windows.Forms.Timer
End Class
