Partial Class frmMesas
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMesas))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.picBarraVacia = New System.Windows.Forms.PictureBox()
        Me.picBarraOcupada = New System.Windows.Forms.PictureBox()
        Me.btnAbreCajon = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.picOcupada = New System.Windows.Forms.PictureBox()
        Me.picVacia = New System.Windows.Forms.PictureBox()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.lbl12 = New System.Windows.Forms.Label()
        Me.lbl11 = New System.Windows.Forms.Label()
        Me.lbl10 = New System.Windows.Forms.Label()
        Me.lbl9 = New System.Windows.Forms.Label()
        Me.lbl8 = New System.Windows.Forms.Label()
        Me.lbl7 = New System.Windows.Forms.Label()
        Me.lbl18 = New System.Windows.Forms.Label()
        Me.lbl17 = New System.Windows.Forms.Label()
        Me.lbl16 = New System.Windows.Forms.Label()
        Me.lbl15 = New System.Windows.Forms.Label()
        Me.lbl14 = New System.Windows.Forms.Label()
        Me.lbl13 = New System.Windows.Forms.Label()
        Me.lbl24 = New System.Windows.Forms.Label()
        Me.lbl23 = New System.Windows.Forms.Label()
        Me.lbl22 = New System.Windows.Forms.Label()
        Me.lbl21 = New System.Windows.Forms.Label()
        Me.lbl20 = New System.Windows.Forms.Label()
        Me.lbl19 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.panelMesas = New System.Windows.Forms.Panel()
        Me.btnM1 = New System.Windows.Forms.Button()
        Me.btnM14 = New System.Windows.Forms.Button()
        Me.btnM2 = New System.Windows.Forms.Button()
        Me.btnM13 = New System.Windows.Forms.Button()
        Me.btnM15 = New System.Windows.Forms.Button()
        Me.btnM3 = New System.Windows.Forms.Button()
        Me.btnM12 = New System.Windows.Forms.Button()
        Me.btnM16 = New System.Windows.Forms.Button()
        Me.btnM24 = New System.Windows.Forms.Button()
        Me.btnM4 = New System.Windows.Forms.Button()
        Me.btnM11 = New System.Windows.Forms.Button()
        Me.btnM17 = New System.Windows.Forms.Button()
        Me.btnM23 = New System.Windows.Forms.Button()
        Me.btnM5 = New System.Windows.Forms.Button()
        Me.btnM10 = New System.Windows.Forms.Button()
        Me.btnM18 = New System.Windows.Forms.Button()
        Me.btnM22 = New System.Windows.Forms.Button()
        Me.btnM6 = New System.Windows.Forms.Button()
        Me.btnM9 = New System.Windows.Forms.Button()
        Me.btnM19 = New System.Windows.Forms.Button()
        Me.btnM21 = New System.Windows.Forms.Button()
        Me.btnM7 = New System.Windows.Forms.Button()
        Me.btnM8 = New System.Windows.Forms.Button()
        Me.btnM20 = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnBarra1 = New System.Windows.Forms.Button()
        Me.lblBarra24 = New System.Windows.Forms.Label()
        Me.btnBarra14 = New System.Windows.Forms.Button()
        Me.lblBarra12 = New System.Windows.Forms.Label()
        Me.btnBarra2 = New System.Windows.Forms.Button()
        Me.lblBarra11 = New System.Windows.Forms.Label()
        Me.btnBarra13 = New System.Windows.Forms.Button()
        Me.lblBarra23 = New System.Windows.Forms.Label()
        Me.btnBarra15 = New System.Windows.Forms.Button()
        Me.lblBarra13 = New System.Windows.Forms.Label()
        Me.btnBarra3 = New System.Windows.Forms.Button()
        Me.lblBarra10 = New System.Windows.Forms.Label()
        Me.lblBarra1 = New System.Windows.Forms.Label()
        Me.btnBarra12 = New System.Windows.Forms.Button()
        Me.lblBarra22 = New System.Windows.Forms.Label()
        Me.btnBarra16 = New System.Windows.Forms.Button()
        Me.btnBarra24 = New System.Windows.Forms.Button()
        Me.lblBarra14 = New System.Windows.Forms.Label()
        Me.btnBarra4 = New System.Windows.Forms.Button()
        Me.lblBarra9 = New System.Windows.Forms.Label()
        Me.lblBarra2 = New System.Windows.Forms.Label()
        Me.btnBarra11 = New System.Windows.Forms.Button()
        Me.lblBarra21 = New System.Windows.Forms.Label()
        Me.btnBarra17 = New System.Windows.Forms.Button()
        Me.btnBarra23 = New System.Windows.Forms.Button()
        Me.lblBarra15 = New System.Windows.Forms.Label()
        Me.btnBarra5 = New System.Windows.Forms.Button()
        Me.lblBarra8 = New System.Windows.Forms.Label()
        Me.lblBarra3 = New System.Windows.Forms.Label()
        Me.btnBarra10 = New System.Windows.Forms.Button()
        Me.lblBarra20 = New System.Windows.Forms.Label()
        Me.btnBarra18 = New System.Windows.Forms.Button()
        Me.btnBarra22 = New System.Windows.Forms.Button()
        Me.lblBarra16 = New System.Windows.Forms.Label()
        Me.btnBarra6 = New System.Windows.Forms.Button()
        Me.lblBarra7 = New System.Windows.Forms.Label()
        Me.lblBarra4 = New System.Windows.Forms.Label()
        Me.btnBarra9 = New System.Windows.Forms.Button()
        Me.lblBarra19 = New System.Windows.Forms.Label()
        Me.btnBarra19 = New System.Windows.Forms.Button()
        Me.btnBarra21 = New System.Windows.Forms.Button()
        Me.lblBarra17 = New System.Windows.Forms.Label()
        Me.btnBarra7 = New System.Windows.Forms.Button()
        Me.lblBarra6 = New System.Windows.Forms.Label()
        Me.lblBarra5 = New System.Windows.Forms.Label()
        Me.btnBarra8 = New System.Windows.Forms.Button()
        Me.lblBarra18 = New System.Windows.Forms.Label()
        Me.btnBarra20 = New System.Windows.Forms.Button()
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnRetiroSimple = New System.Windows.Forms.Button()
        Me.btnVenta = New System.Windows.Forms.Button()
        Me.btnConsulta = New System.Windows.Forms.Button()
        Me.btnCorteY = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.picTema = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBarraVacia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBarraOcupada, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOcupada, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVacia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.panelMesas.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.picTema, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'Panel1
        Me.Panel1.BackColor = System.Drawing.Color.DimGray
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.picBarraVacia)
        Me.Panel1.Controls.Add(Me.picBarraOcupada)
        Me.Panel1.Controls.Add(Me.btnAbreCajon)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Controls.Add(Me.picOcupada)
        Me.Panel1.Controls.Add(Me.picVacia)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 680)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(925, 45)
        Me.Panel1.TabIndex = 71
        'PictureBox2
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = My.Resources.Resources.solo_brirerix3
        Me.PictureBox2.Location = New System.Drawing.Point(324, 5)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(271, 39)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 192
        Me.PictureBox2.TabStop = False
        'picBarraVacia
        Me.picBarraVacia.Image = My.Resources.Resources.patient__1_
        Me.picBarraVacia.Location = New System.Drawing.Point(642, -16)
        Me.picBarraVacia.Name = "picBarraVacia"
        Me.picBarraVacia.Size = New System.Drawing.Size(64, 64)
        Me.picBarraVacia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBarraVacia.TabIndex = 189
        Me.picBarraVacia.TabStop = False
        Me.picBarraVacia.Visible = False
        'picBarraOcupada
        Me.picBarraOcupada.Image = My.Resources.Resources.guide
        Me.picBarraOcupada.Location = New System.Drawing.Point(712, -19)
        Me.picBarraOcupada.Name = "picBarraOcupada"
        Me.picBarraOcupada.Size = New System.Drawing.Size(64, 64)
        Me.picBarraOcupada.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBarraOcupada.TabIndex = 191
        Me.picBarraOcupada.TabStop = False
        Me.picBarraOcupada.Visible = False
        'btnAbreCajon
        Me.btnAbreCajon.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAbreCajon.Image = My.Resources.Resources.money__1_1
        Me.btnAbreCajon.Location = New System.Drawing.Point(0, 0)
        Me.btnAbreCajon.Name = "btnAbreCajon"
        Me.btnAbreCajon.Size = New System.Drawing.Size(145, 45)
        Me.btnAbreCajon.TabIndex = 52
        Me.btnAbreCajon.UseVisualStyleBackColor = True
        'btnCerrar
        Me.btnCerrar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.ForeColor = System.Drawing.Color.White
        Me.btnCerrar.Image = My.Resources.Resources.close__1_1
        Me.btnCerrar.Location = New System.Drawing.Point(803, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(122, 45)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.UseVisualStyleBackColor = False
        'picOcupada
        Me.picOcupada.Image = My.Resources.Resources.dining_table
        Me.picOcupada.Location = New System.Drawing.Point(235, -14)
        Me.picOcupada.Name = "picOcupada"
        Me.picOcupada.Size = New System.Drawing.Size(64, 64)
        Me.picOcupada.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picOcupada.TabIndex = 29
        Me.picOcupada.TabStop = False
        Me.picOcupada.Visible = False
        'picVacia
        Me.picVacia.Image = My.Resources.Resources.dining_table__1_
        Me.picVacia.Location = New System.Drawing.Point(165, -16)
        Me.picVacia.Name = "picVacia"
        Me.picVacia.Size = New System.Drawing.Size(64, 64)
        Me.picVacia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picVacia.TabIndex = 28
        Me.picVacia.TabStop = False
        Me.picVacia.Visible = False
        'lbl1
        Me.lbl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.Location = New System.Drawing.Point(12, 114)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(115, 43)
        Me.lbl1.TabIndex = 164
        Me.lbl1.Text = "..."
        Me.lbl1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl2
        Me.lbl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2.Location = New System.Drawing.Point(133, 114)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(115, 43)
        Me.lbl2.TabIndex = 165
        Me.lbl2.Text = "..."
        Me.lbl2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl3
        Me.lbl3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3.Location = New System.Drawing.Point(254, 114)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(115, 43)
        Me.lbl3.TabIndex = 166
        Me.lbl3.Text = "..."
        Me.lbl3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl4
        Me.lbl4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl4.Location = New System.Drawing.Point(375, 114)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(115, 43)
        Me.lbl4.TabIndex = 167
        Me.lbl4.Text = "..."
        Me.lbl4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl5
        Me.lbl5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl5.Location = New System.Drawing.Point(496, 114)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(115, 43)
        Me.lbl5.TabIndex = 168
        Me.lbl5.Text = "..."
        Me.lbl5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl6
        Me.lbl6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl6.Location = New System.Drawing.Point(617, 114)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(115, 43)
        Me.lbl6.TabIndex = 169
        Me.lbl6.Text = "..."
        Me.lbl6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl12
        Me.lbl12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl12.Location = New System.Drawing.Point(617, 261)
        Me.lbl12.Name = "lbl12"
        Me.lbl12.Size = New System.Drawing.Size(115, 43)
        Me.lbl12.TabIndex = 175
        Me.lbl12.Text = "..."
        Me.lbl12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl11
        Me.lbl11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl11.Location = New System.Drawing.Point(496, 261)
        Me.lbl11.Name = "lbl11"
        Me.lbl11.Size = New System.Drawing.Size(115, 43)
        Me.lbl11.TabIndex = 174
        Me.lbl11.Text = "..."
        Me.lbl11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl10
        Me.lbl10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl10.Location = New System.Drawing.Point(375, 261)
        Me.lbl10.Name = "lbl10"
        Me.lbl10.Size = New System.Drawing.Size(115, 43)
        Me.lbl10.TabIndex = 173
        Me.lbl10.Text = "..."
        Me.lbl10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl9
        Me.lbl9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl9.Location = New System.Drawing.Point(254, 261)
        Me.lbl9.Name = "lbl9"
        Me.lbl9.Size = New System.Drawing.Size(115, 43)
        Me.lbl9.TabIndex = 172
        Me.lbl9.Text = "..."
        Me.lbl9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl8
        Me.lbl8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl8.Location = New System.Drawing.Point(133, 261)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(115, 43)
        Me.lbl8.TabIndex = 171
        Me.lbl8.Text = "..."
        Me.lbl8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl7
        Me.lbl7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl7.Location = New System.Drawing.Point(12, 261)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(115, 43)
        Me.lbl7.TabIndex = 170
        Me.lbl7.Text = "..."
        Me.lbl7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl18
        Me.lbl18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl18.Location = New System.Drawing.Point(619, 408)
        Me.lbl18.Name = "lbl18"
        Me.lbl18.Size = New System.Drawing.Size(115, 43)
        Me.lbl18.TabIndex = 181
        Me.lbl18.Text = "..."
        Me.lbl18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl17
        Me.lbl17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl17.Location = New System.Drawing.Point(498, 408)
        Me.lbl17.Name = "lbl17"
        Me.lbl17.Size = New System.Drawing.Size(115, 43)
        Me.lbl17.TabIndex = 180
        Me.lbl17.Text = "..."
        Me.lbl17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl16
        Me.lbl16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl16.Location = New System.Drawing.Point(377, 408)
        Me.lbl16.Name = "lbl16"
        Me.lbl16.Size = New System.Drawing.Size(115, 43)
        Me.lbl16.TabIndex = 179
        Me.lbl16.Text = "..."
        Me.lbl16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl15
        Me.lbl15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl15.Location = New System.Drawing.Point(256, 408)
        Me.lbl15.Name = "lbl15"
        Me.lbl15.Size = New System.Drawing.Size(115, 43)
        Me.lbl15.TabIndex = 178
        Me.lbl15.Text = "..."
        Me.lbl15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl14
        Me.lbl14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl14.Location = New System.Drawing.Point(135, 408)
        Me.lbl14.Name = "lbl14"
        Me.lbl14.Size = New System.Drawing.Size(115, 43)
        Me.lbl14.TabIndex = 177
        Me.lbl14.Text = "..."
        Me.lbl14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl13
        Me.lbl13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl13.Location = New System.Drawing.Point(14, 408)
        Me.lbl13.Name = "lbl13"
        Me.lbl13.Size = New System.Drawing.Size(115, 43)
        Me.lbl13.TabIndex = 176
        Me.lbl13.Text = "..."
        Me.lbl13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl24
        Me.lbl24.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl24.Location = New System.Drawing.Point(617, 552)
        Me.lbl24.Name = "lbl24"
        Me.lbl24.Size = New System.Drawing.Size(115, 43)
        Me.lbl24.TabIndex = 187
        Me.lbl24.Text = "..."
        Me.lbl24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl23
        Me.lbl23.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl23.Location = New System.Drawing.Point(496, 552)
        Me.lbl23.Name = "lbl23"
        Me.lbl23.Size = New System.Drawing.Size(115, 43)
        Me.lbl23.TabIndex = 186
        Me.lbl23.Text = "..."
        Me.lbl23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl22
        Me.lbl22.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl22.Location = New System.Drawing.Point(375, 552)
        Me.lbl22.Name = "lbl22"
        Me.lbl22.Size = New System.Drawing.Size(115, 43)
        Me.lbl22.TabIndex = 185
        Me.lbl22.Text = "..."
        Me.lbl22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl21
        Me.lbl21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl21.Location = New System.Drawing.Point(254, 552)
        Me.lbl21.Name = "lbl21"
        Me.lbl21.Size = New System.Drawing.Size(115, 43)
        Me.lbl21.TabIndex = 184
        Me.lbl21.Text = "..."
        Me.lbl21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl20
        Me.lbl20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl20.Location = New System.Drawing.Point(133, 552)
        Me.lbl20.Name = "lbl20"
        Me.lbl20.Size = New System.Drawing.Size(115, 43)
        Me.lbl20.TabIndex = 183
        Me.lbl20.Text = "..."
        Me.lbl20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lbl19
        Me.lbl19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl19.Location = New System.Drawing.Point(12, 552)
        Me.lbl19.Name = "lbl19"
        Me.lbl19.Size = New System.Drawing.Size(115, 43)
        Me.lbl19.TabIndex = 182
        Me.lbl19.Text = "..."
        Me.lbl19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'TabControl1
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(8, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(756, 653)
        Me.TabControl1.TabIndex = 188
        'TabPage1
        Me.TabPage1.Controls.Add(Me.panelMesas)
        Me.TabPage1.Location = New System.Drawing.Point(4, 51)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(748, 598)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = " Mesas "
        Me.TabPage1.UseVisualStyleBackColor = True
        'panelMesas
        Me.panelMesas.Controls.Add(Me.btnM1)
        Me.panelMesas.Controls.Add(Me.lbl24)
        Me.panelMesas.Controls.Add(Me.btnM14)
        Me.panelMesas.Controls.Add(Me.lbl12)
        Me.panelMesas.Controls.Add(Me.btnM2)
        Me.panelMesas.Controls.Add(Me.lbl11)
        Me.panelMesas.Controls.Add(Me.btnM13)
        Me.panelMesas.Controls.Add(Me.lbl23)
        Me.panelMesas.Controls.Add(Me.btnM15)
        Me.panelMesas.Controls.Add(Me.lbl13)
        Me.panelMesas.Controls.Add(Me.btnM3)
        Me.panelMesas.Controls.Add(Me.lbl10)
        Me.panelMesas.Controls.Add(Me.lbl1)
        Me.panelMesas.Controls.Add(Me.btnM12)
        Me.panelMesas.Controls.Add(Me.lbl22)
        Me.panelMesas.Controls.Add(Me.btnM16)
        Me.panelMesas.Controls.Add(Me.btnM24)
        Me.panelMesas.Controls.Add(Me.lbl14)
        Me.panelMesas.Controls.Add(Me.btnM4)
        Me.panelMesas.Controls.Add(Me.lbl9)
        Me.panelMesas.Controls.Add(Me.lbl2)
        Me.panelMesas.Controls.Add(Me.btnM11)
        Me.panelMesas.Controls.Add(Me.lbl21)
        Me.panelMesas.Controls.Add(Me.btnM17)
        Me.panelMesas.Controls.Add(Me.btnM23)
        Me.panelMesas.Controls.Add(Me.lbl15)
        Me.panelMesas.Controls.Add(Me.btnM5)
        Me.panelMesas.Controls.Add(Me.lbl8)
        Me.panelMesas.Controls.Add(Me.lbl3)
        Me.panelMesas.Controls.Add(Me.btnM10)
        Me.panelMesas.Controls.Add(Me.lbl20)
        Me.panelMesas.Controls.Add(Me.btnM18)
        Me.panelMesas.Controls.Add(Me.btnM22)
        Me.panelMesas.Controls.Add(Me.lbl16)
        Me.panelMesas.Controls.Add(Me.btnM6)
        Me.panelMesas.Controls.Add(Me.lbl7)
        Me.panelMesas.Controls.Add(Me.lbl4)
        Me.panelMesas.Controls.Add(Me.btnM9)
        Me.panelMesas.Controls.Add(Me.lbl19)
        Me.panelMesas.Controls.Add(Me.btnM19)
        Me.panelMesas.Controls.Add(Me.btnM21)
        Me.panelMesas.Controls.Add(Me.lbl17)
        Me.panelMesas.Controls.Add(Me.btnM7)
        Me.panelMesas.Controls.Add(Me.lbl6)
        Me.panelMesas.Controls.Add(Me.lbl5)
        Me.panelMesas.Controls.Add(Me.btnM8)
        Me.panelMesas.Controls.Add(Me.lbl18)
        Me.panelMesas.Controls.Add(Me.btnM20)
        Me.panelMesas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelMesas.Location = New System.Drawing.Point(3, 3)
        Me.panelMesas.Name = "panelMesas"
        Me.panelMesas.Size = New System.Drawing.Size(742, 592)
        Me.panelMesas.TabIndex = 0
        'btnM1
        Me.btnM1.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnM1.Image = My.Resources.Resources.dining_table__1_
        Me.btnM1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM1.Location = New System.Drawing.Point(12, 16)
        Me.btnM1.Name = "btnM1"
        Me.btnM1.Size = New System.Drawing.Size(115, 96)
        Me.btnM1.TabIndex = 0
        Me.btnM1.Text = "1"
        Me.btnM1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM1.UseVisualStyleBackColor = True
        'btnM14
        Me.btnM14.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM14.Image = CType(resources.GetObject("btnM14.Image"), System.Drawing.Image)
        Me.btnM14.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM14.Location = New System.Drawing.Point(133, 310)
        Me.btnM14.Name = "btnM14"
        Me.btnM14.Size = New System.Drawing.Size(115, 96)
        Me.btnM14.TabIndex = 15
        Me.btnM14.Text = "14"
        Me.btnM14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM14.UseVisualStyleBackColor = True
        'btnM2
        Me.btnM2.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM2.Image = My.Resources.Resources.dining_table__1_
        Me.btnM2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM2.Location = New System.Drawing.Point(133, 16)
        Me.btnM2.Name = "btnM2"
        Me.btnM2.Size = New System.Drawing.Size(115, 96)
        Me.btnM2.TabIndex = 1
        Me.btnM2.Text = "2"
        Me.btnM2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM2.UseVisualStyleBackColor = True
        'btnM13
        Me.btnM13.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM13.Image = CType(resources.GetObject("btnM13.Image"), System.Drawing.Image)
        Me.btnM13.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM13.Location = New System.Drawing.Point(12, 310)
        Me.btnM13.Name = "btnM13"
        Me.btnM13.Size = New System.Drawing.Size(115, 96)
        Me.btnM13.TabIndex = 14
        Me.btnM13.Text = "13"
        Me.btnM13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM13.UseVisualStyleBackColor = True
        'btnM15
        Me.btnM15.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM15.Image = CType(resources.GetObject("btnM15.Image"), System.Drawing.Image)
        Me.btnM15.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM15.Location = New System.Drawing.Point(254, 310)
        Me.btnM15.Name = "btnM15"
        Me.btnM15.Size = New System.Drawing.Size(115, 96)
        Me.btnM15.TabIndex = 16
        Me.btnM15.Text = "15"
        Me.btnM15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM15.UseVisualStyleBackColor = True
        'btnM3
        Me.btnM3.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM3.Image = My.Resources.Resources.dining_table__1_
        Me.btnM3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM3.Location = New System.Drawing.Point(254, 16)
        Me.btnM3.Name = "btnM3"
        Me.btnM3.Size = New System.Drawing.Size(115, 96)
        Me.btnM3.TabIndex = 2
        Me.btnM3.Text = "3"
        Me.btnM3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM3.UseVisualStyleBackColor = True
        'btnM12
        Me.btnM12.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM12.Image = CType(resources.GetObject("btnM12.Image"), System.Drawing.Image)
        Me.btnM12.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM12.Location = New System.Drawing.Point(617, 163)
        Me.btnM12.Name = "btnM12"
        Me.btnM12.Size = New System.Drawing.Size(115, 96)
        Me.btnM12.TabIndex = 12
        Me.btnM12.Text = "12"
        Me.btnM12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM12.UseVisualStyleBackColor = True
        'btnM16
        Me.btnM16.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM16.Image = CType(resources.GetObject("btnM16.Image"), System.Drawing.Image)
        Me.btnM16.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM16.Location = New System.Drawing.Point(375, 310)
        Me.btnM16.Name = "btnM16"
        Me.btnM16.Size = New System.Drawing.Size(115, 96)
        Me.btnM16.TabIndex = 17
        Me.btnM16.Text = "16"
        Me.btnM16.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM16.UseVisualStyleBackColor = True
        'btnM24
        Me.btnM24.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM24.Image = CType(resources.GetObject("btnM24.Image"), System.Drawing.Image)
        Me.btnM24.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM24.Location = New System.Drawing.Point(617, 455)
        Me.btnM24.Name = "btnM24"
        Me.btnM24.Size = New System.Drawing.Size(115, 96)
        Me.btnM24.TabIndex = 26
        Me.btnM24.Text = "24"
        Me.btnM24.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM24.UseVisualStyleBackColor = True
        'btnM4
        Me.btnM4.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM4.Image = My.Resources.Resources.dining_table__1_
        Me.btnM4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM4.Location = New System.Drawing.Point(375, 16)
        Me.btnM4.Name = "btnM4"
        Me.btnM4.Size = New System.Drawing.Size(115, 96)
        Me.btnM4.TabIndex = 3
        Me.btnM4.Text = "4"
        Me.btnM4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM4.UseVisualStyleBackColor = True
        'btnM11
        Me.btnM11.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM11.Image = CType(resources.GetObject("btnM11.Image"), System.Drawing.Image)
        Me.btnM11.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM11.Location = New System.Drawing.Point(496, 163)
        Me.btnM11.Name = "btnM11"
        Me.btnM11.Size = New System.Drawing.Size(115, 96)
        Me.btnM11.TabIndex = 11
        Me.btnM11.Text = "11"
        Me.btnM11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM11.UseVisualStyleBackColor = True
        'btnM17
        Me.btnM17.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM17.Image = CType(resources.GetObject("btnM17.Image"), System.Drawing.Image)
        Me.btnM17.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM17.Location = New System.Drawing.Point(496, 310)
        Me.btnM17.Name = "btnM17"
        Me.btnM17.Size = New System.Drawing.Size(115, 96)
        Me.btnM17.TabIndex = 18
        Me.btnM17.Text = "17"
        Me.btnM17.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM17.UseVisualStyleBackColor = True
        'btnM23
        Me.btnM23.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM23.Image = CType(resources.GetObject("btnM23.Image"), System.Drawing.Image)
        Me.btnM23.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM23.Location = New System.Drawing.Point(496, 455)
        Me.btnM23.Name = "btnM23"
        Me.btnM23.Size = New System.Drawing.Size(115, 96)
        Me.btnM23.TabIndex = 25
        Me.btnM23.Text = "23"
        Me.btnM23.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM23.UseVisualStyleBackColor = True
        'btnM5
        Me.btnM5.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM5.Image = My.Resources.Resources.dining_table__1_
        Me.btnM5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM5.Location = New System.Drawing.Point(496, 16)
        Me.btnM5.Name = "btnM5"
        Me.btnM5.Size = New System.Drawing.Size(115, 96)
        Me.btnM5.TabIndex = 4
        Me.btnM5.Text = "5"
        Me.btnM5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM5.UseVisualStyleBackColor = True
        'btnM10
        Me.btnM10.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM10.Image = CType(resources.GetObject("btnM10.Image"), System.Drawing.Image)
        Me.btnM10.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM10.Location = New System.Drawing.Point(375, 163)
        Me.btnM10.Name = "btnM10"
        Me.btnM10.Size = New System.Drawing.Size(115, 96)
        Me.btnM10.TabIndex = 10
        Me.btnM10.Text = "10"
        Me.btnM10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM10.UseVisualStyleBackColor = True
        'btnM18
        Me.btnM18.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM18.Image = CType(resources.GetObject("btnM18.Image"), System.Drawing.Image)
        Me.btnM18.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM18.Location = New System.Drawing.Point(617, 310)
        Me.btnM18.Name = "btnM18"
        Me.btnM18.Size = New System.Drawing.Size(115, 96)
        Me.btnM18.TabIndex = 19
        Me.btnM18.Text = "18"
        Me.btnM18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM18.UseVisualStyleBackColor = True
        'btnM22
        Me.btnM22.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM22.Image = CType(resources.GetObject("btnM22.Image"), System.Drawing.Image)
        Me.btnM22.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM22.Location = New System.Drawing.Point(375, 455)
        Me.btnM22.Name = "btnM22"
        Me.btnM22.Size = New System.Drawing.Size(115, 96)
        Me.btnM22.TabIndex = 24
        Me.btnM22.Text = "22"
        Me.btnM22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM22.UseVisualStyleBackColor = True
        'btnM6
        Me.btnM6.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM6.Image = My.Resources.Resources.dining_table__1_
        Me.btnM6.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM6.Location = New System.Drawing.Point(617, 16)
        Me.btnM6.Name = "btnM6"
        Me.btnM6.Size = New System.Drawing.Size(115, 96)
        Me.btnM6.TabIndex = 5
        Me.btnM6.Text = "6"
        Me.btnM6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM6.UseVisualStyleBackColor = True
        'btnM9
        Me.btnM9.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM9.Image = CType(resources.GetObject("btnM9.Image"), System.Drawing.Image)
        Me.btnM9.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM9.Location = New System.Drawing.Point(254, 163)
        Me.btnM9.Name = "btnM9"
        Me.btnM9.Size = New System.Drawing.Size(115, 96)
        Me.btnM9.TabIndex = 9
        Me.btnM9.Text = "9"
        Me.btnM9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM9.UseVisualStyleBackColor = True
        'btnM19
        Me.btnM19.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM19.Image = CType(resources.GetObject("btnM19.Image"), System.Drawing.Image)
        Me.btnM19.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM19.Location = New System.Drawing.Point(12, 455)
        Me.btnM19.Name = "btnM19"
        Me.btnM19.Size = New System.Drawing.Size(115, 96)
        Me.btnM19.TabIndex = 21
        Me.btnM19.Text = "19"
        Me.btnM19.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM19.UseVisualStyleBackColor = True
        'btnM21
        Me.btnM21.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM21.Image = CType(resources.GetObject("btnM21.Image"), System.Drawing.Image)
        Me.btnM21.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM21.Location = New System.Drawing.Point(254, 455)
        Me.btnM21.Name = "btnM21"
        Me.btnM21.Size = New System.Drawing.Size(115, 96)
        Me.btnM21.TabIndex = 23
        Me.btnM21.Text = "21"
        Me.btnM21.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM21.UseVisualStyleBackColor = True
        'btnM7
        Me.btnM7.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM7.Image = CType(resources.GetObject("btnM7.Image"), System.Drawing.Image)
        Me.btnM7.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM7.Location = New System.Drawing.Point(12, 163)
        Me.btnM7.Name = "btnM7"
        Me.btnM7.Size = New System.Drawing.Size(115, 96)
        Me.btnM7.TabIndex = 7
        Me.btnM7.Text = "7"
        Me.btnM7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM7.UseVisualStyleBackColor = True
        'btnM8
        Me.btnM8.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM8.Image = CType(resources.GetObject("btnM8.Image"), System.Drawing.Image)
        Me.btnM8.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM8.Location = New System.Drawing.Point(133, 163)
        Me.btnM8.Name = "btnM8"
        Me.btnM8.Size = New System.Drawing.Size(115, 96)
        Me.btnM8.TabIndex = 8
        Me.btnM8.Text = "8"
        Me.btnM8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM8.UseVisualStyleBackColor = True
        'btnM20
        Me.btnM20.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM20.Image = CType(resources.GetObject("btnM20.Image"), System.Drawing.Image)
        Me.btnM20.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnM20.Location = New System.Drawing.Point(133, 455)
        Me.btnM20.Name = "btnM20"
        Me.btnM20.Size = New System.Drawing.Size(115, 96)
        Me.btnM20.TabIndex = 22
        Me.btnM20.Text = "20"
        Me.btnM20.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnM20.UseVisualStyleBackColor = True
        'TabPage2
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 51)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(748, 598)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = " Barra "
        Me.TabPage2.UseVisualStyleBackColor = True
        'Panel2
        Me.Panel2.Controls.Add(Me.btnBarra1)
        Me.Panel2.Controls.Add(Me.lblBarra24)
        Me.Panel2.Controls.Add(Me.btnBarra14)
        Me.Panel2.Controls.Add(Me.lblBarra12)
        Me.Panel2.Controls.Add(Me.btnBarra2)
        Me.Panel2.Controls.Add(Me.lblBarra11)
        Me.Panel2.Controls.Add(Me.btnBarra13)
        Me.Panel2.Controls.Add(Me.lblBarra23)
        Me.Panel2.Controls.Add(Me.btnBarra15)
        Me.Panel2.Controls.Add(Me.lblBarra13)
        Me.Panel2.Controls.Add(Me.btnBarra3)
        Me.Panel2.Controls.Add(Me.lblBarra10)
        Me.Panel2.Controls.Add(Me.lblBarra1)
        Me.Panel2.Controls.Add(Me.btnBarra12)
        Me.Panel2.Controls.Add(Me.lblBarra22)
        Me.Panel2.Controls.Add(Me.btnBarra16)
        Me.Panel2.Controls.Add(Me.btnBarra24)
        Me.Panel2.Controls.Add(Me.lblBarra14)
        Me.Panel2.Controls.Add(Me.btnBarra4)
        Me.Panel2.Controls.Add(Me.lblBarra9)
        Me.Panel2.Controls.Add(Me.lblBarra2)
        Me.Panel2.Controls.Add(Me.btnBarra11)
        Me.Panel2.Controls.Add(Me.lblBarra21)
        Me.Panel2.Controls.Add(Me.btnBarra17)
        Me.Panel2.Controls.Add(Me.btnBarra23)
        Me.Panel2.Controls.Add(Me.lblBarra15)
        Me.Panel2.Controls.Add(Me.btnBarra5)
        Me.Panel2.Controls.Add(Me.lblBarra8)
        Me.Panel2.Controls.Add(Me.lblBarra3)
        Me.Panel2.Controls.Add(Me.btnBarra10)
        Me.Panel2.Controls.Add(Me.lblBarra20)
        Me.Panel2.Controls.Add(Me.btnBarra18)
        Me.Panel2.Controls.Add(Me.btnBarra22)
        Me.Panel2.Controls.Add(Me.lblBarra16)
        Me.Panel2.Controls.Add(Me.btnBarra6)
        Me.Panel2.Controls.Add(Me.lblBarra7)
        Me.Panel2.Controls.Add(Me.lblBarra4)
        Me.Panel2.Controls.Add(Me.btnBarra9)
        Me.Panel2.Controls.Add(Me.lblBarra19)
        Me.Panel2.Controls.Add(Me.btnBarra19)
        Me.Panel2.Controls.Add(Me.btnBarra21)
        Me.Panel2.Controls.Add(Me.lblBarra17)
        Me.Panel2.Controls.Add(Me.btnBarra7)
        Me.Panel2.Controls.Add(Me.lblBarra6)
        Me.Panel2.Controls.Add(Me.lblBarra5)
        Me.Panel2.Controls.Add(Me.btnBarra8)
        Me.Panel2.Controls.Add(Me.lblBarra18)
        Me.Panel2.Controls.Add(Me.btnBarra20)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(742, 592)
        Me.Panel2.TabIndex = 1
        'btnBarra1
        Me.btnBarra1.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra1.Image = CType(resources.GetObject("btnBarra1.Image"), System.Drawing.Image)
        Me.btnBarra1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra1.Location = New System.Drawing.Point(12, 16)
        Me.btnBarra1.Name = "btnBarra1"
        Me.btnBarra1.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra1.TabIndex = 188
        Me.btnBarra1.Text = "1"
        Me.btnBarra1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra1.UseVisualStyleBackColor = True
        'lblBarra24
        Me.lblBarra24.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra24.Location = New System.Drawing.Point(617, 552)
        Me.lblBarra24.Name = "lblBarra24"
        Me.lblBarra24.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra24.TabIndex = 235
        Me.lblBarra24.Text = "..."
        Me.lblBarra24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra14
        Me.btnBarra14.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra14.Image = CType(resources.GetObject("btnBarra14.Image"), System.Drawing.Image)
        Me.btnBarra14.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra14.Location = New System.Drawing.Point(133, 310)
        Me.btnBarra14.Name = "btnBarra14"
        Me.btnBarra14.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra14.TabIndex = 201
        Me.btnBarra14.Text = "14"
        Me.btnBarra14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra14.UseVisualStyleBackColor = True
        'lblBarra12
        Me.lblBarra12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra12.Location = New System.Drawing.Point(617, 261)
        Me.lblBarra12.Name = "lblBarra12"
        Me.lblBarra12.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra12.TabIndex = 223
        Me.lblBarra12.Text = "..."
        Me.lblBarra12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra2
        Me.btnBarra2.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra2.Image = CType(resources.GetObject("btnBarra2.Image"), System.Drawing.Image)
        Me.btnBarra2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra2.Location = New System.Drawing.Point(133, 16)
        Me.btnBarra2.Name = "btnBarra2"
        Me.btnBarra2.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra2.TabIndex = 189
        Me.btnBarra2.Text = "2"
        Me.btnBarra2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra2.UseVisualStyleBackColor = True
        'lblBarra11
        Me.lblBarra11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra11.Location = New System.Drawing.Point(496, 261)
        Me.lblBarra11.Name = "lblBarra11"
        Me.lblBarra11.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra11.TabIndex = 222
        Me.lblBarra11.Text = "..."
        Me.lblBarra11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra13
        Me.btnBarra13.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra13.Image = CType(resources.GetObject("btnBarra13.Image"), System.Drawing.Image)
        Me.btnBarra13.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra13.Location = New System.Drawing.Point(12, 310)
        Me.btnBarra13.Name = "btnBarra13"
        Me.btnBarra13.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra13.TabIndex = 200
        Me.btnBarra13.Text = "13"
        Me.btnBarra13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra13.UseVisualStyleBackColor = True
        'lblBarra23
        Me.lblBarra23.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra23.Location = New System.Drawing.Point(496, 552)
        Me.lblBarra23.Name = "lblBarra23"
        Me.lblBarra23.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra23.TabIndex = 234
        Me.lblBarra23.Text = "..."
        Me.lblBarra23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra15
        Me.btnBarra15.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra15.Image = CType(resources.GetObject("btnBarra15.Image"), System.Drawing.Image)
        Me.btnBarra15.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra15.Location = New System.Drawing.Point(254, 310)
        Me.btnBarra15.Name = "btnBarra15"
        Me.btnBarra15.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra15.TabIndex = 202
        Me.btnBarra15.Text = "15"
        Me.btnBarra15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra15.UseVisualStyleBackColor = True
        'lblBarra13
        Me.lblBarra13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra13.Location = New System.Drawing.Point(14, 408)
        Me.lblBarra13.Name = "lblBarra13"
        Me.lblBarra13.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra13.TabIndex = 224
        Me.lblBarra13.Text = "..."
        Me.lblBarra13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra3
        Me.btnBarra3.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra3.Image = CType(resources.GetObject("btnBarra3.Image"), System.Drawing.Image)
        Me.btnBarra3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra3.Location = New System.Drawing.Point(254, 16)
        Me.btnBarra3.Name = "btnBarra3"
        Me.btnBarra3.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra3.TabIndex = 190
        Me.btnBarra3.Text = "3"
        Me.btnBarra3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra3.UseVisualStyleBackColor = True
        'lblBarra10
        Me.lblBarra10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra10.Location = New System.Drawing.Point(375, 261)
        Me.lblBarra10.Name = "lblBarra10"
        Me.lblBarra10.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra10.TabIndex = 221
        Me.lblBarra10.Text = "..."
        Me.lblBarra10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lblBarra1
        Me.lblBarra1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra1.Location = New System.Drawing.Point(12, 114)
        Me.lblBarra1.Name = "lblBarra1"
        Me.lblBarra1.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra1.TabIndex = 212
        Me.lblBarra1.Text = "..."
        Me.lblBarra1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra12
        Me.btnBarra12.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra12.Image = CType(resources.GetObject("btnBarra12.Image"), System.Drawing.Image)
        Me.btnBarra12.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra12.Location = New System.Drawing.Point(617, 163)
        Me.btnBarra12.Name = "btnBarra12"
        Me.btnBarra12.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra12.TabIndex = 199
        Me.btnBarra12.Text = "12"
        Me.btnBarra12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra12.UseVisualStyleBackColor = True
        'lblBarra22
        Me.lblBarra22.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra22.Location = New System.Drawing.Point(375, 552)
        Me.lblBarra22.Name = "lblBarra22"
        Me.lblBarra22.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra22.TabIndex = 233
        Me.lblBarra22.Text = "..."
        Me.lblBarra22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra16
        Me.btnBarra16.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra16.Image = CType(resources.GetObject("btnBarra16.Image"), System.Drawing.Image)
        Me.btnBarra16.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra16.Location = New System.Drawing.Point(375, 310)
        Me.btnBarra16.Name = "btnBarra16"
        Me.btnBarra16.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra16.TabIndex = 203
        Me.btnBarra16.Text = "16"
        Me.btnBarra16.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra16.UseVisualStyleBackColor = True
        'btnBarra24
        Me.btnBarra24.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra24.Image = CType(resources.GetObject("btnBarra24.Image"), System.Drawing.Image)
        Me.btnBarra24.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra24.Location = New System.Drawing.Point(617, 455)
        Me.btnBarra24.Name = "btnBarra24"
        Me.btnBarra24.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra24.TabIndex = 211
        Me.btnBarra24.Text = "24"
        Me.btnBarra24.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra24.UseVisualStyleBackColor = True
        'lblBarra14
        Me.lblBarra14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra14.Location = New System.Drawing.Point(135, 408)
        Me.lblBarra14.Name = "lblBarra14"
        Me.lblBarra14.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra14.TabIndex = 225
        Me.lblBarra14.Text = "..."
        Me.lblBarra14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra4
        Me.btnBarra4.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra4.Image = CType(resources.GetObject("btnBarra4.Image"), System.Drawing.Image)
        Me.btnBarra4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra4.Location = New System.Drawing.Point(375, 16)
        Me.btnBarra4.Name = "btnBarra4"
        Me.btnBarra4.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra4.TabIndex = 191
        Me.btnBarra4.Text = "4"
        Me.btnBarra4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra4.UseVisualStyleBackColor = True
        'lblBarra9
        Me.lblBarra9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra9.Location = New System.Drawing.Point(254, 261)
        Me.lblBarra9.Name = "lblBarra9"
        Me.lblBarra9.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra9.TabIndex = 220
        Me.lblBarra9.Text = "..."
        Me.lblBarra9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lblBarra2
        Me.lblBarra2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra2.Location = New System.Drawing.Point(133, 114)
        Me.lblBarra2.Name = "lblBarra2"
        Me.lblBarra2.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra2.TabIndex = 213
        Me.lblBarra2.Text = "..."
        Me.lblBarra2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra11
        Me.btnBarra11.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra11.Image = CType(resources.GetObject("btnBarra11.Image"), System.Drawing.Image)
        Me.btnBarra11.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra11.Location = New System.Drawing.Point(496, 163)
        Me.btnBarra11.Name = "btnBarra11"
        Me.btnBarra11.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra11.TabIndex = 198
        Me.btnBarra11.Text = "11"
        Me.btnBarra11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra11.UseVisualStyleBackColor = True
        'lblBarra21
        Me.lblBarra21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra21.Location = New System.Drawing.Point(254, 552)
        Me.lblBarra21.Name = "lblBarra21"
        Me.lblBarra21.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra21.TabIndex = 232
        Me.lblBarra21.Text = "..."
        Me.lblBarra21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra17
        Me.btnBarra17.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra17.Image = CType(resources.GetObject("btnBarra17.Image"), System.Drawing.Image)
        Me.btnBarra17.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra17.Location = New System.Drawing.Point(496, 310)
        Me.btnBarra17.Name = "btnBarra17"
        Me.btnBarra17.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra17.TabIndex = 204
        Me.btnBarra17.Text = "17"
        Me.btnBarra17.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra17.UseVisualStyleBackColor = True
        'btnBarra23
        Me.btnBarra23.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra23.Image = CType(resources.GetObject("btnBarra23.Image"), System.Drawing.Image)
        Me.btnBarra23.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra23.Location = New System.Drawing.Point(496, 455)
        Me.btnBarra23.Name = "btnBarra23"
        Me.btnBarra23.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra23.TabIndex = 210
        Me.btnBarra23.Text = "23"
        Me.btnBarra23.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra23.UseVisualStyleBackColor = True
        'lblBarra15
        Me.lblBarra15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra15.Location = New System.Drawing.Point(256, 408)
        Me.lblBarra15.Name = "lblBarra15"
        Me.lblBarra15.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra15.TabIndex = 226
        Me.lblBarra15.Text = "..."
        Me.lblBarra15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra5
        Me.btnBarra5.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra5.Image = CType(resources.GetObject("btnBarra5.Image"), System.Drawing.Image)
        Me.btnBarra5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra5.Location = New System.Drawing.Point(496, 16)
        Me.btnBarra5.Name = "btnBarra5"
        Me.btnBarra5.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra5.TabIndex = 192
        Me.btnBarra5.Text = "5"
        Me.btnBarra5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra5.UseVisualStyleBackColor = True
        'lblBarra8
        Me.lblBarra8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra8.Location = New System.Drawing.Point(133, 261)
        Me.lblBarra8.Name = "lblBarra8"
        Me.lblBarra8.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra8.TabIndex = 219
        Me.lblBarra8.Text = "..."
        Me.lblBarra8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lblBarra3
        Me.lblBarra3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra3.Location = New System.Drawing.Point(254, 114)
        Me.lblBarra3.Name = "lblBarra3"
        Me.lblBarra3.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra3.TabIndex = 214
        Me.lblBarra3.Text = "..."
        Me.lblBarra3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra10
        Me.btnBarra10.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra10.Image = CType(resources.GetObject("btnBarra10.Image"), System.Drawing.Image)
        Me.btnBarra10.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra10.Location = New System.Drawing.Point(375, 163)
        Me.btnBarra10.Name = "btnBarra10"
        Me.btnBarra10.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra10.TabIndex = 197
        Me.btnBarra10.Text = "10"
        Me.btnBarra10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra10.UseVisualStyleBackColor = True
        'lblBarra20
        Me.lblBarra20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra20.Location = New System.Drawing.Point(133, 552)
        Me.lblBarra20.Name = "lblBarra20"
        Me.lblBarra20.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra20.TabIndex = 231
        Me.lblBarra20.Text = "..."
        Me.lblBarra20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra18
        Me.btnBarra18.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra18.Image = CType(resources.GetObject("btnBarra18.Image"), System.Drawing.Image)
        Me.btnBarra18.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra18.Location = New System.Drawing.Point(617, 310)
        Me.btnBarra18.Name = "btnBarra18"
        Me.btnBarra18.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra18.TabIndex = 205
        Me.btnBarra18.Text = "18"
        Me.btnBarra18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra18.UseVisualStyleBackColor = True
        'btnBarra22
        Me.btnBarra22.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra22.Image = CType(resources.GetObject("btnBarra22.Image"), System.Drawing.Image)
        Me.btnBarra22.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra22.Location = New System.Drawing.Point(375, 455)
        Me.btnBarra22.Name = "btnBarra22"
        Me.btnBarra22.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra22.TabIndex = 209
        Me.btnBarra22.Text = "22"
        Me.btnBarra22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra22.UseVisualStyleBackColor = True
        'lblBarra16
        Me.lblBarra16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra16.Location = New System.Drawing.Point(377, 408)
        Me.lblBarra16.Name = "lblBarra16"
        Me.lblBarra16.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra16.TabIndex = 227
        Me.lblBarra16.Text = "..."
        Me.lblBarra16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra6
        Me.btnBarra6.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra6.Image = CType(resources.GetObject("btnBarra6.Image"), System.Drawing.Image)
        Me.btnBarra6.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra6.Location = New System.Drawing.Point(617, 16)
        Me.btnBarra6.Name = "btnBarra6"
        Me.btnBarra6.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra6.TabIndex = 193
        Me.btnBarra6.Text = "6"
        Me.btnBarra6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra6.UseVisualStyleBackColor = True
        'lblBarra7
        Me.lblBarra7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra7.Location = New System.Drawing.Point(12, 261)
        Me.lblBarra7.Name = "lblBarra7"
        Me.lblBarra7.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra7.TabIndex = 218
        Me.lblBarra7.Text = "..."
        Me.lblBarra7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lblBarra4
        Me.lblBarra4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra4.Location = New System.Drawing.Point(375, 114)
        Me.lblBarra4.Name = "lblBarra4"
        Me.lblBarra4.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra4.TabIndex = 215
        Me.lblBarra4.Text = "..."
        Me.lblBarra4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra9
        Me.btnBarra9.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra9.Image = CType(resources.GetObject("btnBarra9.Image"), System.Drawing.Image)
        Me.btnBarra9.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra9.Location = New System.Drawing.Point(254, 163)
        Me.btnBarra9.Name = "btnBarra9"
        Me.btnBarra9.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra9.TabIndex = 196
        Me.btnBarra9.Text = "9"
        Me.btnBarra9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra9.UseVisualStyleBackColor = True
        'lblBarra19
        Me.lblBarra19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra19.Location = New System.Drawing.Point(12, 552)
        Me.lblBarra19.Name = "lblBarra19"
        Me.lblBarra19.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra19.TabIndex = 230
        Me.lblBarra19.Text = "..."
        Me.lblBarra19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra19
        Me.btnBarra19.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra19.Image = CType(resources.GetObject("btnBarra19.Image"), System.Drawing.Image)
        Me.btnBarra19.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra19.Location = New System.Drawing.Point(12, 455)
        Me.btnBarra19.Name = "btnBarra19"
        Me.btnBarra19.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra19.TabIndex = 206
        Me.btnBarra19.Text = "19"
        Me.btnBarra19.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra19.UseVisualStyleBackColor = True
        'btnBarra21
        Me.btnBarra21.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra21.Image = CType(resources.GetObject("btnBarra21.Image"), System.Drawing.Image)
        Me.btnBarra21.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra21.Location = New System.Drawing.Point(254, 455)
        Me.btnBarra21.Name = "btnBarra21"
        Me.btnBarra21.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra21.TabIndex = 208
        Me.btnBarra21.Text = "21"
        Me.btnBarra21.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra21.UseVisualStyleBackColor = True
        'lblBarra17
        Me.lblBarra17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra17.Location = New System.Drawing.Point(498, 408)
        Me.lblBarra17.Name = "lblBarra17"
        Me.lblBarra17.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra17.TabIndex = 228
        Me.lblBarra17.Text = "..."
        Me.lblBarra17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra7
        Me.btnBarra7.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra7.Image = CType(resources.GetObject("btnBarra7.Image"), System.Drawing.Image)
        Me.btnBarra7.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra7.Location = New System.Drawing.Point(12, 163)
        Me.btnBarra7.Name = "btnBarra7"
        Me.btnBarra7.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra7.TabIndex = 194
        Me.btnBarra7.Text = "7"
        Me.btnBarra7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra7.UseVisualStyleBackColor = True
        'lblBarra6
        Me.lblBarra6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra6.Location = New System.Drawing.Point(617, 114)
        Me.lblBarra6.Name = "lblBarra6"
        Me.lblBarra6.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra6.TabIndex = 217
        Me.lblBarra6.Text = "..."
        Me.lblBarra6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lblBarra5
        Me.lblBarra5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra5.Location = New System.Drawing.Point(496, 114)
        Me.lblBarra5.Name = "lblBarra5"
        Me.lblBarra5.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra5.TabIndex = 216
        Me.lblBarra5.Text = "..."
        Me.lblBarra5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra8
        Me.btnBarra8.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra8.Image = CType(resources.GetObject("btnBarra8.Image"), System.Drawing.Image)
        Me.btnBarra8.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra8.Location = New System.Drawing.Point(133, 163)
        Me.btnBarra8.Name = "btnBarra8"
        Me.btnBarra8.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra8.TabIndex = 195
        Me.btnBarra8.Text = "8"
        Me.btnBarra8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra8.UseVisualStyleBackColor = True
        'lblBarra18
        Me.lblBarra18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarra18.Location = New System.Drawing.Point(619, 408)
        Me.lblBarra18.Name = "lblBarra18"
        Me.lblBarra18.Size = New System.Drawing.Size(115, 43)
        Me.lblBarra18.TabIndex = 229
        Me.lblBarra18.Text = "..."
        Me.lblBarra18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'btnBarra20
        Me.btnBarra20.Font = New System.Drawing.Font("Adobe Fan Heiti Std B", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarra20.Image = CType(resources.GetObject("btnBarra20.Image"), System.Drawing.Image)
        Me.btnBarra20.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBarra20.Location = New System.Drawing.Point(133, 455)
        Me.btnBarra20.Name = "btnBarra20"
        Me.btnBarra20.Size = New System.Drawing.Size(115, 96)
        Me.btnBarra20.TabIndex = 207
        Me.btnBarra20.Text = "20"
        Me.btnBarra20.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarra20.UseVisualStyleBackColor = True
        'tmrRefresh
        Me.tmrRefresh.Enabled = True
        Me.tmrRefresh.Interval = 2000
        'Panel3
        Me.Panel3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Panel3.BackgroundImage = My.Resources.Resources.baner_comandas1
        Me.Panel3.Controls.Add(Me.btnRetiroSimple)
        Me.Panel3.Controls.Add(Me.btnVenta)
        Me.Panel3.Controls.Add(Me.btnConsulta)
        Me.Panel3.Controls.Add(Me.btnCorteY)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(774, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(151, 680)
        Me.Panel3.TabIndex = 192
        'btnRetiroSimple
        Me.btnRetiroSimple.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnRetiroSimple.Image = My.Resources.Resources.retiro32
        Me.btnRetiroSimple.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRetiroSimple.Location = New System.Drawing.Point(0, 499)
        Me.btnRetiroSimple.Name = "btnRetiroSimple"
        Me.btnRetiroSimple.Size = New System.Drawing.Size(151, 54)
        Me.btnRetiroSimple.TabIndex = 131
        Me.btnRetiroSimple.Text = "Movimiento en caja"
        Me.btnRetiroSimple.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRetiroSimple.UseVisualStyleBackColor = True
        'btnVenta
        Me.btnVenta.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnVenta.Image = My.Resources.Resources.payment_against_delivery
        Me.btnVenta.Location = New System.Drawing.Point(0, 0)
        Me.btnVenta.Name = "btnVenta"
        Me.btnVenta.Size = New System.Drawing.Size(151, 58)
        Me.btnVenta.TabIndex = 130
        Me.btnVenta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnVenta.UseVisualStyleBackColor = True
        'btnConsulta
        Me.btnConsulta.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnConsulta.Image = My.Resources.Resources.preview2
        Me.btnConsulta.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnConsulta.Location = New System.Drawing.Point(0, 553)
        Me.btnConsulta.Name = "btnConsulta"
        Me.btnConsulta.Size = New System.Drawing.Size(151, 54)
        Me.btnConsulta.TabIndex = 129
        Me.btnConsulta.Text = "Consultas"
        Me.btnConsulta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnConsulta.UseVisualStyleBackColor = True
        'btnCorteY
        Me.btnCorteY.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnCorteY.Image = My.Resources.Resources.cortey2
        Me.btnCorteY.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCorteY.Location = New System.Drawing.Point(0, 607)
        Me.btnCorteY.Name = "btnCorteY"
        Me.btnCorteY.Size = New System.Drawing.Size(151, 54)
        Me.btnCorteY.TabIndex = 128
        Me.btnCorteY.Text = "Corte Y"
        Me.btnCorteY.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCorteY.UseVisualStyleBackColor = True
        'Panel4
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 661)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(151, 19)
        Me.Panel4.TabIndex = 127
        'picTema
        Me.picTema.Image = My.Resources.Resources.gnome_settings_theme
        Me.picTema.Location = New System.Drawing.Point(12, 657)
        Me.picTema.Name = "picTema"
        Me.picTema.Size = New System.Drawing.Size(20, 19)
        Me.picTema.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picTema.TabIndex = 193
        Me.picTema.TabStop = False
        'frmMesas
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(925, 725)
        Me.ControlBox = False
        Me.Controls.Add(Me.picTema)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmMesas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Atención a mesas"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBarraVacia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBarraOcupada, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOcupada, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVacia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.panelMesas.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.picTema, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
