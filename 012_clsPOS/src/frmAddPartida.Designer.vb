<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddPartida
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
        Me.txtCantidad = New BigText.UserControl1
        Me.lblCantidad = New System.Windows.Forms.Label
        Me.lblDescripcion = New System.Windows.Forms.Label
        Me.txtCodigo = New BigText.UserControl1
        Me.lblCodigo = New System.Windows.Forms.Label
        Me.btnPrecio5 = New System.Windows.Forms.Button
        Me.btnPrecio4 = New System.Windows.Forms.Button
        Me.btnPrecio3 = New System.Windows.Forms.Button
        Me.btnPrecio2 = New System.Windows.Forms.Button
        Me.btnPrecio1 = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtCantidad
        '
        Me.txtCantidad.Bloqueado = False
        Me.txtCantidad.ButtonVisible = False
        Me.txtCantidad.Fecha = New Date(CType(0, Long))
        Me.txtCantidad.Hora = Nothing
        Me.txtCantidad.Location = New System.Drawing.Point(198, 70)
        Me.txtCantidad.MaxCaracteres = 0
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Oracion = False
        Me.txtCantidad.Password = False
        Me.txtCantidad.PoderEscribir = True
        Me.txtCantidad.Size = New System.Drawing.Size(86, 30)
        Me.txtCantidad.SoloNumeros = True
        Me.txtCantidad.TabIndex = 11
        Me.txtCantidad.Texto = "1"
        Me.txtCantidad.TipoCaja = BigText.UserControl1.TipoDato.Numeros
        Me.txtCantidad.Valor = 0
        '
        'lblCantidad
        '
        Me.lblCantidad.AutoSize = True
        Me.lblCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCantidad.Location = New System.Drawing.Point(198, 53)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(70, 16)
        Me.lblCantidad.TabIndex = 10
        Me.lblCantidad.Text = "Cantidad"
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripcion.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblDescripcion.Location = New System.Drawing.Point(16, 11)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(33, 25)
        Me.lblDescripcion.TabIndex = 7
        Me.lblDescripcion.Text = "   "
        '
        'txtCodigo
        '
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = True
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(12, 70)
        Me.txtCodigo.MaxCaracteres = 0
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Size = New System.Drawing.Size(160, 30)
        Me.txtCodigo.SoloNumeros = False
        Me.txtCodigo.TabIndex = 9
        Me.txtCodigo.Texto = Nothing
        Me.txtCodigo.TipoCaja = BigText.UserControl1.TipoDato.Letras
        Me.txtCodigo.Valor = 0
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(12, 53)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(58, 16)
        Me.lblCodigo.TabIndex = 8
        Me.lblCodigo.Text = "Codigo"
        '
        'btnPrecio5
        '
        Me.btnPrecio5.BackColor = System.Drawing.Color.White
        Me.btnPrecio5.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio5.Location = New System.Drawing.Point(321, 301)
        Me.btnPrecio5.Name = "btnPrecio5"
        Me.btnPrecio5.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio5.TabIndex = 135
        Me.btnPrecio5.Text = "Precio5"
        Me.btnPrecio5.UseVisualStyleBackColor = False
        Me.btnPrecio5.Visible = False
        '
        'btnPrecio4
        '
        Me.btnPrecio4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrecio4.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio4.Location = New System.Drawing.Point(321, 239)
        Me.btnPrecio4.Name = "btnPrecio4"
        Me.btnPrecio4.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio4.TabIndex = 134
        Me.btnPrecio4.Text = "Precio4"
        Me.btnPrecio4.UseVisualStyleBackColor = False
        Me.btnPrecio4.Visible = False
        '
        'btnPrecio3
        '
        Me.btnPrecio3.BackColor = System.Drawing.Color.Silver
        Me.btnPrecio3.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio3.Location = New System.Drawing.Point(321, 178)
        Me.btnPrecio3.Name = "btnPrecio3"
        Me.btnPrecio3.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio3.TabIndex = 133
        Me.btnPrecio3.Text = "Precio3"
        Me.btnPrecio3.UseVisualStyleBackColor = False
        Me.btnPrecio3.Visible = False
        '
        'btnPrecio2
        '
        Me.btnPrecio2.BackColor = System.Drawing.Color.DarkGray
        Me.btnPrecio2.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio2.Location = New System.Drawing.Point(321, 118)
        Me.btnPrecio2.Name = "btnPrecio2"
        Me.btnPrecio2.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio2.TabIndex = 132
        Me.btnPrecio2.Text = "Precio2"
        Me.btnPrecio2.UseVisualStyleBackColor = False
        Me.btnPrecio2.Visible = False
        '
        'btnPrecio1
        '
        Me.btnPrecio1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrecio1.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecio1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrecio1.Location = New System.Drawing.Point(321, 58)
        Me.btnPrecio1.Name = "btnPrecio1"
        Me.btnPrecio1.Size = New System.Drawing.Size(149, 60)
        Me.btnPrecio1.TabIndex = 131
        Me.btnPrecio1.Text = "Publico"
        Me.btnPrecio1.UseVisualStyleBackColor = False
        Me.btnPrecio1.Visible = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Red
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(0, 369)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(482, 49)
        Me.btnClose.TabIndex = 136
        Me.btnClose.Text = "Cerrar"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'frmAddPartida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 418)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnPrecio5)
        Me.Controls.Add(Me.btnPrecio4)
        Me.Controls.Add(Me.btnPrecio3)
        Me.Controls.Add(Me.btnPrecio2)
        Me.Controls.Add(Me.btnPrecio1)
        Me.Controls.Add(Me.txtCantidad)
        Me.Controls.Add(Me.lblCantidad)
        Me.Controls.Add(Me.lblDescripcion)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.lblCodigo)
        Me.Name = "frmAddPartida"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Añadir partida"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCantidad As BigText.UserControl1
    Friend WithEvents lblCantidad As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As BigText.UserControl1
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents btnPrecio5 As System.Windows.Forms.Button
    Friend WithEvents btnPrecio4 As System.Windows.Forms.Button
    Friend WithEvents btnPrecio3 As System.Windows.Forms.Button
    Friend WithEvents btnPrecio2 As System.Windows.Forms.Button
    Friend WithEvents btnPrecio1 As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
