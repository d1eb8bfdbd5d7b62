Partial Class frmRemisionesTapas
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblNombreVendedor = New System.Windows.Forms.Label()
        Me.imgSync = New System.Windows.Forms.PictureBox()
        Me.btnHistory = New System.Windows.Forms.Button()
        Me.lblDesctoGeneral = New System.Windows.Forms.Label()
        Me.txtDescuentoGeneral = New ClassLibrary1.UserControl1()
        Me.txtSaldo = New ClassLibrary1.UserControl1()
        Me.btnWS = New System.Windows.Forms.Button()
        Me.btnAnalisisCxC = New System.Windows.Forms.Button()
        Me.lblContado = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSerie = New ClassLibrary1.UserControl1()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.cboDocumento = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblVendedor = New System.Windows.Forms.Label()
        Me.txtVendedor = New ClassLibrary1.UserControl1()
        Me.btnCliente = New System.Windows.Forms.Button()
        Me.cboPrecio = New System.Windows.Forms.ComboBox()
        Me.txtDoctoReferencia = New ClassLibrary1.UserControl1()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.cboElaboracion = New System.Windows.Forms.ComboBox()
        Me.lblElaboracion = New System.Windows.Forms.Label()
        Me.txtFechaVencimiento = New ClassLibrary1.UserControl1()
        Me.lblFechaVencimiento = New System.Windows.Forms.Label()
        Me.lblDiasCredito = New System.Windows.Forms.Label()
        Me.txtDiasCredito = New ClassLibrary1.UserControl1()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtNombreCliente = New ClassLibrary1.UserControl1()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnExportar = New System.Windows.Forms.Button()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnCFDI = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSubTotal = New ClassLibrary1.UserControl1()
        Me.txtDescuento = New ClassLibrary1.UserControl1()
        Me.txtIVA = New ClassLibrary1.UserControl1()
        Me.txtIEPS = New ClassLibrary1.UserControl1()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.lblCancelado = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.panelCredito = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtlimCredito = New ClassLibrary1.UserControl1()
        Me.txtMontoMax = New ClassLibrary1.UserControl1()
        Me.lblLim = New System.Windows.Forms.Label()
        Me.txtSaldoTotal = New ClassLibrary1.UserControl1()
        Me.lblSaldoGrupo = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblExistencia = New System.Windows.Forms.Label()
        Me.txtPartidas = New ClassLibrary1.UserControl1()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtArticulos = New ClassLibrary1.UserControl1()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblInteres = New System.Windows.Forms.Label()
        Me.lblCFDI = New System.Windows.Forms.Label()
        Me.lblAfectoCxC = New System.Windows.Forms.Label()
        Me.txtPDescto = New ClassLibrary1.UserControl1()
        Me.lblPDescto = New System.Windows.Forms.Label()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.lblAbierta = New System.Windows.Forms.Label()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtPrecio = New ClassLibrary1.UserControl1()
        Me.txtCantidad = New ClassLibrary1.UserControl1()
        Me.txtCodigo = New ClassLibrary1.UserControl1()
        Me.lblCantidad = New System.Windows.Forms.Label()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.Borde = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.tmrCantidad = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPrecio = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCodigo = New System.Windows.Forms.Timer(Me.components)
        Me.tmrMensaje = New System.Windows.Forms.Timer(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tmrLimpiar = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.imgSync, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.panelCredito.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.lblNombreVendedor)
        Me.Panel1.Controls.Add(Me.imgSync)
        Me.Panel1.Controls.Add(Me.btnHistory)
        Me.Panel1.Controls.Add(Me.lblDesctoGeneral)
        Me.Panel1.Controls.Add(Me.txtDescuentoGeneral)
        Me.Panel1.Controls.Add(Me.txtSaldo)
        Me.Panel1.Controls.Add(Me.btnWS)
        Me.Panel1.Controls.Add(Me.btnAnalisisCxC)
        Me.Panel1.Controls.Add(Me.lblContado)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtUsuario)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtSerie)
        Me.Panel1.Controls.Add(Me.txtFolio)
        Me.Panel1.Controls.Add(Me.cboDocumento)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.lblVendedor)
        Me.Panel1.Controls.Add(Me.txtVendedor)
        Me.Panel1.Controls.Add(Me.btnCliente)
        Me.Panel1.Controls.Add(Me.cboPrecio)
        Me.Panel1.Controls.Add(Me.txtDoctoReferencia)
        Me.Panel1.Controls.Add(Me.lblReferencia)
        Me.Panel1.Controls.Add(Me.cboElaboracion)
        Me.Panel1.Controls.Add(Me.lblElaboracion)
        Me.Panel1.Controls.Add(Me.txtFechaVencimiento)
        Me.Panel1.Controls.Add(Me.lblFechaVencimiento)
        Me.Panel1.Controls.Add(Me.lblDiasCredito)
        Me.Panel1.Controls.Add(Me.txtDiasCredito)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtCliente)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtNombreCliente)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.txtFecha)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1023, 103)
        Me.Panel1.TabIndex = 160
        '
        'lblNombreVendedor
        '
        Me.lblNombreVendedor.AutoSize = True
        Me.lblNombreVendedor.Location = New System.Drawing.Point(881, 74)
        Me.lblNombreVendedor.Name = "lblNombreVendedor"
        Me.lblNombreVendedor.Size = New System.Drawing.Size(0, 13)
        Me.lblNombreVendedor.TabIndex = 226
        Me.lblNombreVendedor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgSync
        '
        Me.imgSync.Image = My.Resources.Resources._1380257557_519840_52_Cloud_Sync
        Me.imgSync.Location = New System.Drawing.Point(603, 6)
        Me.imgSync.Name = "imgSync"
        Me.imgSync.Size = New System.Drawing.Size(32, 32)
        Me.imgSync.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgSync.TabIndex = 225
        Me.imgSync.TabStop = False
        '
        'btnHistory
        '
        Me.btnHistory.Image = My.Resources.Resources._1373953472_order_history
        Me.btnHistory.Location = New System.Drawing.Point(558, 10)
        Me.btnHistory.Name = "btnHistory"
        Me.btnHistory.Size = New System.Drawing.Size(29, 23)
        Me.btnHistory.TabIndex = 224
        Me.btnHistory.UseVisualStyleBackColor = True
        '
        'lblDesctoGeneral
        '
        Me.lblDesctoGeneral.AutoSize = True
        Me.lblDesctoGeneral.Location = New System.Drawing.Point(600, 41)
        Me.lblDesctoGeneral.Name = "lblDesctoGeneral"
        Me.lblDesctoGeneral.Size = New System.Drawing.Size(41, 13)
        Me.lblDesctoGeneral.TabIndex = 223
        Me.lblDesctoGeneral.Text = "Descto"
        '
        'txtDescuentoGeneral
        '
        Me.txtDescuentoGeneral.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescuentoGeneral.BackColor = System.Drawing.Color.DarkGray
        Me.txtDescuentoGeneral.Bloqueado = False
        Me.txtDescuentoGeneral.ButtonVisible = False
        Me.txtDescuentoGeneral.Fecha = New Date(CType(0, Long))
        Me.txtDescuentoGeneral.Hora = Nothing
        Me.txtDescuentoGeneral.Location = New System.Drawing.Point(643, 38)
        Me.txtDescuentoGeneral.MaxCaracteres = 0
        Me.txtDescuentoGeneral.Name = "txtDescuentoGeneral"
        Me.txtDescuentoGeneral.Oracion = False
        Me.txtDescuentoGeneral.Password = False
        Me.txtDescuentoGeneral.PoderEscribir = True
        Me.txtDescuentoGeneral.Size = New System.Drawing.Size(43, 20)
        Me.txtDescuentoGeneral.TabIndex = 222
        Me.txtDescuentoGeneral.Texto = Nothing
        Me.txtDescuentoGeneral.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Money
        Me.txtDescuentoGeneral.Valor = 0.0R
        '
        'txtSaldo
        '
        Me.txtSaldo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSaldo.BackColor = System.Drawing.Color.DarkGray
        Me.txtSaldo.Bloqueado = False
        Me.txtSaldo.ButtonVisible = False
        Me.txtSaldo.Enabled = False
        Me.txtSaldo.Fecha = New Date(CType(0, Long))
        Me.txtSaldo.Hora = Nothing
        Me.txtSaldo.Location = New System.Drawing.Point(643, 70)
        Me.txtSaldo.MaxCaracteres = 0
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Oracion = False
        Me.txtSaldo.Password = False
        Me.txtSaldo.PoderEscribir = True
        Me.txtSaldo.Size = New System.Drawing.Size(83, 20)
        Me.txtSaldo.TabIndex = 221
        Me.txtSaldo.Texto = Nothing
        Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Money
        Me.txtSaldo.Valor = 0.0R
        Me.txtSaldo.Visible = False
        '
        'btnWS
        '
        Me.btnWS.Image = My.Resources.Resources._1367448356_list_accept
        Me.btnWS.Location = New System.Drawing.Point(608, 69)
        Me.btnWS.Name = "btnWS"
        Me.btnWS.Size = New System.Drawing.Size(29, 23)
        Me.btnWS.TabIndex = 220
        Me.btnWS.UseVisualStyleBackColor = True
        Me.btnWS.Visible = False
        '
        'btnAnalisisCxC
        '
        Me.btnAnalisisCxC.Image = My.Resources.Resources._1369507967_info_rhombus2
        Me.btnAnalisisCxC.Location = New System.Drawing.Point(558, 68)
        Me.btnAnalisisCxC.Name = "btnAnalisisCxC"
        Me.btnAnalisisCxC.Size = New System.Drawing.Size(29, 23)
        Me.btnAnalisisCxC.TabIndex = 219
        Me.btnAnalisisCxC.UseVisualStyleBackColor = True
        Me.btnAnalisisCxC.Visible = False
        '
        'lblContado
        '
        Me.lblContado.AutoSize = True
        Me.lblContado.BackColor = System.Drawing.Color.Blue
        Me.lblContado.ForeColor = System.Drawing.Color.White
        Me.lblContado.Location = New System.Drawing.Point(412, 73)
        Me.lblContado.Name = "lblContado"
        Me.lblContado.Size = New System.Drawing.Size(97, 13)
        Me.lblContado.TabIndex = 218
        Me.lblContado.Text = "Cliente de Contado"
        Me.lblContado.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(705, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 212
        Me.Label4.Text = "Usuario"
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(754, 7)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Size = New System.Drawing.Size(50, 20)
        Me.txtUsuario.TabIndex = 213
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtUsuario.Valor = 0.0R
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(828, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 214
        Me.Label13.Text = "Serie"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(901, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 216
        Me.Label1.Text = "Folio"
        '
        'txtSerie
        '
        Me.txtSerie.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSerie.BackColor = System.Drawing.SystemColors.Control
        Me.txtSerie.Bloqueado = False
        Me.txtSerie.ButtonVisible = False
        Me.txtSerie.Enabled = False
        Me.txtSerie.Fecha = New Date(CType(0, Long))
        Me.txtSerie.Hora = Nothing
        Me.txtSerie.Location = New System.Drawing.Point(865, 7)
        Me.txtSerie.MaxCaracteres = 16
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Password = False
        Me.txtSerie.PoderEscribir = True
        Me.txtSerie.Size = New System.Drawing.Size(29, 20)
        Me.txtSerie.TabIndex = 215
        Me.txtSerie.Texto = ""
        Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Varchar
        Me.txtSerie.Valor = 0.0R
        '
        'txtFolio
        '
        Me.txtFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolio.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolio.Bloqueado = False
        Me.txtFolio.ButtonVisible = False
        Me.txtFolio.Enabled = False
        Me.txtFolio.Fecha = New Date(CType(0, Long))
        Me.txtFolio.Hora = Nothing
        Me.txtFolio.Location = New System.Drawing.Point(936, 7)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Size = New System.Drawing.Size(43, 20)
        Me.txtFolio.TabIndex = 217
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Varchar
        Me.txtFolio.Valor = 0.0R
        '
        'cboDocumento
        '
        Me.cboDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocumento.FormattingEnabled = True
        Me.cboDocumento.Location = New System.Drawing.Point(260, 12)
        Me.cboDocumento.Name = "cboDocumento"
        Me.cboDocumento.Size = New System.Drawing.Size(121, 21)
        Me.cboDocumento.TabIndex = 211
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(192, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 210
        Me.Label5.Text = "Documento"
        '
        'lblVendedor
        '
        Me.lblVendedor.AutoSize = True
        Me.lblVendedor.Location = New System.Drawing.Point(735, 73)
        Me.lblVendedor.Name = "lblVendedor"
        Me.lblVendedor.Size = New System.Drawing.Size(53, 13)
        Me.lblVendedor.TabIndex = 208
        Me.lblVendedor.Text = "Vendedor"
        Me.lblVendedor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtVendedor
        '
        Me.txtVendedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtVendedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtVendedor.Bloqueado = True
        Me.txtVendedor.ButtonVisible = True
        Me.txtVendedor.Fecha = New Date(CType(0, Long))
        Me.txtVendedor.Hora = Nothing
        Me.txtVendedor.Location = New System.Drawing.Point(788, 70)
        Me.txtVendedor.MaxCaracteres = 10
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Oracion = False
        Me.txtVendedor.Password = False
        Me.txtVendedor.PoderEscribir = True
        Me.txtVendedor.Size = New System.Drawing.Size(105, 20)
        Me.txtVendedor.TabIndex = 209
        Me.txtVendedor.Texto = ""
        Me.txtVendedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Varchar
        Me.txtVendedor.Valor = 0.0R
        '
        'btnCliente
        '
        Me.btnCliente.Enabled = False
        Me.btnCliente.Image = My.Resources.Resources._1368223923_User_Card
        Me.btnCliente.Location = New System.Drawing.Point(558, 37)
        Me.btnCliente.Name = "btnCliente"
        Me.btnCliente.Size = New System.Drawing.Size(29, 23)
        Me.btnCliente.TabIndex = 207
        Me.btnCliente.UseVisualStyleBackColor = True
        '
        'cboPrecio
        '
        Me.cboPrecio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrecio.FormattingEnabled = True
        Me.cboPrecio.Location = New System.Drawing.Point(467, 11)
        Me.cboPrecio.Name = "cboPrecio"
        Me.cboPrecio.Size = New System.Drawing.Size(85, 21)
        Me.cboPrecio.TabIndex = 202
        '
        'txtDoctoReferencia
        '
        Me.txtDoctoReferencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDoctoReferencia.BackColor = System.Drawing.SystemColors.Control
        Me.txtDoctoReferencia.Bloqueado = False
        Me.txtDoctoReferencia.ButtonVisible = True
        Me.txtDoctoReferencia.Fecha = New Date(CType(0, Long))
        Me.txtDoctoReferencia.Hora = Nothing
        Me.txtDoctoReferencia.Location = New System.Drawing.Point(248, 68)
        Me.txtDoctoReferencia.MaxCaracteres = 16
        Me.txtDoctoReferencia.Name = "txtDoctoReferencia"
        Me.txtDoctoReferencia.Oracion = False
        Me.txtDoctoReferencia.Password = False
        Me.txtDoctoReferencia.PoderEscribir = True
        Me.txtDoctoReferencia.Size = New System.Drawing.Size(158, 20)
        Me.txtDoctoReferencia.TabIndex = 206
        Me.txtDoctoReferencia.Texto = ""
        Me.txtDoctoReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Varchar
        Me.txtDoctoReferencia.Valor = 0.0R
        Me.txtDoctoReferencia.Visible = False
        '
        'lblReferencia
        '
        Me.lblReferencia.AutoSize = True
        Me.lblReferencia.Location = New System.Drawing.Point(183, 73)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(59, 13)
        Me.lblReferencia.TabIndex = 205
        Me.lblReferencia.Text = "Referencia"
        Me.lblReferencia.Visible = False
        '
        'cboElaboracion
        '
        Me.cboElaboracion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboElaboracion.FormattingEnabled = True
        Me.cboElaboracion.Items.AddRange(New Object() {"DIRECTA", "ENLAZADA"})
        Me.cboElaboracion.Location = New System.Drawing.Point(84, 68)
        Me.cboElaboracion.Name = "cboElaboracion"
        Me.cboElaboracion.Size = New System.Drawing.Size(81, 21)
        Me.cboElaboracion.TabIndex = 204
        '
        'lblElaboracion
        '
        Me.lblElaboracion.AutoSize = True
        Me.lblElaboracion.Location = New System.Drawing.Point(18, 72)
        Me.lblElaboracion.Name = "lblElaboracion"
        Me.lblElaboracion.Size = New System.Drawing.Size(63, 13)
        Me.lblElaboracion.TabIndex = 203
        Me.lblElaboracion.Text = "Elaboracion"
        '
        'txtFechaVencimiento
        '
        Me.txtFechaVencimiento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaVencimiento.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaVencimiento.Bloqueado = False
        Me.txtFechaVencimiento.ButtonVisible = True
        Me.txtFechaVencimiento.Enabled = False
        Me.txtFechaVencimiento.Fecha = New Date(CType(0, Long))
        Me.txtFechaVencimiento.Hora = Nothing
        Me.txtFechaVencimiento.Location = New System.Drawing.Point(884, 38)
        Me.txtFechaVencimiento.MaxCaracteres = 16
        Me.txtFechaVencimiento.Name = "txtFechaVencimiento"
        Me.txtFechaVencimiento.Oracion = False
        Me.txtFechaVencimiento.Password = False
        Me.txtFechaVencimiento.PoderEscribir = True
        Me.txtFechaVencimiento.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaVencimiento.TabIndex = 200
        Me.txtFechaVencimiento.Texto = Nothing
        Me.txtFechaVencimiento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaVencimiento.Valor = 0.0R
        Me.txtFechaVencimiento.Visible = False
        '
        'lblFechaVencimiento
        '
        Me.lblFechaVencimiento.AutoSize = True
        Me.lblFechaVencimiento.Location = New System.Drawing.Point(818, 41)
        Me.lblFechaVencimiento.Name = "lblFechaVencimiento"
        Me.lblFechaVencimiento.Size = New System.Drawing.Size(65, 13)
        Me.lblFechaVencimiento.TabIndex = 199
        Me.lblFechaVencimiento.Text = "Fecha Venc"
        Me.lblFechaVencimiento.Visible = False
        '
        'lblDiasCredito
        '
        Me.lblDiasCredito.AutoSize = True
        Me.lblDiasCredito.Location = New System.Drawing.Point(707, 41)
        Me.lblDiasCredito.Name = "lblDiasCredito"
        Me.lblDiasCredito.Size = New System.Drawing.Size(64, 13)
        Me.lblDiasCredito.TabIndex = 197
        Me.lblDiasCredito.Text = "Dias Crédito"
        Me.lblDiasCredito.Visible = False
        '
        'txtDiasCredito
        '
        Me.txtDiasCredito.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDiasCredito.BackColor = System.Drawing.SystemColors.Control
        Me.txtDiasCredito.Bloqueado = False
        Me.txtDiasCredito.ButtonVisible = False
        Me.txtDiasCredito.Fecha = New Date(CType(0, Long))
        Me.txtDiasCredito.Hora = Nothing
        Me.txtDiasCredito.Location = New System.Drawing.Point(777, 38)
        Me.txtDiasCredito.MaxCaracteres = 16
        Me.txtDiasCredito.Name = "txtDiasCredito"
        Me.txtDiasCredito.Oracion = False
        Me.txtDiasCredito.Password = False
        Me.txtDiasCredito.PoderEscribir = True
        Me.txtDiasCredito.Size = New System.Drawing.Size(32, 20)
        Me.txtDiasCredito.TabIndex = 198
        Me.txtDiasCredito.Texto = ""
        Me.txtDiasCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Varchar
        Me.txtDiasCredito.Valor = 0.0R
        Me.txtDiasCredito.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(42, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 194
        Me.Label11.Text = "Cliente"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente.Bloqueado = False
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(84, 38)
        Me.txtCliente.MaxCaracteres = 16
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.PoderEscribir = True
        Me.txtCliente.Size = New System.Drawing.Size(95, 20)
        Me.txtCliente.TabIndex = 195
        Me.txtCliente.Texto = ""
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Varchar
        Me.txtCliente.Valor = 0.0R
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(424, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 201
        Me.Label10.Text = "Precio"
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
        Me.txtNombreCliente.Location = New System.Drawing.Point(185, 38)
        Me.txtNombreCliente.MaxCaracteres = 16
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.PoderEscribir = True
        Me.txtNombreCliente.Size = New System.Drawing.Size(367, 20)
        Me.txtNombreCliente.TabIndex = 196
        Me.txtNombreCliente.Texto = ""
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Varchar
        Me.txtNombreCliente.Valor = 0.0R
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(44, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 13)
        Me.Label12.TabIndex = 192
        Me.Label12.Text = "Fecha"
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(84, 12)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 193
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0.0R
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnExportar)
        Me.Panel2.Controls.Add(Me.btnImportar)
        Me.Panel2.Controls.Add(Me.btnCancelar)
        Me.Panel2.Controls.Add(Me.btnNuevo)
        Me.Panel2.Controls.Add(Me.btnCFDI)
        Me.Panel2.Controls.Add(Me.btnImprimir)
        Me.Panel2.Controls.Add(Me.btnAceptar)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 575)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1023, 24)
        Me.Panel2.TabIndex = 161
        '
        'btnExportar
        '
        Me.btnExportar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnExportar.Enabled = False
        Me.btnExportar.Image = My.Resources.Resources.export
        Me.btnExportar.Location = New System.Drawing.Point(32, 0)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(32, 24)
        Me.btnExportar.TabIndex = 87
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
        Me.btnImportar.TabIndex = 86
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancelar.Image = My.Resources.Resources._1366517953_cancel
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(441, 0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(97, 24)
        Me.btnCancelar.TabIndex = 85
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
        Me.btnNuevo.Location = New System.Drawing.Point(538, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
        Me.btnNuevo.TabIndex = 84
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnCFDI
        '
        Me.btnCFDI.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCFDI.Enabled = False
        Me.btnCFDI.Image = My.Resources.Resources.file_xml
        Me.btnCFDI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCFDI.Location = New System.Drawing.Point(635, 0)
        Me.btnCFDI.Name = "btnCFDI"
        Me.btnCFDI.Size = New System.Drawing.Size(97, 24)
        Me.btnCFDI.TabIndex = 83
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
        Me.btnImprimir.Location = New System.Drawing.Point(732, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 82
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(829, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 81
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(926, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 80
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.txtSubTotal)
        Me.Panel4.Controls.Add(Me.txtDescuento)
        Me.Panel4.Controls.Add(Me.txtIVA)
        Me.Panel4.Controls.Add(Me.txtIEPS)
        Me.Panel4.Controls.Add(Me.txtObservaciones)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.txtTotal)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 522)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1023, 53)
        Me.Panel4.TabIndex = 163
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(700, 11)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 163
        Me.Label9.Text = "Descuento"
        Me.Label9.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(610, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 165
        Me.Label8.Text = "Subtotal"
        Me.Label8.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(936, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 164
        Me.Label3.Text = "Total"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(781, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 13)
        Me.Label6.TabIndex = 162
        Me.Label6.Text = "IVA"
        Me.Label6.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(862, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(31, 13)
        Me.Label7.TabIndex = 161
        Me.Label7.Text = "IEPS"
        Me.Label7.Visible = False
        '
        'txtSubTotal
        '
        Me.txtSubTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubTotal.Bloqueado = False
        Me.txtSubTotal.ButtonVisible = False
        Me.txtSubTotal.Enabled = False
        Me.txtSubTotal.Fecha = New Date(CType(0, Long))
        Me.txtSubTotal.Hora = Nothing
        Me.txtSubTotal.Location = New System.Drawing.Point(607, 27)
        Me.txtSubTotal.MaxCaracteres = 16
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.Oracion = False
        Me.txtSubTotal.Password = False
        Me.txtSubTotal.PoderEscribir = True
        Me.txtSubTotal.Size = New System.Drawing.Size(72, 20)
        Me.txtSubTotal.TabIndex = 160
        Me.txtSubTotal.Texto = Nothing
        Me.txtSubTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Money
        Me.txtSubTotal.Valor = 0.0R
        Me.txtSubTotal.Visible = False
        '
        'txtDescuento
        '
        Me.txtDescuento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescuento.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescuento.Bloqueado = False
        Me.txtDescuento.ButtonVisible = False
        Me.txtDescuento.Enabled = False
        Me.txtDescuento.Fecha = New Date(CType(0, Long))
        Me.txtDescuento.Hora = Nothing
        Me.txtDescuento.Location = New System.Drawing.Point(696, 27)
        Me.txtDescuento.MaxCaracteres = 16
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Oracion = False
        Me.txtDescuento.Password = False
        Me.txtDescuento.PoderEscribir = True
        Me.txtDescuento.Size = New System.Drawing.Size(72, 20)
        Me.txtDescuento.TabIndex = 158
        Me.txtDescuento.Texto = Nothing
        Me.txtDescuento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Money
        Me.txtDescuento.Valor = 0.0R
        Me.txtDescuento.Visible = False
        '
        'txtIVA
        '
        Me.txtIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIVA.BackColor = System.Drawing.SystemColors.Control
        Me.txtIVA.Bloqueado = False
        Me.txtIVA.ButtonVisible = False
        Me.txtIVA.Enabled = False
        Me.txtIVA.Fecha = New Date(CType(0, Long))
        Me.txtIVA.Hora = Nothing
        Me.txtIVA.Location = New System.Drawing.Point(777, 27)
        Me.txtIVA.MaxCaracteres = 16
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.PoderEscribir = True
        Me.txtIVA.Size = New System.Drawing.Size(72, 20)
        Me.txtIVA.TabIndex = 156
        Me.txtIVA.Texto = Nothing
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Money
        Me.txtIVA.Valor = 0.0R
        Me.txtIVA.Visible = False
        '
        'txtIEPS
        '
        Me.txtIEPS.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIEPS.BackColor = System.Drawing.SystemColors.Control
        Me.txtIEPS.Bloqueado = False
        Me.txtIEPS.ButtonVisible = False
        Me.txtIEPS.Enabled = False
        Me.txtIEPS.Fecha = New Date(CType(0, Long))
        Me.txtIEPS.Hora = Nothing
        Me.txtIEPS.Location = New System.Drawing.Point(858, 27)
        Me.txtIEPS.MaxCaracteres = 16
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.PoderEscribir = True
        Me.txtIEPS.Size = New System.Drawing.Size(72, 20)
        Me.txtIEPS.TabIndex = 154
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Money
        Me.txtIEPS.Valor = 0.0R
        Me.txtIEPS.Visible = False
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(10, 27)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(462, 20)
        Me.txtObservaciones.TabIndex = 150
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 148
        Me.Label2.Text = "Observaciones"
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(939, 27)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = True
        Me.txtTotal.Size = New System.Drawing.Size(72, 20)
        Me.txtTotal.TabIndex = 147
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Money
        Me.txtTotal.Valor = 0.0R
        '
        'lblCancelado
        '
        Me.lblCancelado.AutoSize = True
        Me.lblCancelado.BackColor = System.Drawing.Color.Red
        Me.lblCancelado.ForeColor = System.Drawing.Color.White
        Me.lblCancelado.Location = New System.Drawing.Point(332, 62)
        Me.lblCancelado.Name = "lblCancelado"
        Me.lblCancelado.Size = New System.Drawing.Size(145, 13)
        Me.lblCancelado.TabIndex = 153
        Me.lblCancelado.Text = "DOCUMENTO CANCELADO"
        Me.lblCancelado.Visible = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel5.Controls.Add(Me.panelCredito)
        Me.Panel5.Controls.Add(Me.lblExistencia)
        Me.Panel5.Controls.Add(Me.txtPartidas)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Controls.Add(Me.txtArticulos)
        Me.Panel5.Controls.Add(Me.Label15)
        Me.Panel5.Controls.Add(Me.lblCancelado)
        Me.Panel5.Controls.Add(Me.lblInteres)
        Me.Panel5.Controls.Add(Me.lblCFDI)
        Me.Panel5.Controls.Add(Me.lblAfectoCxC)
        Me.Panel5.Controls.Add(Me.txtPDescto)
        Me.Panel5.Controls.Add(Me.lblPDescto)
        Me.Panel5.Controls.Add(Me.lblMensaje)
        Me.Panel5.Controls.Add(Me.lblAbierta)
        Me.Panel5.Controls.Add(Me.lblDescripcion)
        Me.Panel5.Controls.Add(Me.txtPrecio)
        Me.Panel5.Controls.Add(Me.txtCantidad)
        Me.Panel5.Controls.Add(Me.txtCodigo)
        Me.Panel5.Controls.Add(Me.lblCantidad)
        Me.Panel5.Controls.Add(Me.lblPrecio)
        Me.Panel5.Controls.Add(Me.lblCodigo)
        Me.Panel5.Controls.Add(Me.ShapeContainer1)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 437)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1023, 85)
        Me.Panel5.TabIndex = 164
        '
        'panelCredito
        '
        Me.panelCredito.Controls.Add(Me.Label16)
        Me.panelCredito.Controls.Add(Me.txtlimCredito)
        Me.panelCredito.Controls.Add(Me.txtMontoMax)
        Me.panelCredito.Controls.Add(Me.lblLim)
        Me.panelCredito.Controls.Add(Me.txtSaldoTotal)
        Me.panelCredito.Controls.Add(Me.lblSaldoGrupo)
        Me.panelCredito.Controls.Add(Me.Label22)
        Me.panelCredito.Location = New System.Drawing.Point(724, -3)
        Me.panelCredito.Name = "panelCredito"
        Me.panelCredito.Size = New System.Drawing.Size(191, 90)
        Me.panelCredito.TabIndex = 262
        Me.panelCredito.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(47, 3)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(92, 13)
        Me.Label16.TabIndex = 181
        Me.Label16.Text = "STATUS DE CXC"
        Me.Label16.Visible = False
        '
        'txtlimCredito
        '
        Me.txtlimCredito.AccessibleDescription = "Caja de Texto Personalizada"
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
        Me.txtlimCredito.Size = New System.Drawing.Size(83, 20)
        Me.txtlimCredito.TabIndex = 180
        Me.txtlimCredito.Texto = Nothing
        Me.txtlimCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Money
        Me.txtlimCredito.Valor = 0.0R
        '
        'txtMontoMax
        '
        Me.txtMontoMax.AccessibleDescription = "Caja de Texto Personalizada"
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
        Me.txtMontoMax.Size = New System.Drawing.Size(83, 20)
        Me.txtMontoMax.TabIndex = 180
        Me.txtMontoMax.Texto = Nothing
        Me.txtMontoMax.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Money
        Me.txtMontoMax.Valor = 0.0R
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
        Me.txtSaldoTotal.Size = New System.Drawing.Size(83, 20)
        Me.txtSaldoTotal.TabIndex = 180
        Me.txtSaldoTotal.Texto = Nothing
        Me.txtSaldoTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Money
        Me.txtSaldoTotal.Valor = 0.0R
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
        'lblExistencia
        '
        Me.lblExistencia.AutoSize = True
        Me.lblExistencia.BackColor = System.Drawing.Color.Red
        Me.lblExistencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExistencia.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblExistencia.Location = New System.Drawing.Point(9, 6)
        Me.lblExistencia.Name = "lblExistencia"
        Me.lblExistencia.Size = New System.Drawing.Size(33, 25)
        Me.lblExistencia.TabIndex = 261
        Me.lblExistencia.Text = "   "
        Me.lblExistencia.Visible = False
        '
        'txtPartidas
        '
        Me.txtPartidas.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPartidas.BackColor = System.Drawing.Color.DarkGray
        Me.txtPartidas.Bloqueado = False
        Me.txtPartidas.ButtonVisible = False
        Me.txtPartidas.Enabled = False
        Me.txtPartidas.Fecha = New Date(CType(0, Long))
        Me.txtPartidas.Hora = Nothing
        Me.txtPartidas.Location = New System.Drawing.Point(975, 31)
        Me.txtPartidas.MaxCaracteres = 0
        Me.txtPartidas.Name = "txtPartidas"
        Me.txtPartidas.Oracion = False
        Me.txtPartidas.Password = False
        Me.txtPartidas.PoderEscribir = True
        Me.txtPartidas.Size = New System.Drawing.Size(36, 20)
        Me.txtPartidas.TabIndex = 260
        Me.txtPartidas.Texto = ""
        Me.txtPartidas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Varchar
        Me.txtPartidas.Valor = 0.0R
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(927, 34)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(45, 13)
        Me.Label14.TabIndex = 259
        Me.Label14.Text = "Partidas"
        '
        'txtArticulos
        '
        Me.txtArticulos.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArticulos.BackColor = System.Drawing.Color.DarkGray
        Me.txtArticulos.Bloqueado = False
        Me.txtArticulos.ButtonVisible = False
        Me.txtArticulos.Enabled = False
        Me.txtArticulos.Fecha = New Date(CType(0, Long))
        Me.txtArticulos.Hora = Nothing
        Me.txtArticulos.Location = New System.Drawing.Point(975, 6)
        Me.txtArticulos.MaxCaracteres = 0
        Me.txtArticulos.Name = "txtArticulos"
        Me.txtArticulos.Oracion = False
        Me.txtArticulos.Password = False
        Me.txtArticulos.PoderEscribir = True
        Me.txtArticulos.Size = New System.Drawing.Size(36, 20)
        Me.txtArticulos.TabIndex = 258
        Me.txtArticulos.Texto = ""
        Me.txtArticulos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Varchar
        Me.txtArticulos.Valor = 0.0R
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(926, 9)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 13)
        Me.Label15.TabIndex = 257
        Me.Label15.Text = "Articulos"
        '
        'lblInteres
        '
        Me.lblInteres.AutoSize = True
        Me.lblInteres.BackColor = System.Drawing.Color.Blue
        Me.lblInteres.ForeColor = System.Drawing.Color.White
        Me.lblInteres.Location = New System.Drawing.Point(282, 11)
        Me.lblInteres.Name = "lblInteres"
        Me.lblInteres.Size = New System.Drawing.Size(97, 13)
        Me.lblInteres.TabIndex = 255
        Me.lblInteres.Text = "Cliente de Contado"
        Me.lblInteres.Visible = False
        '
        'lblCFDI
        '
        Me.lblCFDI.AutoSize = True
        Me.lblCFDI.BackColor = System.Drawing.Color.Red
        Me.lblCFDI.ForeColor = System.Drawing.Color.White
        Me.lblCFDI.Location = New System.Drawing.Point(483, 62)
        Me.lblCFDI.Name = "lblCFDI"
        Me.lblCFDI.Size = New System.Drawing.Size(79, 13)
        Me.lblCFDI.TabIndex = 193
        Me.lblCFDI.Text = "CFDI EMITIDO"
        Me.lblCFDI.Visible = False
        '
        'lblAfectoCxC
        '
        Me.lblAfectoCxC.AutoSize = True
        Me.lblAfectoCxC.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblAfectoCxC.ForeColor = System.Drawing.Color.White
        Me.lblAfectoCxC.Location = New System.Drawing.Point(483, 39)
        Me.lblAfectoCxC.Name = "lblAfectoCxC"
        Me.lblAfectoCxC.Size = New System.Drawing.Size(73, 13)
        Me.lblAfectoCxC.TabIndex = 192
        Me.lblAfectoCxC.Text = "AFECTO CXC"
        Me.lblAfectoCxC.Visible = False
        '
        'txtPDescto
        '
        Me.txtPDescto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPDescto.BackColor = System.Drawing.SystemColors.Control
        Me.txtPDescto.Bloqueado = False
        Me.txtPDescto.ButtonVisible = False
        Me.txtPDescto.Fecha = New Date(CType(0, Long))
        Me.txtPDescto.Hora = Nothing
        Me.txtPDescto.Location = New System.Drawing.Point(383, 55)
        Me.txtPDescto.MaxCaracteres = 16
        Me.txtPDescto.Name = "txtPDescto"
        Me.txtPDescto.Oracion = False
        Me.txtPDescto.Password = False
        Me.txtPDescto.PoderEscribir = True
        Me.txtPDescto.Size = New System.Drawing.Size(81, 20)
        Me.txtPDescto.TabIndex = 130
        Me.txtPDescto.Texto = Nothing
        Me.txtPDescto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Money
        Me.txtPDescto.Valor = 0.0R
        Me.txtPDescto.Visible = False
        '
        'lblPDescto
        '
        Me.lblPDescto.AutoSize = True
        Me.lblPDescto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDescto.Location = New System.Drawing.Point(386, 37)
        Me.lblPDescto.Name = "lblPDescto"
        Me.lblPDescto.Size = New System.Drawing.Size(49, 13)
        Me.lblPDescto.TabIndex = 129
        Me.lblPDescto.Text = "%Descto"
        Me.lblPDescto.Visible = False
        '
        'lblMensaje
        '
        Me.lblMensaje.AutoSize = True
        Me.lblMensaje.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblMensaje.Location = New System.Drawing.Point(388, 28)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(143, 25)
        Me.lblMensaje.TabIndex = 128
        Me.lblMensaje.Text = "Nota Abierta"
        Me.lblMensaje.Visible = False
        '
        'lblAbierta
        '
        Me.lblAbierta.AutoSize = True
        Me.lblAbierta.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblAbierta.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbierta.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblAbierta.Location = New System.Drawing.Point(388, 6)
        Me.lblAbierta.Name = "lblAbierta"
        Me.lblAbierta.Size = New System.Drawing.Size(143, 25)
        Me.lblAbierta.TabIndex = 127
        Me.lblAbierta.Text = "Nota Abierta"
        Me.lblAbierta.Visible = False
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripcion.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblDescripcion.Location = New System.Drawing.Point(48, 6)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(33, 25)
        Me.lblDescripcion.TabIndex = 41
        Me.lblDescripcion.Text = "   "
        Me.lblDescripcion.Visible = False
        '
        'txtPrecio
        '
        Me.txtPrecio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPrecio.BackColor = System.Drawing.SystemColors.Control
        Me.txtPrecio.Bloqueado = False
        Me.txtPrecio.ButtonVisible = False
        Me.txtPrecio.Fecha = New Date(CType(0, Long))
        Me.txtPrecio.Hora = Nothing
        Me.txtPrecio.Location = New System.Drawing.Point(286, 55)
        Me.txtPrecio.MaxCaracteres = 16
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Oracion = False
        Me.txtPrecio.Password = False
        Me.txtPrecio.PoderEscribir = True
        Me.txtPrecio.Size = New System.Drawing.Size(81, 20)
        Me.txtPrecio.TabIndex = 39
        Me.txtPrecio.Texto = Nothing
        Me.txtPrecio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Money
        Me.txtPrecio.Valor = 0.0R
        Me.txtPrecio.Visible = False
        '
        'txtCantidad
        '
        Me.txtCantidad.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCantidad.BackColor = System.Drawing.SystemColors.Control
        Me.txtCantidad.Bloqueado = False
        Me.txtCantidad.ButtonVisible = False
        Me.txtCantidad.Fecha = New Date(CType(0, Long))
        Me.txtCantidad.Hora = Nothing
        Me.txtCantidad.Location = New System.Drawing.Point(179, 55)
        Me.txtCantidad.MaxCaracteres = 16
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Oracion = False
        Me.txtCantidad.Password = False
        Me.txtCantidad.PoderEscribir = True
        Me.txtCantidad.Size = New System.Drawing.Size(81, 20)
        Me.txtCantidad.TabIndex = 38
        Me.txtCantidad.Texto = ""
        Me.txtCantidad.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Varchar
        Me.txtCantidad.Valor = 0.0R
        Me.txtCantidad.Visible = False
        '
        'txtCodigo
        '
        Me.txtCodigo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigo.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = True
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(15, 55)
        Me.txtCodigo.MaxCaracteres = 16
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Size = New System.Drawing.Size(112, 20)
        Me.txtCodigo.TabIndex = 37
        Me.txtCodigo.Texto = ""
        Me.txtCodigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Varchar
        Me.txtCodigo.Valor = 0.0R
        '
        'lblCantidad
        '
        Me.lblCantidad.AutoSize = True
        Me.lblCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCantidad.Location = New System.Drawing.Point(182, 37)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(49, 13)
        Me.lblCantidad.TabIndex = 9
        Me.lblCantidad.Text = "Cantidad"
        Me.lblCantidad.Visible = False
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio.Location = New System.Drawing.Point(289, 37)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(37, 13)
        Me.lblPrecio.TabIndex = 10
        Me.lblPrecio.Text = "Precio"
        Me.lblPrecio.Visible = False
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(16, 37)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(40, 13)
        Me.lblCodigo.TabIndex = 8
        Me.lblCodigo.Text = "Codigo"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Borde})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1023, 85)
        Me.ShapeContainer1.TabIndex = 256
        Me.ShapeContainer1.TabStop = False
        '
        'Borde
        '
        Me.Borde.BorderColor = System.Drawing.Color.Red
        Me.Borde.BorderWidth = 2
        Me.Borde.CornerRadius = 2
        Me.Borde.Location = New System.Drawing.Point(7, 33)
        Me.Borde.Name = "Borde"
        Me.Borde.Size = New System.Drawing.Size(125, 46)
        Me.Borde.Visible = False
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(0, 103)
        Me.Grid.Name = "Grid"
        Me.Grid.Size = New System.Drawing.Size(1023, 334)
        Me.Grid.TabIndex = 165
        '
        'tmrMensaje
        '
        Me.tmrMensaje.Interval = 500
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'tmrLimpiar
        '
        Me.tmrLimpiar.Interval = 50
        '
        'frmRemisionesTapas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1023, 599)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frmRemisionesTapas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Remisiones, Comercial Ejemplo"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.imgSync, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.panelCredito.ResumeLayout(False)
        Me.panelCredito.PerformLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
