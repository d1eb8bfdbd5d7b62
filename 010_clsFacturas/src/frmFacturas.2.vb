Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnDia = New System.Windows.Forms.Button()
        Me.btnShow = New System.Windows.Forms.Button()
        Me.groupDia = New System.Windows.Forms.GroupBox()
        Me.radRemisiones = New System.Windows.Forms.RadioButton()
        Me.radNotas = New System.Windows.Forms.RadioButton()
        Me.chkNF = New System.Windows.Forms.CheckBox()
        Me.txtFechaFactFin = New ClassLibrary1.UserControl1()
        Me.chkPagadas = New System.Windows.Forms.CheckBox()
        Me.chkActivas = New System.Windows.Forms.CheckBox()
        Me.txtFechaFactIni = New ClassLibrary1.UserControl1()
        Me.btnCloseFactDia = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnFactDia = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnWS = New System.Windows.Forms.Button()
        Me.btnAnalisisCxC = New System.Windows.Forms.Button()
        Me.btnBonificacion = New System.Windows.Forms.Button()
        Me.btnHistory = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnFactNotas = New System.Windows.Forms.Button()
        Me.groupNota = New System.Windows.Forms.GroupBox()
        Me.txtID = New ClassLibrary1.UserControl1()
        Me.cboDocumento = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblCancelado = New System.Windows.Forms.Label()
        Me.lblContado = New System.Windows.Forms.Label()
        Me.lblVendedor = New System.Windows.Forms.Label()
        Me.lblCFDI = New System.Windows.Forms.Label()
        Me.btnCliente = New System.Windows.Forms.Button()
        Me.cboPrecio = New System.Windows.Forms.ComboBox()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.cboElaboracion = New System.Windows.Forms.ComboBox()
        Me.lblElaboracion = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnConsultaComplemento = New System.Windows.Forms.Button()
        Me.btnExtras = New System.Windows.Forms.Button()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.btnExportar = New System.Windows.Forms.Button()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnCFDI = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblFechaVenc = New System.Windows.Forms.Label()
        Me.tmrPosicionar = New System.Windows.Forms.Timer(Me.components)
        Me.lblDiasCredito = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.fraFolio = New System.Windows.Forms.GroupBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.UserControl13 = New ClassLibrary1.UserControl1()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtFechaFolio = New ClassLibrary1.UserControl1()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.lblDesctoGeneral = New System.Windows.Forms.Label()
        Me.lblAfectoCxC = New System.Windows.Forms.Label()
        Me.lblLim = New System.Windows.Forms.Label()
        Me.lblSaldoGrupo = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.panelCredito = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtlimCredito = New ClassLibrary1.UserControl1()
        Me.txtMontoMax = New ClassLibrary1.UserControl1()
        Me.txtSaldoTotal = New ClassLibrary1.UserControl1()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.imgSync = New System.Windows.Forms.PictureBox()
        Me.lblNombreVendedor = New System.Windows.Forms.Label()
        Me.gridDescuento = New System.Windows.Forms.DataGridView()
        Me.btnSort = New System.Windows.Forms.Button()
        Me.panelPrecios = New System.Windows.Forms.Panel()
        Me.gridPrecios = New System.Windows.Forms.DataGridView()
        Me.tmrPosicionarPrecios = New System.Windows.Forms.Timer(Me.components)
        Me.chkIVA = New System.Windows.Forms.CheckBox()
        Me.btnCompPago = New System.Windows.Forms.Button()
        Me.lblPRetISR = New System.Windows.Forms.Label()
        Me.lblPRetIVA = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtRetencionISR = New ClassLibrary1.UserControl1()
        Me.txtRetencionIVA = New ClassLibrary1.UserControl1()
        Me.txtPRetISR = New ClassLibrary1.UserControl1()
        Me.txtPRetIVA = New ClassLibrary1.UserControl1()
        Me.txtDescto3 = New ClassLibrary1.UserControl1()
        Me.txtDescto2 = New ClassLibrary1.UserControl1()
        Me.txtDescuentoGeneral = New ClassLibrary1.UserControl1()
        Me.txtSaldo = New ClassLibrary1.UserControl1()
        Me.txtVendedor = New ClassLibrary1.UserControl1()
        Me.txtDoctoReferencia = New ClassLibrary1.UserControl1()
        Me.txtSubTotal = New ClassLibrary1.UserControl1()
        Me.txtDescuento = New ClassLibrary1.UserControl1()
        Me.txtIVA = New ClassLibrary1.UserControl1()
        Me.txtIEPS = New ClassLibrary1.UserControl1()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.txtFechaVencimiento = New ClassLibrary1.UserControl1()
        Me.txtDiasCredito = New ClassLibrary1.UserControl1()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.txtNombreCliente = New ClassLibrary1.UserControl1()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.txtSerie = New ClassLibrary1.UserControl1()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.txtTC = New ClassLibrary1.UserControl1()
        Me.lblTC = New System.Windows.Forms.Label()
        Me.groupDia.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupNota.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraFolio.SuspendLayout()
        Me.panelCredito.SuspendLayout()
        CType(Me.imgSync, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridDescuento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelPrecios.SuspendLayout()
        CType(Me.gridPrecios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 89)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 135
        Me.Label16.Text = "Periodo"
        '
        'btnDia
        '
        Me.btnDia.Image = My.Resources.Resources._1367448356_list_accept
        Me.btnDia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDia.Location = New System.Drawing.Point(11, 155)
        Me.btnDia.Name = "btnDia"
        Me.btnDia.Size = New System.Drawing.Size(75, 23)
        Me.btnDia.TabIndex = 138
        Me.btnDia.Text = "Mostrar"
        Me.btnDia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDia.UseVisualStyleBackColor = True
        '
        'btnShow
        '
        Me.btnShow.Image = My.Resources.Resources._1367448356_list_accept
        Me.btnShow.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShow.Location = New System.Drawing.Point(19, 75)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(75, 23)
        Me.btnShow.TabIndex = 2
        Me.btnShow.Text = "Mostrar"
        Me.btnShow.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnShow.UseVisualStyleBackColor = True
        '
        'groupDia
        '
        Me.groupDia.Controls.Add(Me.radRemisiones)
        Me.groupDia.Controls.Add(Me.radNotas)
        Me.groupDia.Controls.Add(Me.chkNF)
        Me.groupDia.Controls.Add(Me.txtFechaFactFin)
        Me.groupDia.Controls.Add(Me.chkPagadas)
        Me.groupDia.Controls.Add(Me.chkActivas)
        Me.groupDia.Controls.Add(Me.Label16)
        Me.groupDia.Controls.Add(Me.txtFechaFactIni)
        Me.groupDia.Controls.Add(Me.btnCloseFactDia)
        Me.groupDia.Controls.Add(Me.btnDia)
        Me.groupDia.Location = New System.Drawing.Point(674, 99)
        Me.groupDia.Name = "groupDia"
        Me.groupDia.Size = New System.Drawing.Size(147, 202)
        Me.groupDia.TabIndex = 132
        Me.groupDia.TabStop = False
        Me.groupDia.Visible = False
        '
        'radRemisiones
        '
        Me.radRemisiones.AutoSize = True
        Me.radRemisiones.Location = New System.Drawing.Point(8, 36)
        Me.radRemisiones.Name = "radRemisiones"
        Me.radRemisiones.Size = New System.Drawing.Size(79, 17)
        Me.radRemisiones.TabIndex = 142
        Me.radRemisiones.Text = "Remisiones"
        Me.radRemisiones.UseVisualStyleBackColor = True
        '
        'radNotas
        '
        Me.radNotas.AutoSize = True
        Me.radNotas.Checked = True
        Me.radNotas.Location = New System.Drawing.Point(8, 13)
        Me.radNotas.Name = "radNotas"
        Me.radNotas.Size = New System.Drawing.Size(98, 17)
        Me.radNotas.TabIndex = 141
        Me.radNotas.TabStop = True
        Me.radNotas.Text = "Notas de venta"
        Me.radNotas.UseVisualStyleBackColor = True
        '
        'chkNF
        '
        Me.chkNF.AutoSize = True
        Me.chkNF.Location = New System.Drawing.Point(34, 179)
        Me.chkNF.Name = "chkNF"
        Me.chkNF.Size = New System.Drawing.Size(74, 17)
        Me.chkNF.TabIndex = 140
        Me.chkNF.Text = "Excluir NF"
        Me.chkNF.UseVisualStyleBackColor = True
        Me.chkNF.Visible = False
        '
        'txtFechaFactFin
        '
        Me.txtFechaFactFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFactFin.Azul = False
        Me.txtFechaFactFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFactFin.Bloqueado = False
        Me.txtFechaFactFin.ButtonVisible = True
        Me.txtFechaFactFin.Fecha = New Date(CType(0, Long))
        Me.txtFechaFactFin.Hora = Nothing
        Me.txtFechaFactFin.Location = New System.Drawing.Point(11, 129)
        Me.txtFechaFactFin.MaxCaracteres = 16
        Me.txtFechaFactFin.Name = "txtFechaFactFin"
        Me.txtFechaFactFin.Oracion = False
        Me.txtFechaFactFin.Password = False
        Me.txtFechaFactFin.PoderEscribir = True
        Me.txtFechaFactFin.Rojo = False
        Me.txtFechaFactFin.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaFactFin.TabIndex = 137
        Me.txtFechaFactFin.Texto = Nothing
        Me.txtFechaFactFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFactFin.Valor = 0.0R
        '
        'chkPagadas
        '
        Me.chkPagadas.AutoSize = True
        Me.chkPagadas.Enabled = False
        Me.chkPagadas.Location = New System.Drawing.Point(74, 66)
        Me.chkPagadas.Name = "chkPagadas"
        Me.chkPagadas.Size = New System.Drawing.Size(68, 17)
        Me.chkPagadas.TabIndex = 134
        Me.chkPagadas.Text = "Pagadas"
        Me.chkPagadas.UseVisualStyleBackColor = True
        '
        'chkActivas
        '
        Me.chkActivas.AutoSize = True
        Me.chkActivas.Enabled = False
        Me.chkActivas.Location = New System.Drawing.Point(10, 66)
        Me.chkActivas.Name = "chkActivas"
        Me.chkActivas.Size = New System.Drawing.Size(61, 17)
        Me.chkActivas.TabIndex = 133
        Me.chkActivas.Text = "Activas"
        Me.chkActivas.UseVisualStyleBackColor = True
        '
        'txtFechaFactIni
        '
        Me.txtFechaFactIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFactIni.Azul = False
        Me.txtFechaFactIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFactIni.Bloqueado = False
        Me.txtFechaFactIni.ButtonVisible = True
        Me.txtFechaFactIni.Fecha = New Date(CType(0, Long))
        Me.txtFechaFactIni.Hora = Nothing
        Me.txtFechaFactIni.Location = New System.Drawing.Point(10, 105)
        Me.txtFechaFactIni.MaxCaracteres = 16
        Me.txtFechaFactIni.Name = "txtFechaFactIni"
        Me.txtFechaFactIni.Oracion = False
        Me.txtFechaFactIni.Password = False
        Me.txtFechaFactIni.PoderEscribir = True
        Me.txtFechaFactIni.Rojo = False
        Me.txtFechaFactIni.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaFactIni.TabIndex = 136
        Me.txtFechaFactIni.Texto = Nothing
        Me.txtFechaFactIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFactIni.Valor = 0.0R
        '
        'btnCloseFactDia
        '
        Me.btnCloseFactDia.Image = My.Resources.Resources._1358294016_close
        Me.btnCloseFactDia.Location = New System.Drawing.Point(92, 155)
        Me.btnCloseFactDia.Name = "btnCloseFactDia"
        Me.btnCloseFactDia.Size = New System.Drawing.Size(29, 23)
        Me.btnCloseFactDia.TabIndex = 139
        Me.btnCloseFactDia.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(22, 28)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(18, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "ID"
        '
        'btnFactDia
        '
        Me.btnFactDia.Image = My.Resources.Resources._1371668650_stock_form_date_field
        Me.btnFactDia.Location = New System.Drawing.Point(581, 67)
        Me.btnFactDia.Name = "btnFactDia"
        Me.btnFactDia.Size = New System.Drawing.Size(29, 23)
        Me.btnFactDia.TabIndex = 28
        Me.btnFactDia.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'btnWS
        '
        Me.btnWS.Image = My.Resources.Resources._1367448356_list_accept
        Me.btnWS.Location = New System.Drawing.Point(552, 10)
        Me.btnWS.Name = "btnWS"
        Me.btnWS.Size = New System.Drawing.Size(29, 23)
        Me.btnWS.TabIndex = 25
        Me.btnWS.UseVisualStyleBackColor = True
        Me.btnWS.Visible = False
        '
        'btnAnalisisCxC
        '
        Me.btnAnalisisCxC.Image = My.Resources.Resources._1369507967_info_rhombus2
        Me.btnAnalisisCxC.Location = New System.Drawing.Point(446, 66)
        Me.btnAnalisisCxC.Name = "btnAnalisisCxC"
        Me.btnAnalisisCxC.Size = New System.Drawing.Size(29, 23)
        Me.btnAnalisisCxC.TabIndex = 24
        Me.btnAnalisisCxC.UseVisualStyleBackColor = True
        Me.btnAnalisisCxC.Visible = False
        '
        'btnBonificacion
        '
        Me.btnBonificacion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBonificacion.Location = New System.Drawing.Point(145, 458)
        Me.btnBonificacion.Name = "btnBonificacion"
        Me.btnBonificacion.Size = New System.Drawing.Size(68, 23)
        Me.btnBonificacion.TabIndex = 140
        Me.btnBonificacion.Text = "NC Directa"
        Me.btnBonificacion.UseVisualStyleBackColor = True
        Me.btnBonificacion.Visible = False
        '
        'btnHistory
        '
        Me.btnHistory.Image = My.Resources.Resources._1373953472_order_history
        Me.btnHistory.Location = New System.Drawing.Point(521, 10)
        Me.btnHistory.Name = "btnHistory"
        Me.btnHistory.Size = New System.Drawing.Size(29, 23)
        Me.btnHistory.TabIndex = 6
        Me.btnHistory.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Image = My.Resources.Resources._1358294016_close
        Me.btnClose.Location = New System.Drawing.Point(100, 75)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(29, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnFactNotas
        '
        Me.btnFactNotas.Image = My.Resources.Resources._1369468633_blue_document_hf_select_footer
        Me.btnFactNotas.Location = New System.Drawing.Point(548, 67)
        Me.btnFactNotas.Name = "btnFactNotas"
        Me.btnFactNotas.Size = New System.Drawing.Size(29, 23)
        Me.btnFactNotas.TabIndex = 27
        Me.btnFactNotas.UseVisualStyleBackColor = True
        '
        'groupNota
        '
        Me.groupNota.Controls.Add(Me.btnClose)
        Me.groupNota.Controls.Add(Me.btnShow)
        Me.groupNota.Controls.Add(Me.txtID)
        Me.groupNota.Controls.Add(Me.Label14)
        Me.groupNota.Location = New System.Drawing.Point(533, 99)
        Me.groupNota.Name = "groupNota"
        Me.groupNota.Size = New System.Drawing.Size(140, 106)
        Me.groupNota.TabIndex = 130
        Me.groupNota.TabStop = False
        Me.groupNota.Visible = False
        '
        'txtID
        '
        Me.txtID.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtID.Azul = False
        Me.txtID.BackColor = System.Drawing.Color.DarkGray
        Me.txtID.Bloqueado = False
        Me.txtID.ButtonVisible = False
        Me.txtID.Fecha = New Date(CType(0, Long))
        Me.txtID.Hora = Nothing
        Me.txtID.Location = New System.Drawing.Point(52, 26)
        Me.txtID.MaxCaracteres = 0
        Me.txtID.Name = "txtID"
        Me.txtID.Oracion = False
        Me.txtID.Password = False
        Me.txtID.PoderEscribir = True
        Me.txtID.Rojo = False
        Me.txtID.Size = New System.Drawing.Size(48, 20)
        Me.txtID.TabIndex = 1
        Me.txtID.Texto = ""
        Me.txtID.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtID.Valor = 0.0R
        '
        'cboDocumento
        '
        Me.cboDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocumento.FormattingEnabled = True
        Me.cboDocumento.Location = New System.Drawing.Point(219, 11)
        Me.cboDocumento.Name = "cboDocumento"
        Me.cboDocumento.Size = New System.Drawing.Size(162, 21)
        Me.cboDocumento.TabIndex = 3
        Me.cboDocumento.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(151, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Documento"
        '
        'lblCancelado
        '
        Me.lblCancelado.AutoSize = True
        Me.lblCancelado.BackColor = System.Drawing.Color.Red
        Me.lblCancelado.ForeColor = System.Drawing.Color.White
        Me.lblCancelado.Location = New System.Drawing.Point(815, 530)
        Me.lblCancelado.Name = "lblCancelado"
        Me.lblCancelado.Size = New System.Drawing.Size(145, 13)
        Me.lblCancelado.TabIndex = 126
        Me.lblCancelado.Text = "DOCUMENTO CANCELADO"
        Me.lblCancelado.Visible = False
        '
        'lblContado
        '
        Me.lblContado.AutoSize = True
        Me.lblContado.BackColor = System.Drawing.Color.Blue
        Me.lblContado.ForeColor = System.Drawing.Color.White
        Me.lblContado.Location = New System.Drawing.Point(343, 72)
        Me.lblContado.Name = "lblContado"
        Me.lblContado.Size = New System.Drawing.Size(97, 13)
        Me.lblContado.TabIndex = 23
        Me.lblContado.Text = "Cliente de Contado"
        Me.lblContado.Visible = False
        '
        'lblVendedor
        '
        Me.lblVendedor.AutoSize = True
        Me.lblVendedor.Location = New System.Drawing.Point(618, 71)
        Me.lblVendedor.Name = "lblVendedor"
        Me.lblVendedor.Size = New System.Drawing.Size(53, 13)
        Me.lblVendedor.TabIndex = 29
        Me.lblVendedor.Text = "Vendedor"
        Me.lblVendedor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCFDI
        '
        Me.lblCFDI.AutoSize = True
        Me.lblCFDI.BackColor = System.Drawing.Color.Red
        Me.lblCFDI.ForeColor = System.Drawing.Color.White
        Me.lblCFDI.Location = New System.Drawing.Point(815, 493)
        Me.lblCFDI.Name = "lblCFDI"
        Me.lblCFDI.Size = New System.Drawing.Size(79, 13)
        Me.lblCFDI.TabIndex = 122
        Me.lblCFDI.Text = "CFDI EMITIDO"
        Me.lblCFDI.Visible = False
        '
        'btnCliente
        '
        Me.btnCliente.Enabled = False
        Me.btnCliente.Image = My.Resources.Resources._1368223923_User_Card
        Me.btnCliente.Location = New System.Drawing.Point(521, 38)
        Me.btnCliente.Name = "btnCliente"
        Me.btnCliente.Size = New System.Drawing.Size(29, 23)
        Me.btnCliente.TabIndex = 10
        Me.btnCliente.TabStop = False
        Me.btnCliente.UseVisualStyleBackColor = True
        '
        'cboPrecio
        '
        Me.cboPrecio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrecio.FormattingEnabled = True
        Me.cboPrecio.Location = New System.Drawing.Point(430, 11)
        Me.cboPrecio.Name = "cboPrecio"
        Me.cboPrecio.Size = New System.Drawing.Size(85, 21)
        Me.cboPrecio.TabIndex = 5
        Me.cboPrecio.TabStop = False
        '
        'lblReferencia
        '
        Me.lblReferencia.AutoSize = True
        Me.lblReferencia.Location = New System.Drawing.Point(163, 71)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(59, 13)
        Me.lblReferencia.TabIndex = 21
        Me.lblReferencia.Text = "Referencia"
        Me.lblReferencia.Visible = False
        '
        'cboElaboracion
        '
        Me.cboElaboracion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboElaboracion.FormattingEnabled = True
        Me.cboElaboracion.Items.AddRange(New Object() {"DIRECTA", "ENLAZADA"})
        Me.cboElaboracion.Location = New System.Drawing.Point(71, 68)
        Me.cboElaboracion.Name = "cboElaboracion"
        Me.cboElaboracion.Size = New System.Drawing.Size(81, 21)
        Me.cboElaboracion.TabIndex = 20
        '
        'lblElaboracion
        '
        Me.lblElaboracion.AutoSize = True
        Me.lblElaboracion.Location = New System.Drawing.Point(5, 72)
        Me.lblElaboracion.Name = "lblElaboracion"
        Me.lblElaboracion.Size = New System.Drawing.Size(63, 13)
        Me.lblElaboracion.TabIndex = 19
        Me.lblElaboracion.Text = "Elaboracion"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnConsultaComplemento)
        Me.Panel1.Controls.Add(Me.btnExtras)
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnExportar)
        Me.Panel1.Controls.Add(Me.btnImportar)
        Me.Panel1.Controls.Add(Me.btnCancelar)
        Me.Panel1.Controls.Add(Me.btnNuevo)
        Me.Panel1.Controls.Add(Me.btnCFDI)
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 550)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(976, 24)
        Me.Panel1.TabIndex = 120
        '
        'btnConsultaComplemento
        '
        Me.btnConsultaComplemento.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnConsultaComplemento.Image = My.Resources.Resources.file_xml
        Me.btnConsultaComplemento.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConsultaComplemento.Location = New System.Drawing.Point(297, 0)
        Me.btnConsultaComplemento.Name = "btnConsultaComplemento"
        Me.btnConsultaComplemento.Size = New System.Drawing.Size(97, 24)
        Me.btnConsultaComplemento.TabIndex = 79
        Me.btnConsultaComplemento.Text = "Consulta Comp"
        Me.btnConsultaComplemento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnConsultaComplemento.UseVisualStyleBackColor = True
        Me.btnConsultaComplemento.Visible = False
        '
        'btnExtras
        '
        Me.btnExtras.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnExtras.Enabled = False
        Me.btnExtras.Image = My.Resources.Resources.plus_orange
        Me.btnExtras.Location = New System.Drawing.Point(125, 0)
        Me.btnExtras.Name = "btnExtras"
        Me.btnExtras.Size = New System.Drawing.Size(42, 24)
        Me.btnExtras.TabIndex = 78
        Me.btnExtras.UseVisualStyleBackColor = True
        Me.btnExtras.Visible = False
        '
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(64, 0)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(61, 24)
        Me.btnAyuda.TabIndex = 77
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'btnExportar
        '
        Me.btnExportar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnExportar.Enabled = False
        Me.btnExportar.Image = My.Resources.Resources.export
        Me.btnExportar.Location = New System.Drawing.Point(32, 0)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(32, 24)
        Me.btnExportar.TabIndex = 76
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
        Me.btnImportar.TabIndex = 75
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancelar.Image = My.Resources.Resources._1366517953_cancel
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(394, 0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(97, 24)
        Me.btnCancelar.TabIndex = 58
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
        Me.btnNuevo.Location = New System.Drawing.Point(491, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
        Me.btnNuevo.TabIndex = 57
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnCFDI
        '
        Me.btnCFDI.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCFDI.Enabled = False
        Me.btnCFDI.Image = My.Resources.Resources.file_xml
        Me.btnCFDI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCFDI.Location = New System.Drawing.Point(588, 0)
        Me.btnCFDI.Name = "btnCFDI"
        Me.btnCFDI.Size = New System.Drawing.Size(97, 24)
        Me.btnCFDI.TabIndex = 56
        Me.btnCFDI.Text = "Emitir CFDI"
        Me.btnCFDI.UseVisualStyleBackColor = True
        Me.btnCFDI.Visible = False
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(685, 0)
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
        Me.btnAceptar.Location = New System.Drawing.Point(782, 0)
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
        Me.btnCerrar.Location = New System.Drawing.Point(879, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblFechaVenc
        '
        Me.lblFechaVenc.AutoSize = True
        Me.lblFechaVenc.Location = New System.Drawing.Point(811, 41)
        Me.lblFechaVenc.Name = "lblFechaVenc"
        Me.lblFechaVenc.Size = New System.Drawing.Size(65, 13)
        Me.lblFechaVenc.TabIndex = 17
        Me.lblFechaVenc.Text = "Fecha Venc"
        Me.lblFechaVenc.Visible = False
        '
        'tmrPosicionar
        '
        Me.tmrPosicionar.Interval = 10
        '
        'lblDiasCredito
        '
        Me.lblDiasCredito.AutoSize = True
        Me.lblDiasCredito.Location = New System.Drawing.Point(709, 41)
        Me.lblDiasCredito.Name = "lblDiasCredito"
        Me.lblDiasCredito.Size = New System.Drawing.Size(64, 13)
        Me.lblDiasCredito.TabIndex = 15
        Me.lblDiasCredito.Text = "Dias Crédito"
        Me.lblDiasCredito.Visible = False
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(12, 477)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(584, 22)
        Me.txtObservaciones.TabIndex = 112
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Cliente"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Location = New System.Drawing.Point(387, 14)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(37, 13)
        Me.lblPrecio.TabIndex = 4
        Me.lblPrecio.Text = "Precio"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(815, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 88
        Me.Label13.Text = "Serie"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(97, 509)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 101
        Me.Label9.Text = "Descuento"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(17, 509)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 103
        Me.Label8.Text = "Subtotal"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(702, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Usuario"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(888, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 13)
        Me.Label7.TabIndex = 90
        Me.Label7.Text = "Folio"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(9, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Fecha"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 461)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 100
        Me.Label5.Text = "Observaciones"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(523, 509)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 102
        Me.Label3.Text = "Total"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(178, 509)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 13)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "IVA"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(260, 509)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 97
        Me.Label2.Text = "IEPS"
        '
        'Grid
        '
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Location = New System.Drawing.Point(14, 99)
        Me.Grid.Name = "Grid"
        Me.Grid.Size = New System.Drawing.Size(955, 329)
        Me.Grid.TabIndex = 31
        '
        'btnExcel
        '
        Me.btnExcel.Image = My.Resources.Resources.database_import
        Me.btnExcel.Location = New System.Drawing.Point(937, 457)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(32, 24)
        Me.btnExcel.TabIndex = 144
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'fraFolio
        '
        Me.fraFolio.Controls.Add(Me.ComboBox1)
        Me.fraFolio.Controls.Add(Me.UserControl13)
        Me.fraFolio.Controls.Add(Me.Label18)
        Me.fraFolio.Controls.Add(Me.Label17)
        Me.fraFolio.Controls.Add(Me.Label15)
        Me.fraFolio.Controls.Add(Me.txtFechaFolio)
        Me.fraFolio.Controls.Add(Me.Button2)
        Me.fraFolio.Controls.Add(Me.Button3)
        Me.fraFolio.Location = New System.Drawing.Point(483, 226)
        Me.fraFolio.Name = "fraFolio"
        Me.fraFolio.Size = New System.Drawing.Size(140, 144)
        Me.fraFolio.TabIndex = 131
        Me.fraFolio.TabStop = False
        Me.fraFolio.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"DIRECTA", "ENLAZADA"})
        Me.ComboBox1.Location = New System.Drawing.Point(66, 59)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(48, 21)
        Me.ComboBox1.TabIndex = 110
        '
        'UserControl13
        '
        Me.UserControl13.AccessibleDescription = "Caja de Texto Personalizada"
        Me.UserControl13.Azul = False
        Me.UserControl13.BackColor = System.Drawing.Color.DarkGray
        Me.UserControl13.Bloqueado = False
        Me.UserControl13.ButtonVisible = False
        Me.UserControl13.Fecha = New Date(CType(0, Long))
        Me.UserControl13.Hora = Nothing
        Me.UserControl13.Location = New System.Drawing.Point(66, 85)
        Me.UserControl13.MaxCaracteres = 0
        Me.UserControl13.Name = "UserControl13"
        Me.UserControl13.Oracion = False
        Me.UserControl13.Password = False
        Me.UserControl13.PoderEscribir = True
        Me.UserControl13.Rojo = False
        Me.UserControl13.Size = New System.Drawing.Size(48, 20)
        Me.UserControl13.TabIndex = 11
        Me.UserControl13.Texto = ""
        Me.UserControl13.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.UserControl13.Valor = 0.0R
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(26, 88)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(29, 13)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "Folio"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 62)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(54, 13)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "Tipo Nota"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(16, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(37, 13)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Fecha"
        '
        'txtFechaFolio
        '
        Me.txtFechaFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFolio.Azul = False
        Me.txtFechaFolio.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFolio.Bloqueado = False
        Me.txtFechaFolio.ButtonVisible = True
        Me.txtFechaFolio.Fecha = New Date(CType(0, Long))
        Me.txtFechaFolio.Hora = Nothing
        Me.txtFechaFolio.Location = New System.Drawing.Point(19, 28)
        Me.txtFechaFolio.MaxCaracteres = 16
        Me.txtFechaFolio.Name = "txtFechaFolio"
        Me.txtFechaFolio.Oracion = False
        Me.txtFechaFolio.Password = False
        Me.txtFechaFolio.PoderEscribir = True
        Me.txtFechaFolio.Rojo = False
        Me.txtFechaFolio.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaFolio.TabIndex = 7
        Me.txtFechaFolio.Texto = Nothing
        Me.txtFechaFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFolio.Valor = 0.0R
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources._1358294016_close
        Me.Button2.Location = New System.Drawing.Point(96, 112)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(29, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources._1367448356_list_accept
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(15, 112)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Mostrar"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'lblDesctoGeneral
        '
        Me.lblDesctoGeneral.AutoSize = True
        Me.lblDesctoGeneral.Location = New System.Drawing.Point(555, 41)
        Me.lblDesctoGeneral.Name = "lblDesctoGeneral"
        Me.lblDesctoGeneral.Size = New System.Drawing.Size(41, 13)
        Me.lblDesctoGeneral.TabIndex = 11
        Me.lblDesctoGeneral.Text = "Descto"
        '
        'lblAfectoCxC
        '
        Me.lblAfectoCxC.AutoSize = True
        Me.lblAfectoCxC.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblAfectoCxC.ForeColor = System.Drawing.Color.White
        Me.lblAfectoCxC.Location = New System.Drawing.Point(815, 512)
        Me.lblAfectoCxC.Name = "lblAfectoCxC"
        Me.lblAfectoCxC.Size = New System.Drawing.Size(73, 13)
        Me.lblAfectoCxC.TabIndex = 177
        Me.lblAfectoCxC.Text = "AFECTO CXC"
        Me.lblAfectoCxC.Visible = False
        '
        'lblLim
        '
        Me.lblLim.AutoSize = True
        Me.lblLim.Location = New System.Drawing.Point(2, 25)
        Me.lblLim.Name = "lblLim"
        Me.lblLim.Size = New System.Drawing.Size(84, 13)
        Me.lblLim.TabIndex = 178
        Me.lblLim.Text = "Limite de crédito"
        '
        'lblSaldoGrupo
        '
        Me.lblSaldoGrupo.AutoSize = True
        Me.lblSaldoGrupo.Location = New System.Drawing.Point(52, 48)
        Me.lblSaldoGrupo.Name = "lblSaldoGrupo"
        Me.lblSaldoGrupo.Size = New System.Drawing.Size(34, 13)
        Me.lblSaldoGrupo.TabIndex = 178
        Me.lblSaldoGrupo.Text = "Saldo"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(26, 72)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(60, 13)
        Me.Label22.TabIndex = 179
        Me.Label22.Text = "Monto Máx"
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
        Me.panelCredito.Location = New System.Drawing.Point(614, 452)
        Me.panelCredito.Name = "panelCredito"
        Me.panelCredito.Size = New System.Drawing.Size(191, 94)
        Me.panelCredito.TabIndex = 181
        Me.panelCredito.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(51, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(92, 13)
        Me.Label12.TabIndex = 182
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
        Me.txtlimCredito.Location = New System.Drawing.Point(91, 22)
        Me.txtlimCredito.MaxCaracteres = 0
        Me.txtlimCredito.Name = "txtlimCredito"
        Me.txtlimCredito.Oracion = False
        Me.txtlimCredito.Password = False
        Me.txtlimCredito.PoderEscribir = True
        Me.txtlimCredito.Rojo = False
        Me.txtlimCredito.Size = New System.Drawing.Size(83, 20)
        Me.txtlimCredito.TabIndex = 180
        Me.txtlimCredito.Texto = Nothing
        Me.txtlimCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtlimCredito.Valor = 0.0R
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
        Me.txtMontoMax.Location = New System.Drawing.Point(91, 68)
        Me.txtMontoMax.MaxCaracteres = 0
        Me.txtMontoMax.Name = "txtMontoMax"
        Me.txtMontoMax.Oracion = False
        Me.txtMontoMax.Password = False
        Me.txtMontoMax.PoderEscribir = True
        Me.txtMontoMax.Rojo = False
        Me.txtMontoMax.Size = New System.Drawing.Size(83, 20)
        Me.txtMontoMax.TabIndex = 180
        Me.txtMontoMax.Texto = Nothing
        Me.txtMontoMax.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtMontoMax.Valor = 0.0R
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
        Me.txtSaldoTotal.Location = New System.Drawing.Point(91, 45)
        Me.txtSaldoTotal.MaxCaracteres = 0
        Me.txtSaldoTotal.Name = "txtSaldoTotal"
        Me.txtSaldoTotal.Oracion = False
        Me.txtSaldoTotal.Password = False
        Me.txtSaldoTotal.PoderEscribir = True
        Me.txtSaldoTotal.Rojo = False
        Me.txtSaldoTotal.Size = New System.Drawing.Size(83, 20)
        Me.txtSaldoTotal.TabIndex = 180
        Me.txtSaldoTotal.Texto = Nothing
        Me.txtSaldoTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtSaldoTotal.Valor = 0.0R
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(248, 460)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(30, 24)
        Me.Button1.TabIndex = 182
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'imgSync
        '
        Me.imgSync.Image = My.Resources.Resources._1380257557_519840_52_Cloud_Sync
        Me.imgSync.Location = New System.Drawing.Point(928, 495)
        Me.imgSync.Name = "imgSync"
        Me.imgSync.Size = New System.Drawing.Size(32, 32)
        Me.imgSync.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgSync.TabIndex = 183
        Me.imgSync.TabStop = False
        '
        'lblNombreVendedor
        '
        Me.lblNombreVendedor.AutoSize = True
        Me.lblNombreVendedor.Location = New System.Drawing.Point(872, 72)
        Me.lblNombreVendedor.Name = "lblNombreVendedor"
        Me.lblNombreVendedor.Size = New System.Drawing.Size(0, 13)
        Me.lblNombreVendedor.TabIndex = 184
        Me.lblNombreVendedor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'gridDescuento
        '
        Me.gridDescuento.AllowUserToAddRows = False
        Me.gridDescuento.AllowUserToDeleteRows = False
        Me.gridDescuento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDescuento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridDescuento.Location = New System.Drawing.Point(14, 434)
        Me.gridDescuento.Name = "gridDescuento"
        Me.gridDescuento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridDescuento.Size = New System.Drawing.Size(955, 20)
        Me.gridDescuento.TabIndex = 185
        Me.gridDescuento.Visible = False
        '
        'btnSort
        '
        Me.btnSort.Enabled = False
        Me.btnSort.Image = My.Resources.Resources.gnome_view_sort_ascending
        Me.btnSort.Location = New System.Drawing.Point(284, 461)
        Me.btnSort.Name = "btnSort"
        Me.btnSort.Size = New System.Drawing.Size(31, 23)
        Me.btnSort.TabIndex = 186
        Me.btnSort.UseVisualStyleBackColor = True
        Me.btnSort.Visible = False
        '
        'panelPrecios
        '
        Me.panelPrecios.Controls.Add(Me.gridPrecios)
        Me.panelPrecios.Location = New System.Drawing.Point(820, 121)
        Me.panelPrecios.Name = "panelPrecios"
        Me.panelPrecios.Size = New System.Drawing.Size(177, 153)
        Me.panelPrecios.TabIndex = 188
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
        'chkIVA
        '
        Me.chkIVA.AutoSize = True
        Me.chkIVA.Checked = True
        Me.chkIVA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIVA.Enabled = False
        Me.chkIVA.ForeColor = System.Drawing.Color.Red
        Me.chkIVA.Location = New System.Drawing.Point(354, 457)
        Me.chkIVA.Name = "chkIVA"
        Me.chkIVA.Size = New System.Drawing.Size(239, 17)
        Me.chkIVA.TabIndex = 190
        Me.chkIVA.TabStop = False
        Me.chkIVA.Text = "Los precios se capturan con IVA Desglozado"
        Me.chkIVA.UseVisualStyleBackColor = True
        '
        'btnCompPago
        '
        Me.btnCompPago.Image = My.Resources.Resources.file_xml
        Me.btnCompPago.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCompPago.Location = New System.Drawing.Point(814, 460)
        Me.btnCompPago.Name = "btnCompPago"
        Me.btnCompPago.Size = New System.Drawing.Size(86, 23)
        Me.btnCompPago.TabIndex = 191
        Me.btnCompPago.Text = "Comp pago"
        Me.btnCompPago.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCompPago.UseVisualStyleBackColor = True
        Me.btnCompPago.Visible = False
        '
        'lblPRetISR
        '
        Me.lblPRetISR.AutoSize = True
        Me.lblPRetISR.Location = New System.Drawing.Point(866, 72)
        Me.lblPRetISR.Name = "lblPRetISR"
        Me.lblPRetISR.Size = New System.Drawing.Size(56, 13)
        Me.lblPRetISR.TabIndex = 194
        Me.lblPRetISR.Text = "% Ret ISR"
        '
        'lblPRetIVA
        '
        Me.lblPRetIVA.AutoSize = True
        Me.lblPRetIVA.Location = New System.Drawing.Point(756, 72)
        Me.lblPRetIVA.Name = "lblPRetIVA"
        Me.lblPRetIVA.Size = New System.Drawing.Size(52, 13)
        Me.lblPRetIVA.TabIndex = 192
        Me.lblPRetIVA.Text = "%Ret IVA"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(415, 509)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(77, 13)
        Me.Label21.TabIndex = 198
        Me.Label21.Text = "Retención ISR"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(336, 509)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(76, 13)
        Me.Label23.TabIndex = 196
        Me.Label23.Text = "Retención IVA"
        '
        'txtRetencionISR
        '
        Me.txtRetencionISR.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRetencionISR.Azul = False
        Me.txtRetencionISR.BackColor = System.Drawing.SystemColors.Control
        Me.txtRetencionISR.Bloqueado = False
        Me.txtRetencionISR.ButtonVisible = False
        Me.txtRetencionISR.Enabled = False
        Me.txtRetencionISR.Fecha = New Date(CType(0, Long))
        Me.txtRetencionISR.Hora = Nothing
        Me.txtRetencionISR.Location = New System.Drawing.Point(417, 525)
        Me.txtRetencionISR.MaxCaracteres = 16
        Me.txtRetencionISR.Name = "txtRetencionISR"
        Me.txtRetencionISR.Oracion = False
        Me.txtRetencionISR.Password = False
        Me.txtRetencionISR.PoderEscribir = True
        Me.txtRetencionISR.Rojo = False
        Me.txtRetencionISR.Size = New System.Drawing.Size(74, 20)
        Me.txtRetencionISR.TabIndex = 199
        Me.txtRetencionISR.Texto = Nothing
        Me.txtRetencionISR.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtRetencionISR.Valor = 0.0R
        '
        'txtRetencionIVA
        '
        Me.txtRetencionIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRetencionIVA.Azul = False
        Me.txtRetencionIVA.BackColor = System.Drawing.SystemColors.Control
        Me.txtRetencionIVA.Bloqueado = False
        Me.txtRetencionIVA.ButtonVisible = False
        Me.txtRetencionIVA.Enabled = False
        Me.txtRetencionIVA.Fecha = New Date(CType(0, Long))
        Me.txtRetencionIVA.Hora = Nothing
        Me.txtRetencionIVA.Location = New System.Drawing.Point(337, 525)
        Me.txtRetencionIVA.MaxCaracteres = 16
        Me.txtRetencionIVA.Name = "txtRetencionIVA"
        Me.txtRetencionIVA.Oracion = False
        Me.txtRetencionIVA.Password = False
        Me.txtRetencionIVA.PoderEscribir = True
        Me.txtRetencionIVA.Rojo = False
        Me.txtRetencionIVA.Size = New System.Drawing.Size(74, 20)
        Me.txtRetencionIVA.TabIndex = 197
        Me.txtRetencionIVA.Texto = Nothing
        Me.txtRetencionIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtRetencionIVA.Valor = 0.0R
        '
        'txtPRetISR
        '
        Me.txtPRetISR.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPRetISR.Azul = False
        Me.txtPRetISR.BackColor = System.Drawing.Color.DarkGray
        Me.txtPRetISR.Bloqueado = False
        Me.txtPRetISR.ButtonVisible = False
        Me.txtPRetISR.Fecha = New Date(CType(0, Long))
        Me.txtPRetISR.Hora = Nothing
        Me.txtPRetISR.Location = New System.Drawing.Point(925, 69)
        Me.txtPRetISR.MaxCaracteres = 0
        Me.txtPRetISR.Name = "txtPRetISR"
        Me.txtPRetISR.Oracion = False
        Me.txtPRetISR.Password = False
        Me.txtPRetISR.PoderEscribir = True
        Me.txtPRetISR.Rojo = False
        Me.txtPRetISR.Size = New System.Drawing.Size(44, 20)
        Me.txtPRetISR.TabIndex = 195
        Me.txtPRetISR.Texto = Nothing
        Me.txtPRetISR.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtPRetISR.Valor = 0.0R
        '
        'txtPRetIVA
        '
        Me.txtPRetIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPRetIVA.Azul = False
        Me.txtPRetIVA.BackColor = System.Drawing.Color.DarkGray
        Me.txtPRetIVA.Bloqueado = False
        Me.txtPRetIVA.ButtonVisible = False
        Me.txtPRetIVA.Fecha = New Date(CType(0, Long))
        Me.txtPRetIVA.Hora = Nothing
        Me.txtPRetIVA.Location = New System.Drawing.Point(807, 69)
        Me.txtPRetIVA.MaxCaracteres = 0
        Me.txtPRetIVA.Name = "txtPRetIVA"
        Me.txtPRetIVA.Oracion = False
        Me.txtPRetIVA.Password = False
        Me.txtPRetIVA.PoderEscribir = True
        Me.txtPRetIVA.Rojo = False
        Me.txtPRetIVA.Size = New System.Drawing.Size(47, 20)
        Me.txtPRetIVA.TabIndex = 193
        Me.txtPRetIVA.Texto = Nothing
        Me.txtPRetIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtPRetIVA.Valor = 0.0R
        '
        'txtDescto3
        '
        Me.txtDescto3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescto3.Azul = False
        Me.txtDescto3.BackColor = System.Drawing.Color.DarkGray
        Me.txtDescto3.Bloqueado = False
        Me.txtDescto3.ButtonVisible = False
        Me.txtDescto3.Fecha = New Date(CType(0, Long))
        Me.txtDescto3.Hora = Nothing
        Me.txtDescto3.Location = New System.Drawing.Point(671, 38)
        Me.txtDescto3.MaxCaracteres = 0
        Me.txtDescto3.Name = "txtDescto3"
        Me.txtDescto3.Oracion = False
        Me.txtDescto3.Password = False
        Me.txtDescto3.PoderEscribir = True
        Me.txtDescto3.Rojo = False
        Me.txtDescto3.Size = New System.Drawing.Size(32, 20)
        Me.txtDescto3.TabIndex = 14
        Me.txtDescto3.Texto = Nothing
        Me.txtDescto3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtDescto3.Valor = 0.0R
        Me.txtDescto3.Visible = False
        '
        'txtDescto2
        '
        Me.txtDescto2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescto2.Azul = False
        Me.txtDescto2.BackColor = System.Drawing.Color.DarkGray
        Me.txtDescto2.Bloqueado = False
        Me.txtDescto2.ButtonVisible = False
        Me.txtDescto2.Fecha = New Date(CType(0, Long))
        Me.txtDescto2.Hora = Nothing
        Me.txtDescto2.Location = New System.Drawing.Point(633, 38)
        Me.txtDescto2.MaxCaracteres = 0
        Me.txtDescto2.Name = "txtDescto2"
        Me.txtDescto2.Oracion = False
        Me.txtDescto2.Password = False
        Me.txtDescto2.PoderEscribir = True
        Me.txtDescto2.Rojo = False
        Me.txtDescto2.Size = New System.Drawing.Size(32, 20)
        Me.txtDescto2.TabIndex = 13
        Me.txtDescto2.Texto = Nothing
        Me.txtDescto2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtDescto2.Valor = 0.0R
        Me.txtDescto2.Visible = False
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
        Me.txtDescuentoGeneral.Location = New System.Drawing.Point(598, 38)
        Me.txtDescuentoGeneral.MaxCaracteres = 0
        Me.txtDescuentoGeneral.Name = "txtDescuentoGeneral"
        Me.txtDescuentoGeneral.Oracion = False
        Me.txtDescuentoGeneral.Password = False
        Me.txtDescuentoGeneral.PoderEscribir = True
        Me.txtDescuentoGeneral.Rojo = False
        Me.txtDescuentoGeneral.Size = New System.Drawing.Size(32, 20)
        Me.txtDescuentoGeneral.TabIndex = 12
        Me.txtDescuentoGeneral.Texto = Nothing
        Me.txtDescuentoGeneral.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtDescuentoGeneral.Valor = 0.0R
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
        Me.txtSaldo.Location = New System.Drawing.Point(482, 68)
        Me.txtSaldo.MaxCaracteres = 0
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Oracion = False
        Me.txtSaldo.Password = False
        Me.txtSaldo.PoderEscribir = True
        Me.txtSaldo.Rojo = False
        Me.txtSaldo.Size = New System.Drawing.Size(61, 20)
        Me.txtSaldo.TabIndex = 26
        Me.txtSaldo.Texto = Nothing
        Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtSaldo.Valor = 0.0R
        Me.txtSaldo.Visible = False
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
        Me.txtVendedor.Location = New System.Drawing.Point(672, 68)
        Me.txtVendedor.MaxCaracteres = 10
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Oracion = False
        Me.txtVendedor.Password = False
        Me.txtVendedor.PoderEscribir = True
        Me.txtVendedor.Rojo = False
        Me.txtVendedor.Size = New System.Drawing.Size(77, 20)
        Me.txtVendedor.TabIndex = 30
        Me.txtVendedor.Texto = ""
        Me.txtVendedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtVendedor.Valor = 0.0R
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
        Me.txtDoctoReferencia.Location = New System.Drawing.Point(225, 68)
        Me.txtDoctoReferencia.MaxCaracteres = 16
        Me.txtDoctoReferencia.Name = "txtDoctoReferencia"
        Me.txtDoctoReferencia.Oracion = False
        Me.txtDoctoReferencia.Password = False
        Me.txtDoctoReferencia.PoderEscribir = True
        Me.txtDoctoReferencia.Rojo = False
        Me.txtDoctoReferencia.Size = New System.Drawing.Size(112, 20)
        Me.txtDoctoReferencia.TabIndex = 22
        Me.txtDoctoReferencia.Texto = ""
        Me.txtDoctoReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtDoctoReferencia.Valor = 0.0R
        Me.txtDoctoReferencia.Visible = False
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
        Me.txtSubTotal.Location = New System.Drawing.Point(14, 525)
        Me.txtSubTotal.MaxCaracteres = 16
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.Oracion = False
        Me.txtSubTotal.Password = False
        Me.txtSubTotal.PoderEscribir = True
        Me.txtSubTotal.Rojo = False
        Me.txtSubTotal.Size = New System.Drawing.Size(74, 20)
        Me.txtSubTotal.TabIndex = 117
        Me.txtSubTotal.Texto = Nothing
        Me.txtSubTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtSubTotal.Valor = 0.0R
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
        Me.txtDescuento.Location = New System.Drawing.Point(94, 525)
        Me.txtDescuento.MaxCaracteres = 16
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Oracion = False
        Me.txtDescuento.Password = False
        Me.txtDescuento.PoderEscribir = True
        Me.txtDescuento.Rojo = False
        Me.txtDescuento.Size = New System.Drawing.Size(74, 20)
        Me.txtDescuento.TabIndex = 116
        Me.txtDescuento.Texto = Nothing
        Me.txtDescuento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtDescuento.Valor = 0.0R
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
        Me.txtIVA.Location = New System.Drawing.Point(175, 525)
        Me.txtIVA.MaxCaracteres = 16
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.PoderEscribir = True
        Me.txtIVA.Rojo = False
        Me.txtIVA.Size = New System.Drawing.Size(74, 20)
        Me.txtIVA.TabIndex = 119
        Me.txtIVA.Texto = Nothing
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtIVA.Valor = 0.0R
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
        Me.txtIEPS.Location = New System.Drawing.Point(257, 525)
        Me.txtIEPS.MaxCaracteres = 16
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.PoderEscribir = True
        Me.txtIEPS.Rojo = False
        Me.txtIEPS.Size = New System.Drawing.Size(74, 20)
        Me.txtIEPS.TabIndex = 118
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtIEPS.Valor = 0.0R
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
        Me.txtTotal.Location = New System.Drawing.Point(519, 525)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = True
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(74, 20)
        Me.txtTotal.TabIndex = 115
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtTotal.Valor = 0.0R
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
        Me.txtFechaVencimiento.Location = New System.Drawing.Point(878, 38)
        Me.txtFechaVencimiento.MaxCaracteres = 16
        Me.txtFechaVencimiento.Name = "txtFechaVencimiento"
        Me.txtFechaVencimiento.Oracion = False
        Me.txtFechaVencimiento.Password = False
        Me.txtFechaVencimiento.PoderEscribir = True
        Me.txtFechaVencimiento.Rojo = False
        Me.txtFechaVencimiento.Size = New System.Drawing.Size(90, 20)
        Me.txtFechaVencimiento.TabIndex = 18
        Me.txtFechaVencimiento.Texto = Nothing
        Me.txtFechaVencimiento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaVencimiento.Valor = 0.0R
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
        Me.txtDiasCredito.Location = New System.Drawing.Point(776, 38)
        Me.txtDiasCredito.MaxCaracteres = 16
        Me.txtDiasCredito.Name = "txtDiasCredito"
        Me.txtDiasCredito.Oracion = False
        Me.txtDiasCredito.Password = False
        Me.txtDiasCredito.PoderEscribir = True
        Me.txtDiasCredito.Rojo = False
        Me.txtDiasCredito.Size = New System.Drawing.Size(32, 20)
        Me.txtDiasCredito.TabIndex = 16
        Me.txtDiasCredito.Texto = ""
        Me.txtDiasCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtDiasCredito.Valor = 0.0R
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
        Me.txtCliente.Location = New System.Drawing.Point(49, 38)
        Me.txtCliente.MaxCaracteres = 16
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.PoderEscribir = True
        Me.txtCliente.Rojo = False
        Me.txtCliente.Size = New System.Drawing.Size(95, 20)
        Me.txtCliente.TabIndex = 8
        Me.txtCliente.Texto = ""
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCliente.Valor = 0.0R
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
        Me.txtNombreCliente.Location = New System.Drawing.Point(150, 38)
        Me.txtNombreCliente.MaxCaracteres = 16
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.PoderEscribir = True
        Me.txtNombreCliente.Rojo = False
        Me.txtNombreCliente.Size = New System.Drawing.Size(367, 20)
        Me.txtNombreCliente.TabIndex = 9
        Me.txtNombreCliente.Texto = ""
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtNombreCliente.Valor = 0.0R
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
        Me.txtUsuario.Location = New System.Drawing.Point(751, 12)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(57, 20)
        Me.txtUsuario.TabIndex = 87
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtUsuario.Valor = 0.0R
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
        Me.txtSerie.Location = New System.Drawing.Point(852, 12)
        Me.txtSerie.MaxCaracteres = 16
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Password = False
        Me.txtSerie.PoderEscribir = True
        Me.txtSerie.Rojo = False
        Me.txtSerie.Size = New System.Drawing.Size(29, 20)
        Me.txtSerie.TabIndex = 89
        Me.txtSerie.Texto = ""
        Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtSerie.Valor = 0.0R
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
        Me.txtFolio.Location = New System.Drawing.Point(923, 12)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(43, 20)
        Me.txtFolio.TabIndex = 91
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtFolio.Valor = 0.0R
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
        Me.txtFecha.Location = New System.Drawing.Point(49, 12)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 1
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0.0R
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
        Me.txtTC.Location = New System.Drawing.Point(633, 12)
        Me.txtTC.MaxCaracteres = 16
        Me.txtTC.Name = "txtTC"
        Me.txtTC.Oracion = False
        Me.txtTC.Password = False
        Me.txtTC.PoderEscribir = True
        Me.txtTC.Rojo = False
        Me.txtTC.Size = New System.Drawing.Size(52, 20)
        Me.txtTC.TabIndex = 201
        Me.txtTC.Texto = Nothing
        Me.txtTC.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtTC.Valor = 0.0R
        Me.txtTC.Visible = False
        '
        'lblTC
        '
        Me.lblTC.AutoSize = True
        Me.lblTC.Location = New System.Drawing.Point(608, 15)
        Me.lblTC.Name = "lblTC"
        Me.lblTC.Size = New System.Drawing.Size(21, 13)
        Me.lblTC.TabIndex = 200
        Me.lblTC.Text = "TC"
        '
        'frmFacturas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(976, 574)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtTC)
        Me.Controls.Add(Me.lblTC)
        Me.Controls.Add(Me.txtRetencionISR)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtRetencionIVA)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txtPRetISR)
        Me.Controls.Add(Me.lblPRetISR)
        Me.Controls.Add(Me.txtPRetIVA)
        Me.Controls.Add(Me.lblPRetIVA)
        Me.Controls.Add(Me.btnCompPago)
        Me.Controls.Add(Me.chkIVA)
        Me.Controls.Add(Me.panelPrecios)
        Me.Controls.Add(Me.btnSort)
        Me.Controls.Add(Me.gridDescuento)
        Me.Controls.Add(Me.txtDescto3)
        Me.Controls.Add(Me.txtDescto2)
        Me.Controls.Add(Me.btnBonificacion)
        Me.Controls.Add(Me.lblNombreVendedor)
        Me.Controls.Add(Me.imgSync)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.panelCredito)
        Me.Controls.Add(Me.lblAfectoCxC)
        Me.Controls.Add(Me.txtDescuentoGeneral)
        Me.Controls.Add(Me.lblDesctoGeneral)
        Me.Controls.Add(Me.fraFolio)
        Me.Controls.Add(Me.btnExcel)
        Me.Controls.Add(Me.txtSaldo)
        Me.Controls.Add(Me.groupDia)
        Me.Controls.Add(Me.btnFactDia)
        Me.Controls.Add(Me.btnWS)
        Me.Controls.Add(Me.btnAnalisisCxC)
        Me.Controls.Add(Me.btnHistory)
        Me.Controls.Add(Me.btnFactNotas)
        Me.Controls.Add(Me.groupNota)
        Me.Controls.Add(Me.cboDocumento)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblCancelado)
        Me.Controls.Add(Me.lblContado)
        Me.Controls.Add(Me.lblVendedor)
        Me.Controls.Add(Me.txtVendedor)
        Me.Controls.Add(Me.lblCFDI)
        Me.Controls.Add(Me.btnCliente)
        Me.Controls.Add(Me.cboPrecio)
        Me.Controls.Add(Me.txtDoctoReferencia)
        Me.Controls.Add(Me.lblReferencia)
        Me.Controls.Add(Me.cboElaboracion)
        Me.Controls.Add(Me.lblElaboracion)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtSubTotal)
        Me.Controls.Add(Me.txtDescuento)
        Me.Controls.Add(Me.txtIVA)
        Me.Controls.Add(Me.txtIEPS)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.txtFechaVencimiento)
        Me.Controls.Add(Me.lblFechaVenc)
        Me.Controls.Add(Me.lblDiasCredito)
        Me.Controls.Add(Me.txtDiasCredito)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.txtNombreCliente)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.lblPrecio)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtSerie)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Grid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmFacturas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Facturas"
        Me.groupDia.ResumeLayout(False)
        Me.groupDia.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupNota.ResumeLayout(False)
        Me.groupNota.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraFolio.ResumeLayout(False)
        Me.fraFolio.PerformLayout()
        Me.panelCredito.ResumeLayout(False)
        Me.panelCredito.PerformLayout()
        CType(Me.imgSync, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridDescuento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelPrecios.ResumeLayout(False)
        CType(Me.gridPrecios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
