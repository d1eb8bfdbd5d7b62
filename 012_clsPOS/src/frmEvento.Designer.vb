Partial Class frmEvento
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblE50 = New System.Windows.Forms.Label()
        Me.btnE50 = New System.Windows.Forms.Button()
        Me.lblE49 = New System.Windows.Forms.Label()
        Me.btnE49 = New System.Windows.Forms.Button()
        Me.lblE48 = New System.Windows.Forms.Label()
        Me.btnE48 = New System.Windows.Forms.Button()
        Me.lblE47 = New System.Windows.Forms.Label()
        Me.btnE47 = New System.Windows.Forms.Button()
        Me.lblE46 = New System.Windows.Forms.Label()
        Me.btnE46 = New System.Windows.Forms.Button()
        Me.lblE45 = New System.Windows.Forms.Label()
        Me.btnE45 = New System.Windows.Forms.Button()
        Me.lblE44 = New System.Windows.Forms.Label()
        Me.btnE44 = New System.Windows.Forms.Button()
        Me.lblE43 = New System.Windows.Forms.Label()
        Me.btnE43 = New System.Windows.Forms.Button()
        Me.lblE42 = New System.Windows.Forms.Label()
        Me.btnE42 = New System.Windows.Forms.Button()
        Me.lblE41 = New System.Windows.Forms.Label()
        Me.btnE41 = New System.Windows.Forms.Button()
        Me.lblE40 = New System.Windows.Forms.Label()
        Me.btnE40 = New System.Windows.Forms.Button()
        Me.lblE39 = New System.Windows.Forms.Label()
        Me.btnE39 = New System.Windows.Forms.Button()
        Me.lblE38 = New System.Windows.Forms.Label()
        Me.btnE38 = New System.Windows.Forms.Button()
        Me.lblE37 = New System.Windows.Forms.Label()
        Me.btnE37 = New System.Windows.Forms.Button()
        Me.lblE36 = New System.Windows.Forms.Label()
        Me.btnE36 = New System.Windows.Forms.Button()
        Me.lblE35 = New System.Windows.Forms.Label()
        Me.btnE35 = New System.Windows.Forms.Button()
        Me.lblE34 = New System.Windows.Forms.Label()
        Me.btnE34 = New System.Windows.Forms.Button()
        Me.lblE33 = New System.Windows.Forms.Label()
        Me.btnE33 = New System.Windows.Forms.Button()
        Me.lblE32 = New System.Windows.Forms.Label()
        Me.btnE32 = New System.Windows.Forms.Button()
        Me.lblE31 = New System.Windows.Forms.Label()
        Me.btnE31 = New System.Windows.Forms.Button()
        Me.lblE30 = New System.Windows.Forms.Label()
        Me.btnE30 = New System.Windows.Forms.Button()
        Me.lblE29 = New System.Windows.Forms.Label()
        Me.btnE29 = New System.Windows.Forms.Button()
        Me.lblE28 = New System.Windows.Forms.Label()
        Me.btnE28 = New System.Windows.Forms.Button()
        Me.lblE27 = New System.Windows.Forms.Label()
        Me.btnE27 = New System.Windows.Forms.Button()
        Me.lblE26 = New System.Windows.Forms.Label()
        Me.btnE26 = New System.Windows.Forms.Button()
        Me.lblE25 = New System.Windows.Forms.Label()
        Me.btnE25 = New System.Windows.Forms.Button()
        Me.lblE24 = New System.Windows.Forms.Label()
        Me.btnE24 = New System.Windows.Forms.Button()
        Me.lblE23 = New System.Windows.Forms.Label()
        Me.btnE23 = New System.Windows.Forms.Button()
        Me.lblE22 = New System.Windows.Forms.Label()
        Me.btnE22 = New System.Windows.Forms.Button()
        Me.lblE21 = New System.Windows.Forms.Label()
        Me.btnE21 = New System.Windows.Forms.Button()
        Me.lblE20 = New System.Windows.Forms.Label()
        Me.btnE20 = New System.Windows.Forms.Button()
        Me.lblE19 = New System.Windows.Forms.Label()
        Me.btnE19 = New System.Windows.Forms.Button()
        Me.lblE18 = New System.Windows.Forms.Label()
        Me.btnE18 = New System.Windows.Forms.Button()
        Me.lblE17 = New System.Windows.Forms.Label()
        Me.btnE17 = New System.Windows.Forms.Button()
        Me.lblE16 = New System.Windows.Forms.Label()
        Me.btnE16 = New System.Windows.Forms.Button()
        Me.lblE15 = New System.Windows.Forms.Label()
        Me.btnE15 = New System.Windows.Forms.Button()
        Me.lblE14 = New System.Windows.Forms.Label()
        Me.btnE14 = New System.Windows.Forms.Button()
        Me.lblE13 = New System.Windows.Forms.Label()
        Me.btnE13 = New System.Windows.Forms.Button()
        Me.lblE12 = New System.Windows.Forms.Label()
        Me.btnE12 = New System.Windows.Forms.Button()
        Me.lblE11 = New System.Windows.Forms.Label()
        Me.btnE11 = New System.Windows.Forms.Button()
        Me.lblE10 = New System.Windows.Forms.Label()
        Me.btnE10 = New System.Windows.Forms.Button()
        Me.lblE9 = New System.Windows.Forms.Label()
        Me.btnE9 = New System.Windows.Forms.Button()
        Me.lblE8 = New System.Windows.Forms.Label()
        Me.btnE8 = New System.Windows.Forms.Button()
        Me.lblE7 = New System.Windows.Forms.Label()
        Me.btnE7 = New System.Windows.Forms.Button()
        Me.lblE6 = New System.Windows.Forms.Label()
        Me.btnE6 = New System.Windows.Forms.Button()
        Me.lblE5 = New System.Windows.Forms.Label()
        Me.btnE5 = New System.Windows.Forms.Button()
        Me.lblE4 = New System.Windows.Forms.Label()
        Me.btnE4 = New System.Windows.Forms.Button()
        Me.lblE3 = New System.Windows.Forms.Label()
        Me.btnE3 = New System.Windows.Forms.Button()
        Me.lblE2 = New System.Windows.Forms.Label()
        Me.btnE2 = New System.Windows.Forms.Button()
        Me.lblE1 = New System.Windows.Forms.Label()
        Me.btnE1 = New System.Windows.Forms.Button()
        Me.PanelAbajo = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnE60 = New System.Windows.Forms.Button()
        Me.lblE59 = New System.Windows.Forms.Label()
        Me.btnE59 = New System.Windows.Forms.Button()
        Me.lblE58 = New System.Windows.Forms.Label()
        Me.btnE58 = New System.Windows.Forms.Button()
        Me.lblE57 = New System.Windows.Forms.Label()
        Me.btnE57 = New System.Windows.Forms.Button()
        Me.lblE56 = New System.Windows.Forms.Label()
        Me.btnE56 = New System.Windows.Forms.Button()
        Me.lblE55 = New System.Windows.Forms.Label()
        Me.btnE55 = New System.Windows.Forms.Button()
        Me.lblE54 = New System.Windows.Forms.Label()
        Me.btnE54 = New System.Windows.Forms.Button()
        Me.lblE53 = New System.Windows.Forms.Label()
        Me.btnE53 = New System.Windows.Forms.Button()
        Me.lblE52 = New System.Windows.Forms.Label()
        Me.btnE52 = New System.Windows.Forms.Button()
        Me.lblE51 = New System.Windows.Forms.Label()
        Me.btnE51 = New System.Windows.Forms.Button()
        Me.lblE60 = New System.Windows.Forms.Label()
        Me.lblE70 = New System.Windows.Forms.Label()
        Me.btnE70 = New System.Windows.Forms.Button()
        Me.lblE69 = New System.Windows.Forms.Label()
        Me.btnE69 = New System.Windows.Forms.Button()
        Me.lblE68 = New System.Windows.Forms.Label()
        Me.btnE68 = New System.Windows.Forms.Button()
        Me.lblE67 = New System.Windows.Forms.Label()
        Me.btnE67 = New System.Windows.Forms.Button()
        Me.lblE66 = New System.Windows.Forms.Label()
        Me.btnE66 = New System.Windows.Forms.Button()
        Me.lblE65 = New System.Windows.Forms.Label()
        Me.btnE65 = New System.Windows.Forms.Button()
        Me.lblE64 = New System.Windows.Forms.Label()
        Me.btnE64 = New System.Windows.Forms.Button()
        Me.lblE63 = New System.Windows.Forms.Label()
        Me.btnE63 = New System.Windows.Forms.Button()
        Me.lblE62 = New System.Windows.Forms.Label()
        Me.btnE62 = New System.Windows.Forms.Button()
        Me.lblE61 = New System.Windows.Forms.Label()
        Me.btnE61 = New System.Windows.Forms.Button()
        Me.Panel2.SuspendLayout()
        Me.PanelAbajo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblE70)
        Me.Panel2.Controls.Add(Me.btnE70)
        Me.Panel2.Controls.Add(Me.lblE69)
        Me.Panel2.Controls.Add(Me.btnE69)
        Me.Panel2.Controls.Add(Me.lblE68)
        Me.Panel2.Controls.Add(Me.btnE68)
        Me.Panel2.Controls.Add(Me.lblE67)
        Me.Panel2.Controls.Add(Me.btnE67)
        Me.Panel2.Controls.Add(Me.lblE66)
        Me.Panel2.Controls.Add(Me.btnE66)
        Me.Panel2.Controls.Add(Me.lblE65)
        Me.Panel2.Controls.Add(Me.btnE65)
        Me.Panel2.Controls.Add(Me.lblE64)
        Me.Panel2.Controls.Add(Me.btnE64)
        Me.Panel2.Controls.Add(Me.lblE63)
        Me.Panel2.Controls.Add(Me.btnE63)
        Me.Panel2.Controls.Add(Me.lblE62)
        Me.Panel2.Controls.Add(Me.btnE62)
        Me.Panel2.Controls.Add(Me.lblE61)
        Me.Panel2.Controls.Add(Me.btnE61)
        Me.Panel2.Controls.Add(Me.lblE60)
        Me.Panel2.Controls.Add(Me.btnE60)
        Me.Panel2.Controls.Add(Me.lblE59)
        Me.Panel2.Controls.Add(Me.btnE59)
        Me.Panel2.Controls.Add(Me.lblE58)
        Me.Panel2.Controls.Add(Me.btnE58)
        Me.Panel2.Controls.Add(Me.lblE57)
        Me.Panel2.Controls.Add(Me.btnE57)
        Me.Panel2.Controls.Add(Me.lblE56)
        Me.Panel2.Controls.Add(Me.btnE56)
        Me.Panel2.Controls.Add(Me.lblE55)
        Me.Panel2.Controls.Add(Me.btnE55)
        Me.Panel2.Controls.Add(Me.lblE54)
        Me.Panel2.Controls.Add(Me.btnE54)
        Me.Panel2.Controls.Add(Me.lblE53)
        Me.Panel2.Controls.Add(Me.btnE53)
        Me.Panel2.Controls.Add(Me.lblE52)
        Me.Panel2.Controls.Add(Me.btnE52)
        Me.Panel2.Controls.Add(Me.lblE51)
        Me.Panel2.Controls.Add(Me.btnE51)
        Me.Panel2.Controls.Add(Me.lblE50)
        Me.Panel2.Controls.Add(Me.btnE50)
        Me.Panel2.Controls.Add(Me.lblE49)
        Me.Panel2.Controls.Add(Me.btnE49)
        Me.Panel2.Controls.Add(Me.lblE48)
        Me.Panel2.Controls.Add(Me.btnE48)
        Me.Panel2.Controls.Add(Me.lblE47)
        Me.Panel2.Controls.Add(Me.btnE47)
        Me.Panel2.Controls.Add(Me.lblE46)
        Me.Panel2.Controls.Add(Me.btnE46)
        Me.Panel2.Controls.Add(Me.lblE45)
        Me.Panel2.Controls.Add(Me.btnE45)
        Me.Panel2.Controls.Add(Me.lblE44)
        Me.Panel2.Controls.Add(Me.btnE44)
        Me.Panel2.Controls.Add(Me.lblE43)
        Me.Panel2.Controls.Add(Me.btnE43)
        Me.Panel2.Controls.Add(Me.lblE42)
        Me.Panel2.Controls.Add(Me.btnE42)
        Me.Panel2.Controls.Add(Me.lblE41)
        Me.Panel2.Controls.Add(Me.btnE41)
        Me.Panel2.Controls.Add(Me.lblE40)
        Me.Panel2.Controls.Add(Me.btnE40)
        Me.Panel2.Controls.Add(Me.lblE39)
        Me.Panel2.Controls.Add(Me.btnE39)
        Me.Panel2.Controls.Add(Me.lblE38)
        Me.Panel2.Controls.Add(Me.btnE38)
        Me.Panel2.Controls.Add(Me.lblE37)
        Me.Panel2.Controls.Add(Me.btnE37)
        Me.Panel2.Controls.Add(Me.lblE36)
        Me.Panel2.Controls.Add(Me.btnE36)
        Me.Panel2.Controls.Add(Me.lblE35)
        Me.Panel2.Controls.Add(Me.btnE35)
        Me.Panel2.Controls.Add(Me.lblE34)
        Me.Panel2.Controls.Add(Me.btnE34)
        Me.Panel2.Controls.Add(Me.lblE33)
        Me.Panel2.Controls.Add(Me.btnE33)
        Me.Panel2.Controls.Add(Me.lblE32)
        Me.Panel2.Controls.Add(Me.btnE32)
        Me.Panel2.Controls.Add(Me.lblE31)
        Me.Panel2.Controls.Add(Me.btnE31)
        Me.Panel2.Controls.Add(Me.lblE30)
        Me.Panel2.Controls.Add(Me.btnE30)
        Me.Panel2.Controls.Add(Me.lblE29)
        Me.Panel2.Controls.Add(Me.btnE29)
        Me.Panel2.Controls.Add(Me.lblE28)
        Me.Panel2.Controls.Add(Me.btnE28)
        Me.Panel2.Controls.Add(Me.lblE27)
        Me.Panel2.Controls.Add(Me.btnE27)
        Me.Panel2.Controls.Add(Me.lblE26)
        Me.Panel2.Controls.Add(Me.btnE26)
        Me.Panel2.Controls.Add(Me.lblE25)
        Me.Panel2.Controls.Add(Me.btnE25)
        Me.Panel2.Controls.Add(Me.lblE24)
        Me.Panel2.Controls.Add(Me.btnE24)
        Me.Panel2.Controls.Add(Me.lblE23)
        Me.Panel2.Controls.Add(Me.btnE23)
        Me.Panel2.Controls.Add(Me.lblE22)
        Me.Panel2.Controls.Add(Me.btnE22)
        Me.Panel2.Controls.Add(Me.lblE21)
        Me.Panel2.Controls.Add(Me.btnE21)
        Me.Panel2.Controls.Add(Me.lblE20)
        Me.Panel2.Controls.Add(Me.btnE20)
        Me.Panel2.Controls.Add(Me.lblE19)
        Me.Panel2.Controls.Add(Me.btnE19)
        Me.Panel2.Controls.Add(Me.lblE18)
        Me.Panel2.Controls.Add(Me.btnE18)
        Me.Panel2.Controls.Add(Me.lblE17)
        Me.Panel2.Controls.Add(Me.btnE17)
        Me.Panel2.Controls.Add(Me.lblE16)
        Me.Panel2.Controls.Add(Me.btnE16)
        Me.Panel2.Controls.Add(Me.lblE15)
        Me.Panel2.Controls.Add(Me.btnE15)
        Me.Panel2.Controls.Add(Me.lblE14)
        Me.Panel2.Controls.Add(Me.btnE14)
        Me.Panel2.Controls.Add(Me.lblE13)
        Me.Panel2.Controls.Add(Me.btnE13)
        Me.Panel2.Controls.Add(Me.lblE12)
        Me.Panel2.Controls.Add(Me.btnE12)
        Me.Panel2.Controls.Add(Me.lblE11)
        Me.Panel2.Controls.Add(Me.btnE11)
        Me.Panel2.Controls.Add(Me.lblE10)
        Me.Panel2.Controls.Add(Me.btnE10)
        Me.Panel2.Controls.Add(Me.lblE9)
        Me.Panel2.Controls.Add(Me.btnE9)
        Me.Panel2.Controls.Add(Me.lblE8)
        Me.Panel2.Controls.Add(Me.btnE8)
        Me.Panel2.Controls.Add(Me.lblE7)
        Me.Panel2.Controls.Add(Me.btnE7)
        Me.Panel2.Controls.Add(Me.lblE6)
        Me.Panel2.Controls.Add(Me.btnE6)
        Me.Panel2.Controls.Add(Me.lblE5)
        Me.Panel2.Controls.Add(Me.btnE5)
        Me.Panel2.Controls.Add(Me.lblE4)
        Me.Panel2.Controls.Add(Me.btnE4)
        Me.Panel2.Controls.Add(Me.lblE3)
        Me.Panel2.Controls.Add(Me.btnE3)
        Me.Panel2.Controls.Add(Me.lblE2)
        Me.Panel2.Controls.Add(Me.btnE2)
        Me.Panel2.Controls.Add(Me.lblE1)
        Me.Panel2.Controls.Add(Me.btnE1)
        Me.Panel2.Location = New System.Drawing.Point(12, -2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1209, 821)
        Me.Panel2.TabIndex = 43
        '
        'lblE50
        '
        Me.lblE50.Location = New System.Drawing.Point(1074, 549)
        Me.lblE50.Name = "lblE50"
        Me.lblE50.Size = New System.Drawing.Size(112, 32)
        Me.lblE50.TabIndex = 115
        Me.lblE50.Text = "Label19"
        Me.lblE50.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE50.Visible = False
        '
        'btnE50
        '
        Me.btnE50.Location = New System.Drawing.Point(1074, 469)
        Me.btnE50.Name = "btnE50"
        Me.btnE50.Size = New System.Drawing.Size(112, 78)
        Me.btnE50.TabIndex = 114
        Me.btnE50.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE50.UseVisualStyleBackColor = True
        Me.btnE50.Visible = False
        '
        'lblE49
        '
        Me.lblE49.Location = New System.Drawing.Point(956, 549)
        Me.lblE49.Name = "lblE49"
        Me.lblE49.Size = New System.Drawing.Size(112, 32)
        Me.lblE49.TabIndex = 113
        Me.lblE49.Text = "Label20"
        Me.lblE49.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE49.Visible = False
        '
        'btnE49
        '
        Me.btnE49.Location = New System.Drawing.Point(956, 469)
        Me.btnE49.Name = "btnE49"
        Me.btnE49.Size = New System.Drawing.Size(112, 78)
        Me.btnE49.TabIndex = 112
        Me.btnE49.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE49.UseVisualStyleBackColor = True
        Me.btnE49.Visible = False
        '
        'lblE48
        '
        Me.lblE48.Location = New System.Drawing.Point(838, 549)
        Me.lblE48.Name = "lblE48"
        Me.lblE48.Size = New System.Drawing.Size(112, 32)
        Me.lblE48.TabIndex = 111
        Me.lblE48.Text = "Label21"
        Me.lblE48.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE48.Visible = False
        '
        'btnE48
        '
        Me.btnE48.Location = New System.Drawing.Point(838, 469)
        Me.btnE48.Name = "btnE48"
        Me.btnE48.Size = New System.Drawing.Size(112, 78)
        Me.btnE48.TabIndex = 110
        Me.btnE48.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE48.UseVisualStyleBackColor = True
        Me.btnE48.Visible = False
        '
        'lblE47
        '
        Me.lblE47.Location = New System.Drawing.Point(720, 549)
        Me.lblE47.Name = "lblE47"
        Me.lblE47.Size = New System.Drawing.Size(112, 32)
        Me.lblE47.TabIndex = 109
        Me.lblE47.Text = "Label22"
        Me.lblE47.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE47.Visible = False
        '
        'btnE47
        '
        Me.btnE47.Location = New System.Drawing.Point(720, 469)
        Me.btnE47.Name = "btnE47"
        Me.btnE47.Size = New System.Drawing.Size(112, 78)
        Me.btnE47.TabIndex = 108
        Me.btnE47.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE47.UseVisualStyleBackColor = True
        Me.btnE47.Visible = False
        '
        'lblE46
        '
        Me.lblE46.Location = New System.Drawing.Point(602, 549)
        Me.lblE46.Name = "lblE46"
        Me.lblE46.Size = New System.Drawing.Size(112, 32)
        Me.lblE46.TabIndex = 107
        Me.lblE46.Text = "Label23"
        Me.lblE46.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE46.Visible = False
        '
        'btnE46
        '
        Me.btnE46.Location = New System.Drawing.Point(602, 469)
        Me.btnE46.Name = "btnE46"
        Me.btnE46.Size = New System.Drawing.Size(112, 78)
        Me.btnE46.TabIndex = 106
        Me.btnE46.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE46.UseVisualStyleBackColor = True
        Me.btnE46.Visible = False
        '
        'lblE45
        '
        Me.lblE45.Location = New System.Drawing.Point(484, 549)
        Me.lblE45.Name = "lblE45"
        Me.lblE45.Size = New System.Drawing.Size(112, 32)
        Me.lblE45.TabIndex = 105
        Me.lblE45.Text = "Label24"
        Me.lblE45.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE45.Visible = False
        '
        'btnE45
        '
        Me.btnE45.Location = New System.Drawing.Point(484, 469)
        Me.btnE45.Name = "btnE45"
        Me.btnE45.Size = New System.Drawing.Size(112, 78)
        Me.btnE45.TabIndex = 104
        Me.btnE45.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE45.UseVisualStyleBackColor = True
        Me.btnE45.Visible = False
        '
        'lblE44
        '
        Me.lblE44.Location = New System.Drawing.Point(366, 549)
        Me.lblE44.Name = "lblE44"
        Me.lblE44.Size = New System.Drawing.Size(112, 32)
        Me.lblE44.TabIndex = 103
        Me.lblE44.Text = "Label19"
        Me.lblE44.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE44.Visible = False
        '
        'btnE44
        '
        Me.btnE44.Location = New System.Drawing.Point(366, 469)
        Me.btnE44.Name = "btnE44"
        Me.btnE44.Size = New System.Drawing.Size(112, 78)
        Me.btnE44.TabIndex = 102
        Me.btnE44.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE44.UseVisualStyleBackColor = True
        Me.btnE44.Visible = False
        '
        'lblE43
        '
        Me.lblE43.Location = New System.Drawing.Point(248, 549)
        Me.lblE43.Name = "lblE43"
        Me.lblE43.Size = New System.Drawing.Size(112, 32)
        Me.lblE43.TabIndex = 101
        Me.lblE43.Text = "Label20"
        Me.lblE43.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE43.Visible = False
        '
        'btnE43
        '
        Me.btnE43.Location = New System.Drawing.Point(248, 469)
        Me.btnE43.Name = "btnE43"
        Me.btnE43.Size = New System.Drawing.Size(112, 78)
        Me.btnE43.TabIndex = 100
        Me.btnE43.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE43.UseVisualStyleBackColor = True
        Me.btnE43.Visible = False
        '
        'lblE42
        '
        Me.lblE42.Location = New System.Drawing.Point(130, 549)
        Me.lblE42.Name = "lblE42"
        Me.lblE42.Size = New System.Drawing.Size(112, 32)
        Me.lblE42.TabIndex = 99
        Me.lblE42.Text = "Label21"
        Me.lblE42.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE42.Visible = False
        '
        'btnE42
        '
        Me.btnE42.Location = New System.Drawing.Point(130, 469)
        Me.btnE42.Name = "btnE42"
        Me.btnE42.Size = New System.Drawing.Size(112, 78)
        Me.btnE42.TabIndex = 98
        Me.btnE42.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE42.UseVisualStyleBackColor = True
        Me.btnE42.Visible = False
        '
        'lblE41
        '
        Me.lblE41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblE41.Location = New System.Drawing.Point(12, 549)
        Me.lblE41.Name = "lblE41"
        Me.lblE41.Size = New System.Drawing.Size(112, 32)
        Me.lblE41.TabIndex = 97
        Me.lblE41.Text = "Label22"
        Me.lblE41.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE41.Visible = False
        '
        'btnE41
        '
        Me.btnE41.Location = New System.Drawing.Point(12, 469)
        Me.btnE41.Name = "btnE41"
        Me.btnE41.Size = New System.Drawing.Size(112, 78)
        Me.btnE41.TabIndex = 96
        Me.btnE41.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE41.UseVisualStyleBackColor = True
        Me.btnE41.Visible = False
        '
        'lblE40
        '
        Me.lblE40.Location = New System.Drawing.Point(1074, 433)
        Me.lblE40.Name = "lblE40"
        Me.lblE40.Size = New System.Drawing.Size(112, 32)
        Me.lblE40.TabIndex = 95
        Me.lblE40.Text = "Label19"
        Me.lblE40.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE40.Visible = False
        '
        'btnE40
        '
        Me.btnE40.Location = New System.Drawing.Point(1074, 353)
        Me.btnE40.Name = "btnE40"
        Me.btnE40.Size = New System.Drawing.Size(112, 78)
        Me.btnE40.TabIndex = 94
        Me.btnE40.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE40.UseVisualStyleBackColor = True
        Me.btnE40.Visible = False
        '
        'lblE39
        '
        Me.lblE39.Location = New System.Drawing.Point(956, 433)
        Me.lblE39.Name = "lblE39"
        Me.lblE39.Size = New System.Drawing.Size(112, 32)
        Me.lblE39.TabIndex = 93
        Me.lblE39.Text = "Label20"
        Me.lblE39.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE39.Visible = False
        '
        'btnE39
        '
        Me.btnE39.Location = New System.Drawing.Point(956, 353)
        Me.btnE39.Name = "btnE39"
        Me.btnE39.Size = New System.Drawing.Size(112, 78)
        Me.btnE39.TabIndex = 92
        Me.btnE39.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE39.UseVisualStyleBackColor = True
        Me.btnE39.Visible = False
        '
        'lblE38
        '
        Me.lblE38.Location = New System.Drawing.Point(838, 433)
        Me.lblE38.Name = "lblE38"
        Me.lblE38.Size = New System.Drawing.Size(112, 32)
        Me.lblE38.TabIndex = 91
        Me.lblE38.Text = "Label21"
        Me.lblE38.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE38.Visible = False
        '
        'btnE38
        '
        Me.btnE38.Location = New System.Drawing.Point(838, 353)
        Me.btnE38.Name = "btnE38"
        Me.btnE38.Size = New System.Drawing.Size(112, 78)
        Me.btnE38.TabIndex = 90
        Me.btnE38.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE38.UseVisualStyleBackColor = True
        Me.btnE38.Visible = False
        '
        'lblE37
        '
        Me.lblE37.Location = New System.Drawing.Point(720, 433)
        Me.lblE37.Name = "lblE37"
        Me.lblE37.Size = New System.Drawing.Size(112, 32)
        Me.lblE37.TabIndex = 89
        Me.lblE37.Text = "Label22"
        Me.lblE37.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE37.Visible = False
        '
        'btnE37
        '
        Me.btnE37.Location = New System.Drawing.Point(720, 353)
        Me.btnE37.Name = "btnE37"
        Me.btnE37.Size = New System.Drawing.Size(112, 78)
        Me.btnE37.TabIndex = 88
        Me.btnE37.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE37.UseVisualStyleBackColor = True
        Me.btnE37.Visible = False
        '
        'lblE36
        '
        Me.lblE36.Location = New System.Drawing.Point(602, 433)
        Me.lblE36.Name = "lblE36"
        Me.lblE36.Size = New System.Drawing.Size(112, 32)
        Me.lblE36.TabIndex = 87
        Me.lblE36.Text = "Label23"
        Me.lblE36.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE36.Visible = False
        '
        'btnE36
        '
        Me.btnE36.Location = New System.Drawing.Point(602, 353)
        Me.btnE36.Name = "btnE36"
        Me.btnE36.Size = New System.Drawing.Size(112, 78)
        Me.btnE36.TabIndex = 86
        Me.btnE36.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE36.UseVisualStyleBackColor = True
        Me.btnE36.Visible = False
        '
        'lblE35
        '
        Me.lblE35.Location = New System.Drawing.Point(484, 433)
        Me.lblE35.Name = "lblE35"
        Me.lblE35.Size = New System.Drawing.Size(112, 32)
        Me.lblE35.TabIndex = 85
        Me.lblE35.Text = "Label24"
        Me.lblE35.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE35.Visible = False
        '
        'btnE35
        '
        Me.btnE35.Location = New System.Drawing.Point(484, 353)
        Me.btnE35.Name = "btnE35"
        Me.btnE35.Size = New System.Drawing.Size(112, 78)
        Me.btnE35.TabIndex = 84
        Me.btnE35.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE35.UseVisualStyleBackColor = True
        Me.btnE35.Visible = False
        '
        'lblE34
        '
        Me.lblE34.Location = New System.Drawing.Point(366, 433)
        Me.lblE34.Name = "lblE34"
        Me.lblE34.Size = New System.Drawing.Size(112, 32)
        Me.lblE34.TabIndex = 83
        Me.lblE34.Text = "Label19"
        Me.lblE34.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE34.Visible = False
        '
        'btnE34
        '
        Me.btnE34.Location = New System.Drawing.Point(366, 353)
        Me.btnE34.Name = "btnE34"
        Me.btnE34.Size = New System.Drawing.Size(112, 78)
        Me.btnE34.TabIndex = 82
        Me.btnE34.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE34.UseVisualStyleBackColor = True
        Me.btnE34.Visible = False
        '
        'lblE33
        '
        Me.lblE33.Location = New System.Drawing.Point(248, 433)
        Me.lblE33.Name = "lblE33"
        Me.lblE33.Size = New System.Drawing.Size(112, 32)
        Me.lblE33.TabIndex = 81
        Me.lblE33.Text = "Label20"
        Me.lblE33.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE33.Visible = False
        '
        'btnE33
        '
        Me.btnE33.Location = New System.Drawing.Point(248, 353)
        Me.btnE33.Name = "btnE33"
        Me.btnE33.Size = New System.Drawing.Size(112, 78)
        Me.btnE33.TabIndex = 80
        Me.btnE33.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE33.UseVisualStyleBackColor = True
        Me.btnE33.Visible = False
        '
        'lblE32
        '
        Me.lblE32.Location = New System.Drawing.Point(130, 433)
        Me.lblE32.Name = "lblE32"
        Me.lblE32.Size = New System.Drawing.Size(112, 32)
        Me.lblE32.TabIndex = 79
        Me.lblE32.Text = "Label21"
        Me.lblE32.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE32.Visible = False
        '
        'btnE32
        '
        Me.btnE32.Location = New System.Drawing.Point(130, 353)
        Me.btnE32.Name = "btnE32"
        Me.btnE32.Size = New System.Drawing.Size(112, 78)
        Me.btnE32.TabIndex = 78
        Me.btnE32.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE32.UseVisualStyleBackColor = True
        Me.btnE32.Visible = False
        '
        'lblE31
        '
        Me.lblE31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblE31.Location = New System.Drawing.Point(12, 433)
        Me.lblE31.Name = "lblE31"
        Me.lblE31.Size = New System.Drawing.Size(112, 32)
        Me.lblE31.TabIndex = 77
        Me.lblE31.Text = "Label22"
        Me.lblE31.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE31.Visible = False
        '
        'btnE31
        '
        Me.btnE31.Location = New System.Drawing.Point(12, 353)
        Me.btnE31.Name = "btnE31"
        Me.btnE31.Size = New System.Drawing.Size(112, 78)
        Me.btnE31.TabIndex = 76
        Me.btnE31.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE31.UseVisualStyleBackColor = True
        Me.btnE31.Visible = False
        '
        'lblE30
        '
        Me.lblE30.Location = New System.Drawing.Point(1074, 317)
        Me.lblE30.Name = "lblE30"
        Me.lblE30.Size = New System.Drawing.Size(112, 32)
        Me.lblE30.TabIndex = 75
        Me.lblE30.Text = "Label19"
        Me.lblE30.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE30.Visible = False
        '
        'btnE30
        '
        Me.btnE30.Location = New System.Drawing.Point(1074, 237)
        Me.btnE30.Name = "btnE30"
        Me.btnE30.Size = New System.Drawing.Size(112, 78)
        Me.btnE30.TabIndex = 74
        Me.btnE30.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE30.UseVisualStyleBackColor = True
        Me.btnE30.Visible = False
        '
        'lblE29
        '
        Me.lblE29.Location = New System.Drawing.Point(956, 317)
        Me.lblE29.Name = "lblE29"
        Me.lblE29.Size = New System.Drawing.Size(112, 32)
        Me.lblE29.TabIndex = 73
        Me.lblE29.Text = "Label20"
        Me.lblE29.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE29.Visible = False
        '
        'btnE29
        '
        Me.btnE29.Location = New System.Drawing.Point(956, 237)
        Me.btnE29.Name = "btnE29"
        Me.btnE29.Size = New System.Drawing.Size(112, 78)
        Me.btnE29.TabIndex = 72
        Me.btnE29.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE29.UseVisualStyleBackColor = True
        Me.btnE29.Visible = False
        '
        'lblE28
        '
        Me.lblE28.Location = New System.Drawing.Point(838, 317)
        Me.lblE28.Name = "lblE28"
        Me.lblE28.Size = New System.Drawing.Size(112, 32)
        Me.lblE28.TabIndex = 71
        Me.lblE28.Text = "Label21"
        Me.lblE28.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE28.Visible = False
        '
        'btnE28
        '
        Me.btnE28.Location = New System.Drawing.Point(838, 237)
        Me.btnE28.Name = "btnE28"
        Me.btnE28.Size = New System.Drawing.Size(112, 78)
        Me.btnE28.TabIndex = 70
        Me.btnE28.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE28.UseVisualStyleBackColor = True
        Me.btnE28.Visible = False
        '
        'lblE27
        '
        Me.lblE27.Location = New System.Drawing.Point(720, 317)
        Me.lblE27.Name = "lblE27"
        Me.lblE27.Size = New System.Drawing.Size(112, 32)
        Me.lblE27.TabIndex = 69
        Me.lblE27.Text = "Label22"
        Me.lblE27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE27.Visible = False
        '
        'btnE27
        '
        Me.btnE27.Location = New System.Drawing.Point(720, 237)
        Me.btnE27.Name = "btnE27"
        Me.btnE27.Size = New System.Drawing.Size(112, 78)
        Me.btnE27.TabIndex = 68
        Me.btnE27.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE27.UseVisualStyleBackColor = True
        Me.btnE27.Visible = False
        '
        'lblE26
        '
        Me.lblE26.Location = New System.Drawing.Point(602, 317)
        Me.lblE26.Name = "lblE26"
        Me.lblE26.Size = New System.Drawing.Size(112, 32)
        Me.lblE26.TabIndex = 67
        Me.lblE26.Text = "Label23"
        Me.lblE26.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE26.Visible = False
        '
        'btnE26
        '
        Me.btnE26.Location = New System.Drawing.Point(602, 237)
        Me.btnE26.Name = "btnE26"
        Me.btnE26.Size = New System.Drawing.Size(112, 78)
        Me.btnE26.TabIndex = 66
        Me.btnE26.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE26.UseVisualStyleBackColor = True
        Me.btnE26.Visible = False
        '
        'lblE25
        '
        Me.lblE25.Location = New System.Drawing.Point(484, 317)
        Me.lblE25.Name = "lblE25"
        Me.lblE25.Size = New System.Drawing.Size(112, 32)
        Me.lblE25.TabIndex = 65
        Me.lblE25.Text = "Label24"
        Me.lblE25.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE25.Visible = False
        '
        'btnE25
        '
        Me.btnE25.Location = New System.Drawing.Point(484, 237)
        Me.btnE25.Name = "btnE25"
        Me.btnE25.Size = New System.Drawing.Size(112, 78)
        Me.btnE25.TabIndex = 64
        Me.btnE25.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE25.UseVisualStyleBackColor = True
        Me.btnE25.Visible = False
        '
        'lblE24
        '
        Me.lblE24.Location = New System.Drawing.Point(366, 317)
        Me.lblE24.Name = "lblE24"
        Me.lblE24.Size = New System.Drawing.Size(112, 32)
        Me.lblE24.TabIndex = 63
        Me.lblE24.Text = "Label19"
        Me.lblE24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE24.Visible = False
        '
        'btnE24
        '
        Me.btnE24.Location = New System.Drawing.Point(366, 237)
        Me.btnE24.Name = "btnE24"
        Me.btnE24.Size = New System.Drawing.Size(112, 78)
        Me.btnE24.TabIndex = 62
        Me.btnE24.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE24.UseVisualStyleBackColor = True
        Me.btnE24.Visible = False
        '
        'lblE23
        '
        Me.lblE23.Location = New System.Drawing.Point(248, 317)
        Me.lblE23.Name = "lblE23"
        Me.lblE23.Size = New System.Drawing.Size(112, 32)
        Me.lblE23.TabIndex = 61
        Me.lblE23.Text = "Label20"
        Me.lblE23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE23.Visible = False
        '
        'btnE23
        '
        Me.btnE23.Location = New System.Drawing.Point(248, 237)
        Me.btnE23.Name = "btnE23"
        Me.btnE23.Size = New System.Drawing.Size(112, 78)
        Me.btnE23.TabIndex = 60
        Me.btnE23.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE23.UseVisualStyleBackColor = True
        Me.btnE23.Visible = False
        '
        'lblE22
        '
        Me.lblE22.Location = New System.Drawing.Point(130, 317)
        Me.lblE22.Name = "lblE22"
        Me.lblE22.Size = New System.Drawing.Size(112, 32)
        Me.lblE22.TabIndex = 59
        Me.lblE22.Text = "Label21"
        Me.lblE22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE22.Visible = False
        '
        'btnE22
        '
        Me.btnE22.Location = New System.Drawing.Point(130, 237)
        Me.btnE22.Name = "btnE22"
        Me.btnE22.Size = New System.Drawing.Size(112, 78)
        Me.btnE22.TabIndex = 58
        Me.btnE22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE22.UseVisualStyleBackColor = True
        Me.btnE22.Visible = False
        '
        'lblE21
        '
        Me.lblE21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblE21.Location = New System.Drawing.Point(12, 317)
        Me.lblE21.Name = "lblE21"
        Me.lblE21.Size = New System.Drawing.Size(112, 32)
        Me.lblE21.TabIndex = 57
        Me.lblE21.Text = "Label22"
        Me.lblE21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE21.Visible = False
        '
        'btnE21
        '
        Me.btnE21.Location = New System.Drawing.Point(12, 237)
        Me.btnE21.Name = "btnE21"
        Me.btnE21.Size = New System.Drawing.Size(112, 78)
        Me.btnE21.TabIndex = 56
        Me.btnE21.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE21.UseVisualStyleBackColor = True
        Me.btnE21.Visible = False
        '
        'lblE20
        '
        Me.lblE20.Location = New System.Drawing.Point(1074, 202)
        Me.lblE20.Name = "lblE20"
        Me.lblE20.Size = New System.Drawing.Size(112, 32)
        Me.lblE20.TabIndex = 55
        Me.lblE20.Text = "Label23"
        Me.lblE20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE20.Visible = False
        '
        'btnE20
        '
        Me.btnE20.Location = New System.Drawing.Point(1074, 122)
        Me.btnE20.Name = "btnE20"
        Me.btnE20.Size = New System.Drawing.Size(112, 78)
        Me.btnE20.TabIndex = 54
        Me.btnE20.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE20.UseVisualStyleBackColor = True
        Me.btnE20.Visible = False
        '
        'lblE19
        '
        Me.lblE19.Location = New System.Drawing.Point(956, 202)
        Me.lblE19.Name = "lblE19"
        Me.lblE19.Size = New System.Drawing.Size(112, 32)
        Me.lblE19.TabIndex = 53
        Me.lblE19.Text = "Label24"
        Me.lblE19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE19.Visible = False
        '
        'btnE19
        '
        Me.btnE19.Location = New System.Drawing.Point(956, 122)
        Me.btnE19.Name = "btnE19"
        Me.btnE19.Size = New System.Drawing.Size(112, 78)
        Me.btnE19.TabIndex = 52
        Me.btnE19.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE19.UseVisualStyleBackColor = True
        Me.btnE19.Visible = False
        '
        'lblE18
        '
        Me.lblE18.Location = New System.Drawing.Point(837, 202)
        Me.lblE18.Name = "lblE18"
        Me.lblE18.Size = New System.Drawing.Size(112, 32)
        Me.lblE18.TabIndex = 51
        Me.lblE18.Text = "Label13"
        Me.lblE18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE18.Visible = False
        '
        'btnE18
        '
        Me.btnE18.Location = New System.Drawing.Point(837, 122)
        Me.btnE18.Name = "btnE18"
        Me.btnE18.Size = New System.Drawing.Size(112, 78)
        Me.btnE18.TabIndex = 50
        Me.btnE18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE18.UseVisualStyleBackColor = True
        Me.btnE18.Visible = False
        '
        'lblE17
        '
        Me.lblE17.Location = New System.Drawing.Point(719, 202)
        Me.lblE17.Name = "lblE17"
        Me.lblE17.Size = New System.Drawing.Size(112, 32)
        Me.lblE17.TabIndex = 49
        Me.lblE17.Text = "Label14"
        Me.lblE17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE17.Visible = False
        '
        'btnE17
        '
        Me.btnE17.Location = New System.Drawing.Point(719, 122)
        Me.btnE17.Name = "btnE17"
        Me.btnE17.Size = New System.Drawing.Size(112, 78)
        Me.btnE17.TabIndex = 48
        Me.btnE17.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE17.UseVisualStyleBackColor = True
        Me.btnE17.Visible = False
        '
        'lblE16
        '
        Me.lblE16.Location = New System.Drawing.Point(601, 202)
        Me.lblE16.Name = "lblE16"
        Me.lblE16.Size = New System.Drawing.Size(112, 32)
        Me.lblE16.TabIndex = 47
        Me.lblE16.Text = "Label15"
        Me.lblE16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE16.Visible = False
        '
        'btnE16
        '
        Me.btnE16.Location = New System.Drawing.Point(601, 122)
        Me.btnE16.Name = "btnE16"
        Me.btnE16.Size = New System.Drawing.Size(112, 78)
        Me.btnE16.TabIndex = 46
        Me.btnE16.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE16.UseVisualStyleBackColor = True
        Me.btnE16.Visible = False
        '
        'lblE15
        '
        Me.lblE15.Location = New System.Drawing.Point(483, 202)
        Me.lblE15.Name = "lblE15"
        Me.lblE15.Size = New System.Drawing.Size(112, 32)
        Me.lblE15.TabIndex = 45
        Me.lblE15.Text = "Label16"
        Me.lblE15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE15.Visible = False
        '
        'btnE15
        '
        Me.btnE15.Location = New System.Drawing.Point(483, 122)
        Me.btnE15.Name = "btnE15"
        Me.btnE15.Size = New System.Drawing.Size(112, 78)
        Me.btnE15.TabIndex = 44
        Me.btnE15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE15.UseVisualStyleBackColor = True
        Me.btnE15.Visible = False
        '
        'lblE14
        '
        Me.lblE14.Location = New System.Drawing.Point(365, 202)
        Me.lblE14.Name = "lblE14"
        Me.lblE14.Size = New System.Drawing.Size(112, 32)
        Me.lblE14.TabIndex = 43
        Me.lblE14.Text = "Label17"
        Me.lblE14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE14.Visible = False
        '
        'btnE14
        '
        Me.btnE14.Location = New System.Drawing.Point(365, 122)
        Me.btnE14.Name = "btnE14"
        Me.btnE14.Size = New System.Drawing.Size(112, 78)
        Me.btnE14.TabIndex = 42
        Me.btnE14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE14.UseVisualStyleBackColor = True
        Me.btnE14.Visible = False
        '
        'lblE13
        '
        Me.lblE13.Location = New System.Drawing.Point(247, 202)
        Me.lblE13.Name = "lblE13"
        Me.lblE13.Size = New System.Drawing.Size(112, 32)
        Me.lblE13.TabIndex = 41
        Me.lblE13.Text = "Label18"
        Me.lblE13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE13.Visible = False
        '
        'btnE13
        '
        Me.btnE13.Location = New System.Drawing.Point(247, 122)
        Me.btnE13.Name = "btnE13"
        Me.btnE13.Size = New System.Drawing.Size(112, 78)
        Me.btnE13.TabIndex = 40
        Me.btnE13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE13.UseVisualStyleBackColor = True
        Me.btnE13.Visible = False
        '
        'lblE12
        '
        Me.lblE12.Location = New System.Drawing.Point(130, 202)
        Me.lblE12.Name = "lblE12"
        Me.lblE12.Size = New System.Drawing.Size(112, 32)
        Me.lblE12.TabIndex = 39
        Me.lblE12.Text = "Label7"
        Me.lblE12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE12.Visible = False
        '
        'btnE12
        '
        Me.btnE12.Location = New System.Drawing.Point(129, 122)
        Me.btnE12.Name = "btnE12"
        Me.btnE12.Size = New System.Drawing.Size(112, 78)
        Me.btnE12.TabIndex = 38
        Me.btnE12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE12.UseVisualStyleBackColor = True
        Me.btnE12.Visible = False
        '
        'lblE11
        '
        Me.lblE11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblE11.Location = New System.Drawing.Point(12, 202)
        Me.lblE11.Name = "lblE11"
        Me.lblE11.Size = New System.Drawing.Size(112, 32)
        Me.lblE11.TabIndex = 37
        Me.lblE11.Text = "Label8"
        Me.lblE11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE11.Visible = False
        '
        'btnE11
        '
        Me.btnE11.Location = New System.Drawing.Point(12, 122)
        Me.btnE11.Name = "btnE11"
        Me.btnE11.Size = New System.Drawing.Size(112, 78)
        Me.btnE11.TabIndex = 36
        Me.btnE11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE11.UseVisualStyleBackColor = True
        Me.btnE11.Visible = False
        '
        'lblE10
        '
        Me.lblE10.Location = New System.Drawing.Point(1073, 87)
        Me.lblE10.Name = "lblE10"
        Me.lblE10.Size = New System.Drawing.Size(112, 32)
        Me.lblE10.TabIndex = 35
        Me.lblE10.Text = "Label9"
        Me.lblE10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE10.Visible = False
        '
        'btnE10
        '
        Me.btnE10.Location = New System.Drawing.Point(1073, 7)
        Me.btnE10.Name = "btnE10"
        Me.btnE10.Size = New System.Drawing.Size(112, 78)
        Me.btnE10.TabIndex = 34
        Me.btnE10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE10.UseVisualStyleBackColor = True
        Me.btnE10.Visible = False
        '
        'lblE9
        '
        Me.lblE9.Location = New System.Drawing.Point(955, 87)
        Me.lblE9.Name = "lblE9"
        Me.lblE9.Size = New System.Drawing.Size(112, 32)
        Me.lblE9.TabIndex = 33
        Me.lblE9.Text = "Label10"
        Me.lblE9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE9.Visible = False
        '
        'btnE9
        '
        Me.btnE9.Location = New System.Drawing.Point(955, 7)
        Me.btnE9.Name = "btnE9"
        Me.btnE9.Size = New System.Drawing.Size(112, 78)
        Me.btnE9.TabIndex = 32
        Me.btnE9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE9.UseVisualStyleBackColor = True
        Me.btnE9.Visible = False
        '
        'lblE8
        '
        Me.lblE8.Location = New System.Drawing.Point(837, 87)
        Me.lblE8.Name = "lblE8"
        Me.lblE8.Size = New System.Drawing.Size(112, 32)
        Me.lblE8.TabIndex = 31
        Me.lblE8.Text = "Label11"
        Me.lblE8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE8.Visible = False
        '
        'btnE8
        '
        Me.btnE8.Location = New System.Drawing.Point(837, 7)
        Me.btnE8.Name = "btnE8"
        Me.btnE8.Size = New System.Drawing.Size(112, 78)
        Me.btnE8.TabIndex = 30
        Me.btnE8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE8.UseVisualStyleBackColor = True
        Me.btnE8.Visible = False
        '
        'lblE7
        '
        Me.lblE7.Location = New System.Drawing.Point(719, 87)
        Me.lblE7.Name = "lblE7"
        Me.lblE7.Size = New System.Drawing.Size(112, 32)
        Me.lblE7.TabIndex = 29
        Me.lblE7.Text = "Label12"
        Me.lblE7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE7.Visible = False
        '
        'btnE7
        '
        Me.btnE7.Location = New System.Drawing.Point(719, 7)
        Me.btnE7.Name = "btnE7"
        Me.btnE7.Size = New System.Drawing.Size(112, 78)
        Me.btnE7.TabIndex = 28
        Me.btnE7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE7.UseVisualStyleBackColor = True
        Me.btnE7.Visible = False
        '
        'lblE6
        '
        Me.lblE6.Location = New System.Drawing.Point(601, 87)
        Me.lblE6.Name = "lblE6"
        Me.lblE6.Size = New System.Drawing.Size(112, 32)
        Me.lblE6.TabIndex = 27
        Me.lblE6.Text = "Label6"
        Me.lblE6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE6.Visible = False
        '
        'btnE6
        '
        Me.btnE6.Location = New System.Drawing.Point(601, 7)
        Me.btnE6.Name = "btnE6"
        Me.btnE6.Size = New System.Drawing.Size(112, 78)
        Me.btnE6.TabIndex = 26
        Me.btnE6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE6.UseVisualStyleBackColor = True
        Me.btnE6.Visible = False
        '
        'lblE5
        '
        Me.lblE5.Location = New System.Drawing.Point(483, 87)
        Me.lblE5.Name = "lblE5"
        Me.lblE5.Size = New System.Drawing.Size(112, 32)
        Me.lblE5.TabIndex = 25
        Me.lblE5.Text = "Label5"
        Me.lblE5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE5.Visible = False
        '
        'btnE5
        '
        Me.btnE5.Location = New System.Drawing.Point(483, 7)
        Me.btnE5.Name = "btnE5"
        Me.btnE5.Size = New System.Drawing.Size(112, 78)
        Me.btnE5.TabIndex = 24
        Me.btnE5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE5.UseVisualStyleBackColor = True
        Me.btnE5.Visible = False
        '
        'lblE4
        '
        Me.lblE4.Location = New System.Drawing.Point(365, 87)
        Me.lblE4.Name = "lblE4"
        Me.lblE4.Size = New System.Drawing.Size(112, 32)
        Me.lblE4.TabIndex = 23
        Me.lblE4.Text = "Label3"
        Me.lblE4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE4.Visible = False
        '
        'btnE4
        '
        Me.btnE4.Location = New System.Drawing.Point(365, 7)
        Me.btnE4.Name = "btnE4"
        Me.btnE4.Size = New System.Drawing.Size(112, 78)
        Me.btnE4.TabIndex = 22
        Me.btnE4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE4.UseVisualStyleBackColor = True
        Me.btnE4.Visible = False
        '
        'lblE3
        '
        Me.lblE3.Location = New System.Drawing.Point(247, 87)
        Me.lblE3.Name = "lblE3"
        Me.lblE3.Size = New System.Drawing.Size(112, 32)
        Me.lblE3.TabIndex = 21
        Me.lblE3.Text = "Label4"
        Me.lblE3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE3.Visible = False
        '
        'btnE3
        '
        Me.btnE3.Location = New System.Drawing.Point(247, 7)
        Me.btnE3.Name = "btnE3"
        Me.btnE3.Size = New System.Drawing.Size(112, 78)
        Me.btnE3.TabIndex = 20
        Me.btnE3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE3.UseVisualStyleBackColor = True
        Me.btnE3.Visible = False
        '
        'lblE2
        '
        Me.lblE2.Location = New System.Drawing.Point(129, 87)
        Me.lblE2.Name = "lblE2"
        Me.lblE2.Size = New System.Drawing.Size(112, 32)
        Me.lblE2.TabIndex = 19
        Me.lblE2.Text = "Label2"
        Me.lblE2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE2.Visible = False
        '
        'btnE2
        '
        Me.btnE2.Location = New System.Drawing.Point(129, 7)
        Me.btnE2.Name = "btnE2"
        Me.btnE2.Size = New System.Drawing.Size(112, 78)
        Me.btnE2.TabIndex = 18
        Me.btnE2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE2.UseVisualStyleBackColor = True
        Me.btnE2.Visible = False
        '
        'lblE1
        '
        Me.lblE1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblE1.Location = New System.Drawing.Point(11, 87)
        Me.lblE1.Name = "lblE1"
        Me.lblE1.Size = New System.Drawing.Size(112, 32)
        Me.lblE1.TabIndex = 17
        Me.lblE1.Text = "Label1"
        Me.lblE1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE1.Visible = False
        '
        'btnE1
        '
        Me.btnE1.Location = New System.Drawing.Point(11, 7)
        Me.btnE1.Name = "btnE1"
        Me.btnE1.Size = New System.Drawing.Size(112, 78)
        Me.btnE1.TabIndex = 0
        Me.btnE1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE1.UseVisualStyleBackColor = True
        Me.btnE1.Visible = False
        '
        'PanelAbajo
        '
        Me.PanelAbajo.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.PanelAbajo.Controls.Add(Me.btnCerrar)
        Me.PanelAbajo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelAbajo.Location = New System.Drawing.Point(0, 825)
        Me.PanelAbajo.Name = "PanelAbajo"
        Me.PanelAbajo.Size = New System.Drawing.Size(1233, 32)
        Me.PanelAbajo.TabIndex = 44
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.Image = My.Resources.Resources.close2
        Me.btnCerrar.Location = New System.Drawing.Point(1145, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(88, 32)
        Me.btnCerrar.TabIndex = 1
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnE60
        '
        Me.btnE60.Location = New System.Drawing.Point(1074, 584)
        Me.btnE60.Name = "btnE60"
        Me.btnE60.Size = New System.Drawing.Size(112, 78)
        Me.btnE60.TabIndex = 134
        Me.btnE60.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE60.UseVisualStyleBackColor = True
        Me.btnE60.Visible = False
        '
        'lblE59
        '
        Me.lblE59.Location = New System.Drawing.Point(956, 664)
        Me.lblE59.Name = "lblE59"
        Me.lblE59.Size = New System.Drawing.Size(112, 32)
        Me.lblE59.TabIndex = 133
        Me.lblE59.Text = "Label20"
        Me.lblE59.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE59.Visible = False
        '
        'btnE59
        '
        Me.btnE59.Location = New System.Drawing.Point(956, 584)
        Me.btnE59.Name = "btnE59"
        Me.btnE59.Size = New System.Drawing.Size(112, 78)
        Me.btnE59.TabIndex = 132
        Me.btnE59.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE59.UseVisualStyleBackColor = True
        Me.btnE59.Visible = False
        '
        'lblE58
        '
        Me.lblE58.Location = New System.Drawing.Point(838, 664)
        Me.lblE58.Name = "lblE58"
        Me.lblE58.Size = New System.Drawing.Size(112, 32)
        Me.lblE58.TabIndex = 131
        Me.lblE58.Text = "Label21"
        Me.lblE58.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE58.Visible = False
        '
        'btnE58
        '
        Me.btnE58.Location = New System.Drawing.Point(838, 584)
        Me.btnE58.Name = "btnE58"
        Me.btnE58.Size = New System.Drawing.Size(112, 78)
        Me.btnE58.TabIndex = 130
        Me.btnE58.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE58.UseVisualStyleBackColor = True
        Me.btnE58.Visible = False
        '
        'lblE57
        '
        Me.lblE57.Location = New System.Drawing.Point(720, 664)
        Me.lblE57.Name = "lblE57"
        Me.lblE57.Size = New System.Drawing.Size(112, 32)
        Me.lblE57.TabIndex = 129
        Me.lblE57.Text = "Label22"
        Me.lblE57.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE57.Visible = False
        '
        'btnE57
        '
        Me.btnE57.Location = New System.Drawing.Point(720, 584)
        Me.btnE57.Name = "btnE57"
        Me.btnE57.Size = New System.Drawing.Size(112, 78)
        Me.btnE57.TabIndex = 128
        Me.btnE57.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE57.UseVisualStyleBackColor = True
        Me.btnE57.Visible = False
        '
        'lblE56
        '
        Me.lblE56.Location = New System.Drawing.Point(602, 664)
        Me.lblE56.Name = "lblE56"
        Me.lblE56.Size = New System.Drawing.Size(112, 32)
        Me.lblE56.TabIndex = 127
        Me.lblE56.Text = "Label23"
        Me.lblE56.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE56.Visible = False
        '
        'btnE56
        '
        Me.btnE56.Location = New System.Drawing.Point(602, 584)
        Me.btnE56.Name = "btnE56"
        Me.btnE56.Size = New System.Drawing.Size(112, 78)
        Me.btnE56.TabIndex = 126
        Me.btnE56.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE56.UseVisualStyleBackColor = True
        Me.btnE56.Visible = False
        '
        'lblE55
        '
        Me.lblE55.Location = New System.Drawing.Point(484, 664)
        Me.lblE55.Name = "lblE55"
        Me.lblE55.Size = New System.Drawing.Size(112, 32)
        Me.lblE55.TabIndex = 125
        Me.lblE55.Text = "Label24"
        Me.lblE55.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE55.Visible = False
        '
        'btnE55
        '
        Me.btnE55.Location = New System.Drawing.Point(484, 584)
        Me.btnE55.Name = "btnE55"
        Me.btnE55.Size = New System.Drawing.Size(112, 78)
        Me.btnE55.TabIndex = 124
        Me.btnE55.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE55.UseVisualStyleBackColor = True
        Me.btnE55.Visible = False
        '
        'lblE54
        '
        Me.lblE54.Location = New System.Drawing.Point(366, 664)
        Me.lblE54.Name = "lblE54"
        Me.lblE54.Size = New System.Drawing.Size(112, 32)
        Me.lblE54.TabIndex = 123
        Me.lblE54.Text = "Label19"
        Me.lblE54.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE54.Visible = False
        '
        'btnE54
        '
        Me.btnE54.Location = New System.Drawing.Point(366, 584)
        Me.btnE54.Name = "btnE54"
        Me.btnE54.Size = New System.Drawing.Size(112, 78)
        Me.btnE54.TabIndex = 122
        Me.btnE54.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE54.UseVisualStyleBackColor = True
        Me.btnE54.Visible = False
        '
        'lblE53
        '
        Me.lblE53.Location = New System.Drawing.Point(248, 664)
        Me.lblE53.Name = "lblE53"
        Me.lblE53.Size = New System.Drawing.Size(112, 32)
        Me.lblE53.TabIndex = 121
        Me.lblE53.Text = "Label20"
        Me.lblE53.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE53.Visible = False
        '
        'btnE53
        '
        Me.btnE53.Location = New System.Drawing.Point(248, 584)
        Me.btnE53.Name = "btnE53"
        Me.btnE53.Size = New System.Drawing.Size(112, 78)
        Me.btnE53.TabIndex = 120
        Me.btnE53.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE53.UseVisualStyleBackColor = True
        Me.btnE53.Visible = False
        '
        'lblE52
        '
        Me.lblE52.Location = New System.Drawing.Point(130, 664)
        Me.lblE52.Name = "lblE52"
        Me.lblE52.Size = New System.Drawing.Size(112, 32)
        Me.lblE52.TabIndex = 119
        Me.lblE52.Text = "Label21"
        Me.lblE52.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE52.Visible = False
        '
        'btnE52
        '
        Me.btnE52.Location = New System.Drawing.Point(130, 584)
        Me.btnE52.Name = "btnE52"
        Me.btnE52.Size = New System.Drawing.Size(112, 78)
        Me.btnE52.TabIndex = 118
        Me.btnE52.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE52.UseVisualStyleBackColor = True
        Me.btnE52.Visible = False
        '
        'lblE51
        '
        Me.lblE51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblE51.Location = New System.Drawing.Point(12, 664)
        Me.lblE51.Name = "lblE51"
        Me.lblE51.Size = New System.Drawing.Size(112, 32)
        Me.lblE51.TabIndex = 117
        Me.lblE51.Text = "Label22"
        Me.lblE51.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE51.Visible = False
        '
        'btnE51
        '
        Me.btnE51.Location = New System.Drawing.Point(12, 584)
        Me.btnE51.Name = "btnE51"
        Me.btnE51.Size = New System.Drawing.Size(112, 78)
        Me.btnE51.TabIndex = 116
        Me.btnE51.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE51.UseVisualStyleBackColor = True
        Me.btnE51.Visible = False
        '
        'lblE60
        '
        Me.lblE60.Location = New System.Drawing.Point(1074, 664)
        Me.lblE60.Name = "lblE60"
        Me.lblE60.Size = New System.Drawing.Size(112, 32)
        Me.lblE60.TabIndex = 135
        Me.lblE60.Text = "Label19"
        Me.lblE60.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE60.Visible = False
        '
        'lblE70
        '
        Me.lblE70.Location = New System.Drawing.Point(1074, 779)
        Me.lblE70.Name = "lblE70"
        Me.lblE70.Size = New System.Drawing.Size(112, 32)
        Me.lblE70.TabIndex = 155
        Me.lblE70.Text = "Label19"
        Me.lblE70.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE70.Visible = False
        '
        'btnE70
        '
        Me.btnE70.Location = New System.Drawing.Point(1074, 699)
        Me.btnE70.Name = "btnE70"
        Me.btnE70.Size = New System.Drawing.Size(112, 78)
        Me.btnE70.TabIndex = 154
        Me.btnE70.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE70.UseVisualStyleBackColor = True
        Me.btnE70.Visible = False
        '
        'lblE69
        '
        Me.lblE69.Location = New System.Drawing.Point(956, 779)
        Me.lblE69.Name = "lblE69"
        Me.lblE69.Size = New System.Drawing.Size(112, 32)
        Me.lblE69.TabIndex = 153
        Me.lblE69.Text = "Label20"
        Me.lblE69.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE69.Visible = False
        '
        'btnE69
        '
        Me.btnE69.Location = New System.Drawing.Point(956, 699)
        Me.btnE69.Name = "btnE69"
        Me.btnE69.Size = New System.Drawing.Size(112, 78)
        Me.btnE69.TabIndex = 152
        Me.btnE69.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE69.UseVisualStyleBackColor = True
        Me.btnE69.Visible = False
        '
        'lblE68
        '
        Me.lblE68.Location = New System.Drawing.Point(838, 779)
        Me.lblE68.Name = "lblE68"
        Me.lblE68.Size = New System.Drawing.Size(112, 32)
        Me.lblE68.TabIndex = 151
        Me.lblE68.Text = "Label21"
        Me.lblE68.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE68.Visible = False
        '
        'btnE68
        '
        Me.btnE68.Location = New System.Drawing.Point(838, 699)
        Me.btnE68.Name = "btnE68"
        Me.btnE68.Size = New System.Drawing.Size(112, 78)
        Me.btnE68.TabIndex = 150
        Me.btnE68.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE68.UseVisualStyleBackColor = True
        Me.btnE68.Visible = False
        '
        'lblE67
        '
        Me.lblE67.Location = New System.Drawing.Point(720, 779)
        Me.lblE67.Name = "lblE67"
        Me.lblE67.Size = New System.Drawing.Size(112, 32)
        Me.lblE67.TabIndex = 149
        Me.lblE67.Text = "Label22"
        Me.lblE67.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE67.Visible = False
        '
        'btnE67
        '
        Me.btnE67.Location = New System.Drawing.Point(720, 699)
        Me.btnE67.Name = "btnE67"
        Me.btnE67.Size = New System.Drawing.Size(112, 78)
        Me.btnE67.TabIndex = 148
        Me.btnE67.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE67.UseVisualStyleBackColor = True
        Me.btnE67.Visible = False
        '
        'lblE66
        '
        Me.lblE66.Location = New System.Drawing.Point(602, 779)
        Me.lblE66.Name = "lblE66"
        Me.lblE66.Size = New System.Drawing.Size(112, 32)
        Me.lblE66.TabIndex = 147
        Me.lblE66.Text = "Label23"
        Me.lblE66.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE66.Visible = False
        '
        'btnE66
        '
        Me.btnE66.Location = New System.Drawing.Point(602, 699)
        Me.btnE66.Name = "btnE66"
        Me.btnE66.Size = New System.Drawing.Size(112, 78)
        Me.btnE66.TabIndex = 146
        Me.btnE66.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE66.UseVisualStyleBackColor = True
        Me.btnE66.Visible = False
        '
        'lblE65
        '
        Me.lblE65.Location = New System.Drawing.Point(484, 779)
        Me.lblE65.Name = "lblE65"
        Me.lblE65.Size = New System.Drawing.Size(112, 32)
        Me.lblE65.TabIndex = 145
        Me.lblE65.Text = "Label24"
        Me.lblE65.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE65.Visible = False
        '
        'btnE65
        '
        Me.btnE65.Location = New System.Drawing.Point(484, 699)
        Me.btnE65.Name = "btnE65"
        Me.btnE65.Size = New System.Drawing.Size(112, 78)
        Me.btnE65.TabIndex = 144
        Me.btnE65.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE65.UseVisualStyleBackColor = True
        Me.btnE65.Visible = False
        '
        'lblE64
        '
        Me.lblE64.Location = New System.Drawing.Point(366, 779)
        Me.lblE64.Name = "lblE64"
        Me.lblE64.Size = New System.Drawing.Size(112, 32)
        Me.lblE64.TabIndex = 143
        Me.lblE64.Text = "Label19"
        Me.lblE64.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE64.Visible = False
        '
        'btnE64
        '
        Me.btnE64.Location = New System.Drawing.Point(366, 699)
        Me.btnE64.Name = "btnE64"
        Me.btnE64.Size = New System.Drawing.Size(112, 78)
        Me.btnE64.TabIndex = 142
        Me.btnE64.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE64.UseVisualStyleBackColor = True
        Me.btnE64.Visible = False
        '
        'lblE63
        '
        Me.lblE63.Location = New System.Drawing.Point(248, 779)
        Me.lblE63.Name = "lblE63"
        Me.lblE63.Size = New System.Drawing.Size(112, 32)
        Me.lblE63.TabIndex = 141
        Me.lblE63.Text = "Label20"
        Me.lblE63.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE63.Visible = False
        '
        'btnE63
        '
        Me.btnE63.Location = New System.Drawing.Point(248, 699)
        Me.btnE63.Name = "btnE63"
        Me.btnE63.Size = New System.Drawing.Size(112, 78)
        Me.btnE63.TabIndex = 140
        Me.btnE63.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE63.UseVisualStyleBackColor = True
        Me.btnE63.Visible = False
        '
        'lblE62
        '
        Me.lblE62.Location = New System.Drawing.Point(130, 779)
        Me.lblE62.Name = "lblE62"
        Me.lblE62.Size = New System.Drawing.Size(112, 32)
        Me.lblE62.TabIndex = 139
        Me.lblE62.Text = "Label21"
        Me.lblE62.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE62.Visible = False
        '
        'btnE62
        '
        Me.btnE62.Location = New System.Drawing.Point(130, 699)
        Me.btnE62.Name = "btnE62"
        Me.btnE62.Size = New System.Drawing.Size(112, 78)
        Me.btnE62.TabIndex = 138
        Me.btnE62.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE62.UseVisualStyleBackColor = True
        Me.btnE62.Visible = False
        '
        'lblE61
        '
        Me.lblE61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblE61.Location = New System.Drawing.Point(12, 779)
        Me.lblE61.Name = "lblE61"
        Me.lblE61.Size = New System.Drawing.Size(112, 32)
        Me.lblE61.TabIndex = 137
        Me.lblE61.Text = "Label22"
        Me.lblE61.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblE61.Visible = False
        '
        'btnE61
        '
        Me.btnE61.Location = New System.Drawing.Point(12, 699)
        Me.btnE61.Name = "btnE61"
        Me.btnE61.Size = New System.Drawing.Size(112, 78)
        Me.btnE61.TabIndex = 136
        Me.btnE61.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnE61.UseVisualStyleBackColor = True
        Me.btnE61.Visible = False
        '
        'frmEvento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1233, 857)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelAbajo)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmEvento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Eventos activos"
        Me.Panel2.ResumeLayout(False)
        Me.PanelAbajo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
