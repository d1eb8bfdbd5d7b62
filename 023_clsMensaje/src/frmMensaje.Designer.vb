<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMensaje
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMensaje))
        Me.txtAux = New System.Windows.Forms.TextBox()
        Me.lblMensaje2 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.imgAvatar = New System.Windows.Forms.ImageList(Me.components)
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.tmrNo = New System.Windows.Forms.Timer(Me.components)
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnNo = New System.Windows.Forms.Button()
        Me.btnSi = New System.Windows.Forms.Button()
        Me.picAvatar = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.picAvatar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtAux
        '
        Me.txtAux.Location = New System.Drawing.Point(8, 241)
        Me.txtAux.Name = "txtAux"
        Me.txtAux.Size = New System.Drawing.Size(99, 20)
        Me.txtAux.TabIndex = 5
        '
        'lblMensaje2
        '
        Me.lblMensaje2.Location = New System.Drawing.Point(92, 77)
        Me.lblMensaje2.Name = "lblMensaje2"
        Me.lblMensaje2.Size = New System.Drawing.Size(485, 38)
        Me.lblMensaje2.TabIndex = 8
        Me.lblMensaje2.Text = "Mensaje del sistema"
        Me.lblMensaje2.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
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
        'lblMensaje
        '
        Me.lblMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.Location = New System.Drawing.Point(92, 25)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(485, 39)
        Me.lblMensaje.TabIndex = 7
        Me.lblMensaje.Text = "Mensaje del sistema"
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Image = My.Resources.Resources._1358293822_accept
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(500, 4)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(77, 24)
        Me.btnCerrar.TabIndex = 52
        Me.btnCerrar.Text = "Ok"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel1.Controls.Add(Me.btnNo)
        Me.Panel1.Controls.Add(Me.btnSi)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 144)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(589, 31)
        Me.Panel1.TabIndex = 4
        '
        'btnNo
        '
        Me.btnNo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnNo.Image = My.Resources.Resources._1358294016_close
        Me.btnNo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNo.Location = New System.Drawing.Point(500, 4)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(77, 24)
        Me.btnNo.TabIndex = 53
        Me.btnNo.Text = "&No"
        Me.btnNo.UseVisualStyleBackColor = True
        Me.btnNo.Visible = False
        '
        'btnSi
        '
        Me.btnSi.Image = My.Resources.Resources._1358293822_accept
        Me.btnSi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSi.Location = New System.Drawing.Point(423, 4)
        Me.btnSi.Name = "btnSi"
        Me.btnSi.Size = New System.Drawing.Size(77, 24)
        Me.btnSi.TabIndex = 54
        Me.btnSi.Text = "&Si"
        Me.btnSi.UseVisualStyleBackColor = True
        Me.btnSi.Visible = False
        '
        'picAvatar
        '
        Me.picAvatar.Location = New System.Drawing.Point(12, 37)
        Me.picAvatar.Name = "picAvatar"
        Me.picAvatar.Size = New System.Drawing.Size(64, 64)
        Me.picAvatar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAvatar.TabIndex = 6
        Me.picAvatar.TabStop = False
        '
        'frmMensaje
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(589, 175)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtAux)
        Me.Controls.Add(Me.lblMensaje2)
        Me.Controls.Add(Me.lblMensaje)
        Me.Controls.Add(Me.picAvatar)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmMensaje"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RenreRo"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        CType(Me.picAvatar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtAux As System.Windows.Forms.TextBox
    Friend WithEvents lblMensaje2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents imgAvatar As System.Windows.Forms.ImageList
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents picAvatar As System.Windows.Forms.PictureBox
    Friend WithEvents tmrNo As System.Windows.Forms.Timer
    Friend WithEvents btnSi As System.Windows.Forms.Button
    Friend WithEvents btnNo As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
