<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmpresa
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmpresa))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnInternos = New System.Windows.Forms.Button
        Me.btnCargas = New System.Windows.Forms.Button
        Me.btnEmpresa20 = New System.Windows.Forms.Button
        Me.btnEmpresa8 = New System.Windows.Forms.Button
        Me.btnEmpresa7 = New System.Windows.Forms.Button
        Me.btnEmpresa6 = New System.Windows.Forms.Button
        Me.btnEmpresa5 = New System.Windows.Forms.Button
        Me.btnEmpresa4 = New System.Windows.Forms.Button
        Me.btnEmpresa3 = New System.Windows.Forms.Button
        Me.btnEmpresa2 = New System.Windows.Forms.Button
        Me.btnEmpresa1 = New System.Windows.Forms.Button
        Me.PanelAbajo = New System.Windows.Forms.Panel
        Me.btnConsultas = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnUsr16 = New System.Windows.Forms.Button
        Me.btnUsr15 = New System.Windows.Forms.Button
        Me.btnUsr14 = New System.Windows.Forms.Button
        Me.btnUsr13 = New System.Windows.Forms.Button
        Me.btnUsr12 = New System.Windows.Forms.Button
        Me.btnUsr11 = New System.Windows.Forms.Button
        Me.btnUsr10 = New System.Windows.Forms.Button
        Me.btnUsr9 = New System.Windows.Forms.Button
        Me.btnUsr8 = New System.Windows.Forms.Button
        Me.btnUsr7 = New System.Windows.Forms.Button
        Me.btnUsr6 = New System.Windows.Forms.Button
        Me.btnUsr5 = New System.Windows.Forms.Button
        Me.btnUsr4 = New System.Windows.Forms.Button
        Me.btnUsr3 = New System.Windows.Forms.Button
        Me.btnUsr2 = New System.Windows.Forms.Button
        Me.btnUsr1 = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnExternos = New System.Windows.Forms.Button
        Me.btnEmpresa16 = New System.Windows.Forms.Button
        Me.btnEmpresa15 = New System.Windows.Forms.Button
        Me.btnEmpresa14 = New System.Windows.Forms.Button
        Me.btnEmpresa13 = New System.Windows.Forms.Button
        Me.btnEmpresa12 = New System.Windows.Forms.Button
        Me.btnEmpresa11 = New System.Windows.Forms.Button
        Me.btnEmpresa10 = New System.Windows.Forms.Button
        Me.btnEmpresa9 = New System.Windows.Forms.Button
        Me.btnUsr20 = New System.Windows.Forms.Button
        Me.btnUsr19 = New System.Windows.Forms.Button
        Me.btnUsr18 = New System.Windows.Forms.Button
        Me.btnUsr17 = New System.Windows.Forms.Button
        Me.btnUsr24 = New System.Windows.Forms.Button
        Me.btnUsr23 = New System.Windows.Forms.Button
        Me.btnUsr22 = New System.Windows.Forms.Button
        Me.btnUsr21 = New System.Windows.Forms.Button
        Me.btnUsr28 = New System.Windows.Forms.Button
        Me.btnUsr27 = New System.Windows.Forms.Button
        Me.btnUsr26 = New System.Windows.Forms.Button
        Me.btnUsr25 = New System.Windows.Forms.Button
        Me.btnUsr32 = New System.Windows.Forms.Button
        Me.btnUsr31 = New System.Windows.Forms.Button
        Me.btnUsr30 = New System.Windows.Forms.Button
        Me.btnUsr29 = New System.Windows.Forms.Button
        Me.btnUsr36 = New System.Windows.Forms.Button
        Me.btnUsr35 = New System.Windows.Forms.Button
        Me.btnUsr34 = New System.Windows.Forms.Button
        Me.btnUsr33 = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.PanelAbajo.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnInternos)
        Me.Panel1.Controls.Add(Me.btnCargas)
        Me.Panel1.Controls.Add(Me.btnEmpresa20)
        Me.Panel1.Controls.Add(Me.btnEmpresa8)
        Me.Panel1.Controls.Add(Me.btnEmpresa7)
        Me.Panel1.Controls.Add(Me.btnEmpresa6)
        Me.Panel1.Controls.Add(Me.btnEmpresa5)
        Me.Panel1.Controls.Add(Me.btnEmpresa4)
        Me.Panel1.Controls.Add(Me.btnEmpresa3)
        Me.Panel1.Controls.Add(Me.btnEmpresa2)
        Me.Panel1.Controls.Add(Me.btnEmpresa1)
        Me.Panel1.Location = New System.Drawing.Point(11, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(223, 800)
        Me.Panel1.TabIndex = 0
        '
        'btnInternos
        '
        Me.btnInternos.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnInternos.Image = CType(resources.GetObject("btnInternos.Image"), System.Drawing.Image)
        Me.btnInternos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInternos.Location = New System.Drawing.Point(0, 720)
        Me.btnInternos.Name = "btnInternos"
        Me.btnInternos.Size = New System.Drawing.Size(223, 76)
        Me.btnInternos.TabIndex = 10
        Me.btnInternos.Text = "Internos"
        Me.btnInternos.UseVisualStyleBackColor = True
        '
        'btnCargas
        '
        Me.btnCargas.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnCargas.Image = CType(resources.GetObject("btnCargas.Image"), System.Drawing.Image)
        Me.btnCargas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCargas.Location = New System.Drawing.Point(0, 648)
        Me.btnCargas.Name = "btnCargas"
        Me.btnCargas.Size = New System.Drawing.Size(223, 72)
        Me.btnCargas.TabIndex = 9
        Me.btnCargas.Text = "Cargas"
        Me.btnCargas.UseVisualStyleBackColor = True
        '
        'btnEmpresa20
        '
        Me.btnEmpresa20.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa20.Image = CType(resources.GetObject("btnEmpresa20.Image"), System.Drawing.Image)
        Me.btnEmpresa20.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa20.Location = New System.Drawing.Point(0, 576)
        Me.btnEmpresa20.Name = "btnEmpresa20"
        Me.btnEmpresa20.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa20.TabIndex = 8
        Me.btnEmpresa20.Text = "Staff"
        Me.btnEmpresa20.UseVisualStyleBackColor = True
        '
        'btnEmpresa8
        '
        Me.btnEmpresa8.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa8.Image = CType(resources.GetObject("btnEmpresa8.Image"), System.Drawing.Image)
        Me.btnEmpresa8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa8.Location = New System.Drawing.Point(0, 504)
        Me.btnEmpresa8.Name = "btnEmpresa8"
        Me.btnEmpresa8.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa8.TabIndex = 7
        Me.btnEmpresa8.Text = "Tapicería"
        Me.btnEmpresa8.UseVisualStyleBackColor = True
        '
        'btnEmpresa7
        '
        Me.btnEmpresa7.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa7.Image = CType(resources.GetObject("btnEmpresa7.Image"), System.Drawing.Image)
        Me.btnEmpresa7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa7.Location = New System.Drawing.Point(0, 432)
        Me.btnEmpresa7.Name = "btnEmpresa7"
        Me.btnEmpresa7.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa7.TabIndex = 6
        Me.btnEmpresa7.Text = "Carpintería"
        Me.btnEmpresa7.UseVisualStyleBackColor = True
        '
        'btnEmpresa6
        '
        Me.btnEmpresa6.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa6.Image = CType(resources.GetObject("btnEmpresa6.Image"), System.Drawing.Image)
        Me.btnEmpresa6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa6.Location = New System.Drawing.Point(0, 360)
        Me.btnEmpresa6.Name = "btnEmpresa6"
        Me.btnEmpresa6.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa6.TabIndex = 5
        Me.btnEmpresa6.Text = "Lavandería"
        Me.btnEmpresa6.UseVisualStyleBackColor = True
        '
        'btnEmpresa5
        '
        Me.btnEmpresa5.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa5.Image = CType(resources.GetObject("btnEmpresa5.Image"), System.Drawing.Image)
        Me.btnEmpresa5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa5.Location = New System.Drawing.Point(0, 288)
        Me.btnEmpresa5.Name = "btnEmpresa5"
        Me.btnEmpresa5.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa5.TabIndex = 4
        Me.btnEmpresa5.Text = "Estructuras"
        Me.btnEmpresa5.UseVisualStyleBackColor = True
        '
        'btnEmpresa4
        '
        Me.btnEmpresa4.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa4.Image = My.Resources.Resources.Lampara
        Me.btnEmpresa4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa4.Location = New System.Drawing.Point(0, 216)
        Me.btnEmpresa4.Name = "btnEmpresa4"
        Me.btnEmpresa4.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa4.TabIndex = 3
        Me.btnEmpresa4.Text = "Accesorios"
        Me.btnEmpresa4.UseVisualStyleBackColor = True
        '
        'btnEmpresa3
        '
        Me.btnEmpresa3.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa3.Image = CType(resources.GetObject("btnEmpresa3.Image"), System.Drawing.Image)
        Me.btnEmpresa3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa3.Location = New System.Drawing.Point(0, 144)
        Me.btnEmpresa3.Name = "btnEmpresa3"
        Me.btnEmpresa3.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa3.TabIndex = 2
        Me.btnEmpresa3.Text = "Salas"
        Me.btnEmpresa3.UseVisualStyleBackColor = True
        '
        'btnEmpresa2
        '
        Me.btnEmpresa2.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa2.Image = CType(resources.GetObject("btnEmpresa2.Image"), System.Drawing.Image)
        Me.btnEmpresa2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa2.Location = New System.Drawing.Point(0, 72)
        Me.btnEmpresa2.Name = "btnEmpresa2"
        Me.btnEmpresa2.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa2.TabIndex = 1
        Me.btnEmpresa2.Text = "Sillas"
        Me.btnEmpresa2.UseVisualStyleBackColor = True
        '
        'btnEmpresa1
        '
        Me.btnEmpresa1.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa1.Image = CType(resources.GetObject("btnEmpresa1.Image"), System.Drawing.Image)
        Me.btnEmpresa1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa1.Location = New System.Drawing.Point(0, 0)
        Me.btnEmpresa1.Name = "btnEmpresa1"
        Me.btnEmpresa1.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa1.TabIndex = 0
        Me.btnEmpresa1.Text = "Mesas"
        Me.btnEmpresa1.UseVisualStyleBackColor = True
        '
        'PanelAbajo
        '
        Me.PanelAbajo.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.PanelAbajo.Controls.Add(Me.btnConsultas)
        Me.PanelAbajo.Controls.Add(Me.btnCerrar)
        Me.PanelAbajo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelAbajo.Location = New System.Drawing.Point(0, 806)
        Me.PanelAbajo.Name = "PanelAbajo"
        Me.PanelAbajo.Size = New System.Drawing.Size(1007, 32)
        Me.PanelAbajo.TabIndex = 41
        '
        'btnConsultas
        '
        Me.btnConsultas.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnConsultas.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConsultas.Image = My.Resources.Resources.consulta2
        Me.btnConsultas.Location = New System.Drawing.Point(831, 0)
        Me.btnConsultas.Name = "btnConsultas"
        Me.btnConsultas.Size = New System.Drawing.Size(88, 32)
        Me.btnConsultas.TabIndex = 2
        Me.btnConsultas.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnConsultas.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.Location = New System.Drawing.Point(919, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(88, 32)
        Me.btnCerrar.TabIndex = 1
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnUsr36)
        Me.Panel2.Controls.Add(Me.btnUsr35)
        Me.Panel2.Controls.Add(Me.btnUsr34)
        Me.Panel2.Controls.Add(Me.btnUsr33)
        Me.Panel2.Controls.Add(Me.btnUsr32)
        Me.Panel2.Controls.Add(Me.btnUsr31)
        Me.Panel2.Controls.Add(Me.btnUsr30)
        Me.Panel2.Controls.Add(Me.btnUsr29)
        Me.Panel2.Controls.Add(Me.btnUsr28)
        Me.Panel2.Controls.Add(Me.btnUsr27)
        Me.Panel2.Controls.Add(Me.btnUsr26)
        Me.Panel2.Controls.Add(Me.btnUsr25)
        Me.Panel2.Controls.Add(Me.btnUsr24)
        Me.Panel2.Controls.Add(Me.btnUsr23)
        Me.Panel2.Controls.Add(Me.btnUsr22)
        Me.Panel2.Controls.Add(Me.btnUsr21)
        Me.Panel2.Controls.Add(Me.btnUsr20)
        Me.Panel2.Controls.Add(Me.btnUsr19)
        Me.Panel2.Controls.Add(Me.btnUsr18)
        Me.Panel2.Controls.Add(Me.btnUsr17)
        Me.Panel2.Controls.Add(Me.btnUsr16)
        Me.Panel2.Controls.Add(Me.btnUsr15)
        Me.Panel2.Controls.Add(Me.btnUsr14)
        Me.Panel2.Controls.Add(Me.btnUsr13)
        Me.Panel2.Controls.Add(Me.btnUsr12)
        Me.Panel2.Controls.Add(Me.btnUsr11)
        Me.Panel2.Controls.Add(Me.btnUsr10)
        Me.Panel2.Controls.Add(Me.btnUsr9)
        Me.Panel2.Controls.Add(Me.btnUsr8)
        Me.Panel2.Controls.Add(Me.btnUsr7)
        Me.Panel2.Controls.Add(Me.btnUsr6)
        Me.Panel2.Controls.Add(Me.btnUsr5)
        Me.Panel2.Controls.Add(Me.btnUsr4)
        Me.Panel2.Controls.Add(Me.btnUsr3)
        Me.Panel2.Controls.Add(Me.btnUsr2)
        Me.Panel2.Controls.Add(Me.btnUsr1)
        Me.Panel2.Location = New System.Drawing.Point(469, 17)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(505, 783)
        Me.Panel2.TabIndex = 42
        '
        'btnUsr16
        '
        Me.btnUsr16.Location = New System.Drawing.Point(368, 267)
        Me.btnUsr16.Name = "btnUsr16"
        Me.btnUsr16.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr16.TabIndex = 15
        Me.btnUsr16.Text = "Usuario 16"
        Me.btnUsr16.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr16.UseVisualStyleBackColor = True
        Me.btnUsr16.Visible = False
        '
        'btnUsr15
        '
        Me.btnUsr15.Location = New System.Drawing.Point(250, 267)
        Me.btnUsr15.Name = "btnUsr15"
        Me.btnUsr15.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr15.TabIndex = 14
        Me.btnUsr15.Text = "Usuario 15"
        Me.btnUsr15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr15.UseVisualStyleBackColor = True
        Me.btnUsr15.Visible = False
        '
        'btnUsr14
        '
        Me.btnUsr14.Location = New System.Drawing.Point(133, 267)
        Me.btnUsr14.Name = "btnUsr14"
        Me.btnUsr14.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr14.TabIndex = 13
        Me.btnUsr14.Text = "Usuario 14"
        Me.btnUsr14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr14.UseVisualStyleBackColor = True
        Me.btnUsr14.Visible = False
        '
        'btnUsr13
        '
        Me.btnUsr13.Location = New System.Drawing.Point(16, 267)
        Me.btnUsr13.Name = "btnUsr13"
        Me.btnUsr13.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr13.TabIndex = 12
        Me.btnUsr13.Text = "Usuario 13"
        Me.btnUsr13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr13.UseVisualStyleBackColor = True
        Me.btnUsr13.Visible = False
        '
        'btnUsr12
        '
        Me.btnUsr12.Location = New System.Drawing.Point(368, 185)
        Me.btnUsr12.Name = "btnUsr12"
        Me.btnUsr12.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr12.TabIndex = 11
        Me.btnUsr12.Text = "Usuario 12"
        Me.btnUsr12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr12.UseVisualStyleBackColor = True
        Me.btnUsr12.Visible = False
        '
        'btnUsr11
        '
        Me.btnUsr11.Location = New System.Drawing.Point(250, 185)
        Me.btnUsr11.Name = "btnUsr11"
        Me.btnUsr11.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr11.TabIndex = 10
        Me.btnUsr11.Text = "Usuario 11"
        Me.btnUsr11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr11.UseVisualStyleBackColor = True
        Me.btnUsr11.Visible = False
        '
        'btnUsr10
        '
        Me.btnUsr10.Location = New System.Drawing.Point(133, 185)
        Me.btnUsr10.Name = "btnUsr10"
        Me.btnUsr10.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr10.TabIndex = 9
        Me.btnUsr10.Text = "Usuario 10"
        Me.btnUsr10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr10.UseVisualStyleBackColor = True
        Me.btnUsr10.Visible = False
        '
        'btnUsr9
        '
        Me.btnUsr9.Location = New System.Drawing.Point(16, 185)
        Me.btnUsr9.Name = "btnUsr9"
        Me.btnUsr9.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr9.TabIndex = 8
        Me.btnUsr9.Text = "Usuario 9"
        Me.btnUsr9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr9.UseVisualStyleBackColor = True
        Me.btnUsr9.Visible = False
        '
        'btnUsr8
        '
        Me.btnUsr8.Location = New System.Drawing.Point(368, 100)
        Me.btnUsr8.Name = "btnUsr8"
        Me.btnUsr8.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr8.TabIndex = 7
        Me.btnUsr8.Text = "Usuario 8"
        Me.btnUsr8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr8.UseVisualStyleBackColor = True
        Me.btnUsr8.Visible = False
        '
        'btnUsr7
        '
        Me.btnUsr7.Location = New System.Drawing.Point(250, 100)
        Me.btnUsr7.Name = "btnUsr7"
        Me.btnUsr7.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr7.TabIndex = 6
        Me.btnUsr7.Text = "Usuario 7"
        Me.btnUsr7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr7.UseVisualStyleBackColor = True
        Me.btnUsr7.Visible = False
        '
        'btnUsr6
        '
        Me.btnUsr6.Location = New System.Drawing.Point(133, 100)
        Me.btnUsr6.Name = "btnUsr6"
        Me.btnUsr6.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr6.TabIndex = 5
        Me.btnUsr6.Text = "Usuario 6"
        Me.btnUsr6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr6.UseVisualStyleBackColor = True
        Me.btnUsr6.Visible = False
        '
        'btnUsr5
        '
        Me.btnUsr5.Location = New System.Drawing.Point(16, 100)
        Me.btnUsr5.Name = "btnUsr5"
        Me.btnUsr5.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr5.TabIndex = 4
        Me.btnUsr5.Text = "Usuario 5"
        Me.btnUsr5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr5.UseVisualStyleBackColor = True
        Me.btnUsr5.Visible = False
        '
        'btnUsr4
        '
        Me.btnUsr4.Location = New System.Drawing.Point(368, 17)
        Me.btnUsr4.Name = "btnUsr4"
        Me.btnUsr4.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr4.TabIndex = 3
        Me.btnUsr4.Text = "Usuario 4"
        Me.btnUsr4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr4.UseVisualStyleBackColor = True
        Me.btnUsr4.Visible = False
        '
        'btnUsr3
        '
        Me.btnUsr3.Location = New System.Drawing.Point(250, 17)
        Me.btnUsr3.Name = "btnUsr3"
        Me.btnUsr3.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr3.TabIndex = 2
        Me.btnUsr3.Text = "Usuario 3"
        Me.btnUsr3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr3.UseVisualStyleBackColor = True
        Me.btnUsr3.Visible = False
        '
        'btnUsr2
        '
        Me.btnUsr2.Location = New System.Drawing.Point(133, 17)
        Me.btnUsr2.Name = "btnUsr2"
        Me.btnUsr2.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr2.TabIndex = 1
        Me.btnUsr2.Text = "Usuario 2"
        Me.btnUsr2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr2.UseVisualStyleBackColor = True
        Me.btnUsr2.Visible = False
        '
        'btnUsr1
        '
        Me.btnUsr1.Location = New System.Drawing.Point(16, 17)
        Me.btnUsr1.Name = "btnUsr1"
        Me.btnUsr1.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr1.TabIndex = 0
        Me.btnUsr1.Text = "Usuario 1"
        Me.btnUsr1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr1.UseVisualStyleBackColor = True
        Me.btnUsr1.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnExternos)
        Me.Panel3.Controls.Add(Me.btnEmpresa16)
        Me.Panel3.Controls.Add(Me.btnEmpresa15)
        Me.Panel3.Controls.Add(Me.btnEmpresa14)
        Me.Panel3.Controls.Add(Me.btnEmpresa13)
        Me.Panel3.Controls.Add(Me.btnEmpresa12)
        Me.Panel3.Controls.Add(Me.btnEmpresa11)
        Me.Panel3.Controls.Add(Me.btnEmpresa10)
        Me.Panel3.Controls.Add(Me.btnEmpresa9)
        Me.Panel3.Location = New System.Drawing.Point(240, 4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(223, 680)
        Me.Panel3.TabIndex = 43
        '
        'btnExternos
        '
        Me.btnExternos.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnExternos.Image = CType(resources.GetObject("btnExternos.Image"), System.Drawing.Image)
        Me.btnExternos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExternos.Location = New System.Drawing.Point(0, 576)
        Me.btnExternos.Name = "btnExternos"
        Me.btnExternos.Size = New System.Drawing.Size(223, 72)
        Me.btnExternos.TabIndex = 18
        Me.btnExternos.Text = "Externos"
        Me.btnExternos.UseVisualStyleBackColor = True
        '
        'btnEmpresa16
        '
        Me.btnEmpresa16.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa16.Image = CType(resources.GetObject("btnEmpresa16.Image"), System.Drawing.Image)
        Me.btnEmpresa16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa16.Location = New System.Drawing.Point(0, 504)
        Me.btnEmpresa16.Name = "btnEmpresa16"
        Me.btnEmpresa16.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa16.TabIndex = 17
        Me.btnEmpresa16.Text = "PLogistics"
        Me.btnEmpresa16.UseVisualStyleBackColor = True
        '
        'btnEmpresa15
        '
        Me.btnEmpresa15.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa15.Image = My.Resources.Resources.flores
        Me.btnEmpresa15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa15.Location = New System.Drawing.Point(0, 432)
        Me.btnEmpresa15.Name = "btnEmpresa15"
        Me.btnEmpresa15.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa15.TabIndex = 16
        Me.btnEmpresa15.Text = "Amato"
        Me.btnEmpresa15.UseVisualStyleBackColor = True
        '
        'btnEmpresa14
        '
        Me.btnEmpresa14.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa14.Image = My.Resources.Resources.cubiertos
        Me.btnEmpresa14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa14.Location = New System.Drawing.Point(0, 360)
        Me.btnEmpresa14.Name = "btnEmpresa14"
        Me.btnEmpresa14.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa14.TabIndex = 15
        Me.btnEmpresa14.Text = "Vert"
        Me.btnEmpresa14.UseVisualStyleBackColor = True
        '
        'btnEmpresa13
        '
        Me.btnEmpresa13.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa13.Image = My.Resources.Resources.escenario
        Me.btnEmpresa13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa13.Location = New System.Drawing.Point(0, 288)
        Me.btnEmpresa13.Name = "btnEmpresa13"
        Me.btnEmpresa13.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa13.TabIndex = 14
        Me.btnEmpresa13.Text = "E3"
        Me.btnEmpresa13.UseVisualStyleBackColor = True
        '
        'btnEmpresa12
        '
        Me.btnEmpresa12.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa12.Image = My.Resources.Resources.vino
        Me.btnEmpresa12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa12.Location = New System.Drawing.Point(0, 216)
        Me.btnEmpresa12.Name = "btnEmpresa12"
        Me.btnEmpresa12.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa12.TabIndex = 13
        Me.btnEmpresa12.Text = "Mulatta"
        Me.btnEmpresa12.UseVisualStyleBackColor = True
        '
        'btnEmpresa11
        '
        Me.btnEmpresa11.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa11.Image = CType(resources.GetObject("btnEmpresa11.Image"), System.Drawing.Image)
        Me.btnEmpresa11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa11.Location = New System.Drawing.Point(0, 144)
        Me.btnEmpresa11.Name = "btnEmpresa11"
        Me.btnEmpresa11.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa11.TabIndex = 12
        Me.btnEmpresa11.Text = "Law Crew"
        Me.btnEmpresa11.UseVisualStyleBackColor = True
        '
        'btnEmpresa10
        '
        Me.btnEmpresa10.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa10.Image = My.Resources.Resources.Tesutti
        Me.btnEmpresa10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa10.Location = New System.Drawing.Point(0, 72)
        Me.btnEmpresa10.Name = "btnEmpresa10"
        Me.btnEmpresa10.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa10.TabIndex = 11
        Me.btnEmpresa10.Text = "Tesutti"
        Me.btnEmpresa10.UseVisualStyleBackColor = True
        '
        'btnEmpresa9
        '
        Me.btnEmpresa9.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEmpresa9.Image = CType(resources.GetObject("btnEmpresa9.Image"), System.Drawing.Image)
        Me.btnEmpresa9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmpresa9.Location = New System.Drawing.Point(0, 0)
        Me.btnEmpresa9.Name = "btnEmpresa9"
        Me.btnEmpresa9.Size = New System.Drawing.Size(223, 72)
        Me.btnEmpresa9.TabIndex = 10
        Me.btnEmpresa9.Text = "Lumica"
        Me.btnEmpresa9.UseVisualStyleBackColor = True
        '
        'btnUsr20
        '
        Me.btnUsr20.Location = New System.Drawing.Point(368, 352)
        Me.btnUsr20.Name = "btnUsr20"
        Me.btnUsr20.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr20.TabIndex = 19
        Me.btnUsr20.Text = "Usuario 20"
        Me.btnUsr20.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr20.UseVisualStyleBackColor = True
        Me.btnUsr20.Visible = False
        '
        'btnUsr19
        '
        Me.btnUsr19.Location = New System.Drawing.Point(250, 352)
        Me.btnUsr19.Name = "btnUsr19"
        Me.btnUsr19.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr19.TabIndex = 18
        Me.btnUsr19.Text = "Usuario 19"
        Me.btnUsr19.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr19.UseVisualStyleBackColor = True
        Me.btnUsr19.Visible = False
        '
        'btnUsr18
        '
        Me.btnUsr18.Location = New System.Drawing.Point(133, 352)
        Me.btnUsr18.Name = "btnUsr18"
        Me.btnUsr18.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr18.TabIndex = 17
        Me.btnUsr18.Text = "Usuario 18"
        Me.btnUsr18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr18.UseVisualStyleBackColor = True
        Me.btnUsr18.Visible = False
        '
        'btnUsr17
        '
        Me.btnUsr17.Location = New System.Drawing.Point(16, 352)
        Me.btnUsr17.Name = "btnUsr17"
        Me.btnUsr17.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr17.TabIndex = 16
        Me.btnUsr17.Text = "Usuario 17"
        Me.btnUsr17.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr17.UseVisualStyleBackColor = True
        Me.btnUsr17.Visible = False
        '
        'btnUsr24
        '
        Me.btnUsr24.Location = New System.Drawing.Point(368, 436)
        Me.btnUsr24.Name = "btnUsr24"
        Me.btnUsr24.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr24.TabIndex = 23
        Me.btnUsr24.Text = "Usuario 24"
        Me.btnUsr24.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr24.UseVisualStyleBackColor = True
        Me.btnUsr24.Visible = False
        '
        'btnUsr23
        '
        Me.btnUsr23.Location = New System.Drawing.Point(250, 436)
        Me.btnUsr23.Name = "btnUsr23"
        Me.btnUsr23.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr23.TabIndex = 22
        Me.btnUsr23.Text = "Usuario 23"
        Me.btnUsr23.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr23.UseVisualStyleBackColor = True
        Me.btnUsr23.Visible = False
        '
        'btnUsr22
        '
        Me.btnUsr22.Location = New System.Drawing.Point(133, 436)
        Me.btnUsr22.Name = "btnUsr22"
        Me.btnUsr22.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr22.TabIndex = 21
        Me.btnUsr22.Text = "Usuario 22"
        Me.btnUsr22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr22.UseVisualStyleBackColor = True
        Me.btnUsr22.Visible = False
        '
        'btnUsr21
        '
        Me.btnUsr21.Location = New System.Drawing.Point(16, 436)
        Me.btnUsr21.Name = "btnUsr21"
        Me.btnUsr21.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr21.TabIndex = 20
        Me.btnUsr21.Text = "Usuario 21"
        Me.btnUsr21.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr21.UseVisualStyleBackColor = True
        Me.btnUsr21.Visible = False
        '
        'btnUsr28
        '
        Me.btnUsr28.Location = New System.Drawing.Point(368, 520)
        Me.btnUsr28.Name = "btnUsr28"
        Me.btnUsr28.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr28.TabIndex = 27
        Me.btnUsr28.Text = "Usuario 28"
        Me.btnUsr28.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr28.UseVisualStyleBackColor = True
        Me.btnUsr28.Visible = False
        '
        'btnUsr27
        '
        Me.btnUsr27.Location = New System.Drawing.Point(250, 520)
        Me.btnUsr27.Name = "btnUsr27"
        Me.btnUsr27.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr27.TabIndex = 26
        Me.btnUsr27.Text = "Usuario 27"
        Me.btnUsr27.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr27.UseVisualStyleBackColor = True
        Me.btnUsr27.Visible = False
        '
        'btnUsr26
        '
        Me.btnUsr26.Location = New System.Drawing.Point(133, 520)
        Me.btnUsr26.Name = "btnUsr26"
        Me.btnUsr26.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr26.TabIndex = 25
        Me.btnUsr26.Text = "Usuario 26"
        Me.btnUsr26.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr26.UseVisualStyleBackColor = True
        Me.btnUsr26.Visible = False
        '
        'btnUsr25
        '
        Me.btnUsr25.Location = New System.Drawing.Point(16, 520)
        Me.btnUsr25.Name = "btnUsr25"
        Me.btnUsr25.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr25.TabIndex = 24
        Me.btnUsr25.Text = "Usuario 25"
        Me.btnUsr25.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr25.UseVisualStyleBackColor = True
        Me.btnUsr25.Visible = False
        '
        'btnUsr32
        '
        Me.btnUsr32.Location = New System.Drawing.Point(368, 604)
        Me.btnUsr32.Name = "btnUsr32"
        Me.btnUsr32.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr32.TabIndex = 31
        Me.btnUsr32.Text = "Usuario 32"
        Me.btnUsr32.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr32.UseVisualStyleBackColor = True
        Me.btnUsr32.Visible = False
        '
        'btnUsr31
        '
        Me.btnUsr31.Location = New System.Drawing.Point(250, 604)
        Me.btnUsr31.Name = "btnUsr31"
        Me.btnUsr31.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr31.TabIndex = 30
        Me.btnUsr31.Text = "Usuario 31"
        Me.btnUsr31.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr31.UseVisualStyleBackColor = True
        Me.btnUsr31.Visible = False
        '
        'btnUsr30
        '
        Me.btnUsr30.Location = New System.Drawing.Point(133, 604)
        Me.btnUsr30.Name = "btnUsr30"
        Me.btnUsr30.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr30.TabIndex = 29
        Me.btnUsr30.Text = "Usuario 30"
        Me.btnUsr30.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr30.UseVisualStyleBackColor = True
        Me.btnUsr30.Visible = False
        '
        'btnUsr29
        '
        Me.btnUsr29.Location = New System.Drawing.Point(16, 604)
        Me.btnUsr29.Name = "btnUsr29"
        Me.btnUsr29.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr29.TabIndex = 28
        Me.btnUsr29.Text = "Usuario 29"
        Me.btnUsr29.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr29.UseVisualStyleBackColor = True
        Me.btnUsr29.Visible = False
        '
        'btnUsr36
        '
        Me.btnUsr36.Location = New System.Drawing.Point(368, 688)
        Me.btnUsr36.Name = "btnUsr36"
        Me.btnUsr36.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr36.TabIndex = 35
        Me.btnUsr36.Text = "Usuario 36"
        Me.btnUsr36.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr36.UseVisualStyleBackColor = True
        Me.btnUsr36.Visible = False
        '
        'btnUsr35
        '
        Me.btnUsr35.Location = New System.Drawing.Point(250, 688)
        Me.btnUsr35.Name = "btnUsr35"
        Me.btnUsr35.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr35.TabIndex = 34
        Me.btnUsr35.Text = "Usuario 35"
        Me.btnUsr35.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr35.UseVisualStyleBackColor = True
        Me.btnUsr35.Visible = False
        '
        'btnUsr34
        '
        Me.btnUsr34.Location = New System.Drawing.Point(133, 688)
        Me.btnUsr34.Name = "btnUsr34"
        Me.btnUsr34.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr34.TabIndex = 33
        Me.btnUsr34.Text = "Usuario 34"
        Me.btnUsr34.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr34.UseVisualStyleBackColor = True
        Me.btnUsr34.Visible = False
        '
        'btnUsr33
        '
        Me.btnUsr33.Location = New System.Drawing.Point(16, 688)
        Me.btnUsr33.Name = "btnUsr33"
        Me.btnUsr33.Size = New System.Drawing.Size(112, 78)
        Me.btnUsr33.TabIndex = 32
        Me.btnUsr33.Text = "Usuario 33"
        Me.btnUsr33.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUsr33.UseVisualStyleBackColor = True
        Me.btnUsr33.Visible = False
        '
        'frmEmpresa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1007, 838)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PanelAbajo)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmEmpresa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Selección de Area y Usuario"
        Me.Panel1.ResumeLayout(False)
        Me.PanelAbajo.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelAbajo As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa7 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa6 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa5 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa4 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa3 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa2 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa1 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnUsr12 As System.Windows.Forms.Button
    Friend WithEvents btnUsr11 As System.Windows.Forms.Button
    Friend WithEvents btnUsr10 As System.Windows.Forms.Button
    Friend WithEvents btnUsr9 As System.Windows.Forms.Button
    Friend WithEvents btnUsr8 As System.Windows.Forms.Button
    Friend WithEvents btnUsr7 As System.Windows.Forms.Button
    Friend WithEvents btnUsr6 As System.Windows.Forms.Button
    Friend WithEvents btnUsr5 As System.Windows.Forms.Button
    Friend WithEvents btnUsr4 As System.Windows.Forms.Button
    Friend WithEvents btnUsr3 As System.Windows.Forms.Button
    Friend WithEvents btnUsr2 As System.Windows.Forms.Button
    Friend WithEvents btnUsr1 As System.Windows.Forms.Button
    Friend WithEvents btnUsr16 As System.Windows.Forms.Button
    Friend WithEvents btnUsr15 As System.Windows.Forms.Button
    Friend WithEvents btnUsr14 As System.Windows.Forms.Button
    Friend WithEvents btnUsr13 As System.Windows.Forms.Button
    Friend WithEvents btnConsultas As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa8 As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnEmpresa16 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa15 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa14 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa13 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa12 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa11 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa10 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa9 As System.Windows.Forms.Button
    Friend WithEvents btnEmpresa20 As System.Windows.Forms.Button
    Friend WithEvents btnCargas As System.Windows.Forms.Button
    Friend WithEvents btnInternos As System.Windows.Forms.Button
    Friend WithEvents btnExternos As System.Windows.Forms.Button
    Friend WithEvents btnUsr36 As System.Windows.Forms.Button
    Friend WithEvents btnUsr35 As System.Windows.Forms.Button
    Friend WithEvents btnUsr34 As System.Windows.Forms.Button
    Friend WithEvents btnUsr33 As System.Windows.Forms.Button
    Friend WithEvents btnUsr32 As System.Windows.Forms.Button
    Friend WithEvents btnUsr31 As System.Windows.Forms.Button
    Friend WithEvents btnUsr30 As System.Windows.Forms.Button
    Friend WithEvents btnUsr29 As System.Windows.Forms.Button
    Friend WithEvents btnUsr28 As System.Windows.Forms.Button
    Friend WithEvents btnUsr27 As System.Windows.Forms.Button
    Friend WithEvents btnUsr26 As System.Windows.Forms.Button
    Friend WithEvents btnUsr25 As System.Windows.Forms.Button
    Friend WithEvents btnUsr24 As System.Windows.Forms.Button
    Friend WithEvents btnUsr23 As System.Windows.Forms.Button
    Friend WithEvents btnUsr22 As System.Windows.Forms.Button
    Friend WithEvents btnUsr21 As System.Windows.Forms.Button
    Friend WithEvents btnUsr20 As System.Windows.Forms.Button
    Friend WithEvents btnUsr19 As System.Windows.Forms.Button
    Friend WithEvents btnUsr18 As System.Windows.Forms.Button
    Friend WithEvents btnUsr17 As System.Windows.Forms.Button
End Class
