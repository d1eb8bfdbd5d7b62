<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVerificador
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
        Me.components = New System.ComponentModel.Container()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.PanelConf = New System.Windows.Forms.Panel()
        Me.btnAplicar = New System.Windows.Forms.Button()
        Me.lstPrecios = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblPrecio8 = New System.Windows.Forms.Label()
        Me.lblPrecio7 = New System.Windows.Forms.Label()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.lblPrecio4 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblPrecio3 = New System.Windows.Forms.Label()
        Me.lblPrecio6 = New System.Windows.Forms.Label()
        Me.lblPrecio2 = New System.Windows.Forms.Label()
        Me.lblPrecio5 = New System.Windows.Forms.Label()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblPrecio1 = New System.Windows.Forms.Label()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnConf = New System.Windows.Forms.Button()
        Me.Precio1 = New System.Windows.Forms.Label()
        Me.Precio2 = New System.Windows.Forms.Label()
        Me.Precio3 = New System.Windows.Forms.Label()
        Me.Precio4 = New System.Windows.Forms.Label()
        Me.Precio8 = New System.Windows.Forms.Label()
        Me.Precio7 = New System.Windows.Forms.Label()
        Me.Precio6 = New System.Windows.Forms.Label()
        Me.Precio5 = New System.Windows.Forms.Label()
        Me.lblExistencia = New System.Windows.Forms.Label()
        Me.lblExist = New System.Windows.Forms.Label()
        Me.lblF9 = New System.Windows.Forms.Label()
        Me.PanelConf.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(116, 12)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(120, 20)
        Me.txtCodigo.TabIndex = 83
        '
        'PanelConf
        '
        Me.PanelConf.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PanelConf.Controls.Add(Me.btnAplicar)
        Me.PanelConf.Controls.Add(Me.lstPrecios)
        Me.PanelConf.Controls.Add(Me.Label2)
        Me.PanelConf.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelConf.Location = New System.Drawing.Point(476, 0)
        Me.PanelConf.Name = "PanelConf"
        Me.PanelConf.Size = New System.Drawing.Size(158, 308)
        Me.PanelConf.TabIndex = 102
        Me.PanelConf.Visible = False
        '
        'btnAplicar
        '
        Me.btnAplicar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAplicar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAplicar.Location = New System.Drawing.Point(89, 247)
        Me.btnAplicar.Name = "btnAplicar"
        Me.btnAplicar.Size = New System.Drawing.Size(62, 24)
        Me.btnAplicar.TabIndex = 82
        Me.btnAplicar.Text = "&Aplicar"
        Me.btnAplicar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAplicar.UseVisualStyleBackColor = True
        '
        'lstPrecios
        '
        Me.lstPrecios.FormattingEnabled = True
        Me.lstPrecios.Location = New System.Drawing.Point(14, 55)
        Me.lstPrecios.Name = "lstPrecios"
        Me.lstPrecios.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstPrecios.Size = New System.Drawing.Size(129, 186)
        Me.lstPrecios.TabIndex = 81
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 80
        Me.Label2.Text = "Precios a Mostrar"
        '
        'lblPrecio8
        '
        Me.lblPrecio8.AutoSize = True
        Me.lblPrecio8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio8.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblPrecio8.Location = New System.Drawing.Point(287, 255)
        Me.lblPrecio8.Name = "lblPrecio8"
        Me.lblPrecio8.Size = New System.Drawing.Size(87, 24)
        Me.lblPrecio8.TabIndex = 88
        Me.lblPrecio8.Text = "Precio 8"
        '
        'lblPrecio7
        '
        Me.lblPrecio7.AutoSize = True
        Me.lblPrecio7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio7.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblPrecio7.Location = New System.Drawing.Point(287, 219)
        Me.lblPrecio7.Name = "lblPrecio7"
        Me.lblPrecio7.Size = New System.Drawing.Size(87, 24)
        Me.lblPrecio7.TabIndex = 92
        Me.lblPrecio7.Text = "Precio 7"
        '
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAyuda.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(0, 0)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(61, 24)
        Me.btnAyuda.TabIndex = 4
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'lblPrecio4
        '
        Me.lblPrecio4.AutoSize = True
        Me.lblPrecio4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblPrecio4.Location = New System.Drawing.Point(24, 249)
        Me.lblPrecio4.Name = "lblPrecio4"
        Me.lblPrecio4.Size = New System.Drawing.Size(87, 24)
        Me.lblPrecio4.TabIndex = 93
        Me.lblPrecio4.Text = "Precio 4"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 50
        '
        'lblPrecio3
        '
        Me.lblPrecio3.AutoSize = True
        Me.lblPrecio3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblPrecio3.Location = New System.Drawing.Point(24, 215)
        Me.lblPrecio3.Name = "lblPrecio3"
        Me.lblPrecio3.Size = New System.Drawing.Size(87, 24)
        Me.lblPrecio3.TabIndex = 87
        Me.lblPrecio3.Text = "Precio 3"
        '
        'lblPrecio6
        '
        Me.lblPrecio6.AutoSize = True
        Me.lblPrecio6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio6.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblPrecio6.Location = New System.Drawing.Point(287, 183)
        Me.lblPrecio6.Name = "lblPrecio6"
        Me.lblPrecio6.Size = New System.Drawing.Size(87, 24)
        Me.lblPrecio6.TabIndex = 86
        Me.lblPrecio6.Text = "Precio 6"
        '
        'lblPrecio2
        '
        Me.lblPrecio2.AutoSize = True
        Me.lblPrecio2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblPrecio2.Location = New System.Drawing.Point(24, 181)
        Me.lblPrecio2.Name = "lblPrecio2"
        Me.lblPrecio2.Size = New System.Drawing.Size(87, 24)
        Me.lblPrecio2.TabIndex = 91
        Me.lblPrecio2.Text = "Precio 2"
        '
        'lblPrecio5
        '
        Me.lblPrecio5.AutoSize = True
        Me.lblPrecio5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio5.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblPrecio5.Location = New System.Drawing.Point(287, 147)
        Me.lblPrecio5.Name = "lblPrecio5"
        Me.lblPrecio5.Size = New System.Drawing.Size(87, 24)
        Me.lblPrecio5.TabIndex = 90
        Me.lblPrecio5.Text = "Precio 5"
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(537, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblPrecio1
        '
        Me.lblPrecio1.AutoSize = True
        Me.lblPrecio1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblPrecio1.Location = New System.Drawing.Point(23, 147)
        Me.lblPrecio1.Name = "lblPrecio1"
        Me.lblPrecio1.Size = New System.Drawing.Size(87, 24)
        Me.lblPrecio1.TabIndex = 89
        Me.lblPrecio1.Text = "Precio 1"
        '
        'lblDescripcion
        '
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripcion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescripcion.Location = New System.Drawing.Point(12, 39)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(535, 99)
        Me.lblDescripcion.TabIndex = 85
        Me.lblDescripcion.Text = "Descripción"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 82
        Me.Label1.Text = "Código de Barras"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel4.Controls.Add(Me.btnConf)
        Me.Panel4.Controls.Add(Me.btnAyuda)
        Me.Panel4.Controls.Add(Me.btnCerrar)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 308)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(634, 24)
        Me.Panel4.TabIndex = 84
        '
        'btnConf
        '
        Me.btnConf.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnConf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConf.Location = New System.Drawing.Point(61, 0)
        Me.btnConf.Name = "btnConf"
        Me.btnConf.Size = New System.Drawing.Size(68, 24)
        Me.btnConf.TabIndex = 5
        Me.btnConf.Text = "C&onf"
        Me.btnConf.UseVisualStyleBackColor = True
        '
        'Precio1
        '
        Me.Precio1.AutoSize = True
        Me.Precio1.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Precio1.Location = New System.Drawing.Point(126, 143)
        Me.Precio1.Name = "Precio1"
        Me.Precio1.Size = New System.Drawing.Size(84, 37)
        Me.Precio1.TabIndex = 103
        Me.Precio1.Text = "0.00"
        '
        'Precio2
        '
        Me.Precio2.AutoSize = True
        Me.Precio2.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Precio2.Location = New System.Drawing.Point(126, 177)
        Me.Precio2.Name = "Precio2"
        Me.Precio2.Size = New System.Drawing.Size(84, 37)
        Me.Precio2.TabIndex = 104
        Me.Precio2.Text = "0.00"
        '
        'Precio3
        '
        Me.Precio3.AutoSize = True
        Me.Precio3.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Precio3.Location = New System.Drawing.Point(126, 211)
        Me.Precio3.Name = "Precio3"
        Me.Precio3.Size = New System.Drawing.Size(84, 37)
        Me.Precio3.TabIndex = 105
        Me.Precio3.Text = "0.00"
        '
        'Precio4
        '
        Me.Precio4.AutoSize = True
        Me.Precio4.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Precio4.Location = New System.Drawing.Point(126, 246)
        Me.Precio4.Name = "Precio4"
        Me.Precio4.Size = New System.Drawing.Size(84, 37)
        Me.Precio4.TabIndex = 106
        Me.Precio4.Text = "0.00"
        '
        'Precio8
        '
        Me.Precio8.AutoSize = True
        Me.Precio8.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Precio8.Location = New System.Drawing.Point(386, 246)
        Me.Precio8.Name = "Precio8"
        Me.Precio8.Size = New System.Drawing.Size(84, 37)
        Me.Precio8.TabIndex = 110
        Me.Precio8.Text = "0.00"
        '
        'Precio7
        '
        Me.Precio7.AutoSize = True
        Me.Precio7.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Precio7.Location = New System.Drawing.Point(386, 211)
        Me.Precio7.Name = "Precio7"
        Me.Precio7.Size = New System.Drawing.Size(84, 37)
        Me.Precio7.TabIndex = 109
        Me.Precio7.Text = "0.00"
        '
        'Precio6
        '
        Me.Precio6.AutoSize = True
        Me.Precio6.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Precio6.Location = New System.Drawing.Point(386, 177)
        Me.Precio6.Name = "Precio6"
        Me.Precio6.Size = New System.Drawing.Size(84, 37)
        Me.Precio6.TabIndex = 108
        Me.Precio6.Text = "0.00"
        '
        'Precio5
        '
        Me.Precio5.AutoSize = True
        Me.Precio5.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Precio5.Location = New System.Drawing.Point(386, 143)
        Me.Precio5.Name = "Precio5"
        Me.Precio5.Size = New System.Drawing.Size(84, 37)
        Me.Precio5.TabIndex = 107
        Me.Precio5.Text = "0.00"
        '
        'lblExistencia
        '
        Me.lblExistencia.AutoSize = True
        Me.lblExistencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExistencia.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblExistencia.Location = New System.Drawing.Point(424, 12)
        Me.lblExistencia.Name = "lblExistencia"
        Me.lblExistencia.Size = New System.Drawing.Size(21, 24)
        Me.lblExistencia.TabIndex = 111
        Me.lblExistencia.Text = "0"
        '
        'lblExist
        '
        Me.lblExist.AutoSize = True
        Me.lblExist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExist.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblExist.Location = New System.Drawing.Point(360, 17)
        Me.lblExist.Name = "lblExist"
        Me.lblExist.Size = New System.Drawing.Size(65, 13)
        Me.lblExist.TabIndex = 112
        Me.lblExist.Text = "Existencia"
        '
        'lblF9
        '
        Me.lblF9.AutoSize = True
        Me.lblF9.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblF9.Location = New System.Drawing.Point(258, 16)
        Me.lblF9.Name = "lblF9"
        Me.lblF9.Size = New System.Drawing.Size(85, 13)
        Me.lblF9.TabIndex = 113
        Me.lblF9.Text = "F9 Bajar a venta"
        Me.lblF9.Visible = False
        '
        'frmVerificador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(634, 332)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblF9)
        Me.Controls.Add(Me.lblExist)
        Me.Controls.Add(Me.lblExistencia)
        Me.Controls.Add(Me.Precio8)
        Me.Controls.Add(Me.Precio7)
        Me.Controls.Add(Me.Precio6)
        Me.Controls.Add(Me.Precio5)
        Me.Controls.Add(Me.Precio4)
        Me.Controls.Add(Me.Precio3)
        Me.Controls.Add(Me.Precio2)
        Me.Controls.Add(Me.Precio1)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.PanelConf)
        Me.Controls.Add(Me.lblPrecio8)
        Me.Controls.Add(Me.lblPrecio7)
        Me.Controls.Add(Me.lblPrecio4)
        Me.Controls.Add(Me.lblPrecio3)
        Me.Controls.Add(Me.lblPrecio6)
        Me.Controls.Add(Me.lblPrecio2)
        Me.Controls.Add(Me.lblPrecio5)
        Me.Controls.Add(Me.lblPrecio1)
        Me.Controls.Add(Me.lblDescripcion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "frmVerificador"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verificador de Precios"
        Me.PanelConf.ResumeLayout(False)
        Me.PanelConf.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents PanelConf As System.Windows.Forms.Panel
    Friend WithEvents btnAplicar As System.Windows.Forms.Button
    Friend WithEvents lstPrecios As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblPrecio8 As System.Windows.Forms.Label
    Friend WithEvents lblPrecio7 As System.Windows.Forms.Label
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents lblPrecio4 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblPrecio3 As System.Windows.Forms.Label
    Friend WithEvents lblPrecio6 As System.Windows.Forms.Label
    Friend WithEvents lblPrecio2 As System.Windows.Forms.Label
    Friend WithEvents lblPrecio5 As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblPrecio1 As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnConf As System.Windows.Forms.Button
    Friend WithEvents Precio1 As System.Windows.Forms.Label
    Friend WithEvents Precio2 As System.Windows.Forms.Label
    Friend WithEvents Precio3 As System.Windows.Forms.Label
    Friend WithEvents Precio4 As System.Windows.Forms.Label
    Friend WithEvents Precio8 As System.Windows.Forms.Label
    Friend WithEvents Precio7 As System.Windows.Forms.Label
    Friend WithEvents Precio6 As System.Windows.Forms.Label
    Friend WithEvents Precio5 As System.Windows.Forms.Label
    Friend WithEvents lblExistencia As System.Windows.Forms.Label
    Friend WithEvents lblExist As System.Windows.Forms.Label
    Friend WithEvents lblF9 As System.Windows.Forms.Label
End Class
