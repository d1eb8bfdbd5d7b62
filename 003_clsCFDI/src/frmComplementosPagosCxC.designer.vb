Partial Class frmComplementosPagosCxC
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmComplementosPagosCxC))
        Me.opForzarUTF = New System.Windows.Forms.CheckBox()
        Me.pColorQR = New System.Windows.Forms.Panel()
        Me.pColorFondo = New System.Windows.Forms.Panel()
        Me.btColorQR = New System.Windows.Forms.Button()
        Me.btColorFondo = New System.Windows.Forms.Button()
        Me.txtEscalaPixel = New System.Windows.Forms.MaskedTextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.lsNivelCorreccion = New System.Windows.Forms.ComboBox()
        Me.tabResultadoQR = New System.Windows.Forms.TabControl()
        Me.tabQRConfiguracion = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.imgQR = New System.Windows.Forms.PictureBox()
        Me.btImprimirQR = New System.Windows.Forms.Button()
        Me.btGuardarQR = New System.Windows.Forms.Button()
        Me.btGenerarQR = New System.Windows.Forms.Button()
        Me.tabQRTextoResultante = New System.Windows.Forms.TabPage()
        Me.txtTextoQR = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnCancelarsat = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblNumOperacion = New System.Windows.Forms.Label()
        Me.cboCtaDestino = New System.Windows.Forms.ComboBox()
        Me.lblCtaDestino = New System.Windows.Forms.Label()
        Me.cboCtaOrigen = New System.Windows.Forms.ComboBox()
        Me.lblCtaOrigen = New System.Windows.Forms.Label()
        Me.cboRegimen = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboTipoDocto = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.txtUUID = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.txtArea = New System.Windows.Forms.RichTextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboUSOCFDI = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.cboForma = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnCuentaDestino = New System.Windows.Forms.Button()
        Me.btnCuentaOrigen = New System.Windows.Forms.Button()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.picOk = New System.Windows.Forms.PictureBox()
        Me.btnCEP = New System.Windows.Forms.Button()
        Me.chkCargarCEP = New System.Windows.Forms.CheckBox()
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.radTalvobex = New System.Windows.Forms.RadioButton()
        Me.radGeyser = New System.Windows.Forms.RadioButton()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblMontoTotal = New System.Windows.Forms.Label()
        Me.lblCancelado = New System.Windows.Forms.Label()
        Me.cboConceptoCxC = New System.Windows.Forms.ComboBox()
        Me.lblDocumento = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMonto = New ClassLibrary1.UserControl1()
        Me.txtDocumento = New ClassLibrary1.UserControl1()
        Me.txtMontoTotal = New ClassLibrary1.UserControl1()
        Me.txtFechaPago = New ClassLibrary1.UserControl1()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.txtNumOperacion = New ClassLibrary1.UserControl1()
        Me.txtNombreRazon = New ClassLibrary1.UserControl1()
        Me.txtRFC = New ClassLibrary1.UserControl1()
        Me.txtNombreCliente = New ClassLibrary1.UserControl1()
        Me.txtRFCCliente = New ClassLibrary1.UserControl1()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.txtFolioPago = New ClassLibrary1.UserControl1()
        Me.txtSeriePago = New ClassLibrary1.UserControl1()
        Me.txtCP = New ClassLibrary1.UserControl1()
        Me.tabResultadoQR.SuspendLayout()
        Me.tabQRConfiguracion.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.imgQR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabQRTextoResultante.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'opForzarUTF
        '
        Me.opForzarUTF.AutoSize = True
        Me.opForzarUTF.Checked = True
        Me.opForzarUTF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.opForzarUTF.Location = New System.Drawing.Point(202, 48)
        Me.opForzarUTF.Name = "opForzarUTF"
        Me.opForzarUTF.Size = New System.Drawing.Size(88, 17)
        Me.opForzarUTF.TabIndex = 35
        Me.opForzarUTF.Text = "Forzar UTF-8"
        Me.opForzarUTF.UseVisualStyleBackColor = True
        '
        'pColorQR
        '
        Me.pColorQR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pColorQR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pColorQR.Location = New System.Drawing.Point(-47, 46)
        Me.pColorQR.Name = "pColorQR"
        Me.pColorQR.Size = New System.Drawing.Size(75, 20)
        Me.pColorQR.TabIndex = 34
        '
        'pColorFondo
        '
        Me.pColorFondo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pColorFondo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pColorFondo.Location = New System.Drawing.Point(-47, 19)
        Me.pColorFondo.Name = "pColorFondo"
        Me.pColorFondo.Size = New System.Drawing.Size(75, 20)
        Me.pColorFondo.TabIndex = 33
        '
        'btColorQR
        '
        Me.btColorQR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btColorQR.Location = New System.Drawing.Point(-128, 43)
        Me.btColorQR.Name = "btColorQR"
        Me.btColorQR.Size = New System.Drawing.Size(75, 23)
        Me.btColorQR.TabIndex = 32
        Me.btColorQR.Text = "Color QR"
        Me.btColorQR.UseVisualStyleBackColor = True
        '
        'btColorFondo
        '
        Me.btColorFondo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btColorFondo.Location = New System.Drawing.Point(-128, 17)
        Me.btColorFondo.Name = "btColorFondo"
        Me.btColorFondo.Size = New System.Drawing.Size(75, 23)
        Me.btColorFondo.TabIndex = 31
        Me.btColorFondo.Text = "Color fondo"
        Me.btColorFondo.UseVisualStyleBackColor = True
        '
        'txtEscalaPixel
        '
        Me.txtEscalaPixel.Location = New System.Drawing.Point(107, 46)
        Me.txtEscalaPixel.Mask = "9"
        Me.txtEscalaPixel.Name = "txtEscalaPixel"
        Me.txtEscalaPixel.Size = New System.Drawing.Size(25, 20)
        Me.txtEscalaPixel.TabIndex = 30
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(24, 49)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(80, 13)
        Me.Label50.TabIndex = 29
        Me.Label50.Text = "Escala del pixel"
        '
        'lsNivelCorreccion
        '
        Me.lsNivelCorreccion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lsNivelCorreccion.FormattingEnabled = True
        Me.lsNivelCorreccion.Items.AddRange(New Object() {"Bajo (7%)", "Medio (15%)", "Alto (25%)", "Muy alto (30%)"})
        Me.lsNivelCorreccion.Location = New System.Drawing.Point(106, 19)
        Me.lsNivelCorreccion.Name = "lsNivelCorreccion"
        Me.lsNivelCorreccion.Size = New System.Drawing.Size(121, 21)
        Me.lsNivelCorreccion.TabIndex = 28
        '
        'tabResultadoQR
        '
        Me.tabResultadoQR.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabResultadoQR.Controls.Add(Me.tabQRConfiguracion)
        Me.tabResultadoQR.Controls.Add(Me.tabQRTextoResultante)
        Me.tabResultadoQR.Location = New System.Drawing.Point(910, 33)
        Me.tabResultadoQR.Name = "tabResultadoQR"
        Me.tabResultadoQR.SelectedIndex = 0
        Me.tabResultadoQR.Size = New System.Drawing.Size(57, 327)
        Me.tabResultadoQR.TabIndex = 313
        Me.tabResultadoQR.Visible = False
        '
        'tabQRConfiguracion
        '
        Me.tabQRConfiguracion.Controls.Add(Me.GroupBox1)
        Me.tabQRConfiguracion.Controls.Add(Me.imgQR)
        Me.tabQRConfiguracion.Controls.Add(Me.btImprimirQR)
        Me.tabQRConfiguracion.Controls.Add(Me.btGuardarQR)
        Me.tabQRConfiguracion.Controls.Add(Me.btGenerarQR)
        Me.tabQRConfiguracion.Location = New System.Drawing.Point(4, 22)
        Me.tabQRConfiguracion.Name = "tabQRConfiguracion"
        Me.tabQRConfiguracion.Padding = New System.Windows.Forms.Padding(3)
        Me.tabQRConfiguracion.Size = New System.Drawing.Size(49, 301)
        Me.tabQRConfiguracion.TabIndex = 0
        Me.tabQRConfiguracion.Text = "QR"
        Me.tabQRConfiguracion.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.opForzarUTF)
        Me.GroupBox1.Controls.Add(Me.pColorQR)
        Me.GroupBox1.Controls.Add(Me.pColorFondo)
        Me.GroupBox1.Controls.Add(Me.btColorQR)
        Me.GroupBox1.Controls.Add(Me.btColorFondo)
        Me.GroupBox1.Controls.Add(Me.txtEscalaPixel)
        Me.GroupBox1.Controls.Add(Me.Label50)
        Me.GroupBox1.Controls.Add(Me.lsNivelCorreccion)
        Me.GroupBox1.Controls.Add(Me.Label51)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(49, 76)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Configuración QR "
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(5, 22)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(99, 13)
        Me.Label51.TabIndex = 27
        Me.Label51.Text = "Nivel de corrección"
        '
        'imgQR
        '
        Me.imgQR.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgQR.BackColor = System.Drawing.Color.White
        Me.imgQR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgQR.Location = New System.Drawing.Point(6, 131)
        Me.imgQR.Name = "imgQR"
        Me.imgQR.Size = New System.Drawing.Size(49, 164)
        Me.imgQR.TabIndex = 15
        Me.imgQR.TabStop = False
        '
        'btImprimirQR
        '
        Me.btImprimirQR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btImprimirQR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btImprimirQR.Image = CType(resources.GetObject("btImprimirQR.Image"), System.Drawing.Image)
        Me.btImprimirQR.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btImprimirQR.Location = New System.Drawing.Point(-89, 88)
        Me.btImprimirQR.Name = "btImprimirQR"
        Me.btImprimirQR.Size = New System.Drawing.Size(130, 38)
        Me.btImprimirQR.TabIndex = 16
        Me.btImprimirQR.Text = "&Imprimir QR"
        Me.btImprimirQR.UseVisualStyleBackColor = True
        '
        'btGuardarQR
        '
        Me.btGuardarQR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btGuardarQR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btGuardarQR.Image = CType(resources.GetObject("btGuardarQR.Image"), System.Drawing.Image)
        Me.btGuardarQR.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btGuardarQR.Location = New System.Drawing.Point(-264, 88)
        Me.btGuardarQR.Name = "btGuardarQR"
        Me.btGuardarQR.Size = New System.Drawing.Size(126, 38)
        Me.btGuardarQR.TabIndex = 17
        Me.btGuardarQR.Text = "G&uardar QR"
        Me.btGuardarQR.UseVisualStyleBackColor = True
        '
        'btGenerarQR
        '
        Me.btGenerarQR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btGenerarQR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btGenerarQR.Image = CType(resources.GetObject("btGenerarQR.Image"), System.Drawing.Image)
        Me.btGenerarQR.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btGenerarQR.Location = New System.Drawing.Point(-472, 88)
        Me.btGenerarQR.Name = "btGenerarQR"
        Me.btGenerarQR.Size = New System.Drawing.Size(132, 38)
        Me.btGenerarQR.TabIndex = 14
        Me.btGenerarQR.Text = "&Generar QR"
        Me.btGenerarQR.UseVisualStyleBackColor = True
        '
        'tabQRTextoResultante
        '
        Me.tabQRTextoResultante.Controls.Add(Me.txtTextoQR)
        Me.tabQRTextoResultante.Location = New System.Drawing.Point(4, 22)
        Me.tabQRTextoResultante.Name = "tabQRTextoResultante"
        Me.tabQRTextoResultante.Padding = New System.Windows.Forms.Padding(3)
        Me.tabQRTextoResultante.Size = New System.Drawing.Size(49, 301)
        Me.tabQRTextoResultante.TabIndex = 1
        Me.tabQRTextoResultante.Text = "Texto QR"
        Me.tabQRTextoResultante.UseVisualStyleBackColor = True
        '
        'txtTextoQR
        '
        Me.txtTextoQR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTextoQR.Location = New System.Drawing.Point(6, 6)
        Me.txtTextoQR.Multiline = True
        Me.txtTextoQR.Name = "txtTextoQR"
        Me.txtTextoQR.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtTextoQR.Size = New System.Drawing.Size(515, 276)
        Me.txtTextoQR.TabIndex = 2
        Me.txtTextoQR.Text = "http://www.sitio-qr.example"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel4.Controls.Add(Me.btnCancelarsat)
        Me.Panel4.Controls.Add(Me.btnCancelar)
        Me.Panel4.Controls.Add(Me.btnImprimir)
        Me.Panel4.Controls.Add(Me.btnAceptar)
        Me.Panel4.Controls.Add(Me.btnCerrar)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 636)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(905, 24)
        Me.Panel4.TabIndex = 312
        '
        'btnCancelarsat
        '
        Me.btnCancelarsat.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCancelarsat.Image = My.Resources.Resources.cancel
        Me.btnCancelarsat.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelarsat.Location = New System.Drawing.Point(97, 0)
        Me.btnCancelarsat.Name = "btnCancelarsat"
        Me.btnCancelarsat.Size = New System.Drawing.Size(97, 24)
        Me.btnCancelarsat.TabIndex = 56
        Me.btnCancelarsat.Text = "Cancelar SAT"
        Me.btnCancelarsat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancelarsat.UseVisualStyleBackColor = True
        Me.btnCancelarsat.Visible = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCancelar.Image = My.Resources.Resources.cancel2
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(0, 0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(97, 24)
        Me.btnCancelar.TabIndex = 48
        Me.btnCancelar.Text = "&Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        Me.btnCancelar.Visible = False
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(614, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 46
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(711, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 45
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(808, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 47
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblNumOperacion
        '
        Me.lblNumOperacion.AutoSize = True
        Me.lblNumOperacion.Location = New System.Drawing.Point(45, 316)
        Me.lblNumOperacion.Name = "lblNumOperacion"
        Me.lblNumOperacion.Size = New System.Drawing.Size(81, 13)
        Me.lblNumOperacion.TabIndex = 34
        Me.lblNumOperacion.Text = "Núm Operación"
        Me.lblNumOperacion.Visible = False
        '
        'cboCtaDestino
        '
        Me.cboCtaDestino.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCtaDestino.FormattingEnabled = True
        Me.cboCtaDestino.Location = New System.Drawing.Point(518, 286)
        Me.cboCtaDestino.Name = "cboCtaDestino"
        Me.cboCtaDestino.Size = New System.Drawing.Size(233, 21)
        Me.cboCtaDestino.TabIndex = 36
        Me.cboCtaDestino.Visible = False
        '
        'lblCtaDestino
        '
        Me.lblCtaDestino.AutoSize = True
        Me.lblCtaDestino.Location = New System.Drawing.Point(432, 290)
        Me.lblCtaDestino.Name = "lblCtaDestino"
        Me.lblCtaDestino.Size = New System.Drawing.Size(80, 13)
        Me.lblCtaDestino.TabIndex = 38
        Me.lblCtaDestino.Text = "Cuenta Destino"
        Me.lblCtaDestino.Visible = False
        '
        'cboCtaOrigen
        '
        Me.cboCtaOrigen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCtaOrigen.FormattingEnabled = True
        Me.cboCtaOrigen.Location = New System.Drawing.Point(136, 286)
        Me.cboCtaOrigen.Name = "cboCtaOrigen"
        Me.cboCtaOrigen.Size = New System.Drawing.Size(233, 21)
        Me.cboCtaOrigen.TabIndex = 33
        Me.cboCtaOrigen.Visible = False
        '
        'lblCtaOrigen
        '
        Me.lblCtaOrigen.AutoSize = True
        Me.lblCtaOrigen.Location = New System.Drawing.Point(51, 289)
        Me.lblCtaOrigen.Name = "lblCtaOrigen"
        Me.lblCtaOrigen.Size = New System.Drawing.Size(75, 13)
        Me.lblCtaOrigen.TabIndex = 32
        Me.lblCtaOrigen.Text = "Cuenta Origen"
        Me.lblCtaOrigen.Visible = False
        '
        'cboRegimen
        '
        Me.cboRegimen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegimen.Enabled = False
        Me.cboRegimen.FormattingEnabled = True
        Me.cboRegimen.Location = New System.Drawing.Point(136, 107)
        Me.cboRegimen.Name = "cboRegimen"
        Me.cboRegimen.Size = New System.Drawing.Size(408, 21)
        Me.cboRegimen.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 81)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Nombre o Razón social"
        '
        'cboTipoDocto
        '
        Me.cboTipoDocto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoDocto.FormattingEnabled = True
        Me.cboTipoDocto.Location = New System.Drawing.Point(725, 15)
        Me.cboTipoDocto.Name = "cboTipoDocto"
        Me.cboTipoDocto.Size = New System.Drawing.Size(98, 21)
        Me.cboTipoDocto.TabIndex = 9
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(659, 18)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(60, 13)
        Me.Label42.TabIndex = 8
        Me.Label42.Text = "Tipo Docto"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(528, 81)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "R.F.C."
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(51, 111)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(79, 13)
        Me.label1.TabIndex = 14
        Me.label1.Text = "Régimen Fiscal"
        '
        'txtUUID
        '
        Me.txtUUID.ForeColor = System.Drawing.Color.Red
        Me.txtUUID.Location = New System.Drawing.Point(394, 569)
        Me.txtUUID.Name = "txtUUID"
        Me.txtUUID.Size = New System.Drawing.Size(254, 20)
        Me.txtUUID.TabIndex = 42
        Me.txtUUID.TabStop = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(9, 172)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(117, 13)
        Me.Label33.TabIndex = 20
        Me.Label33.Text = "Nombre o Razón social"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(355, 571)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(34, 13)
        Me.Label49.TabIndex = 41
        Me.Label49.Text = "UUID"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(508, 173)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(37, 13)
        Me.Label32.TabIndex = 22
        Me.Label32.Text = "R.F.C:"
        '
        'lblMensaje
        '
        Me.lblMensaje.AutoSize = True
        Me.lblMensaje.Location = New System.Drawing.Point(19, 554)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(111, 13)
        Me.lblMensaje.TabIndex = 39
        Me.lblMensaje.Text = "Mensaje del Timbrado"
        '
        'txtArea
        '
        Me.txtArea.BackColor = System.Drawing.SystemColors.Window
        Me.txtArea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtArea.Location = New System.Drawing.Point(20, 570)
        Me.txtArea.Name = "txtArea"
        Me.txtArea.ReadOnly = True
        Me.txtArea.Size = New System.Drawing.Size(307, 60)
        Me.txtArea.TabIndex = 40
        Me.txtArea.TabStop = False
        Me.txtArea.Text = ""
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(93, 15)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(37, 13)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Fecha"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(232, 41)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(29, 13)
        Me.Label36.TabIndex = 4
        Me.Label36.Text = "Folio"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(99, 41)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(31, 13)
        Me.Label35.TabIndex = 2
        Me.Label35.Text = "Serie"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(429, 18)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(127, 13)
        Me.Label44.TabIndex = 6
        Me.Label44.Text = "Lugar de Expedición (CP)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(736, 555)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Monto Total"
        '
        'cboUSOCFDI
        '
        Me.cboUSOCFDI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSOCFDI.FormattingEnabled = True
        Me.cboUSOCFDI.Location = New System.Drawing.Point(649, 108)
        Me.cboUSOCFDI.Name = "cboUSOCFDI"
        Me.cboUSOCFDI.Size = New System.Drawing.Size(232, 21)
        Me.cboUSOCFDI.TabIndex = 17
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(592, 112)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(53, 13)
        Me.Label53.TabIndex = 16
        Me.Label53.Text = "Uso CFDI"
        '
        'cboForma
        '
        Me.cboForma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboForma.FormattingEnabled = True
        Me.cboForma.Location = New System.Drawing.Point(136, 229)
        Me.cboForma.Name = "cboForma"
        Me.cboForma.Size = New System.Drawing.Size(187, 21)
        Me.cboForma.TabIndex = 31
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(47, 232)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(79, 13)
        Me.Label45.TabIndex = 30
        Me.Label45.Text = "Forma de Pago"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(87, 146)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Cliente"
        '
        'btnCuentaDestino
        '
        Me.btnCuentaDestino.Image = CType(resources.GetObject("btnCuentaDestino.Image"), System.Drawing.Image)
        Me.btnCuentaDestino.Location = New System.Drawing.Point(757, 285)
        Me.btnCuentaDestino.Name = "btnCuentaDestino"
        Me.btnCuentaDestino.Size = New System.Drawing.Size(28, 23)
        Me.btnCuentaDestino.TabIndex = 37
        Me.btnCuentaDestino.TabStop = False
        Me.btnCuentaDestino.UseVisualStyleBackColor = True
        Me.btnCuentaDestino.Visible = False
        '
        'btnCuentaOrigen
        '
        Me.btnCuentaOrigen.Image = CType(resources.GetObject("btnCuentaOrigen.Image"), System.Drawing.Image)
        Me.btnCuentaOrigen.Location = New System.Drawing.Point(375, 286)
        Me.btnCuentaOrigen.Name = "btnCuentaOrigen"
        Me.btnCuentaOrigen.Size = New System.Drawing.Size(28, 23)
        Me.btnCuentaOrigen.TabIndex = 30
        Me.btnCuentaOrigen.TabStop = False
        Me.btnCuentaOrigen.UseVisualStyleBackColor = True
        Me.btnCuentaOrigen.Visible = False
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Location = New System.Drawing.Point(20, 342)
        Me.Grid.Margin = New System.Windows.Forms.Padding(5)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(875, 204)
        Me.Grid.TabIndex = 38
        '
        'picOk
        '
        Me.picOk.Image = My.Resources.Resources.check
        Me.picOk.Location = New System.Drawing.Point(872, 254)
        Me.picOk.Name = "picOk"
        Me.picOk.Size = New System.Drawing.Size(16, 16)
        Me.picOk.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picOk.TabIndex = 317
        Me.picOk.TabStop = False
        Me.picOk.Visible = False
        '
        'btnCEP
        '
        Me.btnCEP.Location = New System.Drawing.Point(844, 251)
        Me.btnCEP.Name = "btnCEP"
        Me.btnCEP.Size = New System.Drawing.Size(22, 22)
        Me.btnCEP.TabIndex = 27
        Me.btnCEP.Text = "..."
        Me.btnCEP.UseVisualStyleBackColor = True
        Me.btnCEP.Visible = False
        '
        'chkCargarCEP
        '
        Me.chkCargarCEP.AutoSize = True
        Me.chkCargarCEP.Location = New System.Drawing.Point(681, 254)
        Me.chkCargarCEP.Name = "chkCargarCEP"
        Me.chkCargarCEP.Size = New System.Drawing.Size(163, 17)
        Me.chkCargarCEP.TabIndex = 26
        Me.chkCargarCEP.Text = "Cargar datos de archivo CEP"
        Me.chkCargarCEP.UseVisualStyleBackColor = True
        Me.chkCargarCEP.Visible = False
        '
        'LineShape2
        '
        Me.LineShape2.BorderColor = System.Drawing.Color.White
        Me.LineShape2.Name = "LineShape2"
        Me.LineShape2.X1 = 20
        Me.LineShape2.X2 = 880
        Me.LineShape2.Y1 = 138
        Me.LineShape2.Y2 = 138
        '
        'LineShape1
        '
        Me.LineShape1.BorderColor = System.Drawing.Color.Silver
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 20
        Me.LineShape1.X2 = 880
        Me.LineShape1.Y1 = 136
        Me.LineShape1.Y2 = 136
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1, Me.LineShape2})
        Me.ShapeContainer1.Size = New System.Drawing.Size(905, 660)
        Me.ShapeContainer1.TabIndex = 318
        Me.ShapeContainer1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(439, 258)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Feha de pago"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(708, 324)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(190, 13)
        Me.Label3.TabIndex = 319
        Me.Label3.Text = "[F8] Marcar facturas como ya saldadas"
        '
        'radTalvobex
        '
        Me.radTalvobex.AutoSize = True
        Me.radTalvobex.ForeColor = System.Drawing.Color.Red
        Me.radTalvobex.Location = New System.Drawing.Point(16, 18)
        Me.radTalvobex.Name = "radTalvobex"
        Me.radTalvobex.Size = New System.Drawing.Size(58, 17)
        Me.radTalvobex.TabIndex = 320
        Me.radTalvobex.Text = "Talvobex"
        Me.radTalvobex.UseVisualStyleBackColor = True
        Me.radTalvobex.Visible = False
        '
        'radGeyser
        '
        Me.radGeyser.AutoSize = True
        Me.radGeyser.ForeColor = System.Drawing.Color.Red
        Me.radGeyser.Location = New System.Drawing.Point(16, 37)
        Me.radGeyser.Name = "radGeyser"
        Me.radGeyser.Size = New System.Drawing.Size(70, 17)
        Me.radGeyser.TabIndex = 321
        Me.radGeyser.Text = "Empresa Norte"
        Me.radGeyser.UseVisualStyleBackColor = True
        Me.radGeyser.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(885, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(17, 10)
        Me.Button2.TabIndex = 322
        Me.Button2.TabStop = False
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lblMontoTotal
        '
        Me.lblMontoTotal.AutoSize = True
        Me.lblMontoTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMontoTotal.ForeColor = System.Drawing.Color.Red
        Me.lblMontoTotal.Location = New System.Drawing.Point(740, 577)
        Me.lblMontoTotal.Name = "lblMontoTotal"
        Me.lblMontoTotal.Size = New System.Drawing.Size(137, 25)
        Me.lblMontoTotal.TabIndex = 323
        Me.lblMontoTotal.Text = "Monto Total"
        '
        'lblCancelado
        '
        Me.lblCancelado.AutoSize = True
        Me.lblCancelado.BackColor = System.Drawing.Color.Red
        Me.lblCancelado.ForeColor = System.Drawing.Color.White
        Me.lblCancelado.Location = New System.Drawing.Point(508, 610)
        Me.lblCancelado.Name = "lblCancelado"
        Me.lblCancelado.Size = New System.Drawing.Size(145, 13)
        Me.lblCancelado.TabIndex = 325
        Me.lblCancelado.Text = "DOCUMENTO CANCELADO"
        Me.lblCancelado.Visible = False
        '
        'cboConceptoCxC
        '
        Me.cboConceptoCxC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConceptoCxC.FormattingEnabled = True
        Me.cboConceptoCxC.Location = New System.Drawing.Point(136, 201)
        Me.cboConceptoCxC.Name = "cboConceptoCxC"
        Me.cboConceptoCxC.Size = New System.Drawing.Size(185, 21)
        Me.cboConceptoCxC.TabIndex = 25
        '
        'lblDocumento
        '
        Me.lblDocumento.AutoSize = True
        Me.lblDocumento.Location = New System.Drawing.Point(359, 205)
        Me.lblDocumento.Name = "lblDocumento"
        Me.lblDocumento.Size = New System.Drawing.Size(62, 13)
        Me.lblDocumento.TabIndex = 26
        Me.lblDocumento.Text = "Documento"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(51, 204)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Concepto CxC"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(568, 206)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 13)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Monto"
        '
        'txtMonto
        '
        Me.txtMonto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMonto.BackColor = System.Drawing.SystemColors.Control
        Me.txtMonto.Bloqueado = False
        Me.txtMonto.ButtonVisible = False
        Me.txtMonto.Fecha = New Date(CType(0, Long))
        Me.txtMonto.Hora = Nothing
        Me.txtMonto.Location = New System.Drawing.Point(606, 203)
        Me.txtMonto.MaxCaracteres = 16
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Oracion = False
        Me.txtMonto.Password = False
        Me.txtMonto.PoderEscribir = True
        Me.txtMonto.Size = New System.Drawing.Size(95, 20)
        Me.txtMonto.TabIndex = 29
        Me.txtMonto.Texto = Nothing
        Me.txtMonto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_NUMERICO
        Me.txtMonto.Valor = 0.0R
        '
        'txtDocumento
        '
        Me.txtDocumento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDocumento.BackColor = System.Drawing.SystemColors.Control
        Me.txtDocumento.Bloqueado = False
        Me.txtDocumento.ButtonVisible = False
        Me.txtDocumento.Fecha = New Date(CType(0, Long))
        Me.txtDocumento.Hora = Nothing
        Me.txtDocumento.Location = New System.Drawing.Point(422, 202)
        Me.txtDocumento.MaxCaracteres = 16
        Me.txtDocumento.Name = "txtDocumento"
        Me.txtDocumento.Oracion = False
        Me.txtDocumento.Password = False
        Me.txtDocumento.PoderEscribir = True
        Me.txtDocumento.Size = New System.Drawing.Size(109, 20)
        Me.txtDocumento.TabIndex = 27
        Me.txtDocumento.Texto = Nothing
        Me.txtDocumento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_TEXTO
        Me.txtDocumento.Valor = 0.0R
        '
        'txtMontoTotal
        '
        Me.txtMontoTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMontoTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtMontoTotal.Bloqueado = False
        Me.txtMontoTotal.ButtonVisible = True
        Me.txtMontoTotal.Fecha = New Date(CType(0, Long))
        Me.txtMontoTotal.Hora = Nothing
        Me.txtMontoTotal.Location = New System.Drawing.Point(394, 610)
        Me.txtMontoTotal.MaxCaracteres = 16
        Me.txtMontoTotal.Name = "txtMontoTotal"
        Me.txtMontoTotal.Oracion = False
        Me.txtMontoTotal.Password = False
        Me.txtMontoTotal.PoderEscribir = True
        Me.txtMontoTotal.Size = New System.Drawing.Size(87, 20)
        Me.txtMontoTotal.TabIndex = 324
        Me.txtMontoTotal.Texto = Nothing
        Me.txtMontoTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_NUMERICO
        Me.txtMontoTotal.Valor = 0.0R
        Me.txtMontoTotal.Visible = False
        '
        'txtFechaPago
        '
        Me.txtFechaPago.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaPago.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaPago.Bloqueado = False
        Me.txtFechaPago.ButtonVisible = True
        Me.txtFechaPago.Fecha = New Date(CType(0, Long))
        Me.txtFechaPago.Hora = Nothing
        Me.txtFechaPago.Location = New System.Drawing.Point(518, 255)
        Me.txtFechaPago.MaxCaracteres = 16
        Me.txtFechaPago.Name = "txtFechaPago"
        Me.txtFechaPago.Oracion = False
        Me.txtFechaPago.Password = False
        Me.txtFechaPago.PoderEscribir = True
        Me.txtFechaPago.Size = New System.Drawing.Size(101, 20)
        Me.txtFechaPago.TabIndex = 37
        Me.txtFechaPago.Texto = Nothing
        Me.txtFechaPago.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_FECHA
        Me.txtFechaPago.Valor = 0.0R
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente.Bloqueado = False
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(136, 144)
        Me.txtCliente.MaxCaracteres = 16
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.PoderEscribir = True
        Me.txtCliente.Size = New System.Drawing.Size(87, 20)
        Me.txtCliente.TabIndex = 19
        Me.txtCliente.Texto = Nothing
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_TEXTO
        Me.txtCliente.Valor = 0.0R
        '
        'txtNumOperacion
        '
        Me.txtNumOperacion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNumOperacion.BackColor = System.Drawing.SystemColors.Control
        Me.txtNumOperacion.Bloqueado = False
        Me.txtNumOperacion.ButtonVisible = False
        Me.txtNumOperacion.Fecha = New Date(CType(0, Long))
        Me.txtNumOperacion.Hora = Nothing
        Me.txtNumOperacion.Location = New System.Drawing.Point(136, 314)
        Me.txtNumOperacion.MaxCaracteres = 100
        Me.txtNumOperacion.Name = "txtNumOperacion"
        Me.txtNumOperacion.Oracion = False
        Me.txtNumOperacion.Password = False
        Me.txtNumOperacion.PoderEscribir = True
        Me.txtNumOperacion.Size = New System.Drawing.Size(233, 20)
        Me.txtNumOperacion.TabIndex = 35
        Me.txtNumOperacion.Texto = Nothing
        Me.txtNumOperacion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_TEXTO
        Me.txtNumOperacion.Valor = 0.0R
        Me.txtNumOperacion.Visible = False
        '
        'txtNombreRazon
        '
        Me.txtNombreRazon.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreRazon.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreRazon.Bloqueado = False
        Me.txtNombreRazon.ButtonVisible = False
        Me.txtNombreRazon.Enabled = False
        Me.txtNombreRazon.Fecha = New Date(CType(0, Long))
        Me.txtNombreRazon.Hora = Nothing
        Me.txtNombreRazon.Location = New System.Drawing.Point(136, 78)
        Me.txtNombreRazon.MaxCaracteres = 100
        Me.txtNombreRazon.Name = "txtNombreRazon"
        Me.txtNombreRazon.Oracion = False
        Me.txtNombreRazon.Password = False
        Me.txtNombreRazon.PoderEscribir = True
        Me.txtNombreRazon.Size = New System.Drawing.Size(363, 20)
        Me.txtNombreRazon.TabIndex = 11
        Me.txtNombreRazon.Texto = Nothing
        Me.txtNombreRazon.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_TEXTO
        Me.txtNombreRazon.Valor = 0.0R
        '
        'txtRFC
        '
        Me.txtRFC.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRFC.BackColor = System.Drawing.SystemColors.Control
        Me.txtRFC.Bloqueado = False
        Me.txtRFC.ButtonVisible = False
        Me.txtRFC.Enabled = False
        Me.txtRFC.Fecha = New Date(CType(0, Long))
        Me.txtRFC.Hora = Nothing
        Me.txtRFC.Location = New System.Drawing.Point(569, 78)
        Me.txtRFC.MaxCaracteres = 16
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.Oracion = False
        Me.txtRFC.Password = False
        Me.txtRFC.PoderEscribir = True
        Me.txtRFC.Size = New System.Drawing.Size(140, 20)
        Me.txtRFC.TabIndex = 13
        Me.txtRFC.Texto = Nothing
        Me.txtRFC.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_TEXTO
        Me.txtRFC.Valor = 0.0R
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreCliente.Bloqueado = False
        Me.txtNombreCliente.ButtonVisible = False
        Me.txtNombreCliente.Enabled = False
        Me.txtNombreCliente.Fecha = New Date(CType(0, Long))
        Me.txtNombreCliente.Hora = Nothing
        Me.txtNombreCliente.Location = New System.Drawing.Point(136, 170)
        Me.txtNombreCliente.MaxCaracteres = 100
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.PoderEscribir = True
        Me.txtNombreCliente.Size = New System.Drawing.Size(363, 20)
        Me.txtNombreCliente.TabIndex = 21
        Me.txtNombreCliente.Texto = Nothing
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_TEXTO
        Me.txtNombreCliente.Valor = 0.0R
        '
        'txtRFCCliente
        '
        Me.txtRFCCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRFCCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtRFCCliente.Bloqueado = False
        Me.txtRFCCliente.ButtonVisible = False
        Me.txtRFCCliente.Enabled = False
        Me.txtRFCCliente.Fecha = New Date(CType(0, Long))
        Me.txtRFCCliente.Hora = Nothing
        Me.txtRFCCliente.Location = New System.Drawing.Point(548, 170)
        Me.txtRFCCliente.MaxCaracteres = 16
        Me.txtRFCCliente.Name = "txtRFCCliente"
        Me.txtRFCCliente.Oracion = False
        Me.txtRFCCliente.Password = False
        Me.txtRFCCliente.PoderEscribir = True
        Me.txtRFCCliente.Size = New System.Drawing.Size(140, 20)
        Me.txtRFCCliente.TabIndex = 23
        Me.txtRFCCliente.Texto = Nothing
        Me.txtRFCCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_TEXTO
        Me.txtRFCCliente.Valor = 0.0R
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = False
        Me.txtFecha.Enabled = False
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(136, 12)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Size = New System.Drawing.Size(200, 20)
        Me.txtFecha.TabIndex = 1
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_TEXTO
        Me.txtFecha.Valor = 0.0R
        '
        'txtFolioPago
        '
        Me.txtFolioPago.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolioPago.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolioPago.Bloqueado = False
        Me.txtFolioPago.ButtonVisible = False
        Me.txtFolioPago.Enabled = False
        Me.txtFolioPago.Fecha = New Date(CType(0, Long))
        Me.txtFolioPago.Hora = Nothing
        Me.txtFolioPago.Location = New System.Drawing.Point(267, 38)
        Me.txtFolioPago.MaxCaracteres = 16
        Me.txtFolioPago.Name = "txtFolioPago"
        Me.txtFolioPago.Oracion = False
        Me.txtFolioPago.Password = False
        Me.txtFolioPago.PoderEscribir = True
        Me.txtFolioPago.Size = New System.Drawing.Size(69, 20)
        Me.txtFolioPago.TabIndex = 5
        Me.txtFolioPago.Texto = "1"
        Me.txtFolioPago.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_TEXTO
        Me.txtFolioPago.Valor = 0.0R
        '
        'txtSeriePago
        '
        Me.txtSeriePago.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSeriePago.BackColor = System.Drawing.SystemColors.Control
        Me.txtSeriePago.Bloqueado = False
        Me.txtSeriePago.ButtonVisible = False
        Me.txtSeriePago.Enabled = False
        Me.txtSeriePago.Fecha = New Date(CType(0, Long))
        Me.txtSeriePago.Hora = Nothing
        Me.txtSeriePago.Location = New System.Drawing.Point(136, 38)
        Me.txtSeriePago.MaxCaracteres = 16
        Me.txtSeriePago.Name = "txtSeriePago"
        Me.txtSeriePago.Oracion = False
        Me.txtSeriePago.Password = False
        Me.txtSeriePago.PoderEscribir = True
        Me.txtSeriePago.Size = New System.Drawing.Size(69, 20)
        Me.txtSeriePago.TabIndex = 3
        Me.txtSeriePago.Texto = "A"
        Me.txtSeriePago.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_TEXTO
        Me.txtSeriePago.Valor = 0.0R
        '
        'txtCP
        '
        Me.txtCP.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCP.BackColor = System.Drawing.SystemColors.Control
        Me.txtCP.Bloqueado = False
        Me.txtCP.ButtonVisible = False
        Me.txtCP.Enabled = False
        Me.txtCP.Fecha = New Date(CType(0, Long))
        Me.txtCP.Hora = Nothing
        Me.txtCP.Location = New System.Drawing.Point(432, 34)
        Me.txtCP.MaxCaracteres = 80
        Me.txtCP.Name = "txtCP"
        Me.txtCP.Oracion = False
        Me.txtCP.Password = False
        Me.txtCP.PoderEscribir = True
        Me.txtCP.Size = New System.Drawing.Size(67, 20)
        Me.txtCP.TabIndex = 7
        Me.txtCP.Texto = Nothing
        Me.txtCP.TipoCaja = ClassLibrary1.UserControl1.TipoDato.CAJA_TEXTO
        Me.txtCP.Valor = 0.0R
        '
        'frmComplementosPagosCxC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(905, 660)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtMonto)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblDocumento)
        Me.Controls.Add(Me.txtDocumento)
        Me.Controls.Add(Me.cboConceptoCxC)
        Me.Controls.Add(Me.lblCancelado)
        Me.Controls.Add(Me.txtMontoTotal)
        Me.Controls.Add(Me.lblMontoTotal)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.radGeyser)
        Me.Controls.Add(Me.radTalvobex)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFechaPago)
        Me.Controls.Add(Me.picOk)
        Me.Controls.Add(Me.btnCEP)
        Me.Controls.Add(Me.chkCargarCEP)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cboUSOCFDI)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.cboForma)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tabResultadoQR)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.btnCuentaDestino)
        Me.Controls.Add(Me.btnCuentaOrigen)
        Me.Controls.Add(Me.txtNumOperacion)
        Me.Controls.Add(Me.lblNumOperacion)
        Me.Controls.Add(Me.cboCtaDestino)
        Me.Controls.Add(Me.lblCtaDestino)
        Me.Controls.Add(Me.cboCtaOrigen)
        Me.Controls.Add(Me.lblCtaOrigen)
        Me.Controls.Add(Me.cboRegimen)
        Me.Controls.Add(Me.txtNombreRazon)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboTipoDocto)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.txtUUID)
        Me.Controls.Add(Me.txtRFC)
        Me.Controls.Add(Me.txtNombreCliente)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.lblMensaje)
        Me.Controls.Add(Me.txtRFCCliente)
        Me.Controls.Add(Me.txtArea)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.txtFolioPago)
        Me.Controls.Add(Me.txtSeriePago)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.txtCP)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Name = "frmComplementosPagosCxC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Complemento de Pagos"
        Me.tabResultadoQR.ResumeLayout(False)
        Me.tabQRConfiguracion.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.imgQR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabQRTextoResultante.ResumeLayout(False)
        Me.tabQRTextoResultante.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
