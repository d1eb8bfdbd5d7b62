<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPago19Hnos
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
        Me.tmrAbrir = New System.Windows.Forms.Timer(Me.components)
        Me.tmrColor = New System.Windows.Forms.Timer(Me.components)
        Me.lblFalta = New System.Windows.Forms.Label()
        Me.txtMontoVenta = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCambio = New System.Windows.Forms.TextBox()
        Me.txtEfectivo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnD = New System.Windows.Forms.Button()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.btn0 = New System.Windows.Forms.Button()
        Me.btn5 = New System.Windows.Forms.Button()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.btn8 = New System.Windows.Forms.Button()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.btn6 = New System.Windows.Forms.Button()
        Me.btn4 = New System.Windows.Forms.Button()
        Me.btndel = New System.Windows.Forms.Button()
        Me.btn9 = New System.Windows.Forms.Button()
        Me.btn7 = New System.Windows.Forms.Button()
        Me.PrintNordavio = New System.Drawing.Printing.PrintDocument()
        Me.txtTC = New System.Windows.Forms.TextBox()
        Me.lblTC = New System.Windows.Forms.Label()
        Me.txtVales = New System.Windows.Forms.TextBox()
        Me.lblVales = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbltipo = New System.Windows.Forms.Label()
        Me.btnCreditos = New System.Windows.Forms.Button()
        Me.btnPedido = New System.Windows.Forms.Button()
        Me.lblCuantos = New System.Windows.Forms.Label()
        Me.btnContado = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnVales = New System.Windows.Forms.Button()
        Me.btnTC = New System.Windows.Forms.Button()
        Me.btn20 = New System.Windows.Forms.Button()
        Me.btn50 = New System.Windows.Forms.Button()
        Me.btn100 = New System.Windows.Forms.Button()
        Me.btn200 = New System.Windows.Forms.Button()
        Me.btn1000 = New System.Windows.Forms.Button()
        Me.btnOkisPrint = New System.Windows.Forms.Button()
        Me.btn500 = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnComa = New System.Windows.Forms.Button()
        Me.btnT0 = New System.Windows.Forms.Button()
        Me.btnT3 = New System.Windows.Forms.Button()
        Me.btnT2 = New System.Windows.Forms.Button()
        Me.btnT6 = New System.Windows.Forms.Button()
        Me.btnT5 = New System.Windows.Forms.Button()
        Me.btnT1 = New System.Windows.Forms.Button()
        Me.btnT9 = New System.Windows.Forms.Button()
        Me.btnT4 = New System.Windows.Forms.Button()
        Me.btnT8 = New System.Windows.Forms.Button()
        Me.btnT7 = New System.Windows.Forms.Button()
        Me.btnMuestra = New System.Windows.Forms.Button()
        Me.btnEnvio = New System.Windows.Forms.Button()
        Me.txtEnvio = New System.Windows.Forms.TextBox()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnBarra = New System.Windows.Forms.Button()
        Me.btnM = New System.Windows.Forms.Button()
        Me.btnN = New System.Windows.Forms.Button()
        Me.btnB = New System.Windows.Forms.Button()
        Me.btnV = New System.Windows.Forms.Button()
        Me.btnC = New System.Windows.Forms.Button()
        Me.btnX = New System.Windows.Forms.Button()
        Me.btnZ = New System.Windows.Forms.Button()
        Me.btnÑ = New System.Windows.Forms.Button()
        Me.btnL = New System.Windows.Forms.Button()
        Me.btnK = New System.Windows.Forms.Button()
        Me.btnJ = New System.Windows.Forms.Button()
        Me.btnH = New System.Windows.Forms.Button()
        Me.btnG = New System.Windows.Forms.Button()
        Me.btnF = New System.Windows.Forms.Button()
        Me.btnDP = New System.Windows.Forms.Button()
        Me.btnS = New System.Windows.Forms.Button()
        Me.btnA = New System.Windows.Forms.Button()
        Me.btnP = New System.Windows.Forms.Button()
        Me.btnO = New System.Windows.Forms.Button()
        Me.btnI = New System.Windows.Forms.Button()
        Me.btnU = New System.Windows.Forms.Button()
        Me.btnY = New System.Windows.Forms.Button()
        Me.btnT = New System.Windows.Forms.Button()
        Me.btnR = New System.Windows.Forms.Button()
        Me.btnE = New System.Windows.Forms.Button()
        Me.btnW = New System.Windows.Forms.Button()
        Me.btnQ = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.lstClientes = New System.Windows.Forms.ListBox()
        Me.btnCredito = New System.Windows.Forms.Button()
        Me.TmrColorPed = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrAbrir
        '
        Me.tmrAbrir.Interval = 2000
        '
        'tmrColor
        '
        '
        'lblFalta
        '
        Me.lblFalta.AutoSize = True
        Me.lblFalta.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFalta.ForeColor = System.Drawing.Color.Red
        Me.lblFalta.Location = New System.Drawing.Point(838, 79)
        Me.lblFalta.Name = "lblFalta"
        Me.lblFalta.Size = New System.Drawing.Size(15, 24)
        Me.lblFalta.TabIndex = 93
        Me.lblFalta.Text = "."
        '
        'txtMontoVenta
        '
        Me.txtMontoVenta.Enabled = False
        Me.txtMontoVenta.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMontoVenta.ForeColor = System.Drawing.Color.Red
        Me.txtMontoVenta.Location = New System.Drawing.Point(605, 41)
        Me.txtMontoVenta.Name = "txtMontoVenta"
        Me.txtMontoVenta.Size = New System.Drawing.Size(203, 48)
        Me.txtMontoVenta.TabIndex = 90
        Me.txtMontoVenta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(505, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 37)
        Me.Label3.TabIndex = 89
        Me.Label3.Text = "Total"
        '
        'txtCambio
        '
        Me.txtCambio.Enabled = False
        Me.txtCambio.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCambio.ForeColor = System.Drawing.Color.Blue
        Me.txtCambio.Location = New System.Drawing.Point(604, 330)
        Me.txtCambio.Name = "txtCambio"
        Me.txtCambio.Size = New System.Drawing.Size(203, 48)
        Me.txtCambio.TabIndex = 95
        Me.txtCambio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEfectivo
        '
        Me.txtEfectivo.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEfectivo.Location = New System.Drawing.Point(604, 95)
        Me.txtEfectivo.Name = "txtEfectivo"
        Me.txtEfectivo.Size = New System.Drawing.Size(203, 48)
        Me.txtEfectivo.TabIndex = 92
        Me.txtEfectivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(465, 336)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 37)
        Me.Label2.TabIndex = 94
        Me.Label2.Text = "Cambio"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(462, 101)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 37)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "Efectivo"
        '
        'btnD
        '
        Me.btnD.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD.ForeColor = System.Drawing.Color.Blue
        Me.btnD.Location = New System.Drawing.Point(175, 249)
        Me.btnD.Name = "btnD"
        Me.btnD.Size = New System.Drawing.Size(78, 62)
        Me.btnD.TabIndex = 81
        Me.btnD.TabStop = False
        Me.btnD.Text = "."
        Me.btnD.UseVisualStyleBackColor = True
        '
        'btn2
        '
        Me.btn2.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn2.ForeColor = System.Drawing.Color.Blue
        Me.btn2.Location = New System.Drawing.Point(100, 177)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(75, 65)
        Me.btn2.TabIndex = 73
        Me.btn2.Text = "2"
        Me.btn2.UseVisualStyleBackColor = True
        '
        'btn0
        '
        Me.btn0.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn0.ForeColor = System.Drawing.Color.Blue
        Me.btn0.Location = New System.Drawing.Point(22, 249)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(147, 62)
        Me.btn0.TabIndex = 71
        Me.btn0.Text = "0"
        Me.btn0.UseVisualStyleBackColor = True
        '
        'btn5
        '
        Me.btn5.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn5.ForeColor = System.Drawing.Color.Blue
        Me.btn5.Location = New System.Drawing.Point(101, 104)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(75, 67)
        Me.btn5.TabIndex = 76
        Me.btn5.Text = "5"
        Me.btn5.UseVisualStyleBackColor = True
        '
        'btn3
        '
        Me.btn3.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn3.ForeColor = System.Drawing.Color.Blue
        Me.btn3.Location = New System.Drawing.Point(175, 177)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(78, 65)
        Me.btn3.TabIndex = 74
        Me.btn3.Text = "3"
        Me.btn3.UseVisualStyleBackColor = True
        '
        'btn8
        '
        Me.btn8.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn8.ForeColor = System.Drawing.Color.Blue
        Me.btn8.Location = New System.Drawing.Point(100, 29)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(75, 69)
        Me.btn8.TabIndex = 79
        Me.btn8.Text = "8"
        Me.btn8.UseVisualStyleBackColor = True
        '
        'btn1
        '
        Me.btn1.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1.ForeColor = System.Drawing.Color.Blue
        Me.btn1.Location = New System.Drawing.Point(22, 177)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(78, 65)
        Me.btn1.TabIndex = 72
        Me.btn1.Text = "1"
        Me.btn1.UseVisualStyleBackColor = True
        '
        'btn6
        '
        Me.btn6.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn6.ForeColor = System.Drawing.Color.Blue
        Me.btn6.Location = New System.Drawing.Point(176, 104)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(78, 67)
        Me.btn6.TabIndex = 77
        Me.btn6.Text = "6"
        Me.btn6.UseVisualStyleBackColor = True
        '
        'btn4
        '
        Me.btn4.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn4.ForeColor = System.Drawing.Color.Blue
        Me.btn4.Location = New System.Drawing.Point(23, 104)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(78, 67)
        Me.btn4.TabIndex = 75
        Me.btn4.Text = "4"
        Me.btn4.UseVisualStyleBackColor = True
        '
        'btndel
        '
        Me.btndel.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btndel.ForeColor = System.Drawing.Color.Blue
        Me.btndel.Location = New System.Drawing.Point(259, 249)
        Me.btndel.Name = "btndel"
        Me.btndel.Size = New System.Drawing.Size(68, 62)
        Me.btndel.TabIndex = 82
        Me.btndel.TabStop = False
        Me.btndel.Text = "<"
        Me.btndel.UseVisualStyleBackColor = True
        '
        'btn9
        '
        Me.btn9.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn9.ForeColor = System.Drawing.Color.Blue
        Me.btn9.Location = New System.Drawing.Point(175, 29)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(78, 69)
        Me.btn9.TabIndex = 80
        Me.btn9.Text = "9"
        Me.btn9.UseVisualStyleBackColor = True
        '
        'btn7
        '
        Me.btn7.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn7.ForeColor = System.Drawing.Color.Blue
        Me.btn7.Location = New System.Drawing.Point(22, 29)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(78, 69)
        Me.btn7.TabIndex = 78
        Me.btn7.Text = "7"
        Me.btn7.UseVisualStyleBackColor = True
        '
        'PrintNordavio
        '
        '
        'txtTC
        '
        Me.txtTC.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTC.Location = New System.Drawing.Point(604, 149)
        Me.txtTC.Name = "txtTC"
        Me.txtTC.Size = New System.Drawing.Size(203, 48)
        Me.txtTC.TabIndex = 108
        Me.txtTC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTC
        '
        Me.lblTC.AutoSize = True
        Me.lblTC.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTC.ForeColor = System.Drawing.Color.Red
        Me.lblTC.Location = New System.Drawing.Point(537, 155)
        Me.lblTC.Name = "lblTC"
        Me.lblTC.Size = New System.Drawing.Size(62, 37)
        Me.lblTC.TabIndex = 107
        Me.lblTC.Text = "TC"
        '
        'txtVales
        '
        Me.txtVales.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVales.Location = New System.Drawing.Point(604, 203)
        Me.txtVales.Name = "txtVales"
        Me.txtVales.Size = New System.Drawing.Size(203, 48)
        Me.txtVales.TabIndex = 110
        Me.txtVales.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblVales
        '
        Me.lblVales.AutoSize = True
        Me.lblVales.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVales.ForeColor = System.Drawing.Color.Red
        Me.lblVales.Location = New System.Drawing.Point(497, 209)
        Me.lblVales.Name = "lblVales"
        Me.lblVales.Size = New System.Drawing.Size(102, 37)
        Me.lblVales.TabIndex = 109
        Me.lblVales.Text = "Vales"
        '
        'txtTotal
        '
        Me.txtTotal.Enabled = False
        Me.txtTotal.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.ForeColor = System.Drawing.Color.Blue
        Me.txtTotal.Location = New System.Drawing.Point(605, 267)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(203, 48)
        Me.txtTotal.TabIndex = 116
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(505, 273)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 37)
        Me.Label7.TabIndex = 115
        Me.Label7.Text = "Total"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lbltipo)
        Me.Panel2.Controls.Add(Me.btnCreditos)
        Me.Panel2.Controls.Add(Me.btnPedido)
        Me.Panel2.Controls.Add(Me.lblCuantos)
        Me.Panel2.Controls.Add(Me.btnContado)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(966, 65)
        Me.Panel2.TabIndex = 117
        '
        'lbltipo
        '
        Me.lbltipo.AutoSize = True
        Me.lbltipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltipo.ForeColor = System.Drawing.Color.Red
        Me.lbltipo.Location = New System.Drawing.Point(509, 20)
        Me.lbltipo.Name = "lbltipo"
        Me.lbltipo.Size = New System.Drawing.Size(167, 42)
        Me.lbltipo.TabIndex = 107
        Me.lbltipo.Text = "Contado"
        '
        'btnCreditos
        '
        Me.btnCreditos.BackColor = System.Drawing.Color.LightGray
        Me.btnCreditos.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCreditos.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreditos.Image = Global.clsPOS.My.Resources.Resources.emblem_money
        Me.btnCreditos.Location = New System.Drawing.Point(320, 0)
        Me.btnCreditos.Name = "btnCreditos"
        Me.btnCreditos.Size = New System.Drawing.Size(160, 65)
        Me.btnCreditos.TabIndex = 106
        Me.btnCreditos.Text = "Crédito"
        Me.btnCreditos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCreditos.UseVisualStyleBackColor = False
        '
        'btnPedido
        '
        Me.btnPedido.BackColor = System.Drawing.Color.LightGray
        Me.btnPedido.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPedido.Image = Global.clsPOS.My.Resources.Resources.recepcion
        Me.btnPedido.Location = New System.Drawing.Point(160, 0)
        Me.btnPedido.Name = "btnPedido"
        Me.btnPedido.Size = New System.Drawing.Size(160, 65)
        Me.btnPedido.TabIndex = 105
        Me.btnPedido.Text = "Pedido"
        Me.btnPedido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPedido.UseVisualStyleBackColor = False
        '
        'lblCuantos
        '
        Me.lblCuantos.AutoSize = True
        Me.lblCuantos.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblCuantos.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCuantos.ForeColor = System.Drawing.Color.Snow
        Me.lblCuantos.Location = New System.Drawing.Point(926, 0)
        Me.lblCuantos.Name = "lblCuantos"
        Me.lblCuantos.Size = New System.Drawing.Size(40, 42)
        Me.lblCuantos.TabIndex = 104
        Me.lblCuantos.Text = "0"
        '
        'btnContado
        '
        Me.btnContado.BackColor = System.Drawing.Color.LightGray
        Me.btnContado.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnContado.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContado.Image = Global.clsPOS.My.Resources.Resources.deposit
        Me.btnContado.Location = New System.Drawing.Point(0, 0)
        Me.btnContado.Name = "btnContado"
        Me.btnContado.Size = New System.Drawing.Size(160, 65)
        Me.btnContado.TabIndex = 101
        Me.btnContado.Text = "Contado"
        Me.btnContado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContado.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 647)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(966, 42)
        Me.Panel1.TabIndex = 118
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Red
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(805, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(161, 42)
        Me.btnClose.TabIndex = 98
        Me.btnClose.Text = "Cerrar"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btn7)
        Me.Panel3.Controls.Add(Me.btn9)
        Me.Panel3.Controls.Add(Me.btndel)
        Me.Panel3.Controls.Add(Me.txtTotal)
        Me.Panel3.Controls.Add(Me.btn4)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.btn6)
        Me.Panel3.Controls.Add(Me.btnVales)
        Me.Panel3.Controls.Add(Me.btn1)
        Me.Panel3.Controls.Add(Me.btnTC)
        Me.Panel3.Controls.Add(Me.btn8)
        Me.Panel3.Controls.Add(Me.btn3)
        Me.Panel3.Controls.Add(Me.txtVales)
        Me.Panel3.Controls.Add(Me.btn5)
        Me.Panel3.Controls.Add(Me.lblVales)
        Me.Panel3.Controls.Add(Me.btn0)
        Me.Panel3.Controls.Add(Me.txtTC)
        Me.Panel3.Controls.Add(Me.btn2)
        Me.Panel3.Controls.Add(Me.lblTC)
        Me.Panel3.Controls.Add(Me.btnD)
        Me.Panel3.Controls.Add(Me.btn20)
        Me.Panel3.Controls.Add(Me.btn50)
        Me.Panel3.Controls.Add(Me.btn100)
        Me.Panel3.Controls.Add(Me.btn200)
        Me.Panel3.Controls.Add(Me.btn1000)
        Me.Panel3.Controls.Add(Me.btnOkisPrint)
        Me.Panel3.Controls.Add(Me.btn500)
        Me.Panel3.Controls.Add(Me.lblFalta)
        Me.Panel3.Controls.Add(Me.txtMontoVenta)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.txtCambio)
        Me.Panel3.Controls.Add(Me.txtEfectivo)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(952, 550)
        Me.Panel3.TabIndex = 119
        '
        'btnVales
        '
        Me.btnVales.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVales.Image = Global.clsPOS.My.Resources.Resources.Logo19
        Me.btnVales.Location = New System.Drawing.Point(813, 203)
        Me.btnVales.Name = "btnVales"
        Me.btnVales.Size = New System.Drawing.Size(111, 48)
        Me.btnVales.TabIndex = 113
        Me.btnVales.UseVisualStyleBackColor = True
        '
        'btnTC
        '
        Me.btnTC.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTC.Image = Global.clsPOS.My.Resources.Resources.mc_symbol_opt_45_1x
        Me.btnTC.Location = New System.Drawing.Point(813, 149)
        Me.btnTC.Name = "btnTC"
        Me.btnTC.Size = New System.Drawing.Size(111, 48)
        Me.btnTC.TabIndex = 112
        Me.btnTC.UseVisualStyleBackColor = True
        '
        'btn20
        '
        Me.btn20.Image = Global.clsPOS.My.Resources.Resources._20
        Me.btn20.Location = New System.Drawing.Point(22, 335)
        Me.btn20.Name = "btn20"
        Me.btn20.Size = New System.Drawing.Size(124, 72)
        Me.btn20.TabIndex = 83
        Me.btn20.UseVisualStyleBackColor = True
        '
        'btn50
        '
        Me.btn50.Image = Global.clsPOS.My.Resources.Resources.billete50
        Me.btn50.Location = New System.Drawing.Point(152, 335)
        Me.btn50.Name = "btn50"
        Me.btn50.Size = New System.Drawing.Size(124, 72)
        Me.btn50.TabIndex = 84
        Me.btn50.UseVisualStyleBackColor = True
        '
        'btn100
        '
        Me.btn100.Image = Global.clsPOS.My.Resources.Resources.billete_100
        Me.btn100.Location = New System.Drawing.Point(282, 335)
        Me.btn100.Name = "btn100"
        Me.btn100.Size = New System.Drawing.Size(124, 72)
        Me.btn100.TabIndex = 85
        Me.btn100.UseVisualStyleBackColor = True
        '
        'btn200
        '
        Me.btn200.Image = Global.clsPOS.My.Resources.Resources._200
        Me.btn200.Location = New System.Drawing.Point(22, 427)
        Me.btn200.Name = "btn200"
        Me.btn200.Size = New System.Drawing.Size(124, 72)
        Me.btn200.TabIndex = 86
        Me.btn200.UseVisualStyleBackColor = True
        '
        'btn1000
        '
        Me.btn1000.Image = Global.clsPOS.My.Resources.Resources.billete_de_1000
        Me.btn1000.Location = New System.Drawing.Point(282, 427)
        Me.btn1000.Name = "btn1000"
        Me.btn1000.Size = New System.Drawing.Size(124, 72)
        Me.btn1000.TabIndex = 88
        Me.btn1000.UseVisualStyleBackColor = True
        '
        'btnOkisPrint
        '
        Me.btnOkisPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnOkisPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOkisPrint.Image = Global.clsPOS.My.Resources.Resources._1359792774_printer_basic_blue
        Me.btnOkisPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOkisPrint.Location = New System.Drawing.Point(648, 439)
        Me.btnOkisPrint.Name = "btnOkisPrint"
        Me.btnOkisPrint.Size = New System.Drawing.Size(160, 62)
        Me.btnOkisPrint.TabIndex = 96
        Me.btnOkisPrint.Text = " OK"
        Me.btnOkisPrint.UseVisualStyleBackColor = False
        '
        'btn500
        '
        Me.btn500.Image = Global.clsPOS.My.Resources.Resources.billete500
        Me.btn500.Location = New System.Drawing.Point(152, 427)
        Me.btn500.Name = "btn500"
        Me.btn500.Size = New System.Drawing.Size(124, 72)
        Me.btn500.TabIndex = 87
        Me.btn500.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 65)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(966, 582)
        Me.TabControl1.TabIndex = 120
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(958, 556)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Contado"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(958, 556)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Pedido"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnComa)
        Me.Panel4.Controls.Add(Me.btnT0)
        Me.Panel4.Controls.Add(Me.btnT3)
        Me.Panel4.Controls.Add(Me.btnT2)
        Me.Panel4.Controls.Add(Me.btnT6)
        Me.Panel4.Controls.Add(Me.btnT5)
        Me.Panel4.Controls.Add(Me.btnT1)
        Me.Panel4.Controls.Add(Me.btnT9)
        Me.Panel4.Controls.Add(Me.btnT4)
        Me.Panel4.Controls.Add(Me.btnT8)
        Me.Panel4.Controls.Add(Me.btnT7)
        Me.Panel4.Controls.Add(Me.btnMuestra)
        Me.Panel4.Controls.Add(Me.btnEnvio)
        Me.Panel4.Controls.Add(Me.txtEnvio)
        Me.Panel4.Controls.Add(Me.btnBack)
        Me.Panel4.Controls.Add(Me.btnBarra)
        Me.Panel4.Controls.Add(Me.btnM)
        Me.Panel4.Controls.Add(Me.btnN)
        Me.Panel4.Controls.Add(Me.btnB)
        Me.Panel4.Controls.Add(Me.btnV)
        Me.Panel4.Controls.Add(Me.btnC)
        Me.Panel4.Controls.Add(Me.btnX)
        Me.Panel4.Controls.Add(Me.btnZ)
        Me.Panel4.Controls.Add(Me.btnÑ)
        Me.Panel4.Controls.Add(Me.btnL)
        Me.Panel4.Controls.Add(Me.btnK)
        Me.Panel4.Controls.Add(Me.btnJ)
        Me.Panel4.Controls.Add(Me.btnH)
        Me.Panel4.Controls.Add(Me.btnG)
        Me.Panel4.Controls.Add(Me.btnF)
        Me.Panel4.Controls.Add(Me.btnDP)
        Me.Panel4.Controls.Add(Me.btnS)
        Me.Panel4.Controls.Add(Me.btnA)
        Me.Panel4.Controls.Add(Me.btnP)
        Me.Panel4.Controls.Add(Me.btnO)
        Me.Panel4.Controls.Add(Me.btnI)
        Me.Panel4.Controls.Add(Me.btnU)
        Me.Panel4.Controls.Add(Me.btnY)
        Me.Panel4.Controls.Add(Me.btnT)
        Me.Panel4.Controls.Add(Me.btnR)
        Me.Panel4.Controls.Add(Me.btnE)
        Me.Panel4.Controls.Add(Me.btnW)
        Me.Panel4.Controls.Add(Me.btnQ)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(952, 550)
        Me.Panel4.TabIndex = 0
        '
        'btnComa
        '
        Me.btnComa.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnComa.Location = New System.Drawing.Point(682, 236)
        Me.btnComa.Name = "btnComa"
        Me.btnComa.Size = New System.Drawing.Size(78, 69)
        Me.btnComa.TabIndex = 171
        Me.btnComa.Text = ","
        Me.btnComa.UseVisualStyleBackColor = True
        '
        'btnT0
        '
        Me.btnT0.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnT0.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnT0.Location = New System.Drawing.Point(796, 405)
        Me.btnT0.Name = "btnT0"
        Me.btnT0.Size = New System.Drawing.Size(78, 69)
        Me.btnT0.TabIndex = 170
        Me.btnT0.Text = "0"
        Me.btnT0.UseVisualStyleBackColor = True
        '
        'btnT3
        '
        Me.btnT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnT3.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnT3.Location = New System.Drawing.Point(209, 405)
        Me.btnT3.Name = "btnT3"
        Me.btnT3.Size = New System.Drawing.Size(78, 69)
        Me.btnT3.TabIndex = 166
        Me.btnT3.Text = "3"
        Me.btnT3.UseVisualStyleBackColor = True
        '
        'btnT2
        '
        Me.btnT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnT2.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnT2.Location = New System.Drawing.Point(125, 405)
        Me.btnT2.Name = "btnT2"
        Me.btnT2.Size = New System.Drawing.Size(78, 69)
        Me.btnT2.TabIndex = 169
        Me.btnT2.Text = "2"
        Me.btnT2.UseVisualStyleBackColor = True
        '
        'btnT6
        '
        Me.btnT6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnT6.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnT6.Location = New System.Drawing.Point(460, 405)
        Me.btnT6.Name = "btnT6"
        Me.btnT6.Size = New System.Drawing.Size(78, 69)
        Me.btnT6.TabIndex = 168
        Me.btnT6.Text = "6"
        Me.btnT6.UseVisualStyleBackColor = True
        '
        'btnT5
        '
        Me.btnT5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnT5.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnT5.Location = New System.Drawing.Point(376, 405)
        Me.btnT5.Name = "btnT5"
        Me.btnT5.Size = New System.Drawing.Size(78, 69)
        Me.btnT5.TabIndex = 167
        Me.btnT5.Text = "5"
        Me.btnT5.UseVisualStyleBackColor = True
        '
        'btnT1
        '
        Me.btnT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnT1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnT1.Location = New System.Drawing.Point(41, 405)
        Me.btnT1.Name = "btnT1"
        Me.btnT1.Size = New System.Drawing.Size(78, 69)
        Me.btnT1.TabIndex = 162
        Me.btnT1.Text = "1"
        Me.btnT1.UseVisualStyleBackColor = True
        '
        'btnT9
        '
        Me.btnT9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnT9.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnT9.Location = New System.Drawing.Point(710, 405)
        Me.btnT9.Name = "btnT9"
        Me.btnT9.Size = New System.Drawing.Size(78, 69)
        Me.btnT9.TabIndex = 161
        Me.btnT9.Text = "9"
        Me.btnT9.UseVisualStyleBackColor = True
        '
        'btnT4
        '
        Me.btnT4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnT4.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnT4.Location = New System.Drawing.Point(292, 405)
        Me.btnT4.Name = "btnT4"
        Me.btnT4.Size = New System.Drawing.Size(78, 69)
        Me.btnT4.TabIndex = 164
        Me.btnT4.Text = "4"
        Me.btnT4.UseVisualStyleBackColor = True
        '
        'btnT8
        '
        Me.btnT8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnT8.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnT8.Location = New System.Drawing.Point(628, 405)
        Me.btnT8.Name = "btnT8"
        Me.btnT8.Size = New System.Drawing.Size(78, 69)
        Me.btnT8.TabIndex = 163
        Me.btnT8.Text = "8"
        Me.btnT8.UseVisualStyleBackColor = True
        '
        'btnT7
        '
        Me.btnT7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnT7.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnT7.Location = New System.Drawing.Point(544, 405)
        Me.btnT7.Name = "btnT7"
        Me.btnT7.Size = New System.Drawing.Size(78, 69)
        Me.btnT7.TabIndex = 165
        Me.btnT7.Text = "7"
        Me.btnT7.UseVisualStyleBackColor = True
        '
        'btnMuestra
        '
        Me.btnMuestra.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMuestra.Location = New System.Drawing.Point(821, 18)
        Me.btnMuestra.Name = "btnMuestra"
        Me.btnMuestra.Size = New System.Drawing.Size(53, 56)
        Me.btnMuestra.TabIndex = 160
        Me.btnMuestra.Text = "O"
        Me.btnMuestra.UseVisualStyleBackColor = True
        Me.btnMuestra.Visible = False
        '
        'btnEnvio
        '
        Me.btnEnvio.BackColor = System.Drawing.Color.LightGray
        Me.btnEnvio.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnvio.Image = Global.clsPOS.My.Resources.Resources._1359792774_printer_basic_blue
        Me.btnEnvio.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnvio.Location = New System.Drawing.Point(714, 480)
        Me.btnEnvio.Name = "btnEnvio"
        Me.btnEnvio.Size = New System.Drawing.Size(160, 62)
        Me.btnEnvio.TabIndex = 100
        Me.btnEnvio.Text = " OK"
        Me.btnEnvio.UseVisualStyleBackColor = False
        '
        'txtEnvio
        '
        Me.txtEnvio.Font = New System.Drawing.Font("Arial", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEnvio.Location = New System.Drawing.Point(41, 13)
        Me.txtEnvio.Name = "txtEnvio"
        Me.txtEnvio.Size = New System.Drawing.Size(764, 63)
        Me.txtEnvio.TabIndex = 120
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Location = New System.Drawing.Point(796, 236)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(78, 144)
        Me.btnBack.TabIndex = 148
        Me.btnBack.Text = "<"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'btnBarra
        '
        Me.btnBarra.Location = New System.Drawing.Point(41, 315)
        Me.btnBarra.Name = "btnBarra"
        Me.btnBarra.Size = New System.Drawing.Size(747, 65)
        Me.btnBarra.TabIndex = 149
        Me.btnBarra.UseVisualStyleBackColor = True
        '
        'btnM
        '
        Me.btnM.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM.Location = New System.Drawing.Point(598, 236)
        Me.btnM.Name = "btnM"
        Me.btnM.Size = New System.Drawing.Size(78, 69)
        Me.btnM.TabIndex = 147
        Me.btnM.Text = "M"
        Me.btnM.UseVisualStyleBackColor = True
        '
        'btnN
        '
        Me.btnN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnN.Location = New System.Drawing.Point(514, 236)
        Me.btnN.Name = "btnN"
        Me.btnN.Size = New System.Drawing.Size(78, 69)
        Me.btnN.TabIndex = 146
        Me.btnN.Text = "N"
        Me.btnN.UseVisualStyleBackColor = True
        '
        'btnB
        '
        Me.btnB.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB.Location = New System.Drawing.Point(430, 236)
        Me.btnB.Name = "btnB"
        Me.btnB.Size = New System.Drawing.Size(78, 69)
        Me.btnB.TabIndex = 145
        Me.btnB.Text = "B"
        Me.btnB.UseVisualStyleBackColor = True
        '
        'btnV
        '
        Me.btnV.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnV.Location = New System.Drawing.Point(346, 236)
        Me.btnV.Name = "btnV"
        Me.btnV.Size = New System.Drawing.Size(78, 69)
        Me.btnV.TabIndex = 144
        Me.btnV.Text = "V"
        Me.btnV.UseVisualStyleBackColor = True
        '
        'btnC
        '
        Me.btnC.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC.Location = New System.Drawing.Point(262, 236)
        Me.btnC.Name = "btnC"
        Me.btnC.Size = New System.Drawing.Size(78, 69)
        Me.btnC.TabIndex = 143
        Me.btnC.Text = "C"
        Me.btnC.UseVisualStyleBackColor = True
        '
        'btnX
        '
        Me.btnX.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnX.Location = New System.Drawing.Point(178, 236)
        Me.btnX.Name = "btnX"
        Me.btnX.Size = New System.Drawing.Size(78, 69)
        Me.btnX.TabIndex = 142
        Me.btnX.Text = "X"
        Me.btnX.UseVisualStyleBackColor = True
        '
        'btnZ
        '
        Me.btnZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnZ.Location = New System.Drawing.Point(94, 236)
        Me.btnZ.Name = "btnZ"
        Me.btnZ.Size = New System.Drawing.Size(78, 69)
        Me.btnZ.TabIndex = 141
        Me.btnZ.Text = "Z"
        Me.btnZ.UseVisualStyleBackColor = True
        '
        'btnÑ
        '
        Me.btnÑ.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnÑ.Location = New System.Drawing.Point(811, 161)
        Me.btnÑ.Name = "btnÑ"
        Me.btnÑ.Size = New System.Drawing.Size(78, 69)
        Me.btnÑ.TabIndex = 140
        Me.btnÑ.Text = "Ñ"
        Me.btnÑ.UseVisualStyleBackColor = True
        '
        'btnL
        '
        Me.btnL.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnL.Location = New System.Drawing.Point(727, 161)
        Me.btnL.Name = "btnL"
        Me.btnL.Size = New System.Drawing.Size(78, 69)
        Me.btnL.TabIndex = 139
        Me.btnL.Text = "L"
        Me.btnL.UseVisualStyleBackColor = True
        '
        'btnK
        '
        Me.btnK.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnK.Location = New System.Drawing.Point(644, 161)
        Me.btnK.Name = "btnK"
        Me.btnK.Size = New System.Drawing.Size(78, 69)
        Me.btnK.TabIndex = 138
        Me.btnK.Text = "K"
        Me.btnK.UseVisualStyleBackColor = True
        '
        'btnJ
        '
        Me.btnJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnJ.Location = New System.Drawing.Point(560, 161)
        Me.btnJ.Name = "btnJ"
        Me.btnJ.Size = New System.Drawing.Size(78, 69)
        Me.btnJ.TabIndex = 137
        Me.btnJ.Text = "J"
        Me.btnJ.UseVisualStyleBackColor = True
        '
        'btnH
        '
        Me.btnH.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH.Location = New System.Drawing.Point(476, 161)
        Me.btnH.Name = "btnH"
        Me.btnH.Size = New System.Drawing.Size(78, 69)
        Me.btnH.TabIndex = 126
        Me.btnH.Text = "H"
        Me.btnH.UseVisualStyleBackColor = True
        '
        'btnG
        '
        Me.btnG.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG.Location = New System.Drawing.Point(392, 161)
        Me.btnG.Name = "btnG"
        Me.btnG.Size = New System.Drawing.Size(78, 69)
        Me.btnG.TabIndex = 136
        Me.btnG.Text = "G"
        Me.btnG.UseVisualStyleBackColor = True
        '
        'btnF
        '
        Me.btnF.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF.Location = New System.Drawing.Point(308, 161)
        Me.btnF.Name = "btnF"
        Me.btnF.Size = New System.Drawing.Size(78, 69)
        Me.btnF.TabIndex = 135
        Me.btnF.Text = "F"
        Me.btnF.UseVisualStyleBackColor = True
        '
        'btnDP
        '
        Me.btnDP.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDP.Location = New System.Drawing.Point(224, 161)
        Me.btnDP.Name = "btnDP"
        Me.btnDP.Size = New System.Drawing.Size(78, 69)
        Me.btnDP.TabIndex = 134
        Me.btnDP.Text = "D"
        Me.btnDP.UseVisualStyleBackColor = True
        '
        'btnS
        '
        Me.btnS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS.Location = New System.Drawing.Point(140, 161)
        Me.btnS.Name = "btnS"
        Me.btnS.Size = New System.Drawing.Size(78, 69)
        Me.btnS.TabIndex = 133
        Me.btnS.Text = "S"
        Me.btnS.UseVisualStyleBackColor = True
        '
        'btnA
        '
        Me.btnA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA.Location = New System.Drawing.Point(56, 161)
        Me.btnA.Name = "btnA"
        Me.btnA.Size = New System.Drawing.Size(78, 69)
        Me.btnA.TabIndex = 132
        Me.btnA.Text = "A"
        Me.btnA.UseVisualStyleBackColor = True
        '
        'btnP
        '
        Me.btnP.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnP.Location = New System.Drawing.Point(796, 86)
        Me.btnP.Name = "btnP"
        Me.btnP.Size = New System.Drawing.Size(78, 69)
        Me.btnP.TabIndex = 131
        Me.btnP.Text = "P"
        Me.btnP.UseVisualStyleBackColor = True
        '
        'btnO
        '
        Me.btnO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnO.Location = New System.Drawing.Point(712, 86)
        Me.btnO.Name = "btnO"
        Me.btnO.Size = New System.Drawing.Size(78, 69)
        Me.btnO.TabIndex = 130
        Me.btnO.Text = "O"
        Me.btnO.UseVisualStyleBackColor = True
        '
        'btnI
        '
        Me.btnI.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnI.Location = New System.Drawing.Point(628, 86)
        Me.btnI.Name = "btnI"
        Me.btnI.Size = New System.Drawing.Size(78, 69)
        Me.btnI.TabIndex = 129
        Me.btnI.Text = "I"
        Me.btnI.UseVisualStyleBackColor = True
        '
        'btnU
        '
        Me.btnU.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnU.Location = New System.Drawing.Point(544, 86)
        Me.btnU.Name = "btnU"
        Me.btnU.Size = New System.Drawing.Size(78, 69)
        Me.btnU.TabIndex = 128
        Me.btnU.Text = "U"
        Me.btnU.UseVisualStyleBackColor = True
        '
        'btnY
        '
        Me.btnY.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnY.Location = New System.Drawing.Point(460, 86)
        Me.btnY.Name = "btnY"
        Me.btnY.Size = New System.Drawing.Size(78, 69)
        Me.btnY.TabIndex = 127
        Me.btnY.Text = "Y"
        Me.btnY.UseVisualStyleBackColor = True
        '
        'btnT
        '
        Me.btnT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnT.Location = New System.Drawing.Point(376, 86)
        Me.btnT.Name = "btnT"
        Me.btnT.Size = New System.Drawing.Size(78, 69)
        Me.btnT.TabIndex = 125
        Me.btnT.Text = "T"
        Me.btnT.UseVisualStyleBackColor = True
        '
        'btnR
        '
        Me.btnR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnR.Location = New System.Drawing.Point(293, 86)
        Me.btnR.Name = "btnR"
        Me.btnR.Size = New System.Drawing.Size(78, 69)
        Me.btnR.TabIndex = 124
        Me.btnR.Text = "R"
        Me.btnR.UseVisualStyleBackColor = True
        '
        'btnE
        '
        Me.btnE.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE.Location = New System.Drawing.Point(209, 86)
        Me.btnE.Name = "btnE"
        Me.btnE.Size = New System.Drawing.Size(78, 69)
        Me.btnE.TabIndex = 123
        Me.btnE.Text = "E"
        Me.btnE.UseVisualStyleBackColor = True
        '
        'btnW
        '
        Me.btnW.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnW.Location = New System.Drawing.Point(125, 86)
        Me.btnW.Name = "btnW"
        Me.btnW.Size = New System.Drawing.Size(78, 69)
        Me.btnW.TabIndex = 122
        Me.btnW.Text = "W"
        Me.btnW.UseVisualStyleBackColor = True
        '
        'btnQ
        '
        Me.btnQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQ.Location = New System.Drawing.Point(41, 86)
        Me.btnQ.Name = "btnQ"
        Me.btnQ.Size = New System.Drawing.Size(78, 69)
        Me.btnQ.TabIndex = 121
        Me.btnQ.Text = "Q"
        Me.btnQ.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(958, 556)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Crédito"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.btnDown)
        Me.Panel5.Controls.Add(Me.btnUp)
        Me.Panel5.Controls.Add(Me.lstClientes)
        Me.Panel5.Controls.Add(Me.btnCredito)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(958, 556)
        Me.Panel5.TabIndex = 1
        '
        'btnDown
        '
        Me.btnDown.Image = Global.clsPOS.My.Resources.Resources.down
        Me.btnDown.Location = New System.Drawing.Point(801, 180)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(75, 154)
        Me.btnDown.TabIndex = 2
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Image = Global.clsPOS.My.Resources.Resources.up_icon
        Me.btnUp.Location = New System.Drawing.Point(801, 20)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(75, 154)
        Me.btnUp.TabIndex = 1
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'lstClientes
        '
        Me.lstClientes.Dock = System.Windows.Forms.DockStyle.Left
        Me.lstClientes.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstClientes.FormattingEnabled = True
        Me.lstClientes.ItemHeight = 55
        Me.lstClientes.Location = New System.Drawing.Point(0, 0)
        Me.lstClientes.Name = "lstClientes"
        Me.lstClientes.Size = New System.Drawing.Size(786, 556)
        Me.lstClientes.TabIndex = 0
        '
        'btnCredito
        '
        Me.btnCredito.BackColor = System.Drawing.Color.LightGray
        Me.btnCredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCredito.Image = Global.clsPOS.My.Resources.Resources._1359792774_printer_basic_blue
        Me.btnCredito.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCredito.Location = New System.Drawing.Point(792, 376)
        Me.btnCredito.Name = "btnCredito"
        Me.btnCredito.Size = New System.Drawing.Size(160, 62)
        Me.btnCredito.TabIndex = 106
        Me.btnCredito.Text = " OK"
        Me.btnCredito.UseVisualStyleBackColor = False
        '
        'TmrColorPed
        '
        '
        'frmPago19Hnos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(966, 689)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "frmPago19Hnos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn1000 As System.Windows.Forms.Button
    Friend WithEvents tmrAbrir As System.Windows.Forms.Timer
    Friend WithEvents btn500 As System.Windows.Forms.Button
    Friend WithEvents tmrColor As System.Windows.Forms.Timer
    Friend WithEvents btn200 As System.Windows.Forms.Button
    Friend WithEvents btn100 As System.Windows.Forms.Button
    Friend WithEvents btn50 As System.Windows.Forms.Button
    Friend WithEvents btn20 As System.Windows.Forms.Button
    Friend WithEvents btnOkisPrint As System.Windows.Forms.Button
    Friend WithEvents lblFalta As System.Windows.Forms.Label
    Friend WithEvents txtMontoVenta As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCambio As System.Windows.Forms.TextBox
    Friend WithEvents txtEfectivo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnD As System.Windows.Forms.Button
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents btn0 As System.Windows.Forms.Button
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents btn8 As System.Windows.Forms.Button
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents btn6 As System.Windows.Forms.Button
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents btndel As System.Windows.Forms.Button
    Friend WithEvents btn9 As System.Windows.Forms.Button
    Friend WithEvents btn7 As System.Windows.Forms.Button
    Friend WithEvents btnEnvio As System.Windows.Forms.Button
    Friend WithEvents PrintNordavio As System.Drawing.Printing.PrintDocument
    Friend WithEvents btnCredito As System.Windows.Forms.Button
    Friend WithEvents txtTC As System.Windows.Forms.TextBox
    Friend WithEvents lblTC As System.Windows.Forms.Label
    Friend WithEvents txtVales As System.Windows.Forms.TextBox
    Friend WithEvents lblVales As System.Windows.Forms.Label
    Friend WithEvents btnTC As System.Windows.Forms.Button
    Friend WithEvents btnVales As System.Windows.Forms.Button
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblCuantos As System.Windows.Forms.Label
    Friend WithEvents btnContado As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnCreditos As System.Windows.Forms.Button
    Friend WithEvents btnPedido As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnMuestra As System.Windows.Forms.Button
    Friend WithEvents txtEnvio As System.Windows.Forms.TextBox
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnBarra As System.Windows.Forms.Button
    Friend WithEvents btnM As System.Windows.Forms.Button
    Friend WithEvents btnN As System.Windows.Forms.Button
    Friend WithEvents btnB As System.Windows.Forms.Button
    Friend WithEvents btnV As System.Windows.Forms.Button
    Friend WithEvents btnC As System.Windows.Forms.Button
    Friend WithEvents btnX As System.Windows.Forms.Button
    Friend WithEvents btnZ As System.Windows.Forms.Button
    Friend WithEvents btnÑ As System.Windows.Forms.Button
    Friend WithEvents btnL As System.Windows.Forms.Button
    Friend WithEvents btnK As System.Windows.Forms.Button
    Friend WithEvents btnJ As System.Windows.Forms.Button
    Friend WithEvents btnH As System.Windows.Forms.Button
    Friend WithEvents btnG As System.Windows.Forms.Button
    Friend WithEvents btnF As System.Windows.Forms.Button
    Friend WithEvents btnDP As System.Windows.Forms.Button
    Friend WithEvents btnS As System.Windows.Forms.Button
    Friend WithEvents btnA As System.Windows.Forms.Button
    Friend WithEvents btnP As System.Windows.Forms.Button
    Friend WithEvents btnO As System.Windows.Forms.Button
    Friend WithEvents btnI As System.Windows.Forms.Button
    Friend WithEvents btnU As System.Windows.Forms.Button
    Friend WithEvents btnY As System.Windows.Forms.Button
    Friend WithEvents btnT As System.Windows.Forms.Button
    Friend WithEvents btnR As System.Windows.Forms.Button
    Friend WithEvents btnE As System.Windows.Forms.Button
    Friend WithEvents btnW As System.Windows.Forms.Button
    Friend WithEvents btnQ As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents lstClientes As System.Windows.Forms.ListBox
    Friend WithEvents TmrColorPed As System.Windows.Forms.Timer
    Friend WithEvents btnT0 As System.Windows.Forms.Button
    Friend WithEvents btnT3 As System.Windows.Forms.Button
    Friend WithEvents btnT2 As System.Windows.Forms.Button
    Friend WithEvents btnT6 As System.Windows.Forms.Button
    Friend WithEvents btnT5 As System.Windows.Forms.Button
    Friend WithEvents btnT1 As System.Windows.Forms.Button
    Friend WithEvents btnT9 As System.Windows.Forms.Button
    Friend WithEvents btnT4 As System.Windows.Forms.Button
    Friend WithEvents btnT8 As System.Windows.Forms.Button
    Friend WithEvents btnT7 As System.Windows.Forms.Button
    Friend WithEvents lbltipo As System.Windows.Forms.Label
    Friend WithEvents btnComa As System.Windows.Forms.Button
End Class
