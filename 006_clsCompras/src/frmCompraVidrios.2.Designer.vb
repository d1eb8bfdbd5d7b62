Partial Class frmCompraVidrios
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompraVidrios))
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cboBodega = New System.Windows.Forms.ComboBox()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnProveedor = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.cboDocumento = New System.Windows.Forms.ComboBox()
        Me.btnHistory = New System.Windows.Forms.Button()
        Me.btnExportar = New System.Windows.Forms.Button()
        Me.lblCancelado = New System.Windows.Forms.Label()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.cboElaboracion = New System.Windows.Forms.ComboBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.lblElaboracion = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExtras = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tmrPosicionar = New System.Windows.Forms.Timer(Me.components)
        Me.lblFechaVenc = New System.Windows.Forms.Label()
        Me.lblDesctoCabeza = New System.Windows.Forms.Label()
        Me.lblDiasCredito = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.tmrInicio = New System.Windows.Forms.Timer(Me.components)
        Me.lblF9 = New System.Windows.Forms.Label()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.tmrBascula = New System.Windows.Forms.Timer(Me.components)
        Me.lblTallaColor = New System.Windows.Forms.Label()
        Me.txtDescto3 = New ClassLibrary1.UserControl1()
        Me.txtDescto2 = New ClassLibrary1.UserControl1()
        Me.txtDoctoReferencia = New ClassLibrary1.UserControl1()
        Me.txtReferencia = New ClassLibrary1.UserControl1()
        Me.txtSubTotal = New ClassLibrary1.UserControl1()
        Me.txtDescuento = New ClassLibrary1.UserControl1()
        Me.txtIVA = New ClassLibrary1.UserControl1()
        Me.txtIEPS = New ClassLibrary1.UserControl1()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.txtFechaVencimiento = New ClassLibrary1.UserControl1()
        Me.txtDescuentoGeneral = New ClassLibrary1.UserControl1()
        Me.txtDiasCredito = New ClassLibrary1.UserControl1()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.txtNombreProveedor = New ClassLibrary1.UserControl1()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.txtSerie = New ClassLibrary1.UserControl1()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.lblCalculadora = New System.Windows.Forms.Label()
        Me.lblAfectoCxP = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnImportar
        '
        Me.btnImportar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnImportar.Enabled = False
        Me.btnImportar.Image = CType(resources.GetObject("btnImportar.Image"), System.Drawing.Image)
        Me.btnImportar.Location = New System.Drawing.Point(0, 0)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(32, 24)
        Me.btnImportar.TabIndex = 73
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(495, 0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(97, 24)
        Me.btnCancelar.TabIndex = 59
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        Me.btnCancelar.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(22, 68)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(44, 13)
        Me.Label22.TabIndex = 18
        Me.Label22.Text = "Bodega"
        '
        'cboBodega
        '
        Me.cboBodega.FormattingEnabled = True
        Me.cboBodega.Location = New System.Drawing.Point(72, 65)
        Me.cboBodega.Name = "cboBodega"
        Me.cboBodega.Size = New System.Drawing.Size(90, 21)
        Me.cboBodega.TabIndex = 19
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = CType(resources.GetObject("btnNuevo.Image"), System.Drawing.Image)
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(592, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
        Me.btnNuevo.TabIndex = 55
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(176, 13)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(62, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Documento"
        '
        'btnProveedor
        '
        Me.btnProveedor.Enabled = False
        Me.btnProveedor.Image = CType(resources.GetObject("btnProveedor.Image"), System.Drawing.Image)
        Me.btnProveedor.Location = New System.Drawing.Point(546, 32)
        Me.btnProveedor.Name = "btnProveedor"
        Me.btnProveedor.Size = New System.Drawing.Size(29, 23)
        Me.btnProveedor.TabIndex = 13
        Me.btnProveedor.TabStop = False
        Me.btnProveedor.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = CType(resources.GetObject("btnImprimir.Image"), System.Drawing.Image)
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(689, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 54
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'cboDocumento
        '
        Me.cboDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocumento.FormattingEnabled = True
        Me.cboDocumento.Location = New System.Drawing.Point(244, 9)
        Me.cboDocumento.Name = "cboDocumento"
        Me.cboDocumento.Size = New System.Drawing.Size(162, 21)
        Me.cboDocumento.TabIndex = 3
        Me.cboDocumento.TabStop = False
        '
        'btnHistory
        '
        Me.btnHistory.Location = New System.Drawing.Point(546, 62)
        Me.btnHistory.Name = "btnHistory"
        Me.btnHistory.Size = New System.Drawing.Size(29, 23)
        Me.btnHistory.TabIndex = 24
        Me.btnHistory.UseVisualStyleBackColor = True
        Me.btnHistory.Visible = False
        '
        'btnExportar
        '
        Me.btnExportar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnExportar.Enabled = False
        Me.btnExportar.Image = CType(resources.GetObject("btnExportar.Image"), System.Drawing.Image)
        Me.btnExportar.Location = New System.Drawing.Point(32, 0)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(32, 24)
        Me.btnExportar.TabIndex = 74
        Me.btnExportar.UseVisualStyleBackColor = True
        '
        'lblCancelado
        '
        Me.lblCancelado.AutoSize = True
        Me.lblCancelado.BackColor = System.Drawing.Color.Red
        Me.lblCancelado.ForeColor = System.Drawing.Color.White
        Me.lblCancelado.Location = New System.Drawing.Point(601, 523)
        Me.lblCancelado.Name = "lblCancelado"
        Me.lblCancelado.Size = New System.Drawing.Size(145, 13)
        Me.lblCancelado.TabIndex = 116
        Me.lblCancelado.Text = "DOCUMENTO CANCELADO"
        Me.lblCancelado.Visible = False
        '
        'lblReferencia
        '
        Me.lblReferencia.AutoSize = True
        Me.lblReferencia.Location = New System.Drawing.Point(358, 66)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(59, 13)
        Me.lblReferencia.TabIndex = 22
        Me.lblReferencia.Text = "Referencia"
        Me.lblReferencia.Visible = False
        '
        'cboElaboracion
        '
        Me.cboElaboracion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboElaboracion.FormattingEnabled = True
        Me.cboElaboracion.Items.AddRange(New Object() {"DIRECTA", "ENLAZADA"})
        Me.cboElaboracion.Location = New System.Drawing.Point(244, 63)
        Me.cboElaboracion.Name = "cboElaboracion"
        Me.cboElaboracion.Size = New System.Drawing.Size(81, 21)
        Me.cboElaboracion.TabIndex = 21
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = CType(resources.GetObject("btnAceptar.Image"), System.Drawing.Image)
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(786, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 52
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'lblElaboracion
        '
        Me.lblElaboracion.AutoSize = True
        Me.lblElaboracion.Location = New System.Drawing.Point(178, 67)
        Me.lblElaboracion.Name = "lblElaboracion"
        Me.lblElaboracion.Size = New System.Drawing.Size(63, 13)
        Me.lblElaboracion.TabIndex = 20
        Me.lblElaboracion.Text = "Elaboracion"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(757, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(111, 13)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Referencia Proveedor"
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(883, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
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
        Me.Panel1.Location = New System.Drawing.Point(0, 549)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(980, 24)
        Me.Panel1.TabIndex = 115
        '
        'btnExtras
        '
        Me.btnExtras.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExtras.Enabled = False
        Me.btnExtras.Image = My.Resources.Resources.plus_orange
        Me.btnExtras.Location = New System.Drawing.Point(453, 0)
        Me.btnExtras.Name = "btnExtras"
        Me.btnExtras.Size = New System.Drawing.Size(42, 24)
        Me.btnExtras.TabIndex = 80
        Me.btnExtras.UseVisualStyleBackColor = True
        Me.btnExtras.Visible = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'tmrPosicionar
        '
        Me.tmrPosicionar.Interval = 10
        '
        'lblFechaVenc
        '
        Me.lblFechaVenc.AutoSize = True
        Me.lblFechaVenc.Location = New System.Drawing.Point(806, 38)
        Me.lblFechaVenc.Name = "lblFechaVenc"
        Me.lblFechaVenc.Size = New System.Drawing.Size(65, 13)
        Me.lblFechaVenc.TabIndex = 16
        Me.lblFechaVenc.Text = "Fecha Venc"
        '
        'lblDesctoCabeza
        '
        Me.lblDesctoCabeza.AutoSize = True
        Me.lblDesctoCabeza.Location = New System.Drawing.Point(598, 68)
        Me.lblDesctoCabeza.Name = "lblDesctoCabeza"
        Me.lblDesctoCabeza.Size = New System.Drawing.Size(41, 13)
        Me.lblDesctoCabeza.TabIndex = 25
        Me.lblDesctoCabeza.Text = "Descto"
        Me.lblDesctoCabeza.Visible = False
        '
        'lblDiasCredito
        '
        Me.lblDiasCredito.AutoSize = True
        Me.lblDiasCredito.Location = New System.Drawing.Point(659, 38)
        Me.lblDiasCredito.Name = "lblDiasCredito"
        Me.lblDiasCredito.Size = New System.Drawing.Size(64, 13)
        Me.lblDiasCredito.TabIndex = 14
        Me.lblDiasCredito.Text = "Dias Crédito"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(12, 458)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(584, 22)
        Me.txtObservaciones.TabIndex = 107
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 38)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Proveedor"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(679, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Usuario"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(817, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Serie"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(891, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Folio"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(31, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Fecha"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 442)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 88
        Me.Label5.Text = "Observaciones"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(481, 500)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 89
        Me.Label3.Text = "Total"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(245, 500)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "IEPS"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(362, 500)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 13)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "IVA"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(127, 500)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 86
        Me.Label9.Text = "Descuento"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 500)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 87
        Me.Label8.Text = "Subtotal"
        '
        'Grid
        '
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Location = New System.Drawing.Point(15, 98)
        Me.Grid.Name = "Grid"
        Me.Grid.Size = New System.Drawing.Size(955, 333)
        Me.Grid.TabIndex = 100
        '
        'btnExcel
        '
        Me.btnExcel.Image = CType(resources.GetObject("btnExcel.Image"), System.Drawing.Image)
        Me.btnExcel.Location = New System.Drawing.Point(937, 65)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(32, 24)
        Me.btnExcel.TabIndex = 29
        Me.btnExcel.TabStop = False
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'tmrInicio
        '
        Me.tmrInicio.Enabled = True
        Me.tmrInicio.Interval = 10
        '
        'lblF9
        '
        Me.lblF9.AutoSize = True
        Me.lblF9.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblF9.Location = New System.Drawing.Point(613, 434)
        Me.lblF9.Name = "lblF9"
        Me.lblF9.Size = New System.Drawing.Size(357, 13)
        Me.lblF9.TabIndex = 117
        Me.lblF9.Text = "Selecciona un renglón y preciona F9 para actualizar el precio del producto"
        Me.lblF9.Visible = False
        '
        'tmrBascula
        '
        Me.tmrBascula.Interval = 500
        '
        'lblTallaColor
        '
        Me.lblTallaColor.AutoSize = True
        Me.lblTallaColor.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblTallaColor.Location = New System.Drawing.Point(613, 452)
        Me.lblTallaColor.Name = "lblTallaColor"
        Me.lblTallaColor.Size = New System.Drawing.Size(285, 13)
        Me.lblTallaColor.TabIndex = 118
        Me.lblTallaColor.Text = "Selecciona un renglón y preciona F1 para Impimir etiquetas"
        Me.lblTallaColor.Visible = False
        '
        'txtDescto3
        '
        Me.txtDescto3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescto3.BackColor = System.Drawing.Color.DarkGray
        Me.txtDescto3.ButtonVisible = False
        Me.txtDescto3.Fecha = New Date(CType(0, Long))
        Me.txtDescto3.Hora = Nothing
        Me.txtDescto3.Location = New System.Drawing.Point(713, 63)
        Me.txtDescto3.MaxCaracteres = 0
        Me.txtDescto3.Name = "txtDescto3"
        Me.txtDescto3.Oracion = False
        Me.txtDescto3.Password = False
        Me.txtDescto3.Size = New System.Drawing.Size(32, 20)
        Me.txtDescto3.TabIndex = 120
        Me.txtDescto3.Texto = Nothing
        Me.txtDescto3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtDescto3.Valor = 0.0R
        Me.txtDescto3.Visible = False
        '
        'txtDescto2
        '
        Me.txtDescto2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescto2.BackColor = System.Drawing.Color.DarkGray
        Me.txtDescto2.ButtonVisible = False
        Me.txtDescto2.Fecha = New Date(CType(0, Long))
        Me.txtDescto2.Hora = Nothing
        Me.txtDescto2.Location = New System.Drawing.Point(678, 63)
        Me.txtDescto2.MaxCaracteres = 0
        Me.txtDescto2.Name = "txtDescto2"
        Me.txtDescto2.Oracion = False
        Me.txtDescto2.Password = False
        Me.txtDescto2.Size = New System.Drawing.Size(32, 20)
        Me.txtDescto2.TabIndex = 119
        Me.txtDescto2.Texto = Nothing
        Me.txtDescto2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtDescto2.Valor = 0.0R
        Me.txtDescto2.Visible = False
        '
        'txtDoctoReferencia
        '
        Me.txtDoctoReferencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDoctoReferencia.BackColor = System.Drawing.SystemColors.Control
        Me.txtDoctoReferencia.ButtonVisible = True
        Me.txtDoctoReferencia.Fecha = New Date(CType(0, Long))
        Me.txtDoctoReferencia.Hora = Nothing
        Me.txtDoctoReferencia.Location = New System.Drawing.Point(420, 63)
        Me.txtDoctoReferencia.MaxCaracteres = 16
        Me.txtDoctoReferencia.Name = "txtDoctoReferencia"
        Me.txtDoctoReferencia.Oracion = False
        Me.txtDoctoReferencia.Password = False
        Me.txtDoctoReferencia.Size = New System.Drawing.Size(120, 20)
        Me.txtDoctoReferencia.TabIndex = 23
        Me.txtDoctoReferencia.Texto = Nothing
        Me.txtDoctoReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtDoctoReferencia.Valor = 0.0R
        Me.txtDoctoReferencia.Visible = False
        '
        'txtReferencia
        '
        Me.txtReferencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferencia.BackColor = System.Drawing.SystemColors.Control
        Me.txtReferencia.ButtonVisible = False
        Me.txtReferencia.Fecha = New Date(CType(0, Long))
        Me.txtReferencia.Hora = Nothing
        Me.txtReferencia.Location = New System.Drawing.Point(872, 65)
        Me.txtReferencia.MaxCaracteres = 16
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Oracion = False
        Me.txtReferencia.Password = False
        Me.txtReferencia.Size = New System.Drawing.Size(59, 20)
        Me.txtReferencia.TabIndex = 28
        Me.txtReferencia.Texto = Nothing
        Me.txtReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtReferencia.Valor = 0.0R
        '
        'txtSubTotal
        '
        Me.txtSubTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubTotal.ButtonVisible = False
        Me.txtSubTotal.Enabled = False
        Me.txtSubTotal.Fecha = New Date(CType(0, Long))
        Me.txtSubTotal.Hora = Nothing
        Me.txtSubTotal.Location = New System.Drawing.Point(15, 516)
        Me.txtSubTotal.MaxCaracteres = 16
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.Oracion = False
        Me.txtSubTotal.Password = False
        Me.txtSubTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtSubTotal.TabIndex = 111
        Me.txtSubTotal.Texto = Nothing
        Me.txtSubTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtSubTotal.Valor = 0.0R
        '
        'txtDescuento
        '
        Me.txtDescuento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescuento.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescuento.ButtonVisible = False
        Me.txtDescuento.Enabled = False
        Me.txtDescuento.Fecha = New Date(CType(0, Long))
        Me.txtDescuento.Hora = Nothing
        Me.txtDescuento.Location = New System.Drawing.Point(130, 516)
        Me.txtDescuento.MaxCaracteres = 16
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Oracion = False
        Me.txtDescuento.Password = False
        Me.txtDescuento.Size = New System.Drawing.Size(100, 20)
        Me.txtDescuento.TabIndex = 110
        Me.txtDescuento.Texto = Nothing
        Me.txtDescuento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtDescuento.Valor = 0.0R
        '
        'txtIVA
        '
        Me.txtIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIVA.BackColor = System.Drawing.SystemColors.Control
        Me.txtIVA.ButtonVisible = False
        Me.txtIVA.Enabled = False
        Me.txtIVA.Fecha = New Date(CType(0, Long))
        Me.txtIVA.Hora = Nothing
        Me.txtIVA.Location = New System.Drawing.Point(365, 516)
        Me.txtIVA.MaxCaracteres = 16
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.Size = New System.Drawing.Size(100, 20)
        Me.txtIVA.TabIndex = 112
        Me.txtIVA.Texto = Nothing
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtIVA.Valor = 0.0R
        '
        'txtIEPS
        '
        Me.txtIEPS.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIEPS.BackColor = System.Drawing.SystemColors.Control
        Me.txtIEPS.ButtonVisible = False
        Me.txtIEPS.Enabled = False
        Me.txtIEPS.Fecha = New Date(CType(0, Long))
        Me.txtIEPS.Hora = Nothing
        Me.txtIEPS.Location = New System.Drawing.Point(248, 516)
        Me.txtIEPS.MaxCaracteres = 16
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.Size = New System.Drawing.Size(100, 20)
        Me.txtIEPS.TabIndex = 114
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtIEPS.Valor = 0.0R
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(484, 516)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtTotal.TabIndex = 113
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtTotal.Valor = 0.0R
        '
        'txtFechaVencimiento
        '
        Me.txtFechaVencimiento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaVencimiento.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaVencimiento.ButtonVisible = True
        Me.txtFechaVencimiento.Enabled = False
        Me.txtFechaVencimiento.Fecha = New Date(CType(0, Long))
        Me.txtFechaVencimiento.Hora = Nothing
        Me.txtFechaVencimiento.Location = New System.Drawing.Point(872, 35)
        Me.txtFechaVencimiento.MaxCaracteres = 16
        Me.txtFechaVencimiento.Name = "txtFechaVencimiento"
        Me.txtFechaVencimiento.Oracion = False
        Me.txtFechaVencimiento.Password = False
        Me.txtFechaVencimiento.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaVencimiento.TabIndex = 17
        Me.txtFechaVencimiento.Texto = Nothing
        Me.txtFechaVencimiento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaVencimiento.Valor = 0.0R
        '
        'txtDescuentoGeneral
        '
        Me.txtDescuentoGeneral.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescuentoGeneral.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescuentoGeneral.ButtonVisible = False
        Me.txtDescuentoGeneral.Fecha = New Date(CType(0, Long))
        Me.txtDescuentoGeneral.Hora = Nothing
        Me.txtDescuentoGeneral.Location = New System.Drawing.Point(643, 64)
        Me.txtDescuentoGeneral.MaxCaracteres = 16
        Me.txtDescuentoGeneral.Name = "txtDescuentoGeneral"
        Me.txtDescuentoGeneral.Oracion = False
        Me.txtDescuentoGeneral.Password = False
        Me.txtDescuentoGeneral.Size = New System.Drawing.Size(32, 20)
        Me.txtDescuentoGeneral.TabIndex = 26
        Me.txtDescuentoGeneral.Texto = Nothing
        Me.txtDescuentoGeneral.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtDescuentoGeneral.Valor = 0.0R
        Me.txtDescuentoGeneral.Visible = False
        '
        'txtDiasCredito
        '
        Me.txtDiasCredito.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDiasCredito.BackColor = System.Drawing.SystemColors.Control
        Me.txtDiasCredito.ButtonVisible = False
        Me.txtDiasCredito.Fecha = New Date(CType(0, Long))
        Me.txtDiasCredito.Hora = Nothing
        Me.txtDiasCredito.Location = New System.Drawing.Point(728, 35)
        Me.txtDiasCredito.MaxCaracteres = 16
        Me.txtDiasCredito.Name = "txtDiasCredito"
        Me.txtDiasCredito.Oracion = False
        Me.txtDiasCredito.Password = False
        Me.txtDiasCredito.Size = New System.Drawing.Size(46, 20)
        Me.txtDiasCredito.TabIndex = 15
        Me.txtDiasCredito.Texto = Nothing
        Me.txtDiasCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtDiasCredito.Valor = 0.0R
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(72, 35)
        Me.txtProveedor.MaxCaracteres = 16
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.Size = New System.Drawing.Size(95, 20)
        Me.txtProveedor.TabIndex = 11
        Me.txtProveedor.Texto = Nothing
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtProveedor.Valor = 0.0R
        '
        'txtNombreProveedor
        '
        Me.txtNombreProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreProveedor.ButtonVisible = False
        Me.txtNombreProveedor.Enabled = False
        Me.txtNombreProveedor.Fecha = New Date(CType(0, Long))
        Me.txtNombreProveedor.Hora = Nothing
        Me.txtNombreProveedor.Location = New System.Drawing.Point(173, 35)
        Me.txtNombreProveedor.MaxCaracteres = 16
        Me.txtNombreProveedor.Name = "txtNombreProveedor"
        Me.txtNombreProveedor.Oracion = False
        Me.txtNombreProveedor.Password = False
        Me.txtNombreProveedor.Size = New System.Drawing.Size(367, 20)
        Me.txtNombreProveedor.TabIndex = 12
        Me.txtNombreProveedor.Texto = Nothing
        Me.txtNombreProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtNombreProveedor.Valor = 0.0R
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(728, 9)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.Size = New System.Drawing.Size(81, 20)
        Me.txtUsuario.TabIndex = 5
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtUsuario.Valor = 0.0R
        '
        'txtSerie
        '
        Me.txtSerie.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSerie.BackColor = System.Drawing.SystemColors.Control
        Me.txtSerie.ButtonVisible = False
        Me.txtSerie.Enabled = False
        Me.txtSerie.Fecha = New Date(CType(0, Long))
        Me.txtSerie.Hora = Nothing
        Me.txtSerie.Location = New System.Drawing.Point(852, 9)
        Me.txtSerie.MaxCaracteres = 16
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Password = False
        Me.txtSerie.Size = New System.Drawing.Size(31, 20)
        Me.txtSerie.TabIndex = 7
        Me.txtSerie.Texto = "A"
        Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtSerie.Valor = 0.0R
        '
        'txtFolio
        '
        Me.txtFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolio.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolio.ButtonVisible = False
        Me.txtFolio.Enabled = False
        Me.txtFolio.Fecha = New Date(CType(0, Long))
        Me.txtFolio.Hora = Nothing
        Me.txtFolio.Location = New System.Drawing.Point(926, 9)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.Size = New System.Drawing.Size(41, 20)
        Me.txtFolio.TabIndex = 9
        Me.txtFolio.Texto = "1"
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtFolio.Valor = 0.0R
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(72, 9)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 1
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0.0R
        '
        'lblCalculadora
        '
        Me.lblCalculadora.AutoSize = True
        Me.lblCalculadora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalculadora.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCalculadora.Location = New System.Drawing.Point(617, 469)
        Me.lblCalculadora.Name = "lblCalculadora"
        Me.lblCalculadora.Size = New System.Drawing.Size(129, 13)
        Me.lblCalculadora.TabIndex = 146
        Me.lblCalculadora.Text = "[F9] Calculadora en Costo"
        '
        'lblAfectoCxP
        '
        Me.lblAfectoCxP.AutoSize = True
        Me.lblAfectoCxP.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblAfectoCxP.ForeColor = System.Drawing.Color.White
        Me.lblAfectoCxP.Location = New System.Drawing.Point(775, 523)
        Me.lblAfectoCxP.Name = "lblAfectoCxP"
        Me.lblAfectoCxP.Size = New System.Drawing.Size(73, 13)
        Me.lblAfectoCxP.TabIndex = 178
        Me.lblAfectoCxP.Text = "AFECTO CXP"
        Me.lblAfectoCxP.Visible = False
        '
        'frmCompraVidrios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(980, 573)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblAfectoCxP)
        Me.Controls.Add(Me.lblCalculadora)
        Me.Controls.Add(Me.txtDescto3)
        Me.Controls.Add(Me.txtDescto2)
        Me.Controls.Add(Me.lblTallaColor)
        Me.Controls.Add(Me.lblF9)
        Me.Controls.Add(Me.btnExcel)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.cboBodega)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.btnProveedor)
        Me.Controls.Add(Me.cboDocumento)
        Me.Controls.Add(Me.btnHistory)
        Me.Controls.Add(Me.lblCancelado)
        Me.Controls.Add(Me.txtDoctoReferencia)
        Me.Controls.Add(Me.lblReferencia)
        Me.Controls.Add(Me.cboElaboracion)
        Me.Controls.Add(Me.lblElaboracion)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtReferencia)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtSubTotal)
        Me.Controls.Add(Me.txtDescuento)
        Me.Controls.Add(Me.txtIVA)
        Me.Controls.Add(Me.txtIEPS)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.txtFechaVencimiento)
        Me.Controls.Add(Me.lblFechaVenc)
        Me.Controls.Add(Me.lblDesctoCabeza)
        Me.Controls.Add(Me.lblDiasCredito)
        Me.Controls.Add(Me.txtDescuentoGeneral)
        Me.Controls.Add(Me.txtDiasCredito)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtProveedor)
        Me.Controls.Add(Me.txtNombreProveedor)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtSerie)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Grid)
        Me.Name = "frmCompra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compras"
        Me.Panel1.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
