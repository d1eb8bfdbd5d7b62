<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExtrasBebidas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtrasBebidas))
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.btn6 = New System.Windows.Forms.Button()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.btn5 = New System.Windows.Forms.Button()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.btn4 = New System.Windows.Forms.Button()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.lblExtra1 = New System.Windows.Forms.Label()
        Me.btnDelExtra1 = New System.Windows.Forms.Button()
        Me.btnDelExtra2 = New System.Windows.Forms.Button()
        Me.lblExtra2 = New System.Windows.Forms.Label()
        Me.btnDelExtra3 = New System.Windows.Forms.Button()
        Me.lblExtra3 = New System.Windows.Forms.Label()
        Me.btnDelExtra4 = New System.Windows.Forms.Button()
        Me.lblExtra4 = New System.Windows.Forms.Label()
        Me.btnDelExtra5 = New System.Windows.Forms.Button()
        Me.lblExtra5 = New System.Windows.Forms.Label()
        Me.btnDelExtra6 = New System.Windows.Forms.Button()
        Me.lblExtra6 = New System.Windows.Forms.Label()
        Me.btnDelExtra7 = New System.Windows.Forms.Button()
        Me.lblExtra7 = New System.Windows.Forms.Label()
        Me.btnDelExtra8 = New System.Windows.Forms.Button()
        Me.lblExtra8 = New System.Windows.Forms.Label()
        Me.btnDelExtra9 = New System.Windows.Forms.Button()
        Me.lblExtra9 = New System.Windows.Forms.Label()
        Me.btnDelExtra10 = New System.Windows.Forms.Button()
        Me.lblExtra10 = New System.Windows.Forms.Label()
        Me.PBar = New System.Windows.Forms.ProgressBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnExtra1 = New System.Windows.Forms.PictureBox()
        Me.btnExtra2 = New System.Windows.Forms.PictureBox()
        Me.btnExtra4 = New System.Windows.Forms.PictureBox()
        Me.btnExtra3 = New System.Windows.Forms.PictureBox()
        Me.btnExtra8 = New System.Windows.Forms.PictureBox()
        Me.btnExtra7 = New System.Windows.Forms.PictureBox()
        Me.btnExtra6 = New System.Windows.Forms.PictureBox()
        Me.btnExtra5 = New System.Windows.Forms.PictureBox()
        Me.btnExtra10 = New System.Windows.Forms.PictureBox()
        Me.btnExtra9 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.btnExtra1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExtra2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExtra4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExtra3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExtra8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExtra7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExtra6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExtra5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExtra10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExtra9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl6
        '
        Me.lbl6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl6.Location = New System.Drawing.Point(119, 499)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(281, 43)
        Me.lbl6.TabIndex = 185
        Me.lbl6.Text = "Label1"
        Me.lbl6.Visible = False
        '
        'btn6
        '
        Me.btn6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn6.Location = New System.Drawing.Point(41, 475)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(72, 72)
        Me.btn6.TabIndex = 184
        Me.btn6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn6.UseVisualStyleBackColor = True
        Me.btn6.Visible = False
        '
        'lbl5
        '
        Me.lbl5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl5.Location = New System.Drawing.Point(119, 405)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(281, 43)
        Me.lbl5.TabIndex = 183
        Me.lbl5.Text = "Label1"
        Me.lbl5.Visible = False
        '
        'btn5
        '
        Me.btn5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn5.Location = New System.Drawing.Point(41, 385)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(72, 72)
        Me.btn5.TabIndex = 182
        Me.btn5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn5.UseVisualStyleBackColor = True
        Me.btn5.Visible = False
        '
        'lbl4
        '
        Me.lbl4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl4.Location = New System.Drawing.Point(119, 315)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(281, 43)
        Me.lbl4.TabIndex = 181
        Me.lbl4.Text = "Label1"
        Me.lbl4.Visible = False
        '
        'btn4
        '
        Me.btn4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn4.Location = New System.Drawing.Point(41, 295)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(72, 72)
        Me.btn4.TabIndex = 180
        Me.btn4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn4.UseVisualStyleBackColor = True
        Me.btn4.Visible = False
        '
        'lbl3
        '
        Me.lbl3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3.Location = New System.Drawing.Point(119, 225)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(281, 43)
        Me.lbl3.TabIndex = 179
        Me.lbl3.Text = "Label1"
        Me.lbl3.Visible = False
        '
        'btn3
        '
        Me.btn3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn3.Location = New System.Drawing.Point(41, 205)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(72, 72)
        Me.btn3.TabIndex = 178
        Me.btn3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn3.UseVisualStyleBackColor = True
        Me.btn3.Visible = False
        '
        'lbl2
        '
        Me.lbl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2.Location = New System.Drawing.Point(119, 135)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(281, 43)
        Me.lbl2.TabIndex = 177
        Me.lbl2.Text = "Label1"
        Me.lbl2.Visible = False
        '
        'btn2
        '
        Me.btn2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn2.Location = New System.Drawing.Point(41, 115)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(72, 72)
        Me.btn2.TabIndex = 176
        Me.btn2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn2.UseVisualStyleBackColor = True
        Me.btn2.Visible = False
        '
        'lbl1
        '
        Me.lbl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.Location = New System.Drawing.Point(119, 45)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(281, 43)
        Me.lbl1.TabIndex = 175
        Me.lbl1.Text = "Label1"
        Me.lbl1.Visible = False
        '
        'btn1
        '
        Me.btn1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1.Location = New System.Drawing.Point(41, 25)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(72, 72)
        Me.btn1.TabIndex = 174
        Me.btn1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn1.UseVisualStyleBackColor = True
        Me.btn1.Visible = False
        '
        'lblExtra1
        '
        Me.lblExtra1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtra1.Location = New System.Drawing.Point(555, 12)
        Me.lblExtra1.Name = "lblExtra1"
        Me.lblExtra1.Size = New System.Drawing.Size(281, 43)
        Me.lblExtra1.TabIndex = 187
        Me.lblExtra1.Text = "Label1"
        Me.lblExtra1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblExtra1.Visible = False
        '
        'btnDelExtra1
        '
        Me.btnDelExtra1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelExtra1.Image = My.Resources.Resources._1370831245_cancel
        Me.btnDelExtra1.Location = New System.Drawing.Point(842, 12)
        Me.btnDelExtra1.Name = "btnDelExtra1"
        Me.btnDelExtra1.Size = New System.Drawing.Size(55, 43)
        Me.btnDelExtra1.TabIndex = 188
        Me.btnDelExtra1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDelExtra1.UseVisualStyleBackColor = True
        Me.btnDelExtra1.Visible = False
        '
        'btnDelExtra2
        '
        Me.btnDelExtra2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelExtra2.Image = CType(resources.GetObject("btnDelExtra2.Image"), System.Drawing.Image)
        Me.btnDelExtra2.Location = New System.Drawing.Point(842, 61)
        Me.btnDelExtra2.Name = "btnDelExtra2"
        Me.btnDelExtra2.Size = New System.Drawing.Size(55, 43)
        Me.btnDelExtra2.TabIndex = 191
        Me.btnDelExtra2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDelExtra2.UseVisualStyleBackColor = True
        Me.btnDelExtra2.Visible = False
        '
        'lblExtra2
        '
        Me.lblExtra2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtra2.Location = New System.Drawing.Point(555, 61)
        Me.lblExtra2.Name = "lblExtra2"
        Me.lblExtra2.Size = New System.Drawing.Size(281, 43)
        Me.lblExtra2.TabIndex = 190
        Me.lblExtra2.Text = "Label2"
        Me.lblExtra2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblExtra2.Visible = False
        '
        'btnDelExtra3
        '
        Me.btnDelExtra3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelExtra3.Image = CType(resources.GetObject("btnDelExtra3.Image"), System.Drawing.Image)
        Me.btnDelExtra3.Location = New System.Drawing.Point(842, 110)
        Me.btnDelExtra3.Name = "btnDelExtra3"
        Me.btnDelExtra3.Size = New System.Drawing.Size(55, 43)
        Me.btnDelExtra3.TabIndex = 194
        Me.btnDelExtra3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDelExtra3.UseVisualStyleBackColor = True
        Me.btnDelExtra3.Visible = False
        '
        'lblExtra3
        '
        Me.lblExtra3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtra3.Location = New System.Drawing.Point(555, 110)
        Me.lblExtra3.Name = "lblExtra3"
        Me.lblExtra3.Size = New System.Drawing.Size(281, 43)
        Me.lblExtra3.TabIndex = 193
        Me.lblExtra3.Text = "Label3"
        Me.lblExtra3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblExtra3.Visible = False
        '
        'btnDelExtra4
        '
        Me.btnDelExtra4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelExtra4.Image = CType(resources.GetObject("btnDelExtra4.Image"), System.Drawing.Image)
        Me.btnDelExtra4.Location = New System.Drawing.Point(842, 159)
        Me.btnDelExtra4.Name = "btnDelExtra4"
        Me.btnDelExtra4.Size = New System.Drawing.Size(55, 43)
        Me.btnDelExtra4.TabIndex = 197
        Me.btnDelExtra4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDelExtra4.UseVisualStyleBackColor = True
        Me.btnDelExtra4.Visible = False
        '
        'lblExtra4
        '
        Me.lblExtra4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtra4.Location = New System.Drawing.Point(555, 159)
        Me.lblExtra4.Name = "lblExtra4"
        Me.lblExtra4.Size = New System.Drawing.Size(281, 43)
        Me.lblExtra4.TabIndex = 196
        Me.lblExtra4.Text = "Label4"
        Me.lblExtra4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblExtra4.Visible = False
        '
        'btnDelExtra5
        '
        Me.btnDelExtra5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelExtra5.Image = CType(resources.GetObject("btnDelExtra5.Image"), System.Drawing.Image)
        Me.btnDelExtra5.Location = New System.Drawing.Point(842, 208)
        Me.btnDelExtra5.Name = "btnDelExtra5"
        Me.btnDelExtra5.Size = New System.Drawing.Size(55, 43)
        Me.btnDelExtra5.TabIndex = 200
        Me.btnDelExtra5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDelExtra5.UseVisualStyleBackColor = True
        Me.btnDelExtra5.Visible = False
        '
        'lblExtra5
        '
        Me.lblExtra5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtra5.Location = New System.Drawing.Point(555, 208)
        Me.lblExtra5.Name = "lblExtra5"
        Me.lblExtra5.Size = New System.Drawing.Size(281, 43)
        Me.lblExtra5.TabIndex = 199
        Me.lblExtra5.Text = "Label5"
        Me.lblExtra5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblExtra5.Visible = False
        '
        'btnDelExtra6
        '
        Me.btnDelExtra6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelExtra6.Image = CType(resources.GetObject("btnDelExtra6.Image"), System.Drawing.Image)
        Me.btnDelExtra6.Location = New System.Drawing.Point(842, 257)
        Me.btnDelExtra6.Name = "btnDelExtra6"
        Me.btnDelExtra6.Size = New System.Drawing.Size(55, 43)
        Me.btnDelExtra6.TabIndex = 203
        Me.btnDelExtra6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDelExtra6.UseVisualStyleBackColor = True
        Me.btnDelExtra6.Visible = False
        '
        'lblExtra6
        '
        Me.lblExtra6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtra6.Location = New System.Drawing.Point(555, 257)
        Me.lblExtra6.Name = "lblExtra6"
        Me.lblExtra6.Size = New System.Drawing.Size(281, 43)
        Me.lblExtra6.TabIndex = 202
        Me.lblExtra6.Text = "Label6"
        Me.lblExtra6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblExtra6.Visible = False
        '
        'btnDelExtra7
        '
        Me.btnDelExtra7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelExtra7.Image = CType(resources.GetObject("btnDelExtra7.Image"), System.Drawing.Image)
        Me.btnDelExtra7.Location = New System.Drawing.Point(842, 306)
        Me.btnDelExtra7.Name = "btnDelExtra7"
        Me.btnDelExtra7.Size = New System.Drawing.Size(55, 43)
        Me.btnDelExtra7.TabIndex = 206
        Me.btnDelExtra7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDelExtra7.UseVisualStyleBackColor = True
        Me.btnDelExtra7.Visible = False
        '
        'lblExtra7
        '
        Me.lblExtra7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtra7.Location = New System.Drawing.Point(555, 306)
        Me.lblExtra7.Name = "lblExtra7"
        Me.lblExtra7.Size = New System.Drawing.Size(281, 43)
        Me.lblExtra7.TabIndex = 205
        Me.lblExtra7.Text = "Label7"
        Me.lblExtra7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblExtra7.Visible = False
        '
        'btnDelExtra8
        '
        Me.btnDelExtra8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelExtra8.Image = CType(resources.GetObject("btnDelExtra8.Image"), System.Drawing.Image)
        Me.btnDelExtra8.Location = New System.Drawing.Point(842, 355)
        Me.btnDelExtra8.Name = "btnDelExtra8"
        Me.btnDelExtra8.Size = New System.Drawing.Size(55, 43)
        Me.btnDelExtra8.TabIndex = 209
        Me.btnDelExtra8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDelExtra8.UseVisualStyleBackColor = True
        Me.btnDelExtra8.Visible = False
        '
        'lblExtra8
        '
        Me.lblExtra8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtra8.Location = New System.Drawing.Point(555, 355)
        Me.lblExtra8.Name = "lblExtra8"
        Me.lblExtra8.Size = New System.Drawing.Size(281, 43)
        Me.lblExtra8.TabIndex = 208
        Me.lblExtra8.Text = "Label8"
        Me.lblExtra8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblExtra8.Visible = False
        '
        'btnDelExtra9
        '
        Me.btnDelExtra9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelExtra9.Image = CType(resources.GetObject("btnDelExtra9.Image"), System.Drawing.Image)
        Me.btnDelExtra9.Location = New System.Drawing.Point(842, 405)
        Me.btnDelExtra9.Name = "btnDelExtra9"
        Me.btnDelExtra9.Size = New System.Drawing.Size(55, 43)
        Me.btnDelExtra9.TabIndex = 212
        Me.btnDelExtra9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDelExtra9.UseVisualStyleBackColor = True
        Me.btnDelExtra9.Visible = False
        '
        'lblExtra9
        '
        Me.lblExtra9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtra9.Location = New System.Drawing.Point(555, 405)
        Me.lblExtra9.Name = "lblExtra9"
        Me.lblExtra9.Size = New System.Drawing.Size(281, 43)
        Me.lblExtra9.TabIndex = 211
        Me.lblExtra9.Text = "Label9"
        Me.lblExtra9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblExtra9.Visible = False
        '
        'btnDelExtra10
        '
        Me.btnDelExtra10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelExtra10.Image = CType(resources.GetObject("btnDelExtra10.Image"), System.Drawing.Image)
        Me.btnDelExtra10.Location = New System.Drawing.Point(842, 454)
        Me.btnDelExtra10.Name = "btnDelExtra10"
        Me.btnDelExtra10.Size = New System.Drawing.Size(55, 43)
        Me.btnDelExtra10.TabIndex = 215
        Me.btnDelExtra10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDelExtra10.UseVisualStyleBackColor = True
        Me.btnDelExtra10.Visible = False
        '
        'lblExtra10
        '
        Me.lblExtra10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtra10.Location = New System.Drawing.Point(555, 454)
        Me.lblExtra10.Name = "lblExtra10"
        Me.lblExtra10.Size = New System.Drawing.Size(281, 43)
        Me.lblExtra10.TabIndex = 214
        Me.lblExtra10.Text = "Label10"
        Me.lblExtra10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblExtra10.Visible = False
        '
        'PBar
        '
        Me.PBar.Location = New System.Drawing.Point(494, 523)
        Me.PBar.Name = "PBar"
        Me.PBar.Size = New System.Drawing.Size(403, 40)
        Me.PBar.TabIndex = 216
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 588)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(920, 49)
        Me.Panel1.TabIndex = 217
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAceptar.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAceptar.Image = My.Resources.Resources.add__1_1
        Me.btnAceptar.Location = New System.Drawing.Point(598, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(161, 49)
        Me.btnAceptar.TabIndex = 43
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.btnClose.Image = My.Resources.Resources.close__1_2
        Me.btnClose.Location = New System.Drawing.Point(759, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(161, 49)
        Me.btnClose.TabIndex = 44
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnExtra1
        '
        Me.btnExtra1.Location = New System.Drawing.Point(476, 12)
        Me.btnExtra1.Name = "btnExtra1"
        Me.btnExtra1.Size = New System.Drawing.Size(55, 43)
        Me.btnExtra1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnExtra1.TabIndex = 218
        Me.btnExtra1.TabStop = False
        '
        'btnExtra2
        '
        Me.btnExtra2.Location = New System.Drawing.Point(476, 61)
        Me.btnExtra2.Name = "btnExtra2"
        Me.btnExtra2.Size = New System.Drawing.Size(55, 43)
        Me.btnExtra2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnExtra2.TabIndex = 219
        Me.btnExtra2.TabStop = False
        '
        'btnExtra4
        '
        Me.btnExtra4.Location = New System.Drawing.Point(476, 159)
        Me.btnExtra4.Name = "btnExtra4"
        Me.btnExtra4.Size = New System.Drawing.Size(55, 43)
        Me.btnExtra4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnExtra4.TabIndex = 221
        Me.btnExtra4.TabStop = False
        '
        'btnExtra3
        '
        Me.btnExtra3.Location = New System.Drawing.Point(476, 110)
        Me.btnExtra3.Name = "btnExtra3"
        Me.btnExtra3.Size = New System.Drawing.Size(55, 43)
        Me.btnExtra3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnExtra3.TabIndex = 220
        Me.btnExtra3.TabStop = False
        '
        'btnExtra8
        '
        Me.btnExtra8.Location = New System.Drawing.Point(476, 355)
        Me.btnExtra8.Name = "btnExtra8"
        Me.btnExtra8.Size = New System.Drawing.Size(55, 43)
        Me.btnExtra8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnExtra8.TabIndex = 225
        Me.btnExtra8.TabStop = False
        '
        'btnExtra7
        '
        Me.btnExtra7.Location = New System.Drawing.Point(476, 306)
        Me.btnExtra7.Name = "btnExtra7"
        Me.btnExtra7.Size = New System.Drawing.Size(55, 43)
        Me.btnExtra7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnExtra7.TabIndex = 224
        Me.btnExtra7.TabStop = False
        '
        'btnExtra6
        '
        Me.btnExtra6.Location = New System.Drawing.Point(476, 257)
        Me.btnExtra6.Name = "btnExtra6"
        Me.btnExtra6.Size = New System.Drawing.Size(55, 43)
        Me.btnExtra6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnExtra6.TabIndex = 223
        Me.btnExtra6.TabStop = False
        '
        'btnExtra5
        '
        Me.btnExtra5.Location = New System.Drawing.Point(476, 208)
        Me.btnExtra5.Name = "btnExtra5"
        Me.btnExtra5.Size = New System.Drawing.Size(55, 43)
        Me.btnExtra5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnExtra5.TabIndex = 222
        Me.btnExtra5.TabStop = False
        '
        'btnExtra10
        '
        Me.btnExtra10.Location = New System.Drawing.Point(476, 453)
        Me.btnExtra10.Name = "btnExtra10"
        Me.btnExtra10.Size = New System.Drawing.Size(55, 43)
        Me.btnExtra10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnExtra10.TabIndex = 227
        Me.btnExtra10.TabStop = False
        '
        'btnExtra9
        '
        Me.btnExtra9.Location = New System.Drawing.Point(476, 404)
        Me.btnExtra9.Name = "btnExtra9"
        Me.btnExtra9.Size = New System.Drawing.Size(55, 43)
        Me.btnExtra9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnExtra9.TabIndex = 226
        Me.btnExtra9.TabStop = False
        '
        'frmExtrasBebidas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(920, 637)
        Me.Controls.Add(Me.btnExtra10)
        Me.Controls.Add(Me.btnExtra9)
        Me.Controls.Add(Me.btnExtra8)
        Me.Controls.Add(Me.btnExtra7)
        Me.Controls.Add(Me.btnExtra6)
        Me.Controls.Add(Me.btnExtra5)
        Me.Controls.Add(Me.btnExtra4)
        Me.Controls.Add(Me.btnExtra3)
        Me.Controls.Add(Me.btnExtra2)
        Me.Controls.Add(Me.btnExtra1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PBar)
        Me.Controls.Add(Me.btnDelExtra10)
        Me.Controls.Add(Me.lblExtra10)
        Me.Controls.Add(Me.btnDelExtra9)
        Me.Controls.Add(Me.lblExtra9)
        Me.Controls.Add(Me.btnDelExtra8)
        Me.Controls.Add(Me.lblExtra8)
        Me.Controls.Add(Me.btnDelExtra7)
        Me.Controls.Add(Me.lblExtra7)
        Me.Controls.Add(Me.btnDelExtra6)
        Me.Controls.Add(Me.lblExtra6)
        Me.Controls.Add(Me.btnDelExtra5)
        Me.Controls.Add(Me.lblExtra5)
        Me.Controls.Add(Me.btnDelExtra4)
        Me.Controls.Add(Me.lblExtra4)
        Me.Controls.Add(Me.btnDelExtra3)
        Me.Controls.Add(Me.lblExtra3)
        Me.Controls.Add(Me.btnDelExtra2)
        Me.Controls.Add(Me.lblExtra2)
        Me.Controls.Add(Me.btnDelExtra1)
        Me.Controls.Add(Me.lblExtra1)
        Me.Controls.Add(Me.lbl6)
        Me.Controls.Add(Me.btn6)
        Me.Controls.Add(Me.lbl5)
        Me.Controls.Add(Me.btn5)
        Me.Controls.Add(Me.lbl4)
        Me.Controls.Add(Me.btn4)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.btn3)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.btn2)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.btn1)
        Me.Name = "frmExtrasBebidas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmArmado"
        Me.Panel1.ResumeLayout(False)
        CType(Me.btnExtra1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExtra2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExtra4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExtra3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExtra8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExtra7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExtra6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExtra5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExtra10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExtra9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents btn6 As System.Windows.Forms.Button
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents lblExtra1 As System.Windows.Forms.Label
    Friend WithEvents btnDelExtra1 As System.Windows.Forms.Button
    Friend WithEvents btnDelExtra2 As System.Windows.Forms.Button
    Friend WithEvents lblExtra2 As System.Windows.Forms.Label
    Friend WithEvents btnDelExtra3 As System.Windows.Forms.Button
    Friend WithEvents lblExtra3 As System.Windows.Forms.Label
    Friend WithEvents btnDelExtra4 As System.Windows.Forms.Button
    Friend WithEvents lblExtra4 As System.Windows.Forms.Label
    Friend WithEvents btnDelExtra5 As System.Windows.Forms.Button
    Friend WithEvents lblExtra5 As System.Windows.Forms.Label
    Friend WithEvents btnDelExtra6 As System.Windows.Forms.Button
    Friend WithEvents lblExtra6 As System.Windows.Forms.Label
    Friend WithEvents btnDelExtra7 As System.Windows.Forms.Button
    Friend WithEvents lblExtra7 As System.Windows.Forms.Label
    Friend WithEvents btnDelExtra8 As System.Windows.Forms.Button
    Friend WithEvents lblExtra8 As System.Windows.Forms.Label
    Friend WithEvents btnDelExtra9 As System.Windows.Forms.Button
    Friend WithEvents lblExtra9 As System.Windows.Forms.Label
    Friend WithEvents btnDelExtra10 As System.Windows.Forms.Button
    Friend WithEvents lblExtra10 As System.Windows.Forms.Label
    Friend WithEvents PBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnExtra1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnExtra2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnExtra4 As System.Windows.Forms.PictureBox
    Friend WithEvents btnExtra3 As System.Windows.Forms.PictureBox
    Friend WithEvents btnExtra8 As System.Windows.Forms.PictureBox
    Friend WithEvents btnExtra7 As System.Windows.Forms.PictureBox
    Friend WithEvents btnExtra6 As System.Windows.Forms.PictureBox
    Friend WithEvents btnExtra5 As System.Windows.Forms.PictureBox
    Friend WithEvents btnExtra10 As System.Windows.Forms.PictureBox
    Friend WithEvents btnExtra9 As System.Windows.Forms.PictureBox
End Class
