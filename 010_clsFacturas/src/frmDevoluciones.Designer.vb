Partial Class frmDevoluciones
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.txtAbono = New ClassLibrary1.UserControl1()
		Me.cboElaboracion = New System.Windows.Forms.ComboBox()
		Me.Label16 = New System.Windows.Forms.Label()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.txtSerie = New ClassLibrary1.UserControl1()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Grid = New System.Windows.Forms.DataGridView()
		Me.lblElaboracion = New System.Windows.Forms.Label()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.btnCFDI = New System.Windows.Forms.Button()
		Me.txtDoctoReferencia = New ClassLibrary1.UserControl1()
		Me.txtCargo = New ClassLibrary1.UserControl1()
		Me.lblDesctoCabeza = New System.Windows.Forms.Label()
		Me.txtDescuentoGeneral = New ClassLibrary1.UserControl1()
		Me.txtSaldo = New ClassLibrary1.UserControl1()
		Me.lblCFDI = New System.Windows.Forms.Label()
		Me.btnCliente = New System.Windows.Forms.Button()
		Me.lblFactura = New System.Windows.Forms.LinkLabel()
		Me.panelReferencia = New System.Windows.Forms.Panel()
		Me.lblReferencia = New System.Windows.Forms.Label()
		Me.cboPrecio = New System.Windows.Forms.ComboBox()
		Me.btnCancelar = New System.Windows.Forms.Button()
		Me.lblPrecio = New System.Windows.Forms.Label()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.btnExportar = New System.Windows.Forms.Button()
		Me.btnImportar = New System.Windows.Forms.Button()
		Me.btnNuevo = New System.Windows.Forms.Button()
		Me.btnImprimir = New System.Windows.Forms.Button()
		Me.btnAceptar = New System.Windows.Forms.Button()
		Me.btnCerrar = New System.Windows.Forms.Button()
		Me.tmrPosicionar = New System.Windows.Forms.Timer(Me.components)
		Me.txtObservaciones = New System.Windows.Forms.TextBox()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.txtCliente = New ClassLibrary1.UserControl1()
		Me.txtNombreCliente = New ClassLibrary1.UserControl1()
		Me.tmrAjusta = New System.Windows.Forms.Timer(Me.components)
		Me.Label4 = New System.Windows.Forms.Label()
		Me.txtUsuario = New ClassLibrary1.UserControl1()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.txtFolio = New ClassLibrary1.UserControl1()
		Me.txtFecha = New ClassLibrary1.UserControl1()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.cboDocumento = New System.Windows.Forms.ComboBox()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.lblCancelado = New System.Windows.Forms.Label()
		Me.chkIVA = New System.Windows.Forms.CheckBox()
		Me.PictureBox1 = New System.Windows.Forms.PictureBox()
		Me.txtPRetISR = New ClassLibrary1.UserControl1()
		Me.lblPRetISR = New System.Windows.Forms.Label()
		Me.txtPRetIVA = New ClassLibrary1.UserControl1()
		Me.lblPRetIVA = New System.Windows.Forms.Label()
		Me.lblNombreVendedor = New System.Windows.Forms.Label()
		Me.txtRetencionISR = New ClassLibrary1.UserControl1()
		Me.Label21 = New System.Windows.Forms.Label()
		Me.txtRetencionIVA = New ClassLibrary1.UserControl1()
		Me.Label23 = New System.Windows.Forms.Label()
		Me.txtSubTotal = New ClassLibrary1.UserControl1()
		Me.txtDescuento = New ClassLibrary1.UserControl1()
		Me.txtIVA = New ClassLibrary1.UserControl1()
		Me.txtIEPS = New ClassLibrary1.UserControl1()
		Me.txtTotal = New ClassLibrary1.UserControl1()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.panelReferencia.SuspendLayout()
		Me.Panel1.SuspendLayout()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'txtAbono
		'
		Me.txtAbono.AccessibleDescription = "Caja de Texto Personalizada"
		Me.txtAbono.Azul = False
		Me.txtAbono.BackColor = System.Drawing.SystemColors.Control
		Me.txtAbono.Bloqueado = False
		Me.txtAbono.ButtonVisible = False
		Me.txtAbono.Enabled = False
		Me.txtAbono.Fecha = New Date(CType(0, Long))
		Me.txtAbono.Hora = Nothing
		Me.txtAbono.Location = New System.Drawing.Point(370, 5)
		Me.txtAbono.MaxCaracteres = 16
		Me.txtAbono.Name = "txtAbono"
		Me.txtAbono.Oracion = False
		Me.txtAbono.Password = False
		Me.txtAbono.PoderEscribir = True
		Me.txtAbono.Rojo = False
		Me.txtAbono.Size = New System.Drawing.Size(80, 20)
		Me.txtAbono.TabIndex = 65
		Me.txtAbono.Texto = Nothing
		Me.txtAbono.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
		Me.txtAbono.Valor = 0R
		'
		'cboElaboracion
		'
		Me.cboElaboracion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboElaboracion.FormattingEnabled = True
		Me.cboElaboracion.Items.AddRange(New Object() {"DIRECTA", "ENLAZADA"})
		Me.cboElaboracion.Location = New System.Drawing.Point(80, 70)
		Me.cboElaboracion.Name = "cboElaboracion"
		Me.cboElaboracion.Size = New System.Drawing.Size(81, 21)
		Me.cboElaboracion.TabIndex = 87
		'
		'Label16
		'
		Me.Label16.AutoSize = True
		Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label16.Location = New System.Drawing.Point(324, 8)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(43, 13)
		Me.Label16.TabIndex = 64
		Me.Label16.Text = "Abonos"
		'
		'Label13
		'
		Me.Label13.AutoSize = True
		Me.Label13.Location = New System.Drawing.Point(731, 17)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(31, 13)
		Me.Label13.TabIndex = 70
		Me.Label13.Text = "Serie"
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
		Me.txtSerie.Location = New System.Drawing.Point(766, 14)
		Me.txtSerie.MaxCaracteres = 16
		Me.txtSerie.Name = "txtSerie"
		Me.txtSerie.Oracion = False
		Me.txtSerie.Password = False
		Me.txtSerie.PoderEscribir = True
		Me.txtSerie.Rojo = False
		Me.txtSerie.Size = New System.Drawing.Size(69, 20)
		Me.txtSerie.TabIndex = 71
		Me.txtSerie.Texto = ""
		Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Letras
		Me.txtSerie.Valor = 0R
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.Location = New System.Drawing.Point(461, 8)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(34, 13)
		Me.Label6.TabIndex = 66
		Me.Label6.Text = "Saldo"
		'
		'Grid
		'
		Me.Grid.AllowUserToDeleteRows = False
		Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.Grid.Location = New System.Drawing.Point(14, 101)
		Me.Grid.Name = "Grid"
		Me.Grid.Size = New System.Drawing.Size(955, 333)
		Me.Grid.TabIndex = 77
		'
		'lblElaboracion
		'
		Me.lblElaboracion.AutoSize = True
		Me.lblElaboracion.Location = New System.Drawing.Point(14, 74)
		Me.lblElaboracion.Name = "lblElaboracion"
		Me.lblElaboracion.Size = New System.Drawing.Size(63, 13)
		Me.lblElaboracion.TabIndex = 86
		Me.lblElaboracion.Text = "Elaboracion"
		'
		'Label14
		'
		Me.Label14.AutoSize = True
		Me.Label14.Location = New System.Drawing.Point(194, 8)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(35, 13)
		Me.Label14.TabIndex = 62
		Me.Label14.Text = "Cargo"
		'
		'btnCFDI
		'
		Me.btnCFDI.Dock = System.Windows.Forms.DockStyle.Right
		Me.btnCFDI.Enabled = False
		Me.btnCFDI.Image = My.Resources.Resources.file_xml
		Me.btnCFDI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCFDI.Location = New System.Drawing.Point(492, 0)
		Me.btnCFDI.Name = "btnCFDI"
		Me.btnCFDI.Size = New System.Drawing.Size(97, 24)
		Me.btnCFDI.TabIndex = 56
		Me.btnCFDI.Text = "Emitir CFDI"
		Me.btnCFDI.UseVisualStyleBackColor = True
		Me.btnCFDI.Visible = False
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
		Me.txtDoctoReferencia.Location = New System.Drawing.Point(63, 5)
		Me.txtDoctoReferencia.MaxCaracteres = 16
		Me.txtDoctoReferencia.Name = "txtDoctoReferencia"
		Me.txtDoctoReferencia.Oracion = False
		Me.txtDoctoReferencia.Password = False
		Me.txtDoctoReferencia.PoderEscribir = True
		Me.txtDoctoReferencia.Rojo = False
		Me.txtDoctoReferencia.Size = New System.Drawing.Size(113, 20)
		Me.txtDoctoReferencia.TabIndex = 61
		Me.txtDoctoReferencia.Texto = ""
		Me.txtDoctoReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Letras
		Me.txtDoctoReferencia.Valor = 0R
		'
		'txtCargo
		'
		Me.txtCargo.AccessibleDescription = "Caja de Texto Personalizada"
		Me.txtCargo.Azul = False
		Me.txtCargo.BackColor = System.Drawing.SystemColors.Control
		Me.txtCargo.Bloqueado = False
		Me.txtCargo.ButtonVisible = False
		Me.txtCargo.Enabled = False
		Me.txtCargo.Fecha = New Date(CType(0, Long))
		Me.txtCargo.Hora = Nothing
		Me.txtCargo.Location = New System.Drawing.Point(232, 5)
		Me.txtCargo.MaxCaracteres = 16
		Me.txtCargo.Name = "txtCargo"
		Me.txtCargo.Oracion = False
		Me.txtCargo.Password = False
		Me.txtCargo.PoderEscribir = True
		Me.txtCargo.Rojo = False
		Me.txtCargo.Size = New System.Drawing.Size(80, 20)
		Me.txtCargo.TabIndex = 63
		Me.txtCargo.Texto = Nothing
		Me.txtCargo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
		Me.txtCargo.Valor = 0R
		'
		'lblDesctoCabeza
		'
		Me.lblDesctoCabeza.AutoSize = True
		Me.lblDesctoCabeza.Location = New System.Drawing.Point(636, 470)
		Me.lblDesctoCabeza.Name = "lblDesctoCabeza"
		Me.lblDesctoCabeza.Size = New System.Drawing.Size(99, 13)
		Me.lblDesctoCabeza.TabIndex = 90
		Me.lblDesctoCabeza.Text = "Descuento General"
		Me.lblDesctoCabeza.Visible = False
		'
		'txtDescuentoGeneral
		'
		Me.txtDescuentoGeneral.AccessibleDescription = "Caja de Texto Personalizada"
		Me.txtDescuentoGeneral.Azul = False
		Me.txtDescuentoGeneral.BackColor = System.Drawing.SystemColors.Control
		Me.txtDescuentoGeneral.Bloqueado = False
		Me.txtDescuentoGeneral.ButtonVisible = False
		Me.txtDescuentoGeneral.Fecha = New Date(CType(0, Long))
		Me.txtDescuentoGeneral.Hora = Nothing
		Me.txtDescuentoGeneral.Location = New System.Drawing.Point(741, 466)
		Me.txtDescuentoGeneral.MaxCaracteres = 16
		Me.txtDescuentoGeneral.Name = "txtDescuentoGeneral"
		Me.txtDescuentoGeneral.Oracion = False
		Me.txtDescuentoGeneral.Password = False
		Me.txtDescuentoGeneral.PoderEscribir = True
		Me.txtDescuentoGeneral.Rojo = False
		Me.txtDescuentoGeneral.Size = New System.Drawing.Size(46, 20)
		Me.txtDescuentoGeneral.TabIndex = 89
		Me.txtDescuentoGeneral.Texto = Nothing
		Me.txtDescuentoGeneral.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
		Me.txtDescuentoGeneral.Valor = 0R
		Me.txtDescuentoGeneral.Visible = False
		'
		'txtSaldo
		'
		Me.txtSaldo.AccessibleDescription = "Caja de Texto Personalizada"
		Me.txtSaldo.Azul = False
		Me.txtSaldo.BackColor = System.Drawing.SystemColors.Control
		Me.txtSaldo.Bloqueado = False
		Me.txtSaldo.ButtonVisible = False
		Me.txtSaldo.Enabled = False
		Me.txtSaldo.Fecha = New Date(CType(0, Long))
		Me.txtSaldo.Hora = Nothing
		Me.txtSaldo.Location = New System.Drawing.Point(498, 5)
		Me.txtSaldo.MaxCaracteres = 16
		Me.txtSaldo.Name = "txtSaldo"
		Me.txtSaldo.Oracion = False
		Me.txtSaldo.Password = False
		Me.txtSaldo.PoderEscribir = True
		Me.txtSaldo.Rojo = False
		Me.txtSaldo.Size = New System.Drawing.Size(80, 20)
		Me.txtSaldo.TabIndex = 67
		Me.txtSaldo.Texto = Nothing
		Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
		Me.txtSaldo.Valor = 0R
		'
		'lblCFDI
		'
		Me.lblCFDI.AutoSize = True
		Me.lblCFDI.BackColor = System.Drawing.Color.Red
		Me.lblCFDI.ForeColor = System.Drawing.Color.White
		Me.lblCFDI.Location = New System.Drawing.Point(680, 524)
		Me.lblCFDI.Name = "lblCFDI"
		Me.lblCFDI.Size = New System.Drawing.Size(94, 13)
		Me.lblCFDI.TabIndex = 100
		Me.lblCFDI.Text = "CFD/CFDI Emitido"
		Me.lblCFDI.Visible = False
		'
		'btnCliente
		'
		Me.btnCliente.Enabled = False
		Me.btnCliente.Image = My.Resources.Resources._1368223923_User_Card
		Me.btnCliente.Location = New System.Drawing.Point(549, 39)
		Me.btnCliente.Name = "btnCliente"
		Me.btnCliente.Size = New System.Drawing.Size(29, 23)
		Me.btnCliente.TabIndex = 99
		Me.btnCliente.UseVisualStyleBackColor = True
		'
		'lblFactura
		'
		Me.lblFactura.AutoSize = True
		Me.lblFactura.Location = New System.Drawing.Point(870, 450)
		Me.lblFactura.Name = "lblFactura"
		Me.lblFactura.Size = New System.Drawing.Size(99, 13)
		Me.lblFactura.TabIndex = 98
		Me.lblFactura.TabStop = True
		Me.lblFactura.Text = "Factura ya Saldada"
		Me.lblFactura.Visible = False
		'
		'panelReferencia
		'
		Me.panelReferencia.Controls.Add(Me.Label16)
		Me.panelReferencia.Controls.Add(Me.txtAbono)
		Me.panelReferencia.Controls.Add(Me.Label6)
		Me.panelReferencia.Controls.Add(Me.Label14)
		Me.panelReferencia.Controls.Add(Me.txtSaldo)
		Me.panelReferencia.Controls.Add(Me.txtCargo)
		Me.panelReferencia.Controls.Add(Me.txtDoctoReferencia)
		Me.panelReferencia.Controls.Add(Me.lblReferencia)
		Me.panelReferencia.Location = New System.Drawing.Point(172, 67)
		Me.panelReferencia.Name = "panelReferencia"
		Me.panelReferencia.Size = New System.Drawing.Size(590, 29)
		Me.panelReferencia.TabIndex = 97
		Me.panelReferencia.Visible = False
		'
		'lblReferencia
		'
		Me.lblReferencia.AutoSize = True
		Me.lblReferencia.Location = New System.Drawing.Point(4, 8)
		Me.lblReferencia.Name = "lblReferencia"
		Me.lblReferencia.Size = New System.Drawing.Size(59, 13)
		Me.lblReferencia.TabIndex = 60
		Me.lblReferencia.Text = "Referencia"
		'
		'cboPrecio
		'
		Me.cboPrecio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboPrecio.FormattingEnabled = True
		Me.cboPrecio.Location = New System.Drawing.Point(881, 39)
		Me.cboPrecio.Name = "cboPrecio"
		Me.cboPrecio.Size = New System.Drawing.Size(85, 21)
		Me.cboPrecio.TabIndex = 85
		'
		'btnCancelar
		'
		Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Right
		Me.btnCancelar.Image = My.Resources.Resources._1366517953_cancel
		Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancelar.Location = New System.Drawing.Point(395, 0)
		Me.btnCancelar.Name = "btnCancelar"
		Me.btnCancelar.Size = New System.Drawing.Size(97, 24)
		Me.btnCancelar.TabIndex = 59
		Me.btnCancelar.Text = "Cancelar"
		Me.btnCancelar.UseVisualStyleBackColor = True
		Me.btnCancelar.Visible = False
		'
		'lblPrecio
		'
		Me.lblPrecio.AutoSize = True
		Me.lblPrecio.Location = New System.Drawing.Point(838, 42)
		Me.lblPrecio.Name = "lblPrecio"
		Me.lblPrecio.Size = New System.Drawing.Size(37, 13)
		Me.lblPrecio.TabIndex = 84
		Me.lblPrecio.Text = "Precio"
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
		Me.Panel1.Controls.Add(Me.btnExportar)
		Me.Panel1.Controls.Add(Me.btnImportar)
		Me.Panel1.Controls.Add(Me.btnCancelar)
		Me.Panel1.Controls.Add(Me.btnCFDI)
		Me.Panel1.Controls.Add(Me.btnNuevo)
		Me.Panel1.Controls.Add(Me.btnImprimir)
		Me.Panel1.Controls.Add(Me.btnAceptar)
		Me.Panel1.Controls.Add(Me.btnCerrar)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel1.Location = New System.Drawing.Point(0, 556)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(977, 24)
		Me.Panel1.TabIndex = 96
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
		'btnNuevo
		'
		Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
		Me.btnNuevo.Enabled = False
		Me.btnNuevo.Image = My.Resources.Resources._1360700090_plus_blue
		Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnNuevo.Location = New System.Drawing.Point(589, 0)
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
		Me.btnImprimir.Location = New System.Drawing.Point(686, 0)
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
		Me.btnAceptar.Location = New System.Drawing.Point(783, 0)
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
		Me.btnCerrar.Location = New System.Drawing.Point(880, 0)
		Me.btnCerrar.Name = "btnCerrar"
		Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
		Me.btnCerrar.TabIndex = 51
		Me.btnCerrar.Text = "&Cerrar"
		Me.btnCerrar.UseVisualStyleBackColor = True
		'
		'tmrPosicionar
		'
		Me.tmrPosicionar.Interval = 10
		'
		'txtObservaciones
		'
		Me.txtObservaciones.Location = New System.Drawing.Point(11, 466)
		Me.txtObservaciones.Multiline = True
		Me.txtObservaciones.Name = "txtObservaciones"
		Me.txtObservaciones.Size = New System.Drawing.Size(584, 22)
		Me.txtObservaciones.TabIndex = 88
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.Location = New System.Drawing.Point(36, 43)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(39, 13)
		Me.Label11.TabIndex = 74
		Me.Label11.Text = "Cliente"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
		Me.txtCliente.Location = New System.Drawing.Point(78, 40)
		Me.txtCliente.MaxCaracteres = 16
		Me.txtCliente.Name = "txtCliente"
		Me.txtCliente.Oracion = False
		Me.txtCliente.Password = False
		Me.txtCliente.PoderEscribir = True
		Me.txtCliente.Rojo = False
		Me.txtCliente.Size = New System.Drawing.Size(95, 20)
		Me.txtCliente.TabIndex = 75
		Me.txtCliente.Texto = ""
		Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Letras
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
		Me.txtNombreCliente.Location = New System.Drawing.Point(179, 40)
		Me.txtNombreCliente.MaxCaracteres = 16
		Me.txtNombreCliente.Name = "txtNombreCliente"
		Me.txtNombreCliente.Oracion = False
		Me.txtNombreCliente.Password = False
		Me.txtNombreCliente.PoderEscribir = True
		Me.txtNombreCliente.Rojo = False
		Me.txtNombreCliente.Size = New System.Drawing.Size(367, 20)
		Me.txtNombreCliente.TabIndex = 76
		Me.txtNombreCliente.Texto = ""
		Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Letras
		Me.txtNombreCliente.Valor = 0R
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(566, 17)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(43, 13)
		Me.Label4.TabIndex = 68
		Me.Label4.Text = "Usuario"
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
		Me.txtUsuario.Location = New System.Drawing.Point(615, 14)
		Me.txtUsuario.MaxCaracteres = 16
		Me.txtUsuario.Name = "txtUsuario"
		Me.txtUsuario.Oracion = False
		Me.txtUsuario.Password = False
		Me.txtUsuario.PoderEscribir = True
		Me.txtUsuario.Rojo = False
		Me.txtUsuario.Size = New System.Drawing.Size(81, 20)
		Me.txtUsuario.TabIndex = 69
		Me.txtUsuario.Texto = Nothing
		Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
		Me.txtUsuario.Valor = 0R
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Location = New System.Drawing.Point(862, 17)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(29, 13)
		Me.Label7.TabIndex = 72
		Me.Label7.Text = "Folio"
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.Location = New System.Drawing.Point(38, 16)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(37, 13)
		Me.Label10.TabIndex = 66
		Me.Label10.Text = "Fecha"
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
		Me.txtFolio.Location = New System.Drawing.Point(897, 14)
		Me.txtFolio.MaxCaracteres = 16
		Me.txtFolio.Name = "txtFolio"
		Me.txtFolio.Oracion = False
		Me.txtFolio.Password = False
		Me.txtFolio.PoderEscribir = True
		Me.txtFolio.Rojo = False
		Me.txtFolio.Size = New System.Drawing.Size(69, 20)
		Me.txtFolio.TabIndex = 73
		Me.txtFolio.Texto = ""
		Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Letras
		Me.txtFolio.Valor = 0R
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
		Me.txtFecha.Location = New System.Drawing.Point(78, 14)
		Me.txtFecha.MaxCaracteres = 16
		Me.txtFecha.Name = "txtFecha"
		Me.txtFecha.Oracion = False
		Me.txtFecha.Password = False
		Me.txtFecha.PoderEscribir = True
		Me.txtFecha.Rojo = False
		Me.txtFecha.Size = New System.Drawing.Size(95, 20)
		Me.txtFecha.TabIndex = 67
		Me.txtFecha.Texto = Nothing
		Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
		Me.txtFecha.Valor = 0R
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(8, 450)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(78, 13)
		Me.Label5.TabIndex = 83
		Me.Label5.Text = "Observaciones"
		'
		'cboDocumento
		'
		Me.cboDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboDocumento.FormattingEnabled = True
		Me.cboDocumento.Location = New System.Drawing.Point(254, 14)
		Me.cboDocumento.Name = "cboDocumento"
		Me.cboDocumento.Size = New System.Drawing.Size(121, 21)
		Me.cboDocumento.TabIndex = 113
		'
		'Label12
		'
		Me.Label12.AutoSize = True
		Me.Label12.Location = New System.Drawing.Point(186, 18)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(62, 13)
		Me.Label12.TabIndex = 112
		Me.Label12.Text = "Documento"
		'
		'lblCancelado
		'
		Me.lblCancelado.AutoSize = True
		Me.lblCancelado.BackColor = System.Drawing.Color.Red
		Me.lblCancelado.ForeColor = System.Drawing.Color.White
		Me.lblCancelado.Location = New System.Drawing.Point(780, 524)
		Me.lblCancelado.Name = "lblCancelado"
		Me.lblCancelado.Size = New System.Drawing.Size(145, 13)
		Me.lblCancelado.TabIndex = 127
		Me.lblCancelado.Text = "DOCUMENTO CANCELADO"
		Me.lblCancelado.Visible = False
		'
		'chkIVA
		'
		Me.chkIVA.AutoSize = True
		Me.chkIVA.Checked = True
		Me.chkIVA.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkIVA.Enabled = False
		Me.chkIVA.ForeColor = System.Drawing.Color.Red
		Me.chkIVA.Location = New System.Drawing.Point(353, 442)
		Me.chkIVA.Name = "chkIVA"
		Me.chkIVA.Size = New System.Drawing.Size(239, 17)
		Me.chkIVA.TabIndex = 190
		Me.chkIVA.TabStop = False
		Me.chkIVA.Text = "Los precios se capturan con IVA Desglozado"
		Me.chkIVA.UseVisualStyleBackColor = True
		Me.chkIVA.Visible = False
		'
		'PictureBox1
		'
		Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
		Me.PictureBox1.Image = My.Resources.Resources.preferences_desktop_keyboard_icon
		Me.PictureBox1.Location = New System.Drawing.Point(943, 521)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
		Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.PictureBox1.TabIndex = 191
		Me.PictureBox1.TabStop = False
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
		Me.txtPRetISR.Location = New System.Drawing.Point(925, 72)
		Me.txtPRetISR.MaxCaracteres = 0
		Me.txtPRetISR.Name = "txtPRetISR"
		Me.txtPRetISR.Oracion = False
		Me.txtPRetISR.Password = False
		Me.txtPRetISR.PoderEscribir = True
		Me.txtPRetISR.Rojo = False
		Me.txtPRetISR.Size = New System.Drawing.Size(44, 20)
		Me.txtPRetISR.TabIndex = 200
		Me.txtPRetISR.Texto = Nothing
		Me.txtPRetISR.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
		Me.txtPRetISR.Valor = 0R
		'
		'lblPRetISR
		'
		Me.lblPRetISR.AutoSize = True
		Me.lblPRetISR.Location = New System.Drawing.Point(866, 75)
		Me.lblPRetISR.Name = "lblPRetISR"
		Me.lblPRetISR.Size = New System.Drawing.Size(56, 13)
		Me.lblPRetISR.TabIndex = 199
		Me.lblPRetISR.Text = "% Ret ISR"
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
		Me.txtPRetIVA.Location = New System.Drawing.Point(815, 72)
		Me.txtPRetIVA.MaxCaracteres = 0
		Me.txtPRetIVA.Name = "txtPRetIVA"
		Me.txtPRetIVA.Oracion = False
		Me.txtPRetIVA.Password = False
		Me.txtPRetIVA.PoderEscribir = True
		Me.txtPRetIVA.Rojo = False
		Me.txtPRetIVA.Size = New System.Drawing.Size(47, 20)
		Me.txtPRetIVA.TabIndex = 198
		Me.txtPRetIVA.Texto = Nothing
		Me.txtPRetIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
		Me.txtPRetIVA.Valor = 0R
		'
		'lblPRetIVA
		'
		Me.lblPRetIVA.AutoSize = True
		Me.lblPRetIVA.Location = New System.Drawing.Point(764, 75)
		Me.lblPRetIVA.Name = "lblPRetIVA"
		Me.lblPRetIVA.Size = New System.Drawing.Size(52, 13)
		Me.lblPRetIVA.TabIndex = 197
		Me.lblPRetIVA.Text = "%Ret IVA"
		'
		'lblNombreVendedor
		'
		Me.lblNombreVendedor.AutoSize = True
		Me.lblNombreVendedor.Location = New System.Drawing.Point(872, 75)
		Me.lblNombreVendedor.Name = "lblNombreVendedor"
		Me.lblNombreVendedor.Size = New System.Drawing.Size(0, 13)
		Me.lblNombreVendedor.TabIndex = 196
		Me.lblNombreVendedor.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
		Me.txtRetencionISR.Location = New System.Drawing.Point(422, 524)
		Me.txtRetencionISR.MaxCaracteres = 16
		Me.txtRetencionISR.Name = "txtRetencionISR"
		Me.txtRetencionISR.Oracion = False
		Me.txtRetencionISR.Password = False
		Me.txtRetencionISR.PoderEscribir = True
		Me.txtRetencionISR.Rojo = False
		Me.txtRetencionISR.Size = New System.Drawing.Size(74, 20)
		Me.txtRetencionISR.TabIndex = 214
		Me.txtRetencionISR.Texto = Nothing
		Me.txtRetencionISR.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
		Me.txtRetencionISR.Valor = 0R
		'
		'Label21
		'
		Me.Label21.AutoSize = True
		Me.Label21.Location = New System.Drawing.Point(420, 508)
		Me.Label21.Name = "Label21"
		Me.Label21.Size = New System.Drawing.Size(77, 13)
		Me.Label21.TabIndex = 213
		Me.Label21.Text = "Retención ISR"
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
		Me.txtRetencionIVA.Location = New System.Drawing.Point(342, 524)
		Me.txtRetencionIVA.MaxCaracteres = 16
		Me.txtRetencionIVA.Name = "txtRetencionIVA"
		Me.txtRetencionIVA.Oracion = False
		Me.txtRetencionIVA.Password = False
		Me.txtRetencionIVA.PoderEscribir = True
		Me.txtRetencionIVA.Rojo = False
		Me.txtRetencionIVA.Size = New System.Drawing.Size(74, 20)
		Me.txtRetencionIVA.TabIndex = 212
		Me.txtRetencionIVA.Texto = Nothing
		Me.txtRetencionIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
		Me.txtRetencionIVA.Valor = 0R
		'
		'Label23
		'
		Me.Label23.AutoSize = True
		Me.Label23.Location = New System.Drawing.Point(341, 508)
		Me.Label23.Name = "Label23"
		Me.Label23.Size = New System.Drawing.Size(76, 13)
		Me.Label23.TabIndex = 211
		Me.Label23.Text = "Retención IVA"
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
		Me.txtSubTotal.Location = New System.Drawing.Point(19, 524)
		Me.txtSubTotal.MaxCaracteres = 16
		Me.txtSubTotal.Name = "txtSubTotal"
		Me.txtSubTotal.Oracion = False
		Me.txtSubTotal.Password = False
		Me.txtSubTotal.PoderEscribir = True
		Me.txtSubTotal.Rojo = False
		Me.txtSubTotal.Size = New System.Drawing.Size(74, 20)
		Me.txtSubTotal.TabIndex = 208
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
		Me.txtDescuento.Location = New System.Drawing.Point(99, 524)
		Me.txtDescuento.MaxCaracteres = 16
		Me.txtDescuento.Name = "txtDescuento"
		Me.txtDescuento.Oracion = False
		Me.txtDescuento.Password = False
		Me.txtDescuento.PoderEscribir = True
		Me.txtDescuento.Rojo = False
		Me.txtDescuento.Size = New System.Drawing.Size(74, 20)
		Me.txtDescuento.TabIndex = 207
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
		Me.txtIVA.Location = New System.Drawing.Point(180, 524)
		Me.txtIVA.MaxCaracteres = 16
		Me.txtIVA.Name = "txtIVA"
		Me.txtIVA.Oracion = False
		Me.txtIVA.Password = False
		Me.txtIVA.PoderEscribir = True
		Me.txtIVA.Rojo = False
		Me.txtIVA.Size = New System.Drawing.Size(74, 20)
		Me.txtIVA.TabIndex = 210
		Me.txtIVA.Texto = Nothing
		Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
		Me.txtIVA.Valor = 0R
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
		Me.txtIEPS.Location = New System.Drawing.Point(262, 524)
		Me.txtIEPS.MaxCaracteres = 16
		Me.txtIEPS.Name = "txtIEPS"
		Me.txtIEPS.Oracion = False
		Me.txtIEPS.Password = False
		Me.txtIEPS.PoderEscribir = True
		Me.txtIEPS.Rojo = False
		Me.txtIEPS.Size = New System.Drawing.Size(74, 20)
		Me.txtIEPS.TabIndex = 209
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
		Me.txtTotal.Location = New System.Drawing.Point(524, 524)
		Me.txtTotal.MaxCaracteres = 16
		Me.txtTotal.Name = "txtTotal"
		Me.txtTotal.Oracion = False
		Me.txtTotal.Password = False
		Me.txtTotal.PoderEscribir = True
		Me.txtTotal.Rojo = False
		Me.txtTotal.Size = New System.Drawing.Size(74, 20)
		Me.txtTotal.TabIndex = 206
		Me.txtTotal.Texto = Nothing
		Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
		Me.txtTotal.Valor = 0R
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.Location = New System.Drawing.Point(102, 508)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(59, 13)
		Me.Label9.TabIndex = 203
		Me.Label9.Text = "Descuento"
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Location = New System.Drawing.Point(22, 508)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(46, 13)
		Me.Label8.TabIndex = 205
		Me.Label8.Text = "Subtotal"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(528, 508)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(36, 13)
		Me.Label3.TabIndex = 204
		Me.Label3.Text = "Total"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(183, 508)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(24, 13)
		Me.Label1.TabIndex = 202
		Me.Label1.Text = "IVA"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(265, 508)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(31, 13)
		Me.Label2.TabIndex = 201
		Me.Label2.Text = "IEPS"
		'
		'frmDevoluciones
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(977, 580)
		Me.ControlBox = False
		Me.Controls.Add(Me.txtRetencionISR)
		Me.Controls.Add(Me.Label21)
		Me.Controls.Add(Me.txtRetencionIVA)
		Me.Controls.Add(Me.Label23)
		Me.Controls.Add(Me.txtSubTotal)
		Me.Controls.Add(Me.txtDescuento)
		Me.Controls.Add(Me.txtIVA)
		Me.Controls.Add(Me.txtIEPS)
		Me.Controls.Add(Me.txtTotal)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.txtPRetISR)
		Me.Controls.Add(Me.lblPRetISR)
		Me.Controls.Add(Me.txtPRetIVA)
		Me.Controls.Add(Me.lblPRetIVA)
		Me.Controls.Add(Me.lblNombreVendedor)
		Me.Controls.Add(Me.PictureBox1)
		Me.Controls.Add(Me.chkIVA)
		Me.Controls.Add(Me.lblCancelado)
		Me.Controls.Add(Me.cboDocumento)
		Me.Controls.Add(Me.Label12)
		Me.Controls.Add(Me.cboElaboracion)
		Me.Controls.Add(Me.Label13)
		Me.Controls.Add(Me.txtSerie)
		Me.Controls.Add(Me.Grid)
		Me.Controls.Add(Me.lblElaboracion)
		Me.Controls.Add(Me.lblDesctoCabeza)
		Me.Controls.Add(Me.txtDescuentoGeneral)
		Me.Controls.Add(Me.lblCFDI)
		Me.Controls.Add(Me.btnCliente)
		Me.Controls.Add(Me.lblFactura)
		Me.Controls.Add(Me.panelReferencia)
		Me.Controls.Add(Me.cboPrecio)
		Me.Controls.Add(Me.lblPrecio)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.txtObservaciones)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.txtCliente)
		Me.Controls.Add(Me.txtNombreCliente)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.txtUsuario)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.txtFolio)
		Me.Controls.Add(Me.txtFecha)
		Me.Controls.Add(Me.Label5)
		Me.Name = "frmDevoluciones"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Devoluciones"
		CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.panelReferencia.ResumeLayout(False)
		Me.panelReferencia.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
End Class
