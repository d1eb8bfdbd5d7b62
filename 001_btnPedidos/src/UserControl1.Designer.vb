<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControl1
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.lblFolio = New System.Windows.Forms.Label
        Me.lblFecha = New System.Windows.Forms.Label
        Me.lblCliente = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblSaldo = New System.Windows.Forms.Label
        Me.lblForma = New System.Windows.Forms.Label
        Me.btnOk = New System.Windows.Forms.Button
        Me.lblObs = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblFolio
        '
        Me.lblFolio.AutoSize = True
        Me.lblFolio.Location = New System.Drawing.Point(89, 5)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(13, 13)
        Me.lblFolio.TabIndex = 1
        Me.lblFolio.Text = "0"
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(4, 95)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(63, 13)
        Me.lblFecha.TabIndex = 3
        Me.lblFecha.Text = "dd/mmm/yy"
        '
        'lblCliente
        '
        Me.lblCliente.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblCliente.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblCliente.Location = New System.Drawing.Point(2, 21)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(121, 34)
        Me.lblCliente.TabIndex = 4
        Me.lblCliente.Text = "ANA MARTINEZ RUIZ"
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Location = New System.Drawing.Point(39, 58)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(13, 13)
        Me.lblTotal.TabIndex = 6
        Me.lblTotal.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Total:"
        '
        'lblSaldo
        '
        Me.lblSaldo.AutoSize = True
        Me.lblSaldo.Location = New System.Drawing.Point(39, 76)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(13, 13)
        Me.lblSaldo.TabIndex = 8
        Me.lblSaldo.Text = "0"
        '
        'lblForma
        '
        Me.lblForma.AutoSize = True
        Me.lblForma.Location = New System.Drawing.Point(1, 76)
        Me.lblForma.Name = "lblForma"
        Me.lblForma.Size = New System.Drawing.Size(37, 13)
        Me.lblForma.TabIndex = 7
        Me.lblForma.Text = "Saldo:"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(98, 60)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(18, 23)
        Me.btnOk.TabIndex = 10
        Me.btnOk.Text = ".."
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'lblObs
        '
        Me.lblObs.BackColor = System.Drawing.Color.Silver
        Me.lblObs.Location = New System.Drawing.Point(4, 4)
        Me.lblObs.Name = "lblObs"
        Me.lblObs.Size = New System.Drawing.Size(79, 14)
        Me.lblObs.TabIndex = 11
        Me.lblObs.Text = "lblObs"
        '
        'UserControl1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.lblObs)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblSaldo)
        Me.Controls.Add(Me.lblForma)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblCliente)
        Me.Controls.Add(Me.lblFecha)
        Me.Controls.Add(Me.lblFolio)
        Me.Name = "UserControl1"
        Me.Size = New System.Drawing.Size(126, 94)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFolio As System.Windows.Forms.Label
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents lblForma As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblObs As System.Windows.Forms.Label

End Class
