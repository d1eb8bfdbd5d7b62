<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTicket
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtTitulo = New ClassLibrary1.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSubTitulo = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTexto1 = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTexto2 = New ClassLibrary1.UserControl1()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTexto3 = New ClassLibrary1.UserControl1()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTexto4 = New ClassLibrary1.UserControl1()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTexto5 = New ClassLibrary1.UserControl1()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSlogan5 = New ClassLibrary1.UserControl1()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSlogan4 = New ClassLibrary1.UserControl1()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSlogan3 = New ClassLibrary1.UserControl1()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSlogan2 = New ClassLibrary1.UserControl1()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSlogan1 = New ClassLibrary1.UserControl1()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSloganLargo = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cboTipo = New System.Windows.Forms.ComboBox()
        Me.chkAhorro = New System.Windows.Forms.CheckBox()
        Me.chkTotalPiezas = New System.Windows.Forms.CheckBox()
        Me.txtCopias = New ClassLibrary1.UserControl1()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtAltoLogo = New ClassLibrary1.UserControl1()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btnCargar = New System.Windows.Forms.Button()
        Me.chkID = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.img1 = New System.Windows.Forms.PictureBox()
        Me.txtTexto6 = New ClassLibrary1.UserControl1()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.img1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 560)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(621, 24)
        Me.Panel1.TabIndex = 42
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.Image = My.Resources.Resources.print3
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(330, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(97, 24)
        Me.Button1.TabIndex = 43
        Me.Button1.Text = "     &Prueba"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(427, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 44
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(524, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 45
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtTitulo
        '
        Me.txtTitulo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTitulo.Azul = False
        Me.txtTitulo.BackColor = System.Drawing.Color.DarkGray
        Me.txtTitulo.Bloqueado = False
        Me.txtTitulo.ButtonVisible = False
        Me.txtTitulo.Fecha = New Date(CType(0, Long))
        Me.txtTitulo.Hora = Nothing
        Me.txtTitulo.Location = New System.Drawing.Point(72, 12)
        Me.txtTitulo.MaxCaracteres = 0
        Me.txtTitulo.Name = "txtTitulo"
        Me.txtTitulo.Oracion = False
        Me.txtTitulo.Password = False
        Me.txtTitulo.PoderEscribir = True
        Me.txtTitulo.Rojo = False
        Me.txtTitulo.Size = New System.Drawing.Size(213, 20)
        Me.txtTitulo.TabIndex = 1
        Me.txtTitulo.Texto = ""
        Me.txtTitulo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtTitulo.Valor = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(35, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Titulo"
        '
        'txtSubTitulo
        '
        Me.txtSubTitulo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubTitulo.Azul = False
        Me.txtSubTitulo.BackColor = System.Drawing.Color.DarkGray
        Me.txtSubTitulo.Bloqueado = False
        Me.txtSubTitulo.ButtonVisible = False
        Me.txtSubTitulo.Fecha = New Date(CType(0, Long))
        Me.txtSubTitulo.Hora = Nothing
        Me.txtSubTitulo.Location = New System.Drawing.Point(72, 38)
        Me.txtSubTitulo.MaxCaracteres = 0
        Me.txtSubTitulo.Name = "txtSubTitulo"
        Me.txtSubTitulo.Oracion = False
        Me.txtSubTitulo.Password = False
        Me.txtSubTitulo.PoderEscribir = True
        Me.txtSubTitulo.Rojo = False
        Me.txtSubTitulo.Size = New System.Drawing.Size(213, 20)
        Me.txtSubTitulo.TabIndex = 3
        Me.txtSubTitulo.Texto = ""
        Me.txtSubTitulo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtSubTitulo.Valor = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Subtitulo"
        '
        'txtTexto1
        '
        Me.txtTexto1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTexto1.Azul = False
        Me.txtTexto1.BackColor = System.Drawing.Color.DarkGray
        Me.txtTexto1.Bloqueado = False
        Me.txtTexto1.ButtonVisible = False
        Me.txtTexto1.Fecha = New Date(CType(0, Long))
        Me.txtTexto1.Hora = Nothing
        Me.txtTexto1.Location = New System.Drawing.Point(72, 105)
        Me.txtTexto1.MaxCaracteres = 0
        Me.txtTexto1.Name = "txtTexto1"
        Me.txtTexto1.Oracion = False
        Me.txtTexto1.Password = False
        Me.txtTexto1.PoderEscribir = True
        Me.txtTexto1.Rojo = False
        Me.txtTexto1.Size = New System.Drawing.Size(213, 20)
        Me.txtTexto1.TabIndex = 6
        Me.txtTexto1.Texto = ""
        Me.txtTexto1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtTexto1.Valor = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Texto1"
        '
        'txtTexto2
        '
        Me.txtTexto2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTexto2.Azul = False
        Me.txtTexto2.BackColor = System.Drawing.Color.DarkGray
        Me.txtTexto2.Bloqueado = False
        Me.txtTexto2.ButtonVisible = False
        Me.txtTexto2.Fecha = New Date(CType(0, Long))
        Me.txtTexto2.Hora = Nothing
        Me.txtTexto2.Location = New System.Drawing.Point(72, 131)
        Me.txtTexto2.MaxCaracteres = 0
        Me.txtTexto2.Name = "txtTexto2"
        Me.txtTexto2.Oracion = False
        Me.txtTexto2.Password = False
        Me.txtTexto2.PoderEscribir = True
        Me.txtTexto2.Rojo = False
        Me.txtTexto2.Size = New System.Drawing.Size(213, 20)
        Me.txtTexto2.TabIndex = 8
        Me.txtTexto2.Texto = ""
        Me.txtTexto2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtTexto2.Valor = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Texto2"
        '
        'txtTexto3
        '
        Me.txtTexto3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTexto3.Azul = False
        Me.txtTexto3.BackColor = System.Drawing.Color.DarkGray
        Me.txtTexto3.Bloqueado = False
        Me.txtTexto3.ButtonVisible = False
        Me.txtTexto3.Fecha = New Date(CType(0, Long))
        Me.txtTexto3.Hora = Nothing
        Me.txtTexto3.Location = New System.Drawing.Point(72, 157)
        Me.txtTexto3.MaxCaracteres = 0
        Me.txtTexto3.Name = "txtTexto3"
        Me.txtTexto3.Oracion = False
        Me.txtTexto3.Password = False
        Me.txtTexto3.PoderEscribir = True
        Me.txtTexto3.Rojo = False
        Me.txtTexto3.Size = New System.Drawing.Size(213, 20)
        Me.txtTexto3.TabIndex = 10
        Me.txtTexto3.Texto = ""
        Me.txtTexto3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtTexto3.Valor = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(28, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Texto3"
        '
        'txtTexto4
        '
        Me.txtTexto4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTexto4.Azul = False
        Me.txtTexto4.BackColor = System.Drawing.Color.DarkGray
        Me.txtTexto4.Bloqueado = False
        Me.txtTexto4.ButtonVisible = False
        Me.txtTexto4.Fecha = New Date(CType(0, Long))
        Me.txtTexto4.Hora = Nothing
        Me.txtTexto4.Location = New System.Drawing.Point(72, 183)
        Me.txtTexto4.MaxCaracteres = 0
        Me.txtTexto4.Name = "txtTexto4"
        Me.txtTexto4.Oracion = False
        Me.txtTexto4.Password = False
        Me.txtTexto4.PoderEscribir = True
        Me.txtTexto4.Rojo = False
        Me.txtTexto4.Size = New System.Drawing.Size(213, 20)
        Me.txtTexto4.TabIndex = 12
        Me.txtTexto4.Texto = ""
        Me.txtTexto4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtTexto4.Valor = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(25, 186)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Texto 4"
        '
        'txtTexto5
        '
        Me.txtTexto5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTexto5.Azul = False
        Me.txtTexto5.BackColor = System.Drawing.Color.DarkGray
        Me.txtTexto5.Bloqueado = False
        Me.txtTexto5.ButtonVisible = False
        Me.txtTexto5.Fecha = New Date(CType(0, Long))
        Me.txtTexto5.Hora = Nothing
        Me.txtTexto5.Location = New System.Drawing.Point(72, 209)
        Me.txtTexto5.MaxCaracteres = 0
        Me.txtTexto5.Name = "txtTexto5"
        Me.txtTexto5.Oracion = False
        Me.txtTexto5.Password = False
        Me.txtTexto5.PoderEscribir = True
        Me.txtTexto5.Rojo = False
        Me.txtTexto5.Size = New System.Drawing.Size(213, 20)
        Me.txtTexto5.TabIndex = 14
        Me.txtTexto5.Texto = ""
        Me.txtTexto5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtTexto5.Valor = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(25, 212)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Texto 5"
        '
        'txtSlogan5
        '
        Me.txtSlogan5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSlogan5.Azul = False
        Me.txtSlogan5.BackColor = System.Drawing.Color.DarkGray
        Me.txtSlogan5.Bloqueado = False
        Me.txtSlogan5.ButtonVisible = False
        Me.txtSlogan5.Fecha = New Date(CType(0, Long))
        Me.txtSlogan5.Hora = Nothing
        Me.txtSlogan5.Location = New System.Drawing.Point(72, 397)
        Me.txtSlogan5.MaxCaracteres = 0
        Me.txtSlogan5.Name = "txtSlogan5"
        Me.txtSlogan5.Oracion = False
        Me.txtSlogan5.Password = False
        Me.txtSlogan5.PoderEscribir = True
        Me.txtSlogan5.Rojo = False
        Me.txtSlogan5.Size = New System.Drawing.Size(213, 20)
        Me.txtSlogan5.TabIndex = 27
        Me.txtSlogan5.Texto = ""
        Me.txtSlogan5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtSlogan5.Valor = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(19, 400)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "Slogan 5"
        '
        'txtSlogan4
        '
        Me.txtSlogan4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSlogan4.Azul = False
        Me.txtSlogan4.BackColor = System.Drawing.Color.DarkGray
        Me.txtSlogan4.Bloqueado = False
        Me.txtSlogan4.ButtonVisible = False
        Me.txtSlogan4.Fecha = New Date(CType(0, Long))
        Me.txtSlogan4.Hora = Nothing
        Me.txtSlogan4.Location = New System.Drawing.Point(72, 371)
        Me.txtSlogan4.MaxCaracteres = 0
        Me.txtSlogan4.Name = "txtSlogan4"
        Me.txtSlogan4.Oracion = False
        Me.txtSlogan4.Password = False
        Me.txtSlogan4.PoderEscribir = True
        Me.txtSlogan4.Rojo = False
        Me.txtSlogan4.Size = New System.Drawing.Size(213, 20)
        Me.txtSlogan4.TabIndex = 25
        Me.txtSlogan4.Texto = ""
        Me.txtSlogan4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtSlogan4.Valor = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(19, 374)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Slogan 4"
        '
        'txtSlogan3
        '
        Me.txtSlogan3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSlogan3.Azul = False
        Me.txtSlogan3.BackColor = System.Drawing.Color.DarkGray
        Me.txtSlogan3.Bloqueado = False
        Me.txtSlogan3.ButtonVisible = False
        Me.txtSlogan3.Fecha = New Date(CType(0, Long))
        Me.txtSlogan3.Hora = Nothing
        Me.txtSlogan3.Location = New System.Drawing.Point(72, 345)
        Me.txtSlogan3.MaxCaracteres = 0
        Me.txtSlogan3.Name = "txtSlogan3"
        Me.txtSlogan3.Oracion = False
        Me.txtSlogan3.Password = False
        Me.txtSlogan3.PoderEscribir = True
        Me.txtSlogan3.Rojo = False
        Me.txtSlogan3.Size = New System.Drawing.Size(213, 20)
        Me.txtSlogan3.TabIndex = 23
        Me.txtSlogan3.Texto = ""
        Me.txtSlogan3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtSlogan3.Valor = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(19, 348)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Slogan 3"
        '
        'txtSlogan2
        '
        Me.txtSlogan2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSlogan2.Azul = False
        Me.txtSlogan2.BackColor = System.Drawing.Color.DarkGray
        Me.txtSlogan2.Bloqueado = False
        Me.txtSlogan2.ButtonVisible = False
        Me.txtSlogan2.Fecha = New Date(CType(0, Long))
        Me.txtSlogan2.Hora = Nothing
        Me.txtSlogan2.Location = New System.Drawing.Point(72, 319)
        Me.txtSlogan2.MaxCaracteres = 0
        Me.txtSlogan2.Name = "txtSlogan2"
        Me.txtSlogan2.Oracion = False
        Me.txtSlogan2.Password = False
        Me.txtSlogan2.PoderEscribir = True
        Me.txtSlogan2.Rojo = False
        Me.txtSlogan2.Size = New System.Drawing.Size(213, 20)
        Me.txtSlogan2.TabIndex = 21
        Me.txtSlogan2.Texto = ""
        Me.txtSlogan2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtSlogan2.Valor = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(19, 322)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Slogan 2"
        '
        'txtSlogan1
        '
        Me.txtSlogan1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSlogan1.Azul = False
        Me.txtSlogan1.BackColor = System.Drawing.Color.DarkGray
        Me.txtSlogan1.Bloqueado = False
        Me.txtSlogan1.ButtonVisible = False
        Me.txtSlogan1.Fecha = New Date(CType(0, Long))
        Me.txtSlogan1.Hora = Nothing
        Me.txtSlogan1.Location = New System.Drawing.Point(72, 293)
        Me.txtSlogan1.MaxCaracteres = 0
        Me.txtSlogan1.Name = "txtSlogan1"
        Me.txtSlogan1.Oracion = False
        Me.txtSlogan1.Password = False
        Me.txtSlogan1.PoderEscribir = True
        Me.txtSlogan1.Rojo = False
        Me.txtSlogan1.Size = New System.Drawing.Size(213, 20)
        Me.txtSlogan1.TabIndex = 19
        Me.txtSlogan1.Texto = ""
        Me.txtSlogan1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtSlogan1.Valor = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(19, 296)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Slogan 1"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(20, 427)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 31)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "Slogan Largo"
        '
        'txtSloganLargo
        '
        Me.txtSloganLargo.Location = New System.Drawing.Point(72, 425)
        Me.txtSloganLargo.Multiline = True
        Me.txtSloganLargo.Name = "txtSloganLargo"
        Me.txtSloganLargo.Size = New System.Drawing.Size(213, 93)
        Me.txtSloganLargo.TabIndex = 29
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(327, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(75, 13)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "Tipo impresión"
        '
        'cboTipo
        '
        Me.cboTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipo.FormattingEnabled = True
        Me.cboTipo.Items.AddRange(New Object() {"Ticket 80mm", "Ticket 58mm"})
        Me.cboTipo.Location = New System.Drawing.Point(409, 17)
        Me.cboTipo.Name = "cboTipo"
        Me.cboTipo.Size = New System.Drawing.Size(121, 21)
        Me.cboTipo.TabIndex = 31
        '
        'chkAhorro
        '
        Me.chkAhorro.AutoSize = True
        Me.chkAhorro.Location = New System.Drawing.Point(409, 54)
        Me.chkAhorro.Name = "chkAhorro"
        Me.chkAhorro.Size = New System.Drawing.Size(94, 17)
        Me.chkAhorro.TabIndex = 32
        Me.chkAhorro.Text = "Imprimir ahorro"
        Me.chkAhorro.UseVisualStyleBackColor = True
        '
        'chkTotalPiezas
        '
        Me.chkTotalPiezas.AutoSize = True
        Me.chkTotalPiezas.Location = New System.Drawing.Point(409, 77)
        Me.chkTotalPiezas.Name = "chkTotalPiezas"
        Me.chkTotalPiezas.Size = New System.Drawing.Size(132, 17)
        Me.chkTotalPiezas.TabIndex = 33
        Me.chkTotalPiezas.Text = "Imprimir total de piezas"
        Me.chkTotalPiezas.UseVisualStyleBackColor = True
        '
        'txtCopias
        '
        Me.txtCopias.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCopias.Azul = False
        Me.txtCopias.BackColor = System.Drawing.Color.DarkGray
        Me.txtCopias.Bloqueado = False
        Me.txtCopias.ButtonVisible = False
        Me.txtCopias.Fecha = New Date(CType(0, Long))
        Me.txtCopias.Hora = Nothing
        Me.txtCopias.Location = New System.Drawing.Point(409, 221)
        Me.txtCopias.MaxCaracteres = 0
        Me.txtCopias.Name = "txtCopias"
        Me.txtCopias.Oracion = False
        Me.txtCopias.Password = False
        Me.txtCopias.PoderEscribir = True
        Me.txtCopias.Rojo = False
        Me.txtCopias.Size = New System.Drawing.Size(46, 20)
        Me.txtCopias.TabIndex = 38
        Me.txtCopias.Texto = ""
        Me.txtCopias.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCopias.Valor = 0
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(364, 225)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(39, 13)
        Me.Label15.TabIndex = 37
        Me.Label15.Text = "Copias"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(75, 89)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(134, 13)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Encabezado del ticket"
        '
        'txtAltoLogo
        '
        Me.txtAltoLogo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAltoLogo.Azul = False
        Me.txtAltoLogo.BackColor = System.Drawing.Color.DarkGray
        Me.txtAltoLogo.Bloqueado = False
        Me.txtAltoLogo.ButtonVisible = False
        Me.txtAltoLogo.Fecha = New Date(CType(0, Long))
        Me.txtAltoLogo.Hora = Nothing
        Me.txtAltoLogo.Location = New System.Drawing.Point(553, 472)
        Me.txtAltoLogo.MaxCaracteres = 0
        Me.txtAltoLogo.Name = "txtAltoLogo"
        Me.txtAltoLogo.Oracion = False
        Me.txtAltoLogo.Password = False
        Me.txtAltoLogo.PoderEscribir = True
        Me.txtAltoLogo.Rojo = False
        Me.txtAltoLogo.Size = New System.Drawing.Size(46, 20)
        Me.txtAltoLogo.TabIndex = 41
        Me.txtAltoLogo.Texto = ""
        Me.txtAltoLogo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtAltoLogo.Valor = 0
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(484, 475)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 13)
        Me.Label17.TabIndex = 40
        Me.Label17.Text = "Alto del logo"
        '
        'btnCargar
        '
        Me.btnCargar.Location = New System.Drawing.Point(529, 325)
        Me.btnCargar.Name = "btnCargar"
        Me.btnCargar.Size = New System.Drawing.Size(70, 20)
        Me.btnCargar.TabIndex = 39
        Me.btnCargar.TabStop = False
        Me.btnCargar.Text = "Buscar..."
        Me.btnCargar.UseVisualStyleBackColor = True
        '
        'chkID
        '
        Me.chkID.AutoSize = True
        Me.chkID.Location = New System.Drawing.Point(409, 100)
        Me.chkID.Name = "chkID"
        Me.chkID.Size = New System.Drawing.Size(75, 17)
        Me.chkID.TabIndex = 34
        Me.chkID.Text = "Imprimir ID"
        Me.chkID.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(75, 276)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(82, 13)
        Me.Label18.TabIndex = 17
        Me.Label18.Text = "Pie del ticket"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label19.Location = New System.Drawing.Point(70, 531)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(516, 20)
        Me.Label19.TabIndex = 110
        Me.Label19.Text = "Si la caja de texto esta vacia no se imprime nada en ese campo"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(409, 123)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(202, 17)
        Me.CheckBox1.TabIndex = 35
        Me.CheckBox1.Text = "Impresión en partidas a doble renglón"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(409, 146)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(124, 17)
        Me.CheckBox2.TabIndex = 36
        Me.CheckBox2.Text = "Impresión descuento"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'img1
        '
        Me.img1.Image = My.Resources.Resources.none1
        Me.img1.Location = New System.Drawing.Point(389, 351)
        Me.img1.Name = "img1"
        Me.img1.Size = New System.Drawing.Size(210, 115)
        Me.img1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.img1.TabIndex = 108
        Me.img1.TabStop = False
        '
        'txtTexto6
        '
        Me.txtTexto6.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTexto6.Azul = False
        Me.txtTexto6.BackColor = System.Drawing.Color.DarkGray
        Me.txtTexto6.Bloqueado = False
        Me.txtTexto6.ButtonVisible = False
        Me.txtTexto6.Fecha = New Date(CType(0, Long))
        Me.txtTexto6.Hora = Nothing
        Me.txtTexto6.Location = New System.Drawing.Point(72, 235)
        Me.txtTexto6.MaxCaracteres = 0
        Me.txtTexto6.Name = "txtTexto6"
        Me.txtTexto6.Oracion = False
        Me.txtTexto6.Password = False
        Me.txtTexto6.PoderEscribir = True
        Me.txtTexto6.Rojo = False
        Me.txtTexto6.Size = New System.Drawing.Size(213, 20)
        Me.txtTexto6.TabIndex = 16
        Me.txtTexto6.Texto = ""
        Me.txtTexto6.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtTexto6.Valor = 0
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(25, 238)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(43, 13)
        Me.Label20.TabIndex = 15
        Me.Label20.Text = "Texto 6"
        '
        'frmTicket
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(621, 584)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtTexto6)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.img1)
        Me.Controls.Add(Me.chkID)
        Me.Controls.Add(Me.btnCargar)
        Me.Controls.Add(Me.txtAltoLogo)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtCopias)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.chkTotalPiezas)
        Me.Controls.Add(Me.chkAhorro)
        Me.Controls.Add(Me.cboTipo)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtSloganLargo)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtSlogan5)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtSlogan4)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtSlogan3)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtSlogan2)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtSlogan1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtTexto5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtTexto4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtTexto3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtTexto2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtTexto1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSubTitulo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTitulo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmTicket"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración de la impresíon del ticket"
        Me.Panel1.ResumeLayout(False)
        CType(Me.img1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtTitulo As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSubTitulo As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTexto1 As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTexto2 As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTexto3 As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTexto4 As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTexto5 As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSlogan5 As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSlogan4 As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSlogan3 As ClassLibrary1.UserControl1
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtSlogan2 As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSlogan1 As ClassLibrary1.UserControl1
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSloganLargo As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cboTipo As System.Windows.Forms.ComboBox
    Friend WithEvents chkAhorro As System.Windows.Forms.CheckBox
    Friend WithEvents chkTotalPiezas As System.Windows.Forms.CheckBox
    Friend WithEvents txtCopias As ClassLibrary1.UserControl1
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtAltoLogo As ClassLibrary1.UserControl1
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btnCargar As System.Windows.Forms.Button
    Friend WithEvents chkID As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents img1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtTexto6 As ClassLibrary1.UserControl1
    Friend WithEvents Label20 As System.Windows.Forms.Label
End Class
