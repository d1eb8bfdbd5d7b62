<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPartida2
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
        Me.lblCantidad = New System.Windows.Forms.Label
        Me.lblDescripcion = New System.Windows.Forms.Label
        Me.lblPrecio = New System.Windows.Forms.Label
        Me.lblCodigo = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.btnU3 = New System.Windows.Forms.Button
        Me.btnU2 = New System.Windows.Forms.Button
        Me.btnU1 = New System.Windows.Forms.Button
        Me.txtCantidad = New BigText.UserControl1
        Me.txtPrecio = New BigText.UserControl1
        Me.txtCodigo = New BigText.UserControl1
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCantidad
        '
        Me.lblCantidad.AutoSize = True
        Me.lblCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCantidad.Location = New System.Drawing.Point(206, 53)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(70, 16)
        Me.lblCantidad.TabIndex = 2
        Me.lblCantidad.Text = "Cantidad"
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripcion.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblDescripcion.Location = New System.Drawing.Point(29, 9)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(33, 25)
        Me.lblDescripcion.TabIndex = 7
        Me.lblDescripcion.Text = "   "
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio.Location = New System.Drawing.Point(316, 53)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(53, 16)
        Me.lblPrecio.TabIndex = 4
        Me.lblPrecio.Text = "Precio"
        Me.lblPrecio.Visible = False
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(24, 53)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(58, 16)
        Me.lblCodigo.TabIndex = 0
        Me.lblCodigo.Text = "Codigo"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GrayText
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 212)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(491, 46)
        Me.Panel2.TabIndex = 130
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources.close321
        Me.btnCerrar.Location = New System.Drawing.Point(429, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(62, 46)
        Me.btnCerrar.TabIndex = 14
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnU3
        '
        Me.btnU3.BackColor = System.Drawing.Color.Silver
        Me.btnU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnU3.Location = New System.Drawing.Point(334, 133)
        Me.btnU3.Name = "btnU3"
        Me.btnU3.Size = New System.Drawing.Size(149, 60)
        Me.btnU3.TabIndex = 8
        Me.btnU3.Text = "Precio3"
        Me.btnU3.UseVisualStyleBackColor = False
        Me.btnU3.Visible = False
        '
        'btnU2
        '
        Me.btnU2.BackColor = System.Drawing.Color.DarkGray
        Me.btnU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnU2.Location = New System.Drawing.Point(179, 133)
        Me.btnU2.Name = "btnU2"
        Me.btnU2.Size = New System.Drawing.Size(149, 60)
        Me.btnU2.TabIndex = 7
        Me.btnU2.Text = "Precio2"
        Me.btnU2.UseVisualStyleBackColor = False
        Me.btnU2.Visible = False
        '
        'btnU1
        '
        Me.btnU1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnU1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnU1.Location = New System.Drawing.Point(24, 133)
        Me.btnU1.Name = "btnU1"
        Me.btnU1.Size = New System.Drawing.Size(149, 60)
        Me.btnU1.TabIndex = 6
        Me.btnU1.Text = "Publico"
        Me.btnU1.UseVisualStyleBackColor = False
        Me.btnU1.Visible = False
        '
        'txtCantidad
        '
        Me.txtCantidad.Bloqueado = False
        Me.txtCantidad.ButtonVisible = False
        Me.txtCantidad.Fecha = New Date(CType(0, Long))
        Me.txtCantidad.Hora = Nothing
        Me.txtCantidad.Location = New System.Drawing.Point(206, 70)
        Me.txtCantidad.MaxCaracteres = 0
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Oracion = False
        Me.txtCantidad.Password = False
        Me.txtCantidad.PoderEscribir = True
        Me.txtCantidad.Size = New System.Drawing.Size(86, 30)
        Me.txtCantidad.SoloNumeros = True
        Me.txtCantidad.TabIndex = 3
        Me.txtCantidad.Texto = "1"
        Me.txtCantidad.TipoCaja = BigText.UserControl1.TipoDato.Entero
        Me.txtCantidad.Valor = 0
        '
        'txtPrecio
        '
        Me.txtPrecio.Bloqueado = False
        Me.txtPrecio.ButtonVisible = False
        Me.txtPrecio.Fecha = New Date(CType(0, Long))
        Me.txtPrecio.Hora = Nothing
        Me.txtPrecio.Location = New System.Drawing.Point(316, 70)
        Me.txtPrecio.MaxCaracteres = 0
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Oracion = False
        Me.txtPrecio.Password = False
        Me.txtPrecio.PoderEscribir = True
        Me.txtPrecio.Size = New System.Drawing.Size(86, 30)
        Me.txtPrecio.SoloNumeros = False
        Me.txtPrecio.TabIndex = 5
        Me.txtPrecio.Texto = Nothing
        Me.txtPrecio.TipoCaja = BigText.UserControl1.TipoDato.Entero
        Me.txtPrecio.Valor = 0
        Me.txtPrecio.Visible = False
        '
        'txtCodigo
        '
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = True
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(24, 70)
        Me.txtCodigo.MaxCaracteres = 0
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Size = New System.Drawing.Size(160, 30)
        Me.txtCodigo.SoloNumeros = False
        Me.txtCodigo.TabIndex = 1
        Me.txtCodigo.Texto = Nothing
        Me.txtCodigo.TipoCaja = BigText.UserControl1.TipoDato.Serial
        Me.txtCodigo.Valor = 0
        '
        'frmPartida2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(491, 258)
        Me.Controls.Add(Me.btnU3)
        Me.Controls.Add(Me.btnU2)
        Me.Controls.Add(Me.btnU1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.txtCantidad)
        Me.Controls.Add(Me.lblCantidad)
        Me.Controls.Add(Me.txtPrecio)
        Me.Controls.Add(Me.lblDescripcion)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.lblPrecio)
        Me.Controls.Add(Me.lblCodigo)
        Me.Name = "frmPartida2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Añadir partida"
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCantidad As BigText.UserControl1
    Friend WithEvents lblCantidad As System.Windows.Forms.Label
    Friend WithEvents txtPrecio As BigText.UserControl1
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As BigText.UserControl1
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnU3 As System.Windows.Forms.Button
    Friend WithEvents btnU2 As System.Windows.Forms.Button
    Friend WithEvents btnU1 As System.Windows.Forms.Button
End Class
