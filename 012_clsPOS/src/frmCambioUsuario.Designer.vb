<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCambioUsuario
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCambioUsuario))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.txtPassword = New ClassLibrary1.UserControl1()
        Me.picAvatar = New System.Windows.Forms.PictureBox()
        Me.imgAvatar = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.picAvatar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(97, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Password"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(107, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Usuario"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 123)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(284, 24)
        Me.Panel1.TabIndex = 143
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(90, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 4
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(187, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 5
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.Azul = False
        Me.txtUsuario.BackColor = System.Drawing.Color.DarkGray
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Fecha = New Date(0L)
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(158, 39)
        Me.txtUsuario.MaxCaracteres = 0
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(114, 20)
        Me.txtUsuario.TabIndex = 1
        Me.txtUsuario.Texto = ""
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato._String
        Me.txtUsuario.Valor = 0.0R
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPassword.Azul = False
        Me.txtPassword.BackColor = System.Drawing.Color.DarkGray
        Me.txtPassword.Bloqueado = False
        Me.txtPassword.ButtonVisible = False
        Me.txtPassword.Fecha = New Date(0L)
        Me.txtPassword.Hora = Nothing
        Me.txtPassword.Location = New System.Drawing.Point(158, 69)
        Me.txtPassword.MaxCaracteres = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Oracion = False
        Me.txtPassword.Password = True
        Me.txtPassword.PoderEscribir = True
        Me.txtPassword.Rojo = False
        Me.txtPassword.Size = New System.Drawing.Size(114, 20)
        Me.txtPassword.TabIndex = 3
        Me.txtPassword.Texto = ""
        Me.txtPassword.TipoCaja = ClassLibrary1.UserControl1.TipoDato._String
        Me.txtPassword.Valor = 0.0R
        '
        'picAvatar
        '
        Me.picAvatar.Location = New System.Drawing.Point(12, 25)
        Me.picAvatar.Name = "picAvatar"
        Me.picAvatar.Size = New System.Drawing.Size(64, 64)
        Me.picAvatar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAvatar.TabIndex = 144
        Me.picAvatar.TabStop = False
        '
        'imgAvatar
        '
        Me.imgAvatar.ImageStream = CType(resources.GetObject("imgAvatar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgAvatar.TransparentColor = System.Drawing.Color.Transparent
        Me.imgAvatar.Images.SetKeyName(0, "user_male (1).png")
        Me.imgAvatar.Images.SetKeyName(1, "user.png")
        Me.imgAvatar.Images.SetKeyName(2, "xp_ppl01 (1).png")
        Me.imgAvatar.Images.SetKeyName(3, "xp_ppl02.png")
        Me.imgAvatar.Images.SetKeyName(4, "xp_ppl05 (1).png")
        Me.imgAvatar.Images.SetKeyName(5, "xp_ppl09.png")
        Me.imgAvatar.Images.SetKeyName(6, "xp_ppl07 (1).png")
        Me.imgAvatar.Images.SetKeyName(7, "xp_ppl14 (2).png")
        Me.imgAvatar.Images.SetKeyName(8, "boy.png")
        Me.imgAvatar.Images.SetKeyName(9, "cat.png")
        Me.imgAvatar.Images.SetKeyName(10, "dog.png")
        Me.imgAvatar.Images.SetKeyName(11, "girl (5).png")
        Me.imgAvatar.Images.SetKeyName(12, "adore.png")
        Me.imgAvatar.Images.SetKeyName(13, "alien (1).png")
        Me.imgAvatar.Images.SetKeyName(14, "beauty.png")
        Me.imgAvatar.Images.SetKeyName(15, "chucky.png")
        Me.imgAvatar.Images.SetKeyName(16, "grimace (1).png")
        Me.imgAvatar.Images.SetKeyName(17, "hell_boy (1).png")
        Me.imgAvatar.Images.SetKeyName(18, "mike.png")
        Me.imgAvatar.Images.SetKeyName(19, "pumpkin (1).png")
        Me.imgAvatar.Images.SetKeyName(20, "red_heart (1).png")
        Me.imgAvatar.Images.SetKeyName(21, "scream (1).png")
        Me.imgAvatar.Images.SetKeyName(22, "spiderman (1).png")
        Me.imgAvatar.Images.SetKeyName(23, "dribble (1).png")
        Me.imgAvatar.Images.SetKeyName(24, "frankenstein.png")
        Me.imgAvatar.Images.SetKeyName(25, "user_female (3).png")
        Me.imgAvatar.Images.SetKeyName(26, "Avengers-Captain-America-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(27, "Avengers-Hulk-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(28, "Avengers-Iron-Man-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(29, "Beer-Beaten-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(30, "Cat-Dizzy-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(31, "Devil-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(32, "Fish-Movie-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(33, "Flower-Nerd-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(34, "Heart-Shy-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(35, "Mexican-Boss-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(36, "Skull-1-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(37, "SoccerBall-Wink-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(38, "Superman-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(39, "white-woman-icon64 - copia.png")
        Me.imgAvatar.Images.SetKeyName(40, "coneje-09062015png (1).ico")
        Me.imgAvatar.Images.SetKeyName(41, "CORONA.png")
        '
        'frmCambioUsuario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 147)
        Me.ControlBox = False
        Me.Controls.Add(Me.picAvatar)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmCambioUsuario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cambio rápido de usuario"
        Me.Panel1.ResumeLayout(False)
        CType(Me.picAvatar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents txtPassword As ClassLibrary1.UserControl1
    Friend WithEvents picAvatar As System.Windows.Forms.PictureBox
    Friend WithEvents imgAvatar As System.Windows.Forms.ImageList
End Class
