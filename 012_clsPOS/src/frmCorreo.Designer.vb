<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCorreo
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
        Me.radHotmail = New System.Windows.Forms.RadioButton()
        Me.radGamil = New System.Windows.Forms.RadioButton()
        Me.groupGmail = New System.Windows.Forms.GroupBox()
        Me.txtContraseña = New ClassLibrary1.UserControl1()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.lblCuenta = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtRemitente = New ClassLibrary1.UserControl1()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEnviarA = New ClassLibrary1.UserControl1()
        Me.chkCorreos = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.groupGmail.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'radHotmail
        '
        Me.radHotmail.AutoSize = True
        Me.radHotmail.Checked = True
        Me.radHotmail.Location = New System.Drawing.Point(26, 49)
        Me.radHotmail.Name = "radHotmail"
        Me.radHotmail.Size = New System.Drawing.Size(110, 17)
        Me.radHotmail.TabIndex = 1
        Me.radHotmail.TabStop = True
        Me.radHotmail.Text = "Cuenta de hotmail"
        Me.radHotmail.UseVisualStyleBackColor = True
        '
        'radGamil
        '
        Me.radGamil.AutoSize = True
        Me.radGamil.Location = New System.Drawing.Point(153, 49)
        Me.radGamil.Name = "radGamil"
        Me.radGamil.Size = New System.Drawing.Size(101, 17)
        Me.radGamil.TabIndex = 2
        Me.radGamil.Text = "Cuenta de gmail"
        Me.radGamil.UseVisualStyleBackColor = True
        '
        'groupGmail
        '
        Me.groupGmail.Controls.Add(Me.txtContraseña)
        Me.groupGmail.Controls.Add(Me.txtUsuario)
        Me.groupGmail.Controls.Add(Me.lblCuenta)
        Me.groupGmail.Controls.Add(Me.Label29)
        Me.groupGmail.Controls.Add(Me.txtRemitente)
        Me.groupGmail.Controls.Add(Me.Label28)
        Me.groupGmail.Controls.Add(Me.Label27)
        Me.groupGmail.Location = New System.Drawing.Point(26, 81)
        Me.groupGmail.Name = "groupGmail"
        Me.groupGmail.Size = New System.Drawing.Size(301, 99)
        Me.groupGmail.TabIndex = 3
        Me.groupGmail.TabStop = False
        Me.groupGmail.Text = "Datos de la cuenta de envío"
        '
        'txtContraseña
        '
        Me.txtContraseña.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtContraseña.BackColor = System.Drawing.SystemColors.Control
        Me.txtContraseña.Bloqueado = False
        Me.txtContraseña.ButtonVisible = False
        Me.txtContraseña.Fecha = New Date(CType(0, Long))
        Me.txtContraseña.Hora = Nothing
        Me.txtContraseña.Location = New System.Drawing.Point(76, 69)
        Me.txtContraseña.MaxCaracteres = 80
        Me.txtContraseña.Name = "txtContraseña"
        Me.txtContraseña.Oracion = True
        Me.txtContraseña.Password = True
        Me.txtContraseña.PoderEscribir = True
        Me.txtContraseña.Size = New System.Drawing.Size(174, 20)
        Me.txtContraseña.TabIndex = 98
        Me.txtContraseña.Texto = ""
        Me.txtContraseña.TipoCaja = ClassLibrary1.UserControl1.TipoDato.oString
        Me.txtContraseña.Valor = 0.0R
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(76, 45)
        Me.txtUsuario.MaxCaracteres = 80
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = True
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Size = New System.Drawing.Size(75, 20)
        Me.txtUsuario.TabIndex = 97
        Me.txtUsuario.Texto = ""
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.oString
        Me.txtUsuario.Valor = 0.0R
        '
        'lblCuenta
        '
        Me.lblCuenta.AutoSize = True
        Me.lblCuenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCuenta.Location = New System.Drawing.Point(152, 50)
        Me.lblCuenta.Name = "lblCuenta"
        Me.lblCuenta.Size = New System.Drawing.Size(86, 13)
        Me.lblCuenta.TabIndex = 96
        Me.lblCuenta.Text = "@hotmail.com"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(19, 25)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(55, 13)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "Remitente"
        '
        'txtRemitente
        '
        Me.txtRemitente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRemitente.BackColor = System.Drawing.SystemColors.Control
        Me.txtRemitente.Bloqueado = False
        Me.txtRemitente.ButtonVisible = False
        Me.txtRemitente.Fecha = New Date(CType(0, Long))
        Me.txtRemitente.Hora = Nothing
        Me.txtRemitente.Location = New System.Drawing.Point(76, 22)
        Me.txtRemitente.MaxCaracteres = 80
        Me.txtRemitente.Name = "txtRemitente"
        Me.txtRemitente.Oracion = True
        Me.txtRemitente.Password = False
        Me.txtRemitente.PoderEscribir = True
        Me.txtRemitente.Size = New System.Drawing.Size(174, 20)
        Me.txtRemitente.TabIndex = 5
        Me.txtRemitente.Texto = ""
        Me.txtRemitente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.oString
        Me.txtRemitente.Valor = 0.0R
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(13, 72)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(61, 13)
        Me.Label28.TabIndex = 8
        Me.Label28.Text = "Contraseña"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(33, 49)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(43, 13)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = "Usuario"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(45, 210)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Enviar a"
        '
        'txtEnviarA
        '
        Me.txtEnviarA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEnviarA.BackColor = System.Drawing.SystemColors.Control
        Me.txtEnviarA.Bloqueado = False
        Me.txtEnviarA.ButtonVisible = False
        Me.txtEnviarA.Fecha = New Date(CType(0, Long))
        Me.txtEnviarA.Hora = Nothing
        Me.txtEnviarA.Location = New System.Drawing.Point(102, 207)
        Me.txtEnviarA.MaxCaracteres = 80
        Me.txtEnviarA.Name = "txtEnviarA"
        Me.txtEnviarA.Oracion = True
        Me.txtEnviarA.Password = False
        Me.txtEnviarA.PoderEscribir = True
        Me.txtEnviarA.Size = New System.Drawing.Size(174, 20)
        Me.txtEnviarA.TabIndex = 11
        Me.txtEnviarA.Texto = ""
        Me.txtEnviarA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.oString
        Me.txtEnviarA.Valor = 0.0R
        '
        'chkCorreos
        '
        Me.chkCorreos.AutoSize = True
        Me.chkCorreos.Location = New System.Drawing.Point(27, 19)
        Me.chkCorreos.Name = "chkCorreos"
        Me.chkCorreos.Size = New System.Drawing.Size(136, 17)
        Me.chkCorreos.TabIndex = 0
        Me.chkCorreos.Text = "Enviar correo de cortes"
        Me.chkCorreos.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel4.Controls.Add(Me.btnAceptar)
        Me.Panel4.Controls.Add(Me.btnCerrar)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 256)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(350, 24)
        Me.Panel4.TabIndex = 95
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(156, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 12
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(253, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 13
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmCorreo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 280)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.chkCorreos)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtEnviarA)
        Me.Controls.Add(Me.groupGmail)
        Me.Controls.Add(Me.radGamil)
        Me.Controls.Add(Me.radHotmail)
        Me.Name = "frmCorreo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración de correo del corte"
        Me.groupGmail.ResumeLayout(False)
        Me.groupGmail.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
	Friend WithEvents radHotmail As System.Windows.Forms.RadioButton
	Friend WithEvents radGamil As System.Windows.Forms.RadioButton
	Friend WithEvents groupGmail As System.Windows.Forms.GroupBox
	Friend WithEvents lblCuenta As System.Windows.Forms.Label
	Friend WithEvents Label29 As System.Windows.Forms.Label
	Friend WithEvents txtRemitente As ClassLibrary1.UserControl1
	Friend WithEvents Label28 As System.Windows.Forms.Label
	Friend WithEvents Label27 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtEnviarA As ClassLibrary1.UserControl1
	Friend WithEvents chkCorreos As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtContraseña As ClassLibrary1.UserControl1
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1

End Class
