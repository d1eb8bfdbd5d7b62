Partial Class frmRemisiones
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboDocumento = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblCancelado = New System.Windows.Forms.Label()
        Me.lblVendedor = New System.Windows.Forms.Label()
        Me.btnCliente = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExtras = New System.Windows.Forms.Button()
        Me.btnExportar = New System.Windows.Forms.Button()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.cboPrecio = New System.Windows.Forms.ComboBox()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.cboElaboracion = New System.Windows.Forms.ComboBox()
        Me.lblElaboracion = New System.Windows.Forms.Label()
        Me.lblFechaVencimiento = New System.Windows.Forms.Label()
        Me.lblDiasCredito = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.tmrPosicionar = New System.Windows.Forms.Timer(Me.components)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tmrAjusta = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.lblContado = New System.Windows.Forms.Label()
        Me.btnAnalisisCxC = New System.Windows.Forms.Button()
        Me.btnWS = New System.Windows.Forms.Button()
        Me.lblAfectoCxC = New System.Windows.Forms.Label()
        Me.lblDesctoGeneral = New System.Windows.Forms.Label()
        Me.btnHistory = New System.Windows.Forms.Button()
        Me.panelCredito = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtlimCredito = New ClassLibrary1.UserControl1()
        Me.txtMontoMax = New ClassLibrary1.UserControl1()
        Me.lblLim = New System.Windows.Forms.Label()
        Me.txtSaldoTotal = New ClassLibrary1.UserControl1()
        Me.lblSaldoGrupo = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.imgSync = New System.Windows.Forms.PictureBox()
        Me.gridDescuento = New System.Windows.Forms.DataGridView()
        Me.panelPrecios = New System.Windows.Forms.Panel()
        Me.gridPrecios = New System.Windows.Forms.DataGridView()
        Me.tmrPosicionarPrecios = New System.Windows.Forms.Timer(Me.components)
        Me.PrintNordavio = New System.Drawing.Printing.PrintDocument()
        Me.txtDescuentoGeneral = New ClassLibrary1.UserControl1()
        Me.txtSaldo = New ClassLibrary1.UserControl1()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.txtSerie = New ClassLibrary1.UserControl1()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.txtVendedor = New ClassLibrary1.UserControl1()
        Me.txtSubTotal = New ClassLibrary1.UserControl1()
        Me.txtDescuento = New ClassLibrary1.UserControl1()
        Me.txtIVA = New ClassLibrary1.UserControl1()
        Me.txtDoctoReferencia = New ClassLibrary1.UserControl1()
        Me.txtIEPS = New ClassLibrary1.UserControl1()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.txtFechaVencimiento = New ClassLibrary1.UserControl1()
        Me.txtDiasCredito = New ClassLibrary1.UserControl1()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.txtNombreCliente = New ClassLibrary1.UserControl1()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.chkIVA = New System.Windows.Forms.CheckBox()
        Me.lblNombreVendedor = New System.Windows.Forms.Label()
        Me.tmrMostr = New System.Windows.Forms.Timer(Me.components)
        Me.printFresnos = New System.Drawing.Printing.PrintDocument()
        Me.txtTC = New ClassLibrary1.UserControl1()
        Me.lblTC = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelCredito.SuspendLayout()
        CType(Me.imgSync, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridDescuento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelPrecios.SuspendLayout()
        CType(Me.gridPrecios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(694, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 161
        Me.Label4.Text = "Usuario"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(817, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 163
        Me.Label13.Text = "Serie"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(890, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 13)
        Me.Label7.TabIndex = 165
        Me.Label7.Text = "Folio"
        '
        'cboDocumento
        '
        Me.cboDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocumento.FormattingEnabled = True
        Me.cboDocumento.Location = New System.Drawing.Point(249, 12)
        Me.cboDocumento.Name = "cboDocumento"
        Me.cboDocumento.Size = New System.Drawing.Size(121, 21)
        Me.cboDocumento.TabIndex = 160
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(181, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 159
        Me.Label6.Text = "Documento"
        '
        'lblCancelado
        '
        Me.lblCancelado.AutoSize = True
        Me.lblCancelado.BackColor = System.Drawing.Color.Red
        Me.lblCancelado.ForeColor = System.Drawing.Color.White
        Me.lblCancelado.Location = New System.Drawing.Point(807, 529)
        Me.lblCancelado.Name = "lblCancelado"
        Me.lblCancelado.Size = New System.Drawing.Size(145, 13)
        Me.lblCancelado.TabIndex = 156
        Me.lblCancelado.Text = "DOCUMENTO CANCELADO"
        Me.lblCancelado.Visible = False
        '
        'lblVendedor
        '
        Me.lblVendedor.AutoSize = True
        Me.lblVendedor.Location = New System.Drawing.Point(724, 73)
        Me.lblVendedor.Name = "lblVendedor"
        Me.lblVendedor.Size = New System.Drawing.Size(53, 13)
        Me.lblVendedor.TabIndex = 154
        Me.lblVendedor.Text = "Vendedor"
        Me.lblVendedor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnCliente
        '
        Me.btnCliente.Enabled = False
        Me.btnCliente.Image = My.Resources.Resources._1368223923_User_Card
        Me.btnCliente.Location = New System.Drawing.Point(547, 37)
        Me.btnCliente.Name = "btnCliente"
        Me.btnCliente.Size = New System.Drawing.Size(29, 23)
        Me.btnCliente.TabIndex = 153
        Me.btnCliente.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnExtras)
        Me.Panel1.Controls.Add(Me.btnExportar)
        Me.Panel1.Controls.Add(Me.btnImportar)
        Me.Panel1.Controls.Add(Me.btnCancelar)
        Me.Panel1.Controls.Add(Me.btnNuevo)
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 551)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(980, 24)
        Me.Panel1.TabIndex = 152
        '
        'btnExtras
        '
        Me.btnExtras.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExtras.Enabled = False
        Me.btnExtras.Image = My.Resources.Resources.plus_orange
        Me.btnExtras.Location = New System.Drawing.Point(453, 0)
        Me.btnExtras.Name = "btnExtras"
        Me.btnExtras.Size = New System.Drawing.Size(42, 24)
        Me.btnExtras.TabIndex = 79
        Me.btnExtras.UseVisualStyleBackColor = True
        Me.btnExtras.Visible = False
        '
        'btnExportar
        '
        Me.btnExportar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnExportar.Enabled = False
        Me.btnExportar.Image = My.Resources.Resources.export
        Me.btnExportar.Location = New System.Drawing.Point(32, 0)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(32, 24)
        Me.btnExportar.TabIndex = 78
        Me.btnExportar.UseVisualStyleBackColor = True
        '
        'btnImportar
        '
        Me.btnImportar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnImportar.Enabled = False
        Me.btnImportar.Image = My.Resources.Resources.import
        Me.btnImportar.Location = New System.Drawing.Point(0, 0)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(32, 24)
        Me.btnImportar.TabIndex = 77
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancelar.Image = My.Resources.Resources._1366517953_cancel
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(495, 0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(97, 24)
        Me.btnCancelar.TabIndex = 59
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        Me.btnCancelar.Visible = False
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = My.Resources.Resources._1360700090_plus_blue
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(592, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
        Me.btnNuevo.TabIndex = 55
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(689, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 54
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(786, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 52
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(883, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'cboPrecio
        '
        Me.cboPrecio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrecio.FormattingEnabled = True
        Me.cboPrecio.Location = New System.Drawing.Point(456, 11)
        Me.cboPrecio.Name = "cboPrecio"
        Me.cboPrecio.Size = New System.Drawing.Size(85, 21)
        Me.cboPrecio.TabIndex = 139
        '
        'lblReferencia
        '
        Me.lblReferencia.AutoSize = True
        Me.lblReferencia.Location = New System.Drawing.Point(172, 73)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(59, 13)
        Me.lblReferencia.TabIndex = 142
        Me.lblReferencia.Text = "Referencia"
        Me.lblReferencia.Visible = False
        '
        'cboElaboracion
        '
        Me.cboElaboracion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboElaboracion.FormattingEnabled = True
        Me.cboElaboracion.Items.AddRange(New Object() {"DIRECTA", "ENLAZADA"})
        Me.cboElaboracion.Location = New System.Drawing.Point(73, 68)
        Me.cboElaboracion.Name = "cboElaboracion"
        Me.cboElaboracion.Size = New System.Drawing.Size(81, 21)
        Me.cboElaboracion.TabIndex = 141
        '
        'lblElaboracion
        '
        Me.lblElaboracion.AutoSize = True
        Me.lblElaboracion.Location = New System.Drawing.Point(7, 72)
        Me.lblElaboracion.Name = "lblElaboracion"
        Me.lblElaboracion.Size = New System.Drawing.Size(63, 13)
        Me.lblElaboracion.TabIndex = 140
        Me.lblElaboracion.Text = "Elaboracion"
        '
        'lblFechaVencimiento
        '
        Me.lblFechaVencimiento.AutoSize = True
        Me.lblFechaVencimiento.Location = New System.Drawing.Point(807, 41)
        Me.lblFechaVencimiento.Name = "lblFechaVencimiento"
        Me.lblFechaVencimiento.Size = New System.Drawing.Size(65, 13)
        Me.lblFechaVencimiento.TabIndex = 136
        Me.lblFechaVencimiento.Text = "Fecha Venc"
        Me.lblFechaVencimiento.Visible = False
        '
        'lblDiasCredito
        '
        Me.lblDiasCredito.AutoSize = True
        Me.lblDiasCredito.Location = New System.Drawing.Point(696, 41)
        Me.lblDiasCredito.Name = "lblDiasCredito"
        Me.lblDiasCredito.Size = New System.Drawing.Size(64, 13)
        Me.lblDiasCredito.TabIndex = 128
        Me.lblDiasCredito.Text = "Dias Crédito"
        Me.lblDiasCredito.Visible = False
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(17, 475)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(584, 22)
        Me.txtObservaciones.TabIndex = 144
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(31, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 124
        Me.Label11.Text = "Cliente"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Location = New System.Drawing.Point(413, 14)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(37, 13)
        Me.lblPrecio.TabIndex = 138
        Me.lblPrecio.Text = "Precio"
        '
        'tmrPosicionar
        '
        Me.tmrPosicionar.Interval = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(33, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 122
        Me.Label10.Text = "Fecha"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 459)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 129
        Me.Label5.Text = "Observaciones"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(364, 506)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 131
        Me.Label2.Text = "IEPS"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(482, 506)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 132
        Me.Label3.Text = "Total"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(246, 506)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 13)
        Me.Label1.TabIndex = 134
        Me.Label1.Text = "IVA"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(128, 506)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 133
        Me.Label9.Text = "Descuento"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 506)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 130
        Me.Label8.Text = "Subtotal"
        '
        'Grid
        '
        Me.Grid.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid.DefaultCellStyle = DataGridViewCellStyle2
        Me.Grid.Location = New System.Drawing.Point(16, 95)
        Me.Grid.Name = "Grid"
        Me.Grid.Size = New System.Drawing.Size(955, 316)
        Me.Grid.TabIndex = 127
        '
        'lblContado
        '
        Me.lblContado.AutoSize = True
        Me.lblContado.BackColor = System.Drawing.Color.Blue
        Me.lblContado.ForeColor = System.Drawing.Color.White
        Me.lblContado.Location = New System.Drawing.Point(401, 73)
        Me.lblContado.Name = "lblContado"
        Me.lblContado.Size = New System.Drawing.Size(97, 13)
        Me.lblContado.TabIndex = 167
        Me.lblContado.Text = "Cliente de Contado"
        Me.lblContado.Visible = False
        '
        'btnAnalisisCxC
        '
        Me.btnAnalisisCxC.Image = My.Resources.Resources._1369507967_info_rhombus2
        Me.btnAnalisisCxC.Location = New System.Drawing.Point(547, 68)
        Me.btnAnalisisCxC.Name = "btnAnalisisCxC"
        Me.btnAnalisisCxC.Size = New System.Drawing.Size(29, 23)
        Me.btnAnalisisCxC.TabIndex = 168
        Me.btnAnalisisCxC.UseVisualStyleBackColor = True
        Me.btnAnalisisCxC.Visible = False
        '
        'btnWS
        '
        Me.btnWS.Image = My.Resources.Resources._1367448356_list_accept
        Me.btnWS.Location = New System.Drawing.Point(597, 69)
        Me.btnWS.Name = "btnWS"
        Me.btnWS.Size = New System.Drawing.Size(29, 23)
        Me.btnWS.TabIndex = 169
        Me.btnWS.UseVisualStyleBackColor = True
        Me.btnWS.Visible = False
        '
        'lblAfectoCxC
        '
        Me.lblAfectoCxC.AutoSize = True
        Me.lblAfectoCxC.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblAfectoCxC.ForeColor = System.Drawing.Color.White
        Me.lblAfectoCxC.Location = New System.Drawing.Point(807, 511)
        Me.lblAfectoCxC.Name = "lblAfectoCxC"
        Me.lblAfectoCxC.Size = New System.Drawing.Size(73, 13)
        Me.lblAfectoCxC.TabIndex = 173
        Me.lblAfectoCxC.Text = "AFECTO CXC"
        Me.lblAfectoCxC.Visible = False
        '
        'lblDesctoGeneral
        '
        Me.lblDesctoGeneral.AutoSize = True
        Me.lblDesctoGeneral.Location = New System.Drawing.Point(589, 41)
        Me.lblDesctoGeneral.Name = "lblDesctoGeneral"
        Me.lblDesctoGeneral.Size = New System.Drawing.Size(41, 13)
        Me.lblDesctoGeneral.TabIndex = 176
        Me.lblDesctoGeneral.Text = "Descto"
        '
        'btnHistory
        '
        Me.btnHistory.Image = My.Resources.Resources._1373953472_order_history
        Me.btnHistory.Location = New System.Drawing.Point(547, 10)
        Me.btnHistory.Name = "btnHistory"
        Me.btnHistory.Size = New System.Drawing.Size(29, 23)
        Me.btnHistory.TabIndex = 177
        Me.btnHistory.UseVisualStyleBackColor = True
        '
        'panelCredito
        '
        Me.panelCredito.Controls.Add(Me.Label12)
        Me.panelCredito.Controls.Add(Me.txtlimCredito)
        Me.panelCredito.Controls.Add(Me.txtMontoMax)
        Me.panelCredito.Controls.Add(Me.lblLim)
        Me.panelCredito.Controls.Add(Me.txtSaldoTotal)
        Me.panelCredito.Controls.Add(Me.lblSaldoGrupo)
        Me.panelCredito.Controls.Add(Me.Label22)
        Me.panelCredito.Location = New System.Drawing.Point(607, 456)
        Me.panelCredito.Name = "panelCredito"
        Me.panelCredito.Size = New System.Drawing.Size(191, 90)
        Me.panelCredito.TabIndex = 182
        Me.panelCredito.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(47, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(92, 13)
        Me.Label12.TabIndex = 181
        Me.Label12.Text = "STATUS DE CXC"
        Me.Label12.Visible = False
        '
        'txtlimCredito
        '
        Me.txtlimCredito.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtlimCredito.Azul = False
        Me.txtlimCredito.BackColor = System.Drawing.Color.DarkGray
        Me.txtlimCredito.Bloqueado = False
        Me.txtlimCredito.ButtonVisible = False
        Me.txtlimCredito.Enabled = False
        Me.txtlimCredito.Fecha = New Date(CType(0, Long))
        Me.txtlimCredito.Hora = Nothing
        Me.txtlimCredito.Location = New System.Drawing.Point(91, 19)
        Me.txtlimCredito.MaxCaracteres = 0
        Me.txtlimCredito.Name = "txtlimCredito"
        Me.txtlimCredito.Oracion = False
        Me.txtlimCredito.Password = False
        Me.txtlimCredito.PoderEscribir = True
        Me.txtlimCredito.Rojo = False
        Me.txtlimCredito.Size = New System.Drawing.Size(83, 20)
        Me.txtlimCredito.TabIndex = 180
        Me.txtlimCredito.Texto = Nothing
        Me.txtlimCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtlimCredito.Valor = 0R
        '
        'txtMontoMax
        '
        Me.txtMontoMax.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMontoMax.Azul = False
        Me.txtMontoMax.BackColor = System.Drawing.Color.DarkGray
        Me.txtMontoMax.Bloqueado = False
        Me.txtMontoMax.ButtonVisible = False
        Me.txtMontoMax.Enabled = False
        Me.txtMontoMax.Fecha = New Date(CType(0, Long))
        Me.txtMontoMax.Hora = Nothing
        Me.txtMontoMax.Location = New System.Drawing.Point(91, 65)
        Me.txtMontoMax.MaxCaracteres = 0
        Me.txtMontoMax.Name = "txtMontoMax"
        Me.txtMontoMax.Oracion = False
        Me.txtMontoMax.Password = False
        Me.txtMontoMax.PoderEscribir = True
        Me.txtMontoMax.Rojo = False
        Me.txtMontoMax.Size = New System.Drawing.Size(83, 20)
        Me.txtMontoMax.TabIndex = 180
        Me.txtMontoMax.Texto = Nothing
        Me.txtMontoMax.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtMontoMax.Valor = 0R
        '
        'lblLim
        '
        Me.lblLim.AutoSize = True
        Me.lblLim.Location = New System.Drawing.Point(6, 22)
        Me.lblLim.Name = "lblLim"
        Me.lblLim.Size = New System.Drawing.Size(84, 13)
        Me.lblLim.TabIndex = 178
        Me.lblLim.Text = "Limite de crédito"
        '
        'txtSaldoTotal
        '
        Me.txtSaldoTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSaldoTotal.Azul = False
        Me.txtSaldoTotal.BackColor = System.Drawing.Color.DarkGray
        Me.txtSaldoTotal.Bloqueado = False
        Me.txtSaldoTotal.ButtonVisible = False
        Me.txtSaldoTotal.Enabled = False
        Me.txtSaldoTotal.Fecha = New Date(CType(0, Long))
        Me.txtSaldoTotal.Hora = Nothing
        Me.txtSaldoTotal.Location = New System.Drawing.Point(91, 42)
        Me.txtSaldoTotal.MaxCaracteres = 0
        Me.txtSaldoTotal.Name = "txtSaldoTotal"
        Me.txtSaldoTotal.Oracion = False
        Me.txtSaldoTotal.Password = False
        Me.txtSaldoTotal.PoderEscribir = True
        Me.txtSaldoTotal.Rojo = False
        Me.txtSaldoTotal.Size = New System.Drawing.Size(83, 20)
        Me.txtSaldoTotal.TabIndex = 180
        Me.txtSaldoTotal.Texto = Nothing
        Me.txtSaldoTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtSaldoTotal.Valor = 0R
        '
        'lblSaldoGrupo
        '
        Me.lblSaldoGrupo.AutoSize = True
        Me.lblSaldoGrupo.Location = New System.Drawing.Point(56, 47)
        Me.lblSaldoGrupo.Name = "lblSaldoGrupo"
        Me.lblSaldoGrupo.Size = New System.Drawing.Size(34, 13)
        Me.lblSaldoGrupo.TabIndex = 178
        Me.lblSaldoGrupo.Text = "Saldo"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(30, 70)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(60, 13)
        Me.Label22.TabIndex = 179
        Me.Label22.Text = "Monto Máx"
        '
        'imgSync
        '
        Me.imgSync.Image = My.Resources.Resources._1380257557_519840_52_Cloud_Sync
        Me.imgSync.Location = New System.Drawing.Point(925, 475)
        Me.imgSync.Name = "imgSync"
        Me.imgSync.Size = New System.Drawing.Size(32, 32)
        Me.imgSync.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgSync.TabIndex = 184
        Me.imgSync.TabStop = False
        '
        'gridDescuento
        '
        Me.gridDescuento.AllowUserToAddRows = False
        Me.gridDescuento.AllowUserToDeleteRows = False
        Me.gridDescuento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDescuento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridDescuento.Location = New System.Drawing.Point(16, 415)
        Me.gridDescuento.Name = "gridDescuento"
        Me.gridDescuento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridDescuento.Size = New System.Drawing.Size(955, 35)
        Me.gridDescuento.TabIndex = 186
        Me.gridDescuento.Visible = False
        '
        'panelPrecios
        '
        Me.panelPrecios.Controls.Add(Me.gridPrecios)
        Me.panelPrecios.Location = New System.Drawing.Point(706, 145)
        Me.panelPrecios.Name = "panelPrecios"
        Me.panelPrecios.Size = New System.Drawing.Size(177, 149)
        Me.panelPrecios.TabIndex = 187
        Me.panelPrecios.Visible = False
        '
        'gridPrecios
        '
        Me.gridPrecios.AllowUserToAddRows = False
        Me.gridPrecios.AllowUserToDeleteRows = False
        Me.gridPrecios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridPrecios.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridPrecios.Location = New System.Drawing.Point(7, 4)
        Me.gridPrecios.Name = "gridPrecios"
        Me.gridPrecios.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridPrecios.Size = New System.Drawing.Size(164, 142)
        Me.gridPrecios.TabIndex = 0
        '
        'tmrPosicionarPrecios
        '
        Me.tmrPosicionarPrecios.Interval = 20
        '
        'txtDescuentoGeneral
        '
        Me.txtDescuentoGeneral.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescuentoGeneral.Azul = False
        Me.txtDescuentoGeneral.BackColor = System.Drawing.Color.DarkGray
        Me.txtDescuentoGeneral.Bloqueado = False
        Me.txtDescuentoGeneral.ButtonVisible = False
        Me.txtDescuentoGeneral.Fecha = New Date(CType(0, Long))
        Me.txtDescuentoGeneral.Hora = Nothing
        Me.txtDescuentoGeneral.Location = New System.Drawing.Point(632, 38)
        Me.txtDescuentoGeneral.MaxCaracteres = 0
        Me.txtDescuentoGeneral.Name = "txtDescuentoGeneral"
        Me.txtDescuentoGeneral.Oracion = False
        Me.txtDescuentoGeneral.Password = False
        Me.txtDescuentoGeneral.PoderEscribir = True
        Me.txtDescuentoGeneral.Rojo = False
        Me.txtDescuentoGeneral.Size = New System.Drawing.Size(43, 20)
        Me.txtDescuentoGeneral.TabIndex = 172
        Me.txtDescuentoGeneral.Texto = Nothing
        Me.txtDescuentoGeneral.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtDescuentoGeneral.Valor = 0R
        '
        'txtSaldo
        '
        Me.txtSaldo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSaldo.Azul = False
        Me.txtSaldo.BackColor = System.Drawing.Color.DarkGray
        Me.txtSaldo.Bloqueado = False
        Me.txtSaldo.ButtonVisible = False
        Me.txtSaldo.Enabled = False
        Me.txtSaldo.Fecha = New Date(CType(0, Long))
        Me.txtSaldo.Hora = Nothing
        Me.txtSaldo.Location = New System.Drawing.Point(632, 70)
        Me.txtSaldo.MaxCaracteres = 0
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Oracion = False
        Me.txtSaldo.Password = False
        Me.txtSaldo.PoderEscribir = True
        Me.txtSaldo.Rojo = False
        Me.txtSaldo.Size = New System.Drawing.Size(83, 20)
        Me.txtSaldo.TabIndex = 170
        Me.txtSaldo.Texto = Nothing
        Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtSaldo.Valor = 0R
        Me.txtSaldo.Visible = False
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.Azul = False
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(743, 7)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(50, 20)
        Me.txtUsuario.TabIndex = 162
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtUsuario.Valor = 0R
        '
        'txtSerie
        '
        Me.txtSerie.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSerie.Azul = False
        Me.txtSerie.BackColor = System.Drawing.SystemColors.Control
        Me.txtSerie.Bloqueado = False
        Me.txtSerie.ButtonVisible = False
        Me.txtSerie.Enabled = False
        Me.txtSerie.Fecha = New Date(CType(0, Long))
        Me.txtSerie.Hora = Nothing
        Me.txtSerie.Location = New System.Drawing.Point(854, 7)
        Me.txtSerie.MaxCaracteres = 16
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Password = False
        Me.txtSerie.PoderEscribir = True
        Me.txtSerie.Rojo = False
        Me.txtSerie.Size = New System.Drawing.Size(29, 20)
        Me.txtSerie.TabIndex = 164
        Me.txtSerie.Texto = ""
        Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtSerie.Valor = 0R
        '
        'txtFolio
        '
        Me.txtFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolio.Azul = False
        Me.txtFolio.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolio.Bloqueado = False
        Me.txtFolio.ButtonVisible = False
        Me.txtFolio.Enabled = False
        Me.txtFolio.Fecha = New Date(CType(0, Long))
        Me.txtFolio.Hora = Nothing
        Me.txtFolio.Location = New System.Drawing.Point(925, 7)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(43, 20)
        Me.txtFolio.TabIndex = 166
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtFolio.Valor = 0R
        '
        'txtVendedor
        '
        Me.txtVendedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtVendedor.Azul = False
        Me.txtVendedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtVendedor.Bloqueado = True
        Me.txtVendedor.ButtonVisible = True
        Me.txtVendedor.Fecha = New Date(CType(0, Long))
        Me.txtVendedor.Hora = Nothing
        Me.txtVendedor.Location = New System.Drawing.Point(777, 70)
        Me.txtVendedor.MaxCaracteres = 10
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Oracion = False
        Me.txtVendedor.Password = False
        Me.txtVendedor.PoderEscribir = True
        Me.txtVendedor.Rojo = False
        Me.txtVendedor.Size = New System.Drawing.Size(105, 20)
        Me.txtVendedor.TabIndex = 155
        Me.txtVendedor.Texto = ""
        Me.txtVendedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtVendedor.Valor = 0R
        '
        'txtSubTotal
        '
        Me.txtSubTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubTotal.Azul = False
        Me.txtSubTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubTotal.Bloqueado = False
        Me.txtSubTotal.ButtonVisible = False
        Me.txtSubTotal.Enabled = False
        Me.txtSubTotal.Fecha = New Date(CType(0, Long))
        Me.txtSubTotal.Hora = Nothing
        Me.txtSubTotal.Location = New System.Drawing.Point(16, 522)
        Me.txtSubTotal.MaxCaracteres = 16
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.Oracion = False
        Me.txtSubTotal.Password = False
        Me.txtSubTotal.PoderEscribir = True
        Me.txtSubTotal.Rojo = False
        Me.txtSubTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtSubTotal.TabIndex = 149
        Me.txtSubTotal.Texto = Nothing
        Me.txtSubTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtSubTotal.Valor = 0R
        '
        'txtDescuento
        '
        Me.txtDescuento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescuento.Azul = False
        Me.txtDescuento.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescuento.Bloqueado = False
        Me.txtDescuento.ButtonVisible = False
        Me.txtDescuento.Enabled = False
        Me.txtDescuento.Fecha = New Date(CType(0, Long))
        Me.txtDescuento.Hora = Nothing
        Me.txtDescuento.Location = New System.Drawing.Point(131, 522)
        Me.txtDescuento.MaxCaracteres = 16
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Oracion = False
        Me.txtDescuento.Password = False
        Me.txtDescuento.PoderEscribir = True
        Me.txtDescuento.Rojo = False
        Me.txtDescuento.Size = New System.Drawing.Size(100, 20)
        Me.txtDescuento.TabIndex = 148
        Me.txtDescuento.Texto = Nothing
        Me.txtDescuento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtDescuento.Valor = 0R
        '
        'txtIVA
        '
        Me.txtIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIVA.Azul = False
        Me.txtIVA.BackColor = System.Drawing.SystemColors.Control
        Me.txtIVA.Bloqueado = False
        Me.txtIVA.ButtonVisible = False
        Me.txtIVA.Enabled = False
        Me.txtIVA.Fecha = New Date(CType(0, Long))
        Me.txtIVA.Hora = Nothing
        Me.txtIVA.Location = New System.Drawing.Point(249, 522)
        Me.txtIVA.MaxCaracteres = 16
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.PoderEscribir = True
        Me.txtIVA.Rojo = False
        Me.txtIVA.Size = New System.Drawing.Size(100, 20)
        Me.txtIVA.TabIndex = 147
        Me.txtIVA.Texto = Nothing
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtIVA.Valor = 0R
        '
        'txtDoctoReferencia
        '
        Me.txtDoctoReferencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDoctoReferencia.Azul = False
        Me.txtDoctoReferencia.BackColor = System.Drawing.SystemColors.Control
        Me.txtDoctoReferencia.Bloqueado = False
        Me.txtDoctoReferencia.ButtonVisible = True
        Me.txtDoctoReferencia.Fecha = New Date(CType(0, Long))
        Me.txtDoctoReferencia.Hora = Nothing
        Me.txtDoctoReferencia.Location = New System.Drawing.Point(237, 68)
        Me.txtDoctoReferencia.MaxCaracteres = 16
        Me.txtDoctoReferencia.Name = "txtDoctoReferencia"
        Me.txtDoctoReferencia.Oracion = False
        Me.txtDoctoReferencia.Password = False
        Me.txtDoctoReferencia.PoderEscribir = True
        Me.txtDoctoReferencia.Rojo = False
        Me.txtDoctoReferencia.Size = New System.Drawing.Size(158, 20)
        Me.txtDoctoReferencia.TabIndex = 143
        Me.txtDoctoReferencia.Texto = ""
        Me.txtDoctoReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtDoctoReferencia.Valor = 0R
        Me.txtDoctoReferencia.Visible = False
        '
        'txtIEPS
        '
        Me.txtIEPS.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIEPS.Azul = False
        Me.txtIEPS.BackColor = System.Drawing.SystemColors.Control
        Me.txtIEPS.Bloqueado = False
        Me.txtIEPS.ButtonVisible = False
        Me.txtIEPS.Enabled = False
        Me.txtIEPS.Fecha = New Date(CType(0, Long))
        Me.txtIEPS.Hora = Nothing
        Me.txtIEPS.Location = New System.Drawing.Point(367, 522)
        Me.txtIEPS.MaxCaracteres = 16
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.PoderEscribir = True
        Me.txtIEPS.Rojo = False
        Me.txtIEPS.Size = New System.Drawing.Size(100, 20)
        Me.txtIEPS.TabIndex = 151
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtIEPS.Valor = 0R
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.Azul = False
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(485, 522)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = True
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtTotal.TabIndex = 150
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtTotal.Valor = 0R
        '
        'txtFechaVencimiento
        '
        Me.txtFechaVencimiento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaVencimiento.Azul = False
        Me.txtFechaVencimiento.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaVencimiento.Bloqueado = False
        Me.txtFechaVencimiento.ButtonVisible = True
        Me.txtFechaVencimiento.Enabled = False
        Me.txtFechaVencimiento.Fecha = New Date(CType(0, Long))
        Me.txtFechaVencimiento.Hora = Nothing
        Me.txtFechaVencimiento.Location = New System.Drawing.Point(873, 38)
        Me.txtFechaVencimiento.MaxCaracteres = 16
        Me.txtFechaVencimiento.Name = "txtFechaVencimiento"
        Me.txtFechaVencimiento.Oracion = False
        Me.txtFechaVencimiento.Password = False
        Me.txtFechaVencimiento.PoderEscribir = True
        Me.txtFechaVencimiento.Rojo = False
        Me.txtFechaVencimiento.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaVencimiento.TabIndex = 137
        Me.txtFechaVencimiento.Texto = Nothing
        Me.txtFechaVencimiento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaVencimiento.Valor = 0R
        Me.txtFechaVencimiento.Visible = False
        '
        'txtDiasCredito
        '
        Me.txtDiasCredito.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDiasCredito.Azul = False
        Me.txtDiasCredito.BackColor = System.Drawing.SystemColors.Control
        Me.txtDiasCredito.Bloqueado = False
        Me.txtDiasCredito.ButtonVisible = False
        Me.txtDiasCredito.Fecha = New Date(CType(0, Long))
        Me.txtDiasCredito.Hora = Nothing
        Me.txtDiasCredito.Location = New System.Drawing.Point(766, 38)
        Me.txtDiasCredito.MaxCaracteres = 16
        Me.txtDiasCredito.Name = "txtDiasCredito"
        Me.txtDiasCredito.Oracion = False
        Me.txtDiasCredito.Password = False
        Me.txtDiasCredito.PoderEscribir = True
        Me.txtDiasCredito.Rojo = False
        Me.txtDiasCredito.Size = New System.Drawing.Size(32, 20)
        Me.txtDiasCredito.TabIndex = 135
        Me.txtDiasCredito.Texto = ""
        Me.txtDiasCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtDiasCredito.Valor = 0R
        Me.txtDiasCredito.Visible = False
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.Azul = False
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente.Bloqueado = False
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(73, 38)
        Me.txtCliente.MaxCaracteres = 16
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.PoderEscribir = True
        Me.txtCliente.Rojo = False
        Me.txtCliente.Size = New System.Drawing.Size(95, 20)
        Me.txtCliente.TabIndex = 125
        Me.txtCliente.Texto = ""
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtCliente.Valor = 0R
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreCliente.Azul = False
        Me.txtNombreCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreCliente.Bloqueado = False
        Me.txtNombreCliente.ButtonVisible = False
        Me.txtNombreCliente.Enabled = False
        Me.txtNombreCliente.Fecha = New Date(CType(0, Long))
        Me.txtNombreCliente.Hora = Nothing
        Me.txtNombreCliente.Location = New System.Drawing.Point(174, 38)
        Me.txtNombreCliente.MaxCaracteres = 16
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.PoderEscribir = True
        Me.txtNombreCliente.Rojo = False
        Me.txtNombreCliente.Size = New System.Drawing.Size(367, 20)
        Me.txtNombreCliente.TabIndex = 126
        Me.txtNombreCliente.Texto = ""
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtNombreCliente.Valor = 0R
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.Azul = False
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(73, 12)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 123
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0R
        '
        'chkIVA
        '
        Me.chkIVA.AutoSize = True
        Me.chkIVA.Checked = True
        Me.chkIVA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIVA.Enabled = False
        Me.chkIVA.ForeColor = System.Drawing.Color.Red
        Me.chkIVA.Location = New System.Drawing.Point(359, 454)
        Me.chkIVA.Name = "chkIVA"
        Me.chkIVA.Size = New System.Drawing.Size(239, 17)
        Me.chkIVA.TabIndex = 190
        Me.chkIVA.TabStop = False
        Me.chkIVA.Text = "Los precios se capturan con IVA Desglozado"
        Me.chkIVA.UseVisualStyleBackColor = True
        Me.chkIVA.Visible = False
        '
        'lblNombreVendedor
        '
        Me.lblNombreVendedor.AutoSize = True
        Me.lblNombreVendedor.Location = New System.Drawing.Point(870, 74)
        Me.lblNombreVendedor.Name = "lblNombreVendedor"
        Me.lblNombreVendedor.Size = New System.Drawing.Size(0, 13)
        Me.lblNombreVendedor.TabIndex = 191
        Me.lblNombreVendedor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tmrMostr
        '
        Me.tmrMostr.Interval = 50
        '
        'txtTC
        '
        Me.txtTC.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTC.Azul = False
        Me.txtTC.BackColor = System.Drawing.SystemColors.Control
        Me.txtTC.Bloqueado = False
        Me.txtTC.ButtonVisible = False
        Me.txtTC.Fecha = New Date(CType(0, Long))
        Me.txtTC.Hora = Nothing
        Me.txtTC.Location = New System.Drawing.Point(632, 7)
        Me.txtTC.MaxCaracteres = 16
        Me.txtTC.Name = "txtTC"
        Me.txtTC.Oracion = False
        Me.txtTC.Password = False
        Me.txtTC.PoderEscribir = True
        Me.txtTC.Rojo = False
        Me.txtTC.Size = New System.Drawing.Size(52, 20)
        Me.txtTC.TabIndex = 203
        Me.txtTC.Texto = Nothing
        Me.txtTC.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtTC.Valor = 0R
        Me.txtTC.Visible = False
        '
        'lblTC
        '
        Me.lblTC.AutoSize = True
        Me.lblTC.Location = New System.Drawing.Point(607, 10)
        Me.lblTC.Name = "lblTC"
        Me.lblTC.Size = New System.Drawing.Size(21, 13)
        Me.lblTC.TabIndex = 202
        Me.lblTC.Text = "TC"
        '
        'frmRemisiones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(980, 575)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtTC)
        Me.Controls.Add(Me.lblTC)
        Me.Controls.Add(Me.lblNombreVendedor)
        Me.Controls.Add(Me.chkIVA)
        Me.Controls.Add(Me.panelPrecios)
        Me.Controls.Add(Me.gridDescuento)
        Me.Controls.Add(Me.imgSync)
        Me.Controls.Add(Me.panelCredito)
        Me.Controls.Add(Me.btnHistory)
        Me.Controls.Add(Me.lblDesctoGeneral)
        Me.Controls.Add(Me.lblAfectoCxC)
        Me.Controls.Add(Me.txtDescuentoGeneral)
        Me.Controls.Add(Me.txtSaldo)
        Me.Controls.Add(Me.btnWS)
        Me.Controls.Add(Me.btnAnalisisCxC)
        Me.Controls.Add(Me.lblContado)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtSerie)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.cboDocumento)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblCancelado)
        Me.Controls.Add(Me.lblVendedor)
        Me.Controls.Add(Me.txtVendedor)
        Me.Controls.Add(Me.btnCliente)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtSubTotal)
        Me.Controls.Add(Me.txtDescuento)
        Me.Controls.Add(Me.txtIVA)
        Me.Controls.Add(Me.cboPrecio)
        Me.Controls.Add(Me.txtDoctoReferencia)
        Me.Controls.Add(Me.lblReferencia)
        Me.Controls.Add(Me.cboElaboracion)
        Me.Controls.Add(Me.lblElaboracion)
        Me.Controls.Add(Me.txtIEPS)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.txtFechaVencimiento)
        Me.Controls.Add(Me.lblFechaVencimiento)
        Me.Controls.Add(Me.lblDiasCredito)
        Me.Controls.Add(Me.txtDiasCredito)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.lblPrecio)
        Me.Controls.Add(Me.txtNombreCliente)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Grid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmRemisiones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Remisiones"
        Me.Panel1.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelCredito.ResumeLayout(False)
        Me.panelCredito.PerformLayout()
        CType(Me.imgSync, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridDescuento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelPrecios.ResumeLayout(False)
        CType(Me.gridPrecios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
