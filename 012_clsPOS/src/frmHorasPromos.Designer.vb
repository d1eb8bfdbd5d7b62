<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHorasPromos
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
        Me.lblHoraIni = New System.Windows.Forms.Label()
        Me.lblHoraFin = New System.Windows.Forms.Label()
        Me.txtInicial = New System.Windows.Forms.TextBox()
        Me.btnUpIni = New System.Windows.Forms.Button()
        Me.btnDownIni = New System.Windows.Forms.Button()
        Me.btnDownFin = New System.Windows.Forms.Button()
        Me.btnUpFin = New System.Windows.Forms.Button()
        Me.txtFinal = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.chkActivar = New System.Windows.Forms.CheckBox()
        Me.chkIncremento = New System.Windows.Forms.CheckBox()
        Me.btnDownFinInc = New System.Windows.Forms.Button()
        Me.btnUpFinInc = New System.Windows.Forms.Button()
        Me.txtFinalInc = New System.Windows.Forms.TextBox()
        Me.btnDownIniInc = New System.Windows.Forms.Button()
        Me.btnUpIniInc = New System.Windows.Forms.Button()
        Me.txtInicialInc = New System.Windows.Forms.TextBox()
        Me.lblHoraFinInc = New System.Windows.Forms.Label()
        Me.lblHoraIniInc = New System.Windows.Forms.Label()
        Me.txtPorc = New System.Windows.Forms.TextBox()
        Me.lblPorc = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHoraIni
        '
        Me.lblHoraIni.AutoSize = True
        Me.lblHoraIni.Enabled = False
        Me.lblHoraIni.Location = New System.Drawing.Point(16, 42)
        Me.lblHoraIni.Name = "lblHoraIni"
        Me.lblHoraIni.Size = New System.Drawing.Size(61, 13)
        Me.lblHoraIni.TabIndex = 0
        Me.lblHoraIni.Text = "Hora Inicio:"
        '
        'lblHoraFin
        '
        Me.lblHoraFin.AutoSize = True
        Me.lblHoraFin.Enabled = False
        Me.lblHoraFin.Location = New System.Drawing.Point(27, 90)
        Me.lblHoraFin.Name = "lblHoraFin"
        Me.lblHoraFin.Size = New System.Drawing.Size(50, 13)
        Me.lblHoraFin.TabIndex = 0
        Me.lblHoraFin.Text = "Hora Fin:"
        '
        'txtInicial
        '
        Me.txtInicial.Enabled = False
        Me.txtInicial.Location = New System.Drawing.Point(84, 40)
        Me.txtInicial.Name = "txtInicial"
        Me.txtInicial.Size = New System.Drawing.Size(49, 20)
        Me.txtInicial.TabIndex = 1
        '
        'btnUpIni
        '
        Me.btnUpIni.Enabled = False
        Me.btnUpIni.Location = New System.Drawing.Point(136, 36)
        Me.btnUpIni.Name = "btnUpIni"
        Me.btnUpIni.Size = New System.Drawing.Size(16, 13)
        Me.btnUpIni.TabIndex = 2
        Me.btnUpIni.Text = "+"
        Me.btnUpIni.UseVisualStyleBackColor = True
        '
        'btnDownIni
        '
        Me.btnDownIni.Enabled = False
        Me.btnDownIni.Location = New System.Drawing.Point(136, 49)
        Me.btnDownIni.Name = "btnDownIni"
        Me.btnDownIni.Size = New System.Drawing.Size(16, 13)
        Me.btnDownIni.TabIndex = 3
        Me.btnDownIni.Text = "-"
        Me.btnDownIni.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnDownIni.UseVisualStyleBackColor = True
        '
        'btnDownFin
        '
        Me.btnDownFin.Enabled = False
        Me.btnDownFin.Location = New System.Drawing.Point(136, 97)
        Me.btnDownFin.Name = "btnDownFin"
        Me.btnDownFin.Size = New System.Drawing.Size(16, 13)
        Me.btnDownFin.TabIndex = 6
        Me.btnDownFin.Text = "-"
        Me.btnDownFin.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnDownFin.UseVisualStyleBackColor = True
        '
        'btnUpFin
        '
        Me.btnUpFin.Enabled = False
        Me.btnUpFin.Location = New System.Drawing.Point(136, 84)
        Me.btnUpFin.Name = "btnUpFin"
        Me.btnUpFin.Size = New System.Drawing.Size(16, 13)
        Me.btnUpFin.TabIndex = 5
        Me.btnUpFin.Text = "+"
        Me.btnUpFin.UseVisualStyleBackColor = True
        '
        'txtFinal
        '
        Me.txtFinal.Enabled = False
        Me.txtFinal.Location = New System.Drawing.Point(84, 88)
        Me.txtFinal.Name = "txtFinal"
        Me.txtFinal.Size = New System.Drawing.Size(49, 20)
        Me.txtFinal.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 124)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(630, 24)
        Me.Panel1.TabIndex = 70
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(484, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(73, 24)
        Me.btnAceptar.TabIndex = 68
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(557, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(73, 24)
        Me.btnCerrar.TabIndex = 70
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'chkActivar
        '
        Me.chkActivar.AutoSize = True
        Me.chkActivar.Location = New System.Drawing.Point(19, 12)
        Me.chkActivar.Name = "chkActivar"
        Me.chkActivar.Size = New System.Drawing.Size(272, 17)
        Me.chkActivar.TabIndex = 71
        Me.chkActivar.Text = "Las promociones solo activan en el siguiente horario"
        Me.chkActivar.UseVisualStyleBackColor = True
        '
        'chkIncremento
        '
        Me.chkIncremento.AutoSize = True
        Me.chkIncremento.Location = New System.Drawing.Point(391, 11)
        Me.chkIncremento.Name = "chkIncremento"
        Me.chkIncremento.Size = New System.Drawing.Size(131, 17)
        Me.chkIncremento.TabIndex = 80
        Me.chkIncremento.Text = "Incremento de precios"
        Me.chkIncremento.UseVisualStyleBackColor = True
        '
        'btnDownFinInc
        '
        Me.btnDownFinInc.Enabled = False
        Me.btnDownFinInc.Location = New System.Drawing.Point(508, 96)
        Me.btnDownFinInc.Name = "btnDownFinInc"
        Me.btnDownFinInc.Size = New System.Drawing.Size(16, 13)
        Me.btnDownFinInc.TabIndex = 79
        Me.btnDownFinInc.Text = "-"
        Me.btnDownFinInc.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnDownFinInc.UseVisualStyleBackColor = True
        '
        'btnUpFinInc
        '
        Me.btnUpFinInc.Enabled = False
        Me.btnUpFinInc.Location = New System.Drawing.Point(508, 83)
        Me.btnUpFinInc.Name = "btnUpFinInc"
        Me.btnUpFinInc.Size = New System.Drawing.Size(16, 13)
        Me.btnUpFinInc.TabIndex = 78
        Me.btnUpFinInc.Text = "+"
        Me.btnUpFinInc.UseVisualStyleBackColor = True
        '
        'txtFinalInc
        '
        Me.txtFinalInc.Enabled = False
        Me.txtFinalInc.Location = New System.Drawing.Point(456, 87)
        Me.txtFinalInc.Name = "txtFinalInc"
        Me.txtFinalInc.Size = New System.Drawing.Size(49, 20)
        Me.txtFinalInc.TabIndex = 77
        '
        'btnDownIniInc
        '
        Me.btnDownIniInc.Enabled = False
        Me.btnDownIniInc.Location = New System.Drawing.Point(508, 48)
        Me.btnDownIniInc.Name = "btnDownIniInc"
        Me.btnDownIniInc.Size = New System.Drawing.Size(16, 13)
        Me.btnDownIniInc.TabIndex = 76
        Me.btnDownIniInc.Text = "-"
        Me.btnDownIniInc.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnDownIniInc.UseVisualStyleBackColor = True
        '
        'btnUpIniInc
        '
        Me.btnUpIniInc.Enabled = False
        Me.btnUpIniInc.Location = New System.Drawing.Point(508, 35)
        Me.btnUpIniInc.Name = "btnUpIniInc"
        Me.btnUpIniInc.Size = New System.Drawing.Size(16, 13)
        Me.btnUpIniInc.TabIndex = 75
        Me.btnUpIniInc.Text = "+"
        Me.btnUpIniInc.UseVisualStyleBackColor = True
        '
        'txtInicialInc
        '
        Me.txtInicialInc.Enabled = False
        Me.txtInicialInc.Location = New System.Drawing.Point(456, 39)
        Me.txtInicialInc.Name = "txtInicialInc"
        Me.txtInicialInc.Size = New System.Drawing.Size(49, 20)
        Me.txtInicialInc.TabIndex = 74
        '
        'lblHoraFinInc
        '
        Me.lblHoraFinInc.AutoSize = True
        Me.lblHoraFinInc.Enabled = False
        Me.lblHoraFinInc.Location = New System.Drawing.Point(399, 89)
        Me.lblHoraFinInc.Name = "lblHoraFinInc"
        Me.lblHoraFinInc.Size = New System.Drawing.Size(50, 13)
        Me.lblHoraFinInc.TabIndex = 72
        Me.lblHoraFinInc.Text = "Hora Fin:"
        '
        'lblHoraIniInc
        '
        Me.lblHoraIniInc.AutoSize = True
        Me.lblHoraIniInc.Enabled = False
        Me.lblHoraIniInc.Location = New System.Drawing.Point(388, 41)
        Me.lblHoraIniInc.Name = "lblHoraIniInc"
        Me.lblHoraIniInc.Size = New System.Drawing.Size(61, 13)
        Me.lblHoraIniInc.TabIndex = 73
        Me.lblHoraIniInc.Text = "Hora Inicio:"
        '
        'txtPorc
        '
        Me.txtPorc.Enabled = False
        Me.txtPorc.Location = New System.Drawing.Point(573, 59)
        Me.txtPorc.MaxLength = 3
        Me.txtPorc.Name = "txtPorc"
        Me.txtPorc.Size = New System.Drawing.Size(32, 20)
        Me.txtPorc.TabIndex = 82
        Me.txtPorc.Text = "20"
        '
        'lblPorc
        '
        Me.lblPorc.AutoSize = True
        Me.lblPorc.Enabled = False
        Me.lblPorc.Location = New System.Drawing.Point(540, 62)
        Me.lblPorc.Name = "lblPorc"
        Me.lblPorc.Size = New System.Drawing.Size(30, 13)
        Me.lblPorc.TabIndex = 81
        Me.lblPorc.Text = "%Inc"
        '
        'frmHorasPromos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(630, 148)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtPorc)
        Me.Controls.Add(Me.lblPorc)
        Me.Controls.Add(Me.chkIncremento)
        Me.Controls.Add(Me.btnDownFinInc)
        Me.Controls.Add(Me.btnUpFinInc)
        Me.Controls.Add(Me.txtFinalInc)
        Me.Controls.Add(Me.btnDownIniInc)
        Me.Controls.Add(Me.btnUpIniInc)
        Me.Controls.Add(Me.txtInicialInc)
        Me.Controls.Add(Me.lblHoraFinInc)
        Me.Controls.Add(Me.lblHoraIniInc)
        Me.Controls.Add(Me.chkActivar)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnDownFin)
        Me.Controls.Add(Me.btnUpFin)
        Me.Controls.Add(Me.txtFinal)
        Me.Controls.Add(Me.btnDownIni)
        Me.Controls.Add(Me.btnUpIni)
        Me.Controls.Add(Me.txtInicial)
        Me.Controls.Add(Me.lblHoraFin)
        Me.Controls.Add(Me.lblHoraIni)
        Me.Name = "frmHorasPromos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Horas de promoción"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHoraIni As System.Windows.Forms.Label
    Friend WithEvents lblHoraFin As System.Windows.Forms.Label
    Friend WithEvents txtInicial As System.Windows.Forms.TextBox
    Friend WithEvents btnUpIni As System.Windows.Forms.Button
    Friend WithEvents btnDownIni As System.Windows.Forms.Button
    Friend WithEvents btnDownFin As System.Windows.Forms.Button
    Friend WithEvents btnUpFin As System.Windows.Forms.Button
    Friend WithEvents txtFinal As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents chkActivar As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncremento As System.Windows.Forms.CheckBox
    Friend WithEvents btnDownFinInc As System.Windows.Forms.Button
    Friend WithEvents btnUpFinInc As System.Windows.Forms.Button
    Friend WithEvents txtFinalInc As System.Windows.Forms.TextBox
    Friend WithEvents btnDownIniInc As System.Windows.Forms.Button
    Friend WithEvents btnUpIniInc As System.Windows.Forms.Button
    Friend WithEvents txtInicialInc As System.Windows.Forms.TextBox
    Friend WithEvents lblHoraFinInc As System.Windows.Forms.Label
    Friend WithEvents lblHoraIniInc As System.Windows.Forms.Label
    Friend WithEvents txtPorc As System.Windows.Forms.TextBox
    Friend WithEvents lblPorc As System.Windows.Forms.Label
End Class
