Partial Class frmDevCompra
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDevCompra))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.panelReferencia = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtAbono = New ClassLibrary1.UserControl1
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.UserControl11 = New ClassLibrary1.UserControl1
        Me.txtCargo = New ClassLibrary1.UserControl1
        Me.txtDoctoReferencia = New ClassLibrary1.UserControl1
        Me.lblReferencia = New System.Windows.Forms.Label
        Me.chkDescuento = New System.Windows.Forms.CheckBox
        Me.chkIVA = New System.Windows.Forms.CheckBox
        Me.btnExcel = New System.Windows.Forms.Button
        Me.lblNombreVendedor = New System.Windows.Forms.Label
        Me.txtDescuentoGeneral = New ClassLibrary1.UserControl1
        Me.txtSaldo = New ClassLibrary1.UserControl1
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtUsuario = New ClassLibrary1.UserControl1
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSerie = New ClassLibrary1.UserControl1
        Me.txtFolio = New ClassLibrary1.UserControl1
        Me.cboDocumento = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnProveedor = New System.Windows.Forms.Button
        Me.cboElaboracion = New System.Windows.Forms.ComboBox
        Me.lblElaboracion = New System.Windows.Forms.Label
        Me.txtFechaVencimiento = New ClassLibrary1.UserControl1
        Me.lblFechaVencimiento = New System.Windows.Forms.Label
        Me.lblDiasCredito = New System.Windows.Forms.Label
        Me.txtDiasCredito = New ClassLibrary1.UserControl1
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtProveedor = New ClassLibrary1.UserControl1
        Me.txtNombreProveedor = New ClassLibrary1.UserControl1
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtFecha = New ClassLibrary1.UserControl1
        Me.lblCancelado = New System.Windows.Forms.Label
        Me.lblExistencia = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.panelCredito = New System.Windows.Forms.Panel
        Me.txtlimCredito = New ClassLibrary1.UserControl1
        Me.txtMontoMax = New ClassLibrary1.UserControl1
        Me.lblLim = New System.Windows.Forms.Label
        Me.txtSaldoTotal = New ClassLibrary1.UserControl1
        Me.lblSaldoGrupo = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.txtIEPSP = New ClassLibrary1.UserControl1
        Me.lblPIEPS = New System.Windows.Forms.Label
        Me.txtIVAP = New ClassLibrary1.UserControl1
        Me.lblPIVA = New System.Windows.Forms.Label
        Me.txtPartidas = New ClassLibrary1.UserControl1
        Me.txtArticulos = New ClassLibrary1.UserControl1
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblAfectoCxP = New System.Windows.Forms.Label
        Me.txtPDescto = New ClassLibrary1.UserControl1
        Me.lblPDescto = New System.Windows.Forms.Label
        Me.lblMensaje = New System.Windows.Forms.Label
        Me.lblAbierta = New System.Windows.Forms.Label
        Me.lblDescripcion = New System.Windows.Forms.Label
        Me.txtCosto = New ClassLibrary1.UserControl1
        Me.txtCantidad = New ClassLibrary1.UserControl1
        Me.txtCodigo = New ClassLibrary1.UserControl1
        Me.lblCantidad = New System.Windows.Forms.Label
        Me.lblCosto = New System.Windows.Forms.Label
        Me.lblCodigo = New System.Windows.Forms.Label
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.Borde = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtSubTotal = New ClassLibrary1.UserControl1
        Me.txtDescuento = New ClassLibrary1.UserControl1
        Me.txtIVA = New ClassLibrary1.UserControl1
        Me.txtIEPS = New ClassLibrary1.UserControl1
        Me.txtObservaciones = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtTotal = New ClassLibrary1.UserControl1
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tmrCantidad = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPrecio = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCodigo = New System.Windows.Forms.Timer(Me.components)
        Me.tmrMensaje = New System.Windows.Forms.Timer(Me.components)
        Me.btnImprimir = New System.Windows.Forms.Button
        Me.btnNuevo = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.tmrLimpiar = New System.Windows.Forms.Timer(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Grid = New System.Windows.Forms.DataGridView
        Me.Panel1.SuspendLayout()
        Me.panelReferencia.SuspendLayout()
        Me.panelCredito.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.panelReferencia)
        Me.Panel1.Controls.Add(Me.chkDescuento)
        Me.Panel1.Controls.Add(Me.chkIVA)
        Me.Panel1.Controls.Add(Me.btnExcel)
        Me.Panel1.Controls.Add(Me.lblNombreVendedor)
        Me.Panel1.Controls.Add(Me.txtDescuentoGeneral)
        Me.Panel1.Controls.Add(Me.txtSaldo)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtUsuario)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtSerie)
        Me.Panel1.Controls.Add(Me.txtFolio)
        Me.Panel1.Controls.Add(Me.cboDocumento)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.btnProveedor)
        Me.Panel1.Controls.Add(Me.cboElaboracion)
        Me.Panel1.Controls.Add(Me.lblElaboracion)
        Me.Panel1.Controls.Add(Me.txtFechaVencimiento)
        Me.Panel1.Controls.Add(Me.lblFechaVencimiento)
        Me.Panel1.Controls.Add(Me.lblDiasCredito)
        Me.Panel1.Controls.Add(Me.txtDiasCredito)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtProveedor)
        Me.Panel1.Controls.Add(Me.txtNombreProveedor)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.txtFecha)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(946, 103)
        Me.Panel1.TabIndex = 166
        '
        'panelReferencia
        '
        Me.panelReferencia.Controls.Add(Me.Label10)
        Me.panelReferencia.Controls.Add(Me.txtAbono)
        Me.panelReferencia.Controls.Add(Me.Label17)
        Me.panelReferencia.Controls.Add(Me.Label18)
        Me.panelReferencia.Controls.Add(Me.UserControl11)
        Me.panelReferencia.Controls.Add(Me.txtCargo)
        Me.panelReferencia.Controls.Add(Me.txtDoctoReferencia)
        Me.panelReferencia.Controls.Add(Me.lblReferencia)
        Me.panelReferencia.Location = New System.Drawing.Point(186, 66)
        Me.panelReferencia.Name = "panelReferencia"
        Me.panelReferencia.Size = New System.Drawing.Size(701, 29)
        Me.panelReferencia.TabIndex = 234
        Me.panelReferencia.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(387, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 13)
        Me.Label10.TabIndex = 64
        Me.Label10.Text = "Abonos"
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
        Me.txtAbono.Location = New System.Drawing.Point(436, 5)
        Me.txtAbono.MaxCaracteres = 16
        Me.txtAbono.Name = "txtAbono"
        Me.txtAbono.Oracion = False
        Me.txtAbono.Password = False
        Me.txtAbono.PoderEscribir = True
        Me.txtAbono.Rojo = False
        Me.txtAbono.Size = New System.Drawing.Size(78, 20)
        Me.txtAbono.TabIndex = 65
        Me.txtAbono.Texto = Nothing
        Me.txtAbono.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtAbono.Valor = 0
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(549, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(34, 13)
        Me.Label17.TabIndex = 66
        Me.Label17.Text = "Saldo"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(225, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(35, 13)
        Me.Label18.TabIndex = 62
        Me.Label18.Text = "Cargo"
        '
        'UserControl11
        '
        Me.UserControl11.AccessibleDescription = "Caja de Texto Personalizada"
        Me.UserControl11.Azul = False
        Me.UserControl11.BackColor = System.Drawing.SystemColors.Control
        Me.UserControl11.Bloqueado = False
        Me.UserControl11.ButtonVisible = False
        Me.UserControl11.Enabled = False
        Me.UserControl11.Fecha = New Date(CType(0, Long))
        Me.UserControl11.Hora = Nothing
        Me.UserControl11.Location = New System.Drawing.Point(589, 5)
        Me.UserControl11.MaxCaracteres = 16
        Me.UserControl11.Name = "UserControl11"
        Me.UserControl11.Oracion = False
        Me.UserControl11.Password = False
        Me.UserControl11.PoderEscribir = True
        Me.UserControl11.Rojo = False
        Me.UserControl11.Size = New System.Drawing.Size(87, 20)
        Me.UserControl11.TabIndex = 67
        Me.UserControl11.Texto = Nothing
        Me.UserControl11.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.UserControl11.Valor = 0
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
        Me.txtCargo.Location = New System.Drawing.Point(266, 5)
        Me.txtCargo.MaxCaracteres = 16
        Me.txtCargo.Name = "txtCargo"
        Me.txtCargo.Oracion = False
        Me.txtCargo.Password = False
        Me.txtCargo.PoderEscribir = True
        Me.txtCargo.Rojo = False
        Me.txtCargo.Size = New System.Drawing.Size(83, 20)
        Me.txtCargo.TabIndex = 63
        Me.txtCargo.Texto = Nothing
        Me.txtCargo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCargo.Valor = 0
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
        Me.txtDoctoReferencia.Location = New System.Drawing.Point(75, 5)
        Me.txtDoctoReferencia.MaxCaracteres = 16
        Me.txtDoctoReferencia.Name = "txtDoctoReferencia"
        Me.txtDoctoReferencia.Oracion = False
        Me.txtDoctoReferencia.Password = False
        Me.txtDoctoReferencia.PoderEscribir = True
        Me.txtDoctoReferencia.Rojo = False
        Me.txtDoctoReferencia.Size = New System.Drawing.Size(119, 20)
        Me.txtDoctoReferencia.TabIndex = 61
        Me.txtDoctoReferencia.Texto = ""
        Me.txtDoctoReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtDoctoReferencia.Valor = 0
        '
        'lblReferencia
        '
        Me.lblReferencia.AutoSize = True
        Me.lblReferencia.Location = New System.Drawing.Point(13, 8)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(59, 13)
        Me.lblReferencia.TabIndex = 60
        Me.lblReferencia.Text = "Referencia"
        '
        'chkDescuento
        '
        Me.chkDescuento.AutoSize = True
        Me.chkDescuento.Location = New System.Drawing.Point(493, 12)
        Me.chkDescuento.Name = "chkDescuento"
        Me.chkDescuento.Size = New System.Drawing.Size(119, 17)
        Me.chkDescuento.TabIndex = 233
        Me.chkDescuento.Text = "Capturar descuento"
        Me.chkDescuento.UseVisualStyleBackColor = True
        Me.chkDescuento.Visible = False
        '
        'chkIVA
        '
        Me.chkIVA.AutoSize = True
        Me.chkIVA.Location = New System.Drawing.Point(395, 13)
        Me.chkIVA.Name = "chkIVA"
        Me.chkIVA.Size = New System.Drawing.Size(83, 17)
        Me.chkIVA.TabIndex = 232
        Me.chkIVA.Text = "IVA Incluido"
        Me.chkIVA.UseVisualStyleBackColor = True
        Me.chkIVA.Visible = False
        '
        'btnExcel
        '
        Me.btnExcel.Image = CType(resources.GetObject("btnExcel.Image"), System.Drawing.Image)
        Me.btnExcel.Location = New System.Drawing.Point(906, 69)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(32, 24)
        Me.btnExcel.TabIndex = 231
        Me.btnExcel.TabStop = False
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'lblNombreVendedor
        '
        Me.lblNombreVendedor.AutoSize = True
        Me.lblNombreVendedor.Location = New System.Drawing.Point(457, 71)
        Me.lblNombreVendedor.Name = "lblNombreVendedor"
        Me.lblNombreVendedor.Size = New System.Drawing.Size(0, 13)
        Me.lblNombreVendedor.TabIndex = 226
        Me.lblNombreVendedor.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        Me.txtDescuentoGeneral.Location = New System.Drawing.Point(613, 10)
        Me.txtDescuentoGeneral.MaxCaracteres = 0
        Me.txtDescuentoGeneral.Name = "txtDescuentoGeneral"
        Me.txtDescuentoGeneral.Oracion = False
        Me.txtDescuentoGeneral.Password = False
        Me.txtDescuentoGeneral.PoderEscribir = True
        Me.txtDescuentoGeneral.Rojo = False
        Me.txtDescuentoGeneral.Size = New System.Drawing.Size(43, 20)
        Me.txtDescuentoGeneral.TabIndex = 222
        Me.txtDescuentoGeneral.Texto = Nothing
        Me.txtDescuentoGeneral.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtDescuentoGeneral.Valor = 0
        Me.txtDescuentoGeneral.Visible = False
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
        Me.txtSaldo.Location = New System.Drawing.Point(531, 38)
        Me.txtSaldo.MaxCaracteres = 0
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Oracion = False
        Me.txtSaldo.Password = False
        Me.txtSaldo.PoderEscribir = True
        Me.txtSaldo.Rojo = False
        Me.txtSaldo.Size = New System.Drawing.Size(82, 20)
        Me.txtSaldo.TabIndex = 221
        Me.txtSaldo.Texto = Nothing
        Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtSaldo.Valor = 0
        Me.txtSaldo.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(669, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 212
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
        Me.txtUsuario.Location = New System.Drawing.Point(715, 10)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(50, 20)
        Me.txtUsuario.TabIndex = 213
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtUsuario.Valor = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(784, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 214
        Me.Label13.Text = "Serie"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(857, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 216
        Me.Label1.Text = "Folio"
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
        Me.txtSerie.Location = New System.Drawing.Point(821, 9)
        Me.txtSerie.MaxCaracteres = 16
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Password = False
        Me.txtSerie.PoderEscribir = True
        Me.txtSerie.Rojo = False
        Me.txtSerie.Size = New System.Drawing.Size(29, 20)
        Me.txtSerie.TabIndex = 215
        Me.txtSerie.Texto = ""
        Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtSerie.Valor = 0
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
        Me.txtFolio.Location = New System.Drawing.Point(892, 9)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(43, 20)
        Me.txtFolio.TabIndex = 217
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFolio.Valor = 0
        '
        'cboDocumento
        '
        Me.cboDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocumento.FormattingEnabled = True
        Me.cboDocumento.Location = New System.Drawing.Point(260, 12)
        Me.cboDocumento.Name = "cboDocumento"
        Me.cboDocumento.Size = New System.Drawing.Size(197, 21)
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
        'btnProveedor
        '
        Me.btnProveedor.Enabled = False
        Me.btnProveedor.Image = Global.clsCompras20.My.Resources.Resources._1368223923_User_Card
        Me.btnProveedor.Location = New System.Drawing.Point(619, 37)
        Me.btnProveedor.Name = "btnProveedor"
        Me.btnProveedor.Size = New System.Drawing.Size(29, 23)
        Me.btnProveedor.TabIndex = 207
        Me.btnProveedor.UseVisualStyleBackColor = True
        '
        'cboElaboracion
        '
        Me.cboElaboracion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboElaboracion.FormattingEnabled = True
        Me.cboElaboracion.Items.AddRange(New Object() {"ENLAZADA"})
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
        Me.txtFechaVencimiento.Azul = False
        Me.txtFechaVencimiento.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaVencimiento.Bloqueado = False
        Me.txtFechaVencimiento.ButtonVisible = True
        Me.txtFechaVencimiento.Enabled = False
        Me.txtFechaVencimiento.Fecha = New Date(CType(0, Long))
        Me.txtFechaVencimiento.Hora = Nothing
        Me.txtFechaVencimiento.Location = New System.Drawing.Point(840, 40)
        Me.txtFechaVencimiento.MaxCaracteres = 16
        Me.txtFechaVencimiento.Name = "txtFechaVencimiento"
        Me.txtFechaVencimiento.Oracion = False
        Me.txtFechaVencimiento.Password = False
        Me.txtFechaVencimiento.PoderEscribir = True
        Me.txtFechaVencimiento.Rojo = False
        Me.txtFechaVencimiento.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaVencimiento.TabIndex = 200
        Me.txtFechaVencimiento.Texto = Nothing
        Me.txtFechaVencimiento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaVencimiento.Valor = 0
        Me.txtFechaVencimiento.Visible = False
        '
        'lblFechaVencimiento
        '
        Me.lblFechaVencimiento.AutoSize = True
        Me.lblFechaVencimiento.Location = New System.Drawing.Point(774, 43)
        Me.lblFechaVencimiento.Name = "lblFechaVencimiento"
        Me.lblFechaVencimiento.Size = New System.Drawing.Size(65, 13)
        Me.lblFechaVencimiento.TabIndex = 199
        Me.lblFechaVencimiento.Text = "Fecha Venc"
        Me.lblFechaVencimiento.Visible = False
        '
        'lblDiasCredito
        '
        Me.lblDiasCredito.AutoSize = True
        Me.lblDiasCredito.Location = New System.Drawing.Point(666, 44)
        Me.lblDiasCredito.Name = "lblDiasCredito"
        Me.lblDiasCredito.Size = New System.Drawing.Size(64, 13)
        Me.lblDiasCredito.TabIndex = 197
        Me.lblDiasCredito.Text = "Dias Crédito"
        Me.lblDiasCredito.Visible = False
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
        Me.txtDiasCredito.Location = New System.Drawing.Point(733, 40)
        Me.txtDiasCredito.MaxCaracteres = 16
        Me.txtDiasCredito.Name = "txtDiasCredito"
        Me.txtDiasCredito.Oracion = False
        Me.txtDiasCredito.Password = False
        Me.txtDiasCredito.PoderEscribir = True
        Me.txtDiasCredito.Rojo = False
        Me.txtDiasCredito.Size = New System.Drawing.Size(32, 20)
        Me.txtDiasCredito.TabIndex = 198
        Me.txtDiasCredito.Texto = ""
        Me.txtDiasCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtDiasCredito.Valor = 0
        Me.txtDiasCredito.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(25, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 194
        Me.Label11.Text = "Proveedor"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.Azul = False
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.Bloqueado = False
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(84, 38)
        Me.txtProveedor.MaxCaracteres = 16
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.PoderEscribir = True
        Me.txtProveedor.Rojo = False
        Me.txtProveedor.Size = New System.Drawing.Size(95, 20)
        Me.txtProveedor.TabIndex = 195
        Me.txtProveedor.Texto = ""
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtProveedor.Valor = 0
        '
        'txtNombreProveedor
        '
        Me.txtNombreProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreProveedor.Azul = False
        Me.txtNombreProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreProveedor.Bloqueado = False
        Me.txtNombreProveedor.ButtonVisible = False
        Me.txtNombreProveedor.Enabled = False
        Me.txtNombreProveedor.Fecha = New Date(CType(0, Long))
        Me.txtNombreProveedor.Hora = Nothing
        Me.txtNombreProveedor.Location = New System.Drawing.Point(185, 38)
        Me.txtNombreProveedor.MaxCaracteres = 16
        Me.txtNombreProveedor.Name = "txtNombreProveedor"
        Me.txtNombreProveedor.Oracion = False
        Me.txtNombreProveedor.Password = False
        Me.txtNombreProveedor.PoderEscribir = True
        Me.txtNombreProveedor.Rojo = False
        Me.txtNombreProveedor.Size = New System.Drawing.Size(340, 20)
        Me.txtNombreProveedor.TabIndex = 196
        Me.txtNombreProveedor.Texto = ""
        Me.txtNombreProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtNombreProveedor.Valor = 0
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
        Me.txtFecha.Azul = False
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
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 193
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0
        '
        'lblCancelado
        '
        Me.lblCancelado.AutoSize = True
        Me.lblCancelado.BackColor = System.Drawing.Color.Red
        Me.lblCancelado.ForeColor = System.Drawing.Color.White
        Me.lblCancelado.Location = New System.Drawing.Point(633, 46)
        Me.lblCancelado.Name = "lblCancelado"
        Me.lblCancelado.Size = New System.Drawing.Size(145, 13)
        Me.lblCancelado.TabIndex = 153
        Me.lblCancelado.Text = "DOCUMENTO CANCELADO"
        Me.lblCancelado.Visible = False
        '
        'lblExistencia
        '
        Me.lblExistencia.AutoSize = True
        Me.lblExistencia.BackColor = System.Drawing.Color.Red
        Me.lblExistencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExistencia.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblExistencia.Location = New System.Drawing.Point(9, 3)
        Me.lblExistencia.Name = "lblExistencia"
        Me.lblExistencia.Size = New System.Drawing.Size(28, 24)
        Me.lblExistencia.TabIndex = 261
        Me.lblExistencia.Text = "   "
        Me.lblExistencia.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(950, 47)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(45, 13)
        Me.Label14.TabIndex = 259
        Me.Label14.Text = "Partidas"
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
        Me.Label16.Text = "STATUS DE CXP"
        Me.Label16.Visible = False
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
        Me.panelCredito.Location = New System.Drawing.Point(748, -3)
        Me.panelCredito.Name = "panelCredito"
        Me.panelCredito.Size = New System.Drawing.Size(191, 90)
        Me.panelCredito.TabIndex = 262
        Me.panelCredito.Visible = False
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
        Me.txtlimCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtlimCredito.Valor = 0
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
        Me.txtMontoMax.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtMontoMax.Valor = 0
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
        Me.txtSaldoTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtSaldoTotal.Valor = 0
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
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel5.Controls.Add(Me.lblCancelado)
        Me.Panel5.Controls.Add(Me.txtIEPSP)
        Me.Panel5.Controls.Add(Me.lblPIEPS)
        Me.Panel5.Controls.Add(Me.txtIVAP)
        Me.Panel5.Controls.Add(Me.lblPIVA)
        Me.Panel5.Controls.Add(Me.panelCredito)
        Me.Panel5.Controls.Add(Me.lblExistencia)
        Me.Panel5.Controls.Add(Me.txtPartidas)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Controls.Add(Me.txtArticulos)
        Me.Panel5.Controls.Add(Me.Label15)
        Me.Panel5.Controls.Add(Me.lblAfectoCxP)
        Me.Panel5.Controls.Add(Me.txtPDescto)
        Me.Panel5.Controls.Add(Me.lblPDescto)
        Me.Panel5.Controls.Add(Me.lblMensaje)
        Me.Panel5.Controls.Add(Me.lblAbierta)
        Me.Panel5.Controls.Add(Me.lblDescripcion)
        Me.Panel5.Controls.Add(Me.txtCosto)
        Me.Panel5.Controls.Add(Me.txtCantidad)
        Me.Panel5.Controls.Add(Me.txtCodigo)
        Me.Panel5.Controls.Add(Me.lblCantidad)
        Me.Panel5.Controls.Add(Me.lblCosto)
        Me.Panel5.Controls.Add(Me.lblCodigo)
        Me.Panel5.Controls.Add(Me.ShapeContainer1)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 447)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(946, 85)
        Me.Panel5.TabIndex = 169
        '
        'txtIEPSP
        '
        Me.txtIEPSP.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIEPSP.Azul = False
        Me.txtIEPSP.BackColor = System.Drawing.SystemColors.Control
        Me.txtIEPSP.Bloqueado = False
        Me.txtIEPSP.ButtonVisible = False
        Me.txtIEPSP.Enabled = False
        Me.txtIEPSP.Fecha = New Date(CType(0, Long))
        Me.txtIEPSP.Hora = Nothing
        Me.txtIEPSP.Location = New System.Drawing.Point(148, 55)
        Me.txtIEPSP.MaxCaracteres = 16
        Me.txtIEPSP.Name = "txtIEPSP"
        Me.txtIEPSP.Oracion = False
        Me.txtIEPSP.Password = False
        Me.txtIEPSP.PoderEscribir = True
        Me.txtIEPSP.Rojo = False
        Me.txtIEPSP.Size = New System.Drawing.Size(46, 20)
        Me.txtIEPSP.TabIndex = 269
        Me.txtIEPSP.Texto = ""
        Me.txtIEPSP.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtIEPSP.Valor = 0
        '
        'lblPIEPS
        '
        Me.lblPIEPS.AutoSize = True
        Me.lblPIEPS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPIEPS.Location = New System.Drawing.Point(151, 37)
        Me.lblPIEPS.Name = "lblPIEPS"
        Me.lblPIEPS.Size = New System.Drawing.Size(39, 13)
        Me.lblPIEPS.TabIndex = 268
        Me.lblPIEPS.Text = "IEPS%"
        '
        'txtIVAP
        '
        Me.txtIVAP.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIVAP.Azul = False
        Me.txtIVAP.BackColor = System.Drawing.SystemColors.Control
        Me.txtIVAP.Bloqueado = False
        Me.txtIVAP.ButtonVisible = False
        Me.txtIVAP.Enabled = False
        Me.txtIVAP.Fecha = New Date(CType(0, Long))
        Me.txtIVAP.Hora = Nothing
        Me.txtIVAP.Location = New System.Drawing.Point(208, 55)
        Me.txtIVAP.MaxCaracteres = 16
        Me.txtIVAP.Name = "txtIVAP"
        Me.txtIVAP.Oracion = False
        Me.txtIVAP.Password = False
        Me.txtIVAP.PoderEscribir = True
        Me.txtIVAP.Rojo = False
        Me.txtIVAP.Size = New System.Drawing.Size(46, 20)
        Me.txtIVAP.TabIndex = 267
        Me.txtIVAP.Texto = ""
        Me.txtIVAP.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtIVAP.Valor = 0
        '
        'lblPIVA
        '
        Me.lblPIVA.AutoSize = True
        Me.lblPIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPIVA.Location = New System.Drawing.Point(211, 37)
        Me.lblPIVA.Name = "lblPIVA"
        Me.lblPIVA.Size = New System.Drawing.Size(32, 13)
        Me.lblPIVA.TabIndex = 266
        Me.lblPIVA.Text = "IVA%"
        '
        'txtPartidas
        '
        Me.txtPartidas.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPartidas.Azul = False
        Me.txtPartidas.BackColor = System.Drawing.Color.DarkGray
        Me.txtPartidas.Bloqueado = False
        Me.txtPartidas.ButtonVisible = False
        Me.txtPartidas.Enabled = False
        Me.txtPartidas.Fecha = New Date(CType(0, Long))
        Me.txtPartidas.Hora = Nothing
        Me.txtPartidas.Location = New System.Drawing.Point(998, 44)
        Me.txtPartidas.MaxCaracteres = 0
        Me.txtPartidas.Name = "txtPartidas"
        Me.txtPartidas.Oracion = False
        Me.txtPartidas.Password = False
        Me.txtPartidas.PoderEscribir = True
        Me.txtPartidas.Rojo = False
        Me.txtPartidas.Size = New System.Drawing.Size(36, 20)
        Me.txtPartidas.TabIndex = 260
        Me.txtPartidas.Texto = ""
        Me.txtPartidas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtPartidas.Valor = 0
        '
        'txtArticulos
        '
        Me.txtArticulos.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArticulos.Azul = False
        Me.txtArticulos.BackColor = System.Drawing.Color.DarkGray
        Me.txtArticulos.Bloqueado = False
        Me.txtArticulos.ButtonVisible = False
        Me.txtArticulos.Enabled = False
        Me.txtArticulos.Fecha = New Date(CType(0, Long))
        Me.txtArticulos.Hora = Nothing
        Me.txtArticulos.Location = New System.Drawing.Point(998, 19)
        Me.txtArticulos.MaxCaracteres = 0
        Me.txtArticulos.Name = "txtArticulos"
        Me.txtArticulos.Oracion = False
        Me.txtArticulos.Password = False
        Me.txtArticulos.PoderEscribir = True
        Me.txtArticulos.Rojo = False
        Me.txtArticulos.Size = New System.Drawing.Size(36, 20)
        Me.txtArticulos.TabIndex = 258
        Me.txtArticulos.Texto = ""
        Me.txtArticulos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtArticulos.Valor = 0
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(949, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 13)
        Me.Label15.TabIndex = 257
        Me.Label15.Text = "Articulos"
        '
        'lblAfectoCxP
        '
        Me.lblAfectoCxP.AutoSize = True
        Me.lblAfectoCxP.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblAfectoCxP.ForeColor = System.Drawing.Color.White
        Me.lblAfectoCxP.Location = New System.Drawing.Point(633, 67)
        Me.lblAfectoCxP.Name = "lblAfectoCxP"
        Me.lblAfectoCxP.Size = New System.Drawing.Size(73, 13)
        Me.lblAfectoCxP.TabIndex = 192
        Me.lblAfectoCxP.Text = "AFECTO CXC"
        Me.lblAfectoCxP.Visible = False
        '
        'txtPDescto
        '
        Me.txtPDescto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPDescto.Azul = False
        Me.txtPDescto.BackColor = System.Drawing.SystemColors.Control
        Me.txtPDescto.Bloqueado = False
        Me.txtPDescto.ButtonVisible = True
        Me.txtPDescto.Enabled = False
        Me.txtPDescto.Fecha = New Date(CType(0, Long))
        Me.txtPDescto.Hora = Nothing
        Me.txtPDescto.Location = New System.Drawing.Point(474, 55)
        Me.txtPDescto.MaxCaracteres = 16
        Me.txtPDescto.Name = "txtPDescto"
        Me.txtPDescto.Oracion = False
        Me.txtPDescto.Password = False
        Me.txtPDescto.PoderEscribir = True
        Me.txtPDescto.Rojo = False
        Me.txtPDescto.Size = New System.Drawing.Size(65, 20)
        Me.txtPDescto.TabIndex = 130
        Me.txtPDescto.Texto = Nothing
        Me.txtPDescto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtPDescto.Valor = 0
        Me.txtPDescto.Visible = False
        '
        'lblPDescto
        '
        Me.lblPDescto.AutoSize = True
        Me.lblPDescto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDescto.Location = New System.Drawing.Point(477, 37)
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
        Me.lblMensaje.Location = New System.Drawing.Point(247, 6)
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
        Me.lblAbierta.Location = New System.Drawing.Point(396, 4)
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
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripcion.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblDescripcion.Location = New System.Drawing.Point(68, 3)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(28, 24)
        Me.lblDescripcion.TabIndex = 41
        Me.lblDescripcion.Text = "   "
        Me.lblDescripcion.Visible = False
        '
        'txtCosto
        '
        Me.txtCosto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCosto.Azul = False
        Me.txtCosto.BackColor = System.Drawing.SystemColors.Control
        Me.txtCosto.Bloqueado = False
        Me.txtCosto.ButtonVisible = True
        Me.txtCosto.Enabled = False
        Me.txtCosto.Fecha = New Date(CType(0, Long))
        Me.txtCosto.Hora = Nothing
        Me.txtCosto.Location = New System.Drawing.Point(364, 55)
        Me.txtCosto.MaxCaracteres = 16
        Me.txtCosto.Name = "txtCosto"
        Me.txtCosto.Oracion = False
        Me.txtCosto.Password = False
        Me.txtCosto.PoderEscribir = True
        Me.txtCosto.Rojo = False
        Me.txtCosto.Size = New System.Drawing.Size(94, 20)
        Me.txtCosto.TabIndex = 39
        Me.txtCosto.Texto = Nothing
        Me.txtCosto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCosto.Valor = 0
        '
        'txtCantidad
        '
        Me.txtCantidad.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCantidad.Azul = False
        Me.txtCantidad.BackColor = System.Drawing.SystemColors.Control
        Me.txtCantidad.Bloqueado = False
        Me.txtCantidad.ButtonVisible = True
        Me.txtCantidad.Enabled = False
        Me.txtCantidad.Fecha = New Date(CType(0, Long))
        Me.txtCantidad.Hora = Nothing
        Me.txtCantidad.Location = New System.Drawing.Point(270, 55)
        Me.txtCantidad.MaxCaracteres = 16
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Oracion = False
        Me.txtCantidad.Password = False
        Me.txtCantidad.PoderEscribir = True
        Me.txtCantidad.Rojo = False
        Me.txtCantidad.Size = New System.Drawing.Size(76, 20)
        Me.txtCantidad.TabIndex = 38
        Me.txtCantidad.Texto = ""
        Me.txtCantidad.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCantidad.Valor = 0
        '
        'txtCodigo
        '
        Me.txtCodigo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigo.Azul = False
        Me.txtCodigo.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = True
        Me.txtCodigo.Enabled = False
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(15, 55)
        Me.txtCodigo.MaxCaracteres = 16
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Rojo = False
        Me.txtCodigo.Size = New System.Drawing.Size(112, 20)
        Me.txtCodigo.TabIndex = 37
        Me.txtCodigo.Texto = ""
        Me.txtCodigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCodigo.Valor = 0
        '
        'lblCantidad
        '
        Me.lblCantidad.AutoSize = True
        Me.lblCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCantidad.Location = New System.Drawing.Point(273, 37)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(49, 13)
        Me.lblCantidad.TabIndex = 9
        Me.lblCantidad.Text = "Cantidad"
        '
        'lblCosto
        '
        Me.lblCosto.AutoSize = True
        Me.lblCosto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCosto.Location = New System.Drawing.Point(366, 37)
        Me.lblCosto.Name = "lblCosto"
        Me.lblCosto.Size = New System.Drawing.Size(34, 13)
        Me.lblCosto.TabIndex = 10
        Me.lblCosto.Text = "Costo"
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
        Me.ShapeContainer1.Size = New System.Drawing.Size(946, 85)
        Me.ShapeContainer1.TabIndex = 263
        Me.ShapeContainer1.TabStop = False
        '
        'Borde
        '
        Me.Borde.BorderColor = System.Drawing.Color.DimGray
        Me.Borde.BorderWidth = 2
        Me.Borde.CornerRadius = 2
        Me.Borde.Location = New System.Drawing.Point(7, 32)
        Me.Borde.Name = "Borde"
        Me.Borde.Size = New System.Drawing.Size(125, 47)
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsCompras20.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(849, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 80
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.clsCompras20.My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(752, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 81
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.ControlDark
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
        Me.Panel4.Location = New System.Drawing.Point(0, 532)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(946, 53)
        Me.Panel4.TabIndex = 168
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(606, 11)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 163
        Me.Label9.Text = "Descuento"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(517, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 165
        Me.Label8.Text = "Subtotal"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(849, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 164
        Me.Label3.Text = "Total"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(771, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 13)
        Me.Label6.TabIndex = 162
        Me.Label6.Text = "IVA"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(689, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(31, 13)
        Me.Label7.TabIndex = 161
        Me.Label7.Text = "IEPS"
        '
        'txtSubTotal
        '
        Me.txtSubTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubTotal.Azul = True
        Me.txtSubTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubTotal.Bloqueado = False
        Me.txtSubTotal.ButtonVisible = False
        Me.txtSubTotal.Fecha = New Date(CType(0, Long))
        Me.txtSubTotal.Hora = Nothing
        Me.txtSubTotal.Location = New System.Drawing.Point(514, 27)
        Me.txtSubTotal.MaxCaracteres = 16
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.Oracion = False
        Me.txtSubTotal.Password = False
        Me.txtSubTotal.PoderEscribir = False
        Me.txtSubTotal.Rojo = False
        Me.txtSubTotal.Size = New System.Drawing.Size(72, 20)
        Me.txtSubTotal.TabIndex = 160
        Me.txtSubTotal.TabStop = False
        Me.txtSubTotal.Texto = Nothing
        Me.txtSubTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtSubTotal.Valor = 0
        '
        'txtDescuento
        '
        Me.txtDescuento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescuento.Azul = False
        Me.txtDescuento.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescuento.Bloqueado = False
        Me.txtDescuento.ButtonVisible = False
        Me.txtDescuento.Fecha = New Date(CType(0, Long))
        Me.txtDescuento.Hora = Nothing
        Me.txtDescuento.Location = New System.Drawing.Point(603, 27)
        Me.txtDescuento.MaxCaracteres = 16
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Oracion = False
        Me.txtDescuento.Password = False
        Me.txtDescuento.PoderEscribir = False
        Me.txtDescuento.Rojo = True
        Me.txtDescuento.Size = New System.Drawing.Size(72, 20)
        Me.txtDescuento.TabIndex = 158
        Me.txtDescuento.TabStop = False
        Me.txtDescuento.Texto = Nothing
        Me.txtDescuento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtDescuento.Valor = 0
        '
        'txtIVA
        '
        Me.txtIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIVA.Azul = True
        Me.txtIVA.BackColor = System.Drawing.SystemColors.Control
        Me.txtIVA.Bloqueado = False
        Me.txtIVA.ButtonVisible = False
        Me.txtIVA.Fecha = New Date(CType(0, Long))
        Me.txtIVA.Hora = Nothing
        Me.txtIVA.Location = New System.Drawing.Point(768, 27)
        Me.txtIVA.MaxCaracteres = 16
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.PoderEscribir = False
        Me.txtIVA.Rojo = False
        Me.txtIVA.Size = New System.Drawing.Size(72, 20)
        Me.txtIVA.TabIndex = 156
        Me.txtIVA.TabStop = False
        Me.txtIVA.Texto = Nothing
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtIVA.Valor = 0
        '
        'txtIEPS
        '
        Me.txtIEPS.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIEPS.Azul = True
        Me.txtIEPS.BackColor = System.Drawing.SystemColors.Control
        Me.txtIEPS.Bloqueado = False
        Me.txtIEPS.ButtonVisible = False
        Me.txtIEPS.Fecha = New Date(CType(0, Long))
        Me.txtIEPS.Hora = Nothing
        Me.txtIEPS.Location = New System.Drawing.Point(686, 27)
        Me.txtIEPS.MaxCaracteres = 16
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.PoderEscribir = False
        Me.txtIEPS.Rojo = False
        Me.txtIEPS.Size = New System.Drawing.Size(72, 20)
        Me.txtIEPS.TabIndex = 154
        Me.txtIEPS.TabStop = False
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtIEPS.Valor = 0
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
        Me.txtTotal.Azul = False
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(846, 27)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = False
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(72, 20)
        Me.txtTotal.TabIndex = 147
        Me.txtTotal.TabStop = False
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtTotal.Valor = 0
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'tmrCantidad
        '
        '
        'tmrPrecio
        '
        '
        'tmrCodigo
        '
        '
        'tmrMensaje
        '
        Me.tmrMensaje.Interval = 500
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = Global.clsCompras20.My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(655, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 82
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = Global.clsCompras20.My.Resources.Resources._1360700090_plus_blue
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(558, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
        Me.btnNuevo.TabIndex = 84
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnCancelar)
        Me.Panel2.Controls.Add(Me.btnNuevo)
        Me.Panel2.Controls.Add(Me.btnImprimir)
        Me.Panel2.Controls.Add(Me.btnAceptar)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 585)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(946, 24)
        Me.Panel2.TabIndex = 167
        '
        'btnCancelar
        '
        Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancelar.Image = Global.clsCompras20.My.Resources.Resources.cancel
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(461, 0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(97, 24)
        Me.btnCancelar.TabIndex = 85
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        Me.btnCancelar.Visible = False
        '
        'tmrLimpiar
        '
        Me.tmrLimpiar.Interval = 50
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 103)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(36, 344)
        Me.Panel3.TabIndex = 170
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.Location = New System.Drawing.Point(36, 103)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(910, 344)
        Me.Grid.TabIndex = 172
        '
        'frmDevCompra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(946, 609)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDevCompra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Devolución de compra"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.panelReferencia.ResumeLayout(False)
        Me.panelReferencia.PerformLayout()
        Me.panelCredito.ResumeLayout(False)
        Me.panelCredito.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
