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
        Me.btnPrecio5 = New System.Windows.Forms.Button()
        Me.btnPrecio4 = New System.Windows.Forms.Button()
        Me.btnPrecio3 = New System.Windows.Forms.Button()
        Me.btnPrecio2 = New System.Windows.Forms.Button()
        Me.btnPrecio1 = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnPrecio5
        '
        Me.btnPrecio5.BackColor = System.Drawing.Color.White
        Me.btnPrecio5.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio5.Location = New System.Drawing.Point(78, 370)
        Me.btnPrecio5.Name = "btnPrecio5"
        Me.btnPrecio5.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio5.TabIndex = 63
        Me.btnPrecio5.Text = "Precio5"
        Me.btnPrecio5.UseVisualStyleBackColor = False
        '
        'btnPrecio4
        '
        Me.btnPrecio4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrecio4.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio4.Location = New System.Drawing.Point(78, 308)
        Me.btnPrecio4.Name = "btnPrecio4"
        Me.btnPrecio4.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio4.TabIndex = 62
        Me.btnPrecio4.Text = "Precio4"
        Me.btnPrecio4.UseVisualStyleBackColor = False
        '
        'btnPrecio3
        '
        Me.btnPrecio3.BackColor = System.Drawing.Color.Silver
        Me.btnPrecio3.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio3.Location = New System.Drawing.Point(80, 247)
        Me.btnPrecio3.Name = "btnPrecio3"
        Me.btnPrecio3.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio3.TabIndex = 61
        Me.btnPrecio3.Text = "Precio3"
        Me.btnPrecio3.UseVisualStyleBackColor = False
        '
        'btnPrecio2
        '
        Me.btnPrecio2.BackColor = System.Drawing.Color.DarkGray
        Me.btnPrecio2.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio2.Location = New System.Drawing.Point(80, 187)
        Me.btnPrecio2.Name = "btnPrecio2"
        Me.btnPrecio2.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio2.TabIndex = 60
        Me.btnPrecio2.Text = "Precio2"
        Me.btnPrecio2.UseVisualStyleBackColor = False
        '
        'btnPrecio1
        '
        Me.btnPrecio1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrecio1.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrecio1.Location = New System.Drawing.Point(80, 127)
        Me.btnPrecio1.Name = "btnPrecio1"
        Me.btnPrecio1.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio1.TabIndex = 59
        Me.btnPrecio1.Text = "Publico"
        Me.btnPrecio1.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Red
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(0, 466)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(309, 49)
        Me.btnClose.TabIndex = 64
        Me.btnClose.Text = "Cerrar"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio.ForeColor = System.Drawing.Color.Red
        Me.lblPrecio.Location = New System.Drawing.Point(12, 59)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(117, 37)
        Me.lblPrecio.TabIndex = 66
        Me.lblPrecio.Text = "Label1"
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripcion.Location = New System.Drawing.Point(12, 9)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(137, 42)
        Me.lblDescripcion.TabIndex = 65
        Me.lblDescripcion.Text = "Label1"
        '
        'frmPrecios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(309, 515)
        Me.Controls.Add(Me.lblPrecio)
        Me.Controls.Add(Me.lblDescripcion)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnPrecio5)
        Me.Controls.Add(Me.btnPrecio4)
        Me.Controls.Add(Me.btnPrecio3)
        Me.Controls.Add(Me.btnPrecio2)
        Me.Controls.Add(Me.btnPrecio1)
        Me.Name = "frmPrecios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cambio de precio"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPrecio5 As System.Windows.Forms.Button
    Friend WithEvents btnPrecio4 As System.Windows.Forms.Button
    Friend WithEvents btnPrecio3 As System.Windows.Forms.Button
    Friend WithEvents btnPrecio2 As System.Windows.Forms.Button
    Friend WithEvents btnPrecio1 As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
End Class
