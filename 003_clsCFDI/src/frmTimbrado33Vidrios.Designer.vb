Partial Class frmTimbrado33Vidrios
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTimbrado33Vidrios))
        Me.tabPage5 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnCliente = New System.Windows.Forms.Button()
        Me.txtEmailCliente = New ClassLibrary1.UserControl1()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtPaisCliente = New ClassLibrary1.UserControl1()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtReferenciaCliente = New ClassLibrary1.UserControl1()
        Me.txtEstadoCliente = New ClassLibrary1.UserControl1()
        Me.txtLocalidadCliente = New ClassLibrary1.UserControl1()
        Me.txtCPCliente = New ClassLibrary1.UserControl1()
        Me.txtMunicipioCliente = New ClassLibrary1.UserControl1()
        Me.txtColoniaCliente = New ClassLibrary1.UserControl1()
        Me.txtNoIntCliente = New ClassLibrary1.UserControl1()
        Me.txtNoExtCliente = New ClassLibrary1.UserControl1()
        Me.txtCalleCliente = New ClassLibrary1.UserControl1()
        Me.txtRFCCliente = New ClassLibrary1.UserControl1()
        Me.txtNombreCliente = New ClassLibrary1.UserControl1()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.chkPrevio = New System.Windows.Forms.CheckBox()
        Me.gridPartidas = New System.Windows.Forms.DataGridView()
        Me.cboRelacion = New System.Windows.Forms.ComboBox()
        Me.lblRelacion = New System.Windows.Forms.Label()
        Me.lblUUIDRelacion = New System.Windows.Forms.Label()
        Me.txtUUIDRelacion = New ClassLibrary1.UserControl1()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.optUnaSola = New System.Windows.Forms.RadioButton()
        Me.optParcialidades = New System.Windows.Forms.RadioButton()
        Me.lblMostrador = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtSubTotalAntes = New ClassLibrary1.UserControl1()
        Me.txtSubtotal = New ClassLibrary1.UserControl1()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtIEPS = New ClassLibrary1.UserControl1()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.cboUSOCFDI = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtPRetISR = New ClassLibrary1.UserControl1()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtPRetIVA = New ClassLibrary1.UserControl1()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtRetencionISR = New ClassLibrary1.UserControl1()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtRetencionIVA = New ClassLibrary1.UserControl1()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtUUID = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnUUID = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.txtArea = New System.Windows.Forms.RichTextBox()
        Me.txtCtaPago = New ClassLibrary1.UserControl1()
        Me.lblCuenta = New System.Windows.Forms.Label()
        Me.txtCondicionesPago = New ClassLibrary1.UserControl1()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.cboForma = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtLugarExpedicion = New ClassLibrary1.UserControl1()
        Me.cboTipoDocto = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtDescuento = New ClassLibrary1.UserControl1()
        Me.txtIVA = New ClassLibrary1.UserControl1()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtSerie = New ClassLibrary1.UserControl1()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.TabQR = New System.Windows.Forms.TabPage()
        Me.tabResultadoQR = New System.Windows.Forms.TabControl()
        Me.tabQRConfiguracion = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.opForzarUTF = New System.Windows.Forms.CheckBox()
        Me.pColorQR = New System.Windows.Forms.Panel()
        Me.pColorFondo = New System.Windows.Forms.Panel()
        Me.btColorQR = New System.Windows.Forms.Button()
        Me.btColorFondo = New System.Windows.Forms.Button()
        Me.txtEscalaPixel = New System.Windows.Forms.MaskedTextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.lsNivelCorreccion = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.imgQR = New System.Windows.Forms.PictureBox()
        Me.btImprimirQR = New System.Windows.Forms.Button()
        Me.btGuardarQR = New System.Windows.Forms.Button()
        Me.btGenerarQR = New System.Windows.Forms.Button()
        Me.tabQRTextoResultante = New System.Windows.Forms.TabPage()
        Me.txtTextoQR = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.cboRegimen = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.tabPage1 = New System.Windows.Forms.TabPage()
        Me.panel3 = New System.Windows.Forms.Panel()
        Me.txtReferencia = New ClassLibrary1.UserControl1()
        Me.txtEstado = New ClassLibrary1.UserControl1()
        Me.txtLocalidad = New ClassLibrary1.UserControl1()
        Me.txtCP = New ClassLibrary1.UserControl1()
        Me.txtMunicipio = New ClassLibrary1.UserControl1()
        Me.txtColonia = New ClassLibrary1.UserControl1()
        Me.txtNoInterior = New ClassLibrary1.UserControl1()
        Me.txtNoExterior = New ClassLibrary1.UserControl1()
        Me.txtCalle = New ClassLibrary1.UserControl1()
        Me.txtRFC = New ClassLibrary1.UserControl1()
        Me.txtNombreRazon = New ClassLibrary1.UserControl1()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tabControl = New System.Windows.Forms.TabControl()
        Me.tabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkExpedicion = New System.Windows.Forms.CheckBox()
        Me.txtReferenciaEmision = New ClassLibrary1.UserControl1()
        Me.txtEstadoEmision = New ClassLibrary1.UserControl1()
        Me.txtLocalidadEmision = New ClassLibrary1.UserControl1()
        Me.txtCPEmision = New ClassLibrary1.UserControl1()
        Me.txtMunicipioEmision = New ClassLibrary1.UserControl1()
        Me.txtColoniaEmision = New ClassLibrary1.UserControl1()
        Me.txtNoInteriorEmision = New ClassLibrary1.UserControl1()
        Me.txtNoExteriorEmision = New ClassLibrary1.UserControl1()
        Me.txtCalleEmision = New ClassLibrary1.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.lblMoneda = New System.Windows.Forms.Label()
        Me.cboMoneda = New System.Windows.Forms.ComboBox()
        Me.lblTipoCambio = New System.Windows.Forms.Label()
        Me.txtTipoCambio = New ClassLibrary1.UserControl1()
        Me.tabPage5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.gridPartidas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.TabQR.SuspendLayout()
        Me.tabResultadoQR.SuspendLayout()
        Me.tabQRConfiguracion.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.imgQR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabQRTextoResultante.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.tabPage1.SuspendLayout()
        Me.panel3.SuspendLayout()
        Me.tabControl.SuspendLayout()
        Me.tabPage3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPage5
        '
        Me.tabPage5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.tabPage5.Controls.Add(Me.Panel2)
        Me.tabPage5.Location = New System.Drawing.Point(4, 22)
        Me.tabPage5.Name = "tabPage5"
        Me.tabPage5.Size = New System.Drawing.Size(744, 508)
        Me.tabPage5.TabIndex = 4
        Me.tabPage5.Text = "Datos del cliente"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel2.Controls.Add(Me.btnCliente)
        Me.Panel2.Controls.Add(Me.txtEmailCliente)
        Me.Panel2.Controls.Add(Me.Label43)
        Me.Panel2.Controls.Add(Me.txtPaisCliente)
        Me.Panel2.Controls.Add(Me.Label31)
        Me.Panel2.Controls.Add(Me.txtReferenciaCliente)
        Me.Panel2.Controls.Add(Me.txtEstadoCliente)
        Me.Panel2.Controls.Add(Me.txtLocalidadCliente)
        Me.Panel2.Controls.Add(Me.txtCPCliente)
        Me.Panel2.Controls.Add(Me.txtMunicipioCliente)
        Me.Panel2.Controls.Add(Me.txtColoniaCliente)
        Me.Panel2.Controls.Add(Me.txtNoIntCliente)
        Me.Panel2.Controls.Add(Me.txtNoExtCliente)
        Me.Panel2.Controls.Add(Me.txtCalleCliente)
        Me.Panel2.Controls.Add(Me.txtRFCCliente)
        Me.Panel2.Controls.Add(Me.txtNombreCliente)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.Label26)
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Controls.Add(Me.Label29)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.Label32)
        Me.Panel2.Controls.Add(Me.Label33)
        Me.Panel2.Location = New System.Drawing.Point(10, 7)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(725, 409)
        Me.Panel2.TabIndex = 2
        '
        'btnCliente
        '
        Me.btnCliente.Location = New System.Drawing.Point(686, 8)
        Me.btnCliente.Name = "btnCliente"
        Me.btnCliente.Size = New System.Drawing.Size(29, 23)
        Me.btnCliente.TabIndex = 81
        Me.btnCliente.UseVisualStyleBackColor = True
        '
        'txtEmailCliente
        '
        Me.txtEmailCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEmailCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtEmailCliente.Bloqueado = False
        Me.txtEmailCliente.ButtonVisible = False
        Me.txtEmailCliente.Enabled = False
        Me.txtEmailCliente.Fecha = New Date(CType(0, Long))
        Me.txtEmailCliente.Hora = Nothing
        Me.txtEmailCliente.Location = New System.Drawing.Point(143, 326)
        Me.txtEmailCliente.MaxCaracteres = 16
        Me.txtEmailCliente.Name = "txtEmailCliente"
        Me.txtEmailCliente.Oracion = False
        Me.txtEmailCliente.Password = False
        Me.txtEmailCliente.Size = New System.Drawing.Size(176, 20)
        Me.txtEmailCliente.TabIndex = 80
        Me.txtEmailCliente.Texto = Nothing
        Me.txtEmailCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtEmailCliente.Valor = 0.0R
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(17, 326)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(35, 13)
        Me.Label43.TabIndex = 79
        Me.Label43.Text = "E-mail"
        '
        'txtPaisCliente
        '
        Me.txtPaisCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPaisCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtPaisCliente.Bloqueado = False
        Me.txtPaisCliente.ButtonVisible = False
        Me.txtPaisCliente.Enabled = False
        Me.txtPaisCliente.Fecha = New Date(CType(0, Long))
        Me.txtPaisCliente.Hora = Nothing
        Me.txtPaisCliente.Location = New System.Drawing.Point(143, 278)
        Me.txtPaisCliente.MaxCaracteres = 16
        Me.txtPaisCliente.Name = "txtPaisCliente"
        Me.txtPaisCliente.Oracion = False
        Me.txtPaisCliente.Password = False
        Me.txtPaisCliente.Size = New System.Drawing.Size(176, 20)
        Me.txtPaisCliente.TabIndex = 78
        Me.txtPaisCliente.Texto = Nothing
        Me.txtPaisCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtPaisCliente.Valor = 0.0R
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(17, 278)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(27, 13)
        Me.Label31.TabIndex = 77
        Me.Label31.Text = "Pais"
        '
        'txtReferenciaCliente
        '
        Me.txtReferenciaCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferenciaCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtReferenciaCliente.Bloqueado = False
        Me.txtReferenciaCliente.ButtonVisible = False
        Me.txtReferenciaCliente.Enabled = False
        Me.txtReferenciaCliente.Fecha = New Date(CType(0, Long))
        Me.txtReferenciaCliente.Hora = Nothing
        Me.txtReferenciaCliente.Location = New System.Drawing.Point(143, 241)
        Me.txtReferenciaCliente.MaxCaracteres = 16
        Me.txtReferenciaCliente.Name = "txtReferenciaCliente"
        Me.txtReferenciaCliente.Oracion = False
        Me.txtReferenciaCliente.Password = False
        Me.txtReferenciaCliente.Size = New System.Drawing.Size(176, 20)
        Me.txtReferenciaCliente.TabIndex = 76
        Me.txtReferenciaCliente.Texto = Nothing
        Me.txtReferenciaCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtReferenciaCliente.Valor = 0.0R
        '
        'txtEstadoCliente
        '
        Me.txtEstadoCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEstadoCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtEstadoCliente.Bloqueado = False
        Me.txtEstadoCliente.ButtonVisible = False
        Me.txtEstadoCliente.Enabled = False
        Me.txtEstadoCliente.Fecha = New Date(CType(0, Long))
        Me.txtEstadoCliente.Hora = Nothing
        Me.txtEstadoCliente.Location = New System.Drawing.Point(143, 214)
        Me.txtEstadoCliente.MaxCaracteres = 16
        Me.txtEstadoCliente.Name = "txtEstadoCliente"
        Me.txtEstadoCliente.Oracion = False
        Me.txtEstadoCliente.Password = False
        Me.txtEstadoCliente.Size = New System.Drawing.Size(176, 20)
        Me.txtEstadoCliente.TabIndex = 75
        Me.txtEstadoCliente.Texto = Nothing
        Me.txtEstadoCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtEstadoCliente.Valor = 0.0R
        '
        'txtLocalidadCliente
        '
        Me.txtLocalidadCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLocalidadCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtLocalidadCliente.Bloqueado = False
        Me.txtLocalidadCliente.ButtonVisible = False
        Me.txtLocalidadCliente.Enabled = False
        Me.txtLocalidadCliente.Fecha = New Date(CType(0, Long))
        Me.txtLocalidadCliente.Hora = Nothing
        Me.txtLocalidadCliente.Location = New System.Drawing.Point(143, 188)
        Me.txtLocalidadCliente.MaxCaracteres = 16
        Me.txtLocalidadCliente.Name = "txtLocalidadCliente"
        Me.txtLocalidadCliente.Oracion = False
        Me.txtLocalidadCliente.Password = False
        Me.txtLocalidadCliente.Size = New System.Drawing.Size(176, 20)
        Me.txtLocalidadCliente.TabIndex = 74
        Me.txtLocalidadCliente.Texto = Nothing
        Me.txtLocalidadCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtLocalidadCliente.Valor = 0.0R
        '
        'txtCPCliente
        '
        Me.txtCPCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCPCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCPCliente.Bloqueado = False
        Me.txtCPCliente.ButtonVisible = False
        Me.txtCPCliente.Enabled = False
        Me.txtCPCliente.Fecha = New Date(CType(0, Long))
        Me.txtCPCliente.Hora = Nothing
        Me.txtCPCliente.Location = New System.Drawing.Point(377, 161)
        Me.txtCPCliente.MaxCaracteres = 5
        Me.txtCPCliente.Name = "txtCPCliente"
        Me.txtCPCliente.Oracion = False
        Me.txtCPCliente.Password = False
        Me.txtCPCliente.Size = New System.Drawing.Size(78, 20)
        Me.txtCPCliente.TabIndex = 73
        Me.txtCPCliente.Texto = Nothing
        Me.txtCPCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtCPCliente.Valor = 0.0R
        '
        'txtMunicipioCliente
        '
        Me.txtMunicipioCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMunicipioCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtMunicipioCliente.Bloqueado = False
        Me.txtMunicipioCliente.ButtonVisible = False
        Me.txtMunicipioCliente.Enabled = False
        Me.txtMunicipioCliente.Fecha = New Date(CType(0, Long))
        Me.txtMunicipioCliente.Hora = Nothing
        Me.txtMunicipioCliente.Location = New System.Drawing.Point(540, 162)
        Me.txtMunicipioCliente.MaxCaracteres = 60
        Me.txtMunicipioCliente.Name = "txtMunicipioCliente"
        Me.txtMunicipioCliente.Oracion = False
        Me.txtMunicipioCliente.Password = False
        Me.txtMunicipioCliente.Size = New System.Drawing.Size(176, 20)
        Me.txtMunicipioCliente.TabIndex = 72
        Me.txtMunicipioCliente.Texto = Nothing
        Me.txtMunicipioCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtMunicipioCliente.Valor = 0.0R
        '
        'txtColoniaCliente
        '
        Me.txtColoniaCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtColoniaCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtColoniaCliente.Bloqueado = False
        Me.txtColoniaCliente.ButtonVisible = False
        Me.txtColoniaCliente.Enabled = False
        Me.txtColoniaCliente.Fecha = New Date(CType(0, Long))
        Me.txtColoniaCliente.Hora = Nothing
        Me.txtColoniaCliente.Location = New System.Drawing.Point(143, 162)
        Me.txtColoniaCliente.MaxCaracteres = 60
        Me.txtColoniaCliente.Name = "txtColoniaCliente"
        Me.txtColoniaCliente.Oracion = False
        Me.txtColoniaCliente.Password = False
        Me.txtColoniaCliente.Size = New System.Drawing.Size(176, 20)
        Me.txtColoniaCliente.TabIndex = 71
        Me.txtColoniaCliente.Texto = Nothing
        Me.txtColoniaCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtColoniaCliente.Valor = 0.0R
        '
        'txtNoIntCliente
        '
        Me.txtNoIntCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNoIntCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoIntCliente.Bloqueado = False
        Me.txtNoIntCliente.ButtonVisible = False
        Me.txtNoIntCliente.Enabled = False
        Me.txtNoIntCliente.Fecha = New Date(CType(0, Long))
        Me.txtNoIntCliente.Hora = Nothing
        Me.txtNoIntCliente.Location = New System.Drawing.Point(402, 135)
        Me.txtNoIntCliente.MaxCaracteres = 10
        Me.txtNoIntCliente.Name = "txtNoIntCliente"
        Me.txtNoIntCliente.Oracion = False
        Me.txtNoIntCliente.Password = False
        Me.txtNoIntCliente.Size = New System.Drawing.Size(132, 20)
        Me.txtNoIntCliente.TabIndex = 70
        Me.txtNoIntCliente.Texto = Nothing
        Me.txtNoIntCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtNoIntCliente.Valor = 0.0R
        '
        'txtNoExtCliente
        '
        Me.txtNoExtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNoExtCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoExtCliente.Bloqueado = False
        Me.txtNoExtCliente.ButtonVisible = False
        Me.txtNoExtCliente.Enabled = False
        Me.txtNoExtCliente.Fecha = New Date(CType(0, Long))
        Me.txtNoExtCliente.Hora = Nothing
        Me.txtNoExtCliente.Location = New System.Drawing.Point(143, 135)
        Me.txtNoExtCliente.MaxCaracteres = 10
        Me.txtNoExtCliente.Name = "txtNoExtCliente"
        Me.txtNoExtCliente.Oracion = False
        Me.txtNoExtCliente.Password = False
        Me.txtNoExtCliente.Size = New System.Drawing.Size(145, 20)
        Me.txtNoExtCliente.TabIndex = 69
        Me.txtNoExtCliente.Texto = Nothing
        Me.txtNoExtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtNoExtCliente.Valor = 0.0R
        '
        'txtCalleCliente
        '
        Me.txtCalleCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCalleCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCalleCliente.Bloqueado = False
        Me.txtCalleCliente.ButtonVisible = False
        Me.txtCalleCliente.Enabled = False
        Me.txtCalleCliente.Fecha = New Date(CType(0, Long))
        Me.txtCalleCliente.Hora = Nothing
        Me.txtCalleCliente.Location = New System.Drawing.Point(143, 109)
        Me.txtCalleCliente.MaxCaracteres = 60
        Me.txtCalleCliente.Name = "txtCalleCliente"
        Me.txtCalleCliente.Oracion = False
        Me.txtCalleCliente.Password = False
        Me.txtCalleCliente.Size = New System.Drawing.Size(363, 20)
        Me.txtCalleCliente.TabIndex = 68
        Me.txtCalleCliente.Texto = Nothing
        Me.txtCalleCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtCalleCliente.Valor = 0.0R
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
        Me.txtRFCCliente.Location = New System.Drawing.Point(555, 50)
        Me.txtRFCCliente.MaxCaracteres = 16
        Me.txtRFCCliente.Name = "txtRFCCliente"
        Me.txtRFCCliente.Oracion = False
        Me.txtRFCCliente.Password = False
        Me.txtRFCCliente.Size = New System.Drawing.Size(140, 20)
        Me.txtRFCCliente.TabIndex = 66
        Me.txtRFCCliente.Texto = Nothing
        Me.txtRFCCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtRFCCliente.Valor = 0.0R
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
        Me.txtNombreCliente.Location = New System.Drawing.Point(143, 50)
        Me.txtNombreCliente.MaxCaracteres = 100
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.Size = New System.Drawing.Size(363, 20)
        Me.txtNombreCliente.TabIndex = 65
        Me.txtNombreCliente.Texto = Nothing
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtNombreCliente.Valor = 0.0R
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(17, 241)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(62, 13)
        Me.Label22.TabIndex = 56
        Me.Label22.Text = "Referencia:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(17, 214)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(43, 13)
        Me.Label23.TabIndex = 54
        Me.Label23.Text = "Estado:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(18, 184)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(56, 13)
        Me.Label24.TabIndex = 52
        Me.Label24.Text = "Localidad:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(479, 162)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(55, 13)
        Me.Label25.TabIndex = 50
        Me.Label25.Text = "Municipio:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(341, 162)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(30, 13)
        Me.Label26.TabIndex = 48
        Me.Label26.Text = "C.P.:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(17, 162)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(45, 13)
        Me.Label27.TabIndex = 46
        Me.Label27.Text = "Colonia:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(325, 138)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(62, 13)
        Me.Label28.TabIndex = 44
        Me.Label28.Text = "No. Interior:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(17, 138)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(65, 13)
        Me.Label29.TabIndex = 42
        Me.Label29.Text = "No. Exterior:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(17, 109)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(33, 13)
        Me.Label30.TabIndex = 40
        Me.Label30.Text = "Calle:"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(512, 50)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(37, 13)
        Me.Label32.TabIndex = 6
        Me.Label32.Text = "R.F.C:"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(17, 50)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 13)
        Me.Label33.TabIndex = 4
        Me.Label33.Text = "Nombre o Razón social:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(744, 508)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Text = "Timbrado"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel5.Controls.Add(Me.chkPrevio)
        Me.Panel5.Controls.Add(Me.gridPartidas)
        Me.Panel5.Controls.Add(Me.cboRelacion)
        Me.Panel5.Controls.Add(Me.lblRelacion)
        Me.Panel5.Controls.Add(Me.lblUUIDRelacion)
        Me.Panel5.Controls.Add(Me.txtUUIDRelacion)
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Controls.Add(Me.lblMostrador)
        Me.Panel5.Controls.Add(Me.Label41)
        Me.Panel5.Controls.Add(Me.txtSubTotalAntes)
        Me.Panel5.Controls.Add(Me.txtSubtotal)
        Me.Panel5.Controls.Add(Me.Label55)
        Me.Panel5.Controls.Add(Me.txtIEPS)
        Me.Panel5.Controls.Add(Me.Label54)
        Me.Panel5.Controls.Add(Me.cboUSOCFDI)
        Me.Panel5.Controls.Add(Me.Label53)
        Me.Panel5.Controls.Add(Me.txtPRetISR)
        Me.Panel5.Controls.Add(Me.Label48)
        Me.Panel5.Controls.Add(Me.txtPRetIVA)
        Me.Panel5.Controls.Add(Me.Label52)
        Me.Panel5.Controls.Add(Me.txtRetencionISR)
        Me.Panel5.Controls.Add(Me.Label38)
        Me.Panel5.Controls.Add(Me.txtRetencionIVA)
        Me.Panel5.Controls.Add(Me.Label47)
        Me.Panel5.Controls.Add(Me.txtUUID)
        Me.Panel5.Controls.Add(Me.Button1)
        Me.Panel5.Controls.Add(Me.btnUUID)
        Me.Panel5.Controls.Add(Me.Label49)
        Me.Panel5.Controls.Add(Me.lblMensaje)
        Me.Panel5.Controls.Add(Me.txtArea)
        Me.Panel5.Controls.Add(Me.txtCtaPago)
        Me.Panel5.Controls.Add(Me.lblCuenta)
        Me.Panel5.Controls.Add(Me.txtCondicionesPago)
        Me.Panel5.Controls.Add(Me.Label46)
        Me.Panel5.Controls.Add(Me.cboForma)
        Me.Panel5.Controls.Add(Me.Label45)
        Me.Panel5.Controls.Add(Me.Label44)
        Me.Panel5.Controls.Add(Me.txtLugarExpedicion)
        Me.Panel5.Controls.Add(Me.cboTipoDocto)
        Me.Panel5.Controls.Add(Me.Label42)
        Me.Panel5.Controls.Add(Me.txtDescuento)
        Me.Panel5.Controls.Add(Me.txtIVA)
        Me.Panel5.Controls.Add(Me.txtTotal)
        Me.Panel5.Controls.Add(Me.Label37)
        Me.Panel5.Controls.Add(Me.Label39)
        Me.Panel5.Controls.Add(Me.Label40)
        Me.Panel5.Controls.Add(Me.Label35)
        Me.Panel5.Controls.Add(Me.Label36)
        Me.Panel5.Controls.Add(Me.txtSerie)
        Me.Panel5.Controls.Add(Me.txtFolio)
        Me.Panel5.Controls.Add(Me.Label34)
        Me.Panel5.Controls.Add(Me.txtFecha)
        Me.Panel5.Location = New System.Drawing.Point(10, 7)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(725, 490)
        Me.Panel5.TabIndex = 2
        '
        'chkPrevio
        '
        Me.chkPrevio.AutoSize = True
        Me.chkPrevio.Location = New System.Drawing.Point(121, 7)
        Me.chkPrevio.Name = "chkPrevio"
        Me.chkPrevio.Size = New System.Drawing.Size(154, 17)
        Me.chkPrevio.TabIndex = 225
        Me.chkPrevio.Text = "Reemplazo de CFDI Previo"
        Me.chkPrevio.UseVisualStyleBackColor = True
        Me.chkPrevio.Visible = False
        '
        'gridPartidas
        '
        Me.gridPartidas.AllowUserToAddRows = False
        Me.gridPartidas.AllowUserToDeleteRows = False
        Me.gridPartidas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridPartidas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridPartidas.Location = New System.Drawing.Point(228, 132)
        Me.gridPartidas.Name = "gridPartidas"
        Me.gridPartidas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridPartidas.Size = New System.Drawing.Size(466, 149)
        Me.gridPartidas.TabIndex = 224
        '
        'cboRelacion
        '
        Me.cboRelacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRelacion.FormattingEnabled = True
        Me.cboRelacion.Items.AddRange(New Object() {"", "01 Nota de crédito", "03 Devolución de mercancía"})
        Me.cboRelacion.Location = New System.Drawing.Point(534, 21)
        Me.cboRelacion.Name = "cboRelacion"
        Me.cboRelacion.Size = New System.Drawing.Size(160, 21)
        Me.cboRelacion.TabIndex = 223
        Me.cboRelacion.Visible = False
        '
        'lblRelacion
        '
        Me.lblRelacion.AutoSize = True
        Me.lblRelacion.Location = New System.Drawing.Point(461, 25)
        Me.lblRelacion.Name = "lblRelacion"
        Me.lblRelacion.Size = New System.Drawing.Size(70, 13)
        Me.lblRelacion.TabIndex = 222
        Me.lblRelacion.Text = "TipoRelacion"
        Me.lblRelacion.Visible = False
        '
        'lblUUIDRelacion
        '
        Me.lblUUIDRelacion.AutoSize = True
        Me.lblUUIDRelacion.Location = New System.Drawing.Point(18, 28)
        Me.lblUUIDRelacion.Name = "lblUUIDRelacion"
        Me.lblUUIDRelacion.Size = New System.Drawing.Size(97, 13)
        Me.lblUUIDRelacion.TabIndex = 221
        Me.lblUUIDRelacion.Text = "UUID Relacionado"
        Me.lblUUIDRelacion.Visible = False
        '
        'txtUUIDRelacion
        '
        Me.txtUUIDRelacion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUUIDRelacion.BackColor = System.Drawing.SystemColors.Control
        Me.txtUUIDRelacion.Bloqueado = False
        Me.txtUUIDRelacion.ButtonVisible = True
        Me.txtUUIDRelacion.Fecha = New Date(CType(0, Long))
        Me.txtUUIDRelacion.Hora = Nothing
        Me.txtUUIDRelacion.Location = New System.Drawing.Point(119, 25)
        Me.txtUUIDRelacion.MaxCaracteres = 36
        Me.txtUUIDRelacion.Name = "txtUUIDRelacion"
        Me.txtUUIDRelacion.Oracion = False
        Me.txtUUIDRelacion.Password = False
        Me.txtUUIDRelacion.Size = New System.Drawing.Size(321, 20)
        Me.txtUUIDRelacion.TabIndex = 220
        Me.txtUUIDRelacion.Texto = ""
        Me.txtUUIDRelacion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtUUIDRelacion.Valor = 0.0R
        Me.txtUUIDRelacion.Visible = False
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.DimGray
        Me.Panel6.Controls.Add(Me.Label56)
        Me.Panel6.Controls.Add(Me.optUnaSola)
        Me.Panel6.Controls.Add(Me.optParcialidades)
        Me.Panel6.Location = New System.Drawing.Point(77, 294)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(616, 26)
        Me.Panel6.TabIndex = 211
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label56.Location = New System.Drawing.Point(3, 6)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(85, 13)
        Me.Label56.TabIndex = 208
        Me.Label56.Text = "Método de pago"
        '
        'optUnaSola
        '
        Me.optUnaSola.AutoSize = True
        Me.optUnaSola.Checked = True
        Me.optUnaSola.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.optUnaSola.Location = New System.Drawing.Point(102, 5)
        Me.optUnaSola.Name = "optUnaSola"
        Me.optUnaSola.Size = New System.Drawing.Size(189, 17)
        Me.optUnaSola.TabIndex = 81
        Me.optUnaSola.TabStop = True
        Me.optUnaSola.Text = "[PUE] Pago en una sola exhibición"
        Me.optUnaSola.UseVisualStyleBackColor = True
        '
        'optParcialidades
        '
        Me.optParcialidades.AutoSize = True
        Me.optParcialidades.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.optParcialidades.Location = New System.Drawing.Point(297, 4)
        Me.optParcialidades.Name = "optParcialidades"
        Me.optParcialidades.Size = New System.Drawing.Size(207, 17)
        Me.optParcialidades.TabIndex = 82
        Me.optParcialidades.Text = "[PPD] Pago en parcialidades o diferido"
        Me.optParcialidades.UseVisualStyleBackColor = True
        '
        'lblMostrador
        '
        Me.lblMostrador.AutoSize = True
        Me.lblMostrador.BackColor = System.Drawing.Color.Red
        Me.lblMostrador.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMostrador.ForeColor = System.Drawing.SystemColors.Control
        Me.lblMostrador.Location = New System.Drawing.Point(225, 107)
        Me.lblMostrador.Name = "lblMostrador"
        Me.lblMostrador.Size = New System.Drawing.Size(270, 16)
        Me.lblMostrador.TabIndex = 208
        Me.lblMostrador.Text = "FACTURA DE VENTAS MOSTRADOR"
        Me.lblMostrador.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(49, 138)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(46, 13)
        Me.Label41.TabIndex = 207
        Me.Label41.Text = "Subtotal"
        '
        'txtSubTotalAntes
        '
        Me.txtSubTotalAntes.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubTotalAntes.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubTotalAntes.Bloqueado = False
        Me.txtSubTotalAntes.ButtonVisible = False
        Me.txtSubTotalAntes.Enabled = False
        Me.txtSubTotalAntes.Fecha = New Date(CType(0, Long))
        Me.txtSubTotalAntes.Hora = Nothing
        Me.txtSubTotalAntes.Location = New System.Drawing.Point(107, 131)
        Me.txtSubTotalAntes.MaxCaracteres = 16
        Me.txtSubTotalAntes.Name = "txtSubTotalAntes"
        Me.txtSubTotalAntes.Oracion = False
        Me.txtSubTotalAntes.Password = False
        Me.txtSubTotalAntes.Size = New System.Drawing.Size(100, 20)
        Me.txtSubTotalAntes.TabIndex = 206
        Me.txtSubTotalAntes.Texto = Nothing
        Me.txtSubTotalAntes.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Double
        Me.txtSubTotalAntes.Valor = 1000.0R
        '
        'txtSubtotal
        '
        Me.txtSubtotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubtotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubtotal.Bloqueado = False
        Me.txtSubtotal.ButtonVisible = False
        Me.txtSubtotal.Enabled = False
        Me.txtSubtotal.Fecha = New Date(CType(0, Long))
        Me.txtSubtotal.Hora = Nothing
        Me.txtSubtotal.Location = New System.Drawing.Point(107, 183)
        Me.txtSubtotal.MaxCaracteres = 16
        Me.txtSubtotal.Name = "txtSubtotal"
        Me.txtSubtotal.Oracion = False
        Me.txtSubtotal.Password = False
        Me.txtSubtotal.Size = New System.Drawing.Size(100, 20)
        Me.txtSubtotal.TabIndex = 205
        Me.txtSubtotal.Texto = Nothing
        Me.txtSubtotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Double
        Me.txtSubtotal.Valor = 1000.0R
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(49, 186)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(46, 13)
        Me.Label55.TabIndex = 204
        Me.Label55.Text = "Subtotal"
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
        Me.txtIEPS.Location = New System.Drawing.Point(107, 239)
        Me.txtIEPS.MaxCaracteres = 16
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.Size = New System.Drawing.Size(100, 20)
        Me.txtIEPS.TabIndex = 203
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Double
        Me.txtIEPS.Valor = 0.0R
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(64, 239)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(31, 13)
        Me.Label54.TabIndex = 202
        Me.Label54.Text = "IEPS"
        '
        'cboUSOCFDI
        '
        Me.cboUSOCFDI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSOCFDI.FormattingEnabled = True
        Me.cboUSOCFDI.Location = New System.Drawing.Point(462, 75)
        Me.cboUSOCFDI.Name = "cboUSOCFDI"
        Me.cboUSOCFDI.Size = New System.Drawing.Size(232, 21)
        Me.cboUSOCFDI.TabIndex = 201
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(405, 79)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(53, 13)
        Me.Label53.TabIndex = 200
        Me.Label53.Text = "Uso CFDI"
        '
        'txtPRetISR
        '
        Me.txtPRetISR.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPRetISR.BackColor = System.Drawing.Color.DarkGray
        Me.txtPRetISR.Bloqueado = False
        Me.txtPRetISR.ButtonVisible = False
        Me.txtPRetISR.Enabled = False
        Me.txtPRetISR.Fecha = New Date(CType(0, Long))
        Me.txtPRetISR.Hora = Nothing
        Me.txtPRetISR.Location = New System.Drawing.Point(650, 105)
        Me.txtPRetISR.MaxCaracteres = 0
        Me.txtPRetISR.Name = "txtPRetISR"
        Me.txtPRetISR.Oracion = False
        Me.txtPRetISR.Password = False
        Me.txtPRetISR.Size = New System.Drawing.Size(44, 20)
        Me.txtPRetISR.TabIndex = 197
        Me.txtPRetISR.Texto = Nothing
        Me.txtPRetISR.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Double
        Me.txtPRetISR.Valor = 0.0R
        Me.txtPRetISR.Visible = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Enabled = False
        Me.Label48.Location = New System.Drawing.Point(591, 108)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(56, 13)
        Me.Label48.TabIndex = 196
        Me.Label48.Text = "% Ret ISR"
        Me.Label48.Visible = False
        '
        'txtPRetIVA
        '
        Me.txtPRetIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPRetIVA.BackColor = System.Drawing.Color.DarkGray
        Me.txtPRetIVA.Bloqueado = False
        Me.txtPRetIVA.ButtonVisible = False
        Me.txtPRetIVA.Enabled = False
        Me.txtPRetIVA.Fecha = New Date(CType(0, Long))
        Me.txtPRetIVA.Hora = Nothing
        Me.txtPRetIVA.Location = New System.Drawing.Point(528, 105)
        Me.txtPRetIVA.MaxCaracteres = 0
        Me.txtPRetIVA.Name = "txtPRetIVA"
        Me.txtPRetIVA.Oracion = False
        Me.txtPRetIVA.Password = False
        Me.txtPRetIVA.Size = New System.Drawing.Size(47, 20)
        Me.txtPRetIVA.TabIndex = 195
        Me.txtPRetIVA.Texto = Nothing
        Me.txtPRetIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Double
        Me.txtPRetIVA.Valor = 0.0R
        Me.txtPRetIVA.Visible = False
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Enabled = False
        Me.Label52.Location = New System.Drawing.Point(477, 108)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(52, 13)
        Me.Label52.TabIndex = 194
        Me.Label52.Text = "%Ret IVA"
        Me.Label52.Visible = False
        '
        'txtRetencionISR
        '
        Me.txtRetencionISR.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRetencionISR.BackColor = System.Drawing.SystemColors.Control
        Me.txtRetencionISR.Bloqueado = False
        Me.txtRetencionISR.ButtonVisible = False
        Me.txtRetencionISR.Enabled = False
        Me.txtRetencionISR.Fecha = New Date(CType(0, Long))
        Me.txtRetencionISR.Hora = Nothing
        Me.txtRetencionISR.Location = New System.Drawing.Point(650, 472)
        Me.txtRetencionISR.MaxCaracteres = 16
        Me.txtRetencionISR.Name = "txtRetencionISR"
        Me.txtRetencionISR.Oracion = False
        Me.txtRetencionISR.Password = False
        Me.txtRetencionISR.Size = New System.Drawing.Size(100, 20)
        Me.txtRetencionISR.TabIndex = 193
        Me.txtRetencionISR.Texto = Nothing
        Me.txtRetencionISR.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Double
        Me.txtRetencionISR.Valor = 0.0R
        Me.txtRetencionISR.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(567, 475)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(77, 13)
        Me.Label38.TabIndex = 192
        Me.Label38.Text = "Retención ISR"
        Me.Label38.Visible = False
        '
        'txtRetencionIVA
        '
        Me.txtRetencionIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRetencionIVA.BackColor = System.Drawing.SystemColors.Control
        Me.txtRetencionIVA.Bloqueado = False
        Me.txtRetencionIVA.ButtonVisible = False
        Me.txtRetencionIVA.Enabled = False
        Me.txtRetencionIVA.Fecha = New Date(CType(0, Long))
        Me.txtRetencionIVA.Hora = Nothing
        Me.txtRetencionIVA.Location = New System.Drawing.Point(650, 443)
        Me.txtRetencionIVA.MaxCaracteres = 16
        Me.txtRetencionIVA.Name = "txtRetencionIVA"
        Me.txtRetencionIVA.Oracion = False
        Me.txtRetencionIVA.Password = False
        Me.txtRetencionIVA.Size = New System.Drawing.Size(100, 20)
        Me.txtRetencionIVA.TabIndex = 191
        Me.txtRetencionIVA.Texto = Nothing
        Me.txtRetencionIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Double
        Me.txtRetencionIVA.Valor = 0.0R
        Me.txtRetencionIVA.Visible = False
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(568, 445)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(76, 13)
        Me.Label47.TabIndex = 190
        Me.Label47.Text = "Retención IVA"
        Me.Label47.Visible = False
        '
        'txtUUID
        '
        Me.txtUUID.ForeColor = System.Drawing.Color.Red
        Me.txtUUID.Location = New System.Drawing.Point(422, 453)
        Me.txtUUID.Name = "txtUUID"
        Me.txtUUID.Size = New System.Drawing.Size(254, 20)
        Me.txtUUID.TabIndex = 90
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(523, 454)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 89
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btnUUID
        '
        Me.btnUUID.Location = New System.Drawing.Point(658, 370)
        Me.btnUUID.Name = "btnUUID"
        Me.btnUUID.Size = New System.Drawing.Size(75, 23)
        Me.btnUUID.TabIndex = 87
        Me.btnUUID.Text = "btnUUID"
        Me.btnUUID.UseVisualStyleBackColor = True
        Me.btnUUID.Visible = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(383, 457)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(34, 13)
        Me.Label49.TabIndex = 85
        Me.Label49.Text = "UUID"
        '
        'lblMensaje
        '
        Me.lblMensaje.AutoSize = True
        Me.lblMensaje.Location = New System.Drawing.Point(27, 380)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(111, 13)
        Me.lblMensaje.TabIndex = 84
        Me.lblMensaje.Text = "Mensaje del Timbrado"
        '
        'txtArea
        '
        Me.txtArea.BackColor = System.Drawing.SystemColors.Window
        Me.txtArea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtArea.Location = New System.Drawing.Point(28, 396)
        Me.txtArea.Name = "txtArea"
        Me.txtArea.ReadOnly = True
        Me.txtArea.Size = New System.Drawing.Size(307, 81)
        Me.txtArea.TabIndex = 83
        Me.txtArea.Text = ""
        '
        'txtCtaPago
        '
        Me.txtCtaPago.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCtaPago.BackColor = System.Drawing.SystemColors.Control
        Me.txtCtaPago.Bloqueado = False
        Me.txtCtaPago.ButtonVisible = False
        Me.txtCtaPago.Fecha = New Date(CType(0, Long))
        Me.txtCtaPago.Hora = Nothing
        Me.txtCtaPago.Location = New System.Drawing.Point(543, 348)
        Me.txtCtaPago.MaxCaracteres = 16
        Me.txtCtaPago.Name = "txtCtaPago"
        Me.txtCtaPago.Oracion = False
        Me.txtCtaPago.Password = False
        Me.txtCtaPago.Size = New System.Drawing.Size(105, 20)
        Me.txtCtaPago.TabIndex = 79
        Me.txtCtaPago.Texto = Nothing
        Me.txtCtaPago.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtCtaPago.Valor = 0.0R
        Me.txtCtaPago.Visible = False
        '
        'lblCuenta
        '
        Me.lblCuenta.AutoSize = True
        Me.lblCuenta.Location = New System.Drawing.Point(540, 331)
        Me.lblCuenta.Name = "lblCuenta"
        Me.lblCuenta.Size = New System.Drawing.Size(84, 13)
        Me.lblCuenta.TabIndex = 78
        Me.lblCuenta.Text = "Cuenta de Pago"
        Me.lblCuenta.Visible = False
        '
        'txtCondicionesPago
        '
        Me.txtCondicionesPago.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCondicionesPago.BackColor = System.Drawing.SystemColors.Control
        Me.txtCondicionesPago.Bloqueado = False
        Me.txtCondicionesPago.ButtonVisible = False
        Me.txtCondicionesPago.Fecha = New Date(CType(0, Long))
        Me.txtCondicionesPago.Hora = Nothing
        Me.txtCondicionesPago.Location = New System.Drawing.Point(334, 348)
        Me.txtCondicionesPago.MaxCaracteres = 40
        Me.txtCondicionesPago.Name = "txtCondicionesPago"
        Me.txtCondicionesPago.Oracion = False
        Me.txtCondicionesPago.Password = False
        Me.txtCondicionesPago.Size = New System.Drawing.Size(158, 20)
        Me.txtCondicionesPago.TabIndex = 77
        Me.txtCondicionesPago.Texto = "CONTADO"
        Me.txtCondicionesPago.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtCondicionesPago.Valor = 0.0R
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(332, 332)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(108, 13)
        Me.Label46.TabIndex = 76
        Me.Label46.Text = "Condiciones de Pago"
        '
        'cboForma
        '
        Me.cboForma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboForma.FormattingEnabled = True
        Me.cboForma.Location = New System.Drawing.Point(28, 347)
        Me.cboForma.Name = "cboForma"
        Me.cboForma.Size = New System.Drawing.Size(283, 21)
        Me.cboForma.TabIndex = 75
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(26, 331)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(79, 13)
        Me.Label45.TabIndex = 74
        Me.Label45.Text = "Forma de Pago"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(283, 56)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(127, 13)
        Me.Label44.TabIndex = 73
        Me.Label44.Text = "Lugar de Expedición (CP)"
        '
        'txtLugarExpedicion
        '
        Me.txtLugarExpedicion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLugarExpedicion.BackColor = System.Drawing.SystemColors.Control
        Me.txtLugarExpedicion.Bloqueado = False
        Me.txtLugarExpedicion.ButtonVisible = False
        Me.txtLugarExpedicion.Enabled = False
        Me.txtLugarExpedicion.Fecha = New Date(CType(0, Long))
        Me.txtLugarExpedicion.Hora = Nothing
        Me.txtLugarExpedicion.Location = New System.Drawing.Point(286, 72)
        Me.txtLugarExpedicion.MaxCaracteres = 80
        Me.txtLugarExpedicion.Name = "txtLugarExpedicion"
        Me.txtLugarExpedicion.Oracion = False
        Me.txtLugarExpedicion.Password = False
        Me.txtLugarExpedicion.Size = New System.Drawing.Size(67, 20)
        Me.txtLugarExpedicion.TabIndex = 72
        Me.txtLugarExpedicion.Texto = Nothing
        Me.txtLugarExpedicion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtLugarExpedicion.Valor = 0.0R
        '
        'cboTipoDocto
        '
        Me.cboTipoDocto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoDocto.FormattingEnabled = True
        Me.cboTipoDocto.Location = New System.Drawing.Point(596, 48)
        Me.cboTipoDocto.Name = "cboTipoDocto"
        Me.cboTipoDocto.Size = New System.Drawing.Size(98, 21)
        Me.cboTipoDocto.TabIndex = 71
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(530, 52)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(60, 13)
        Me.Label42.TabIndex = 70
        Me.Label42.Text = "Tipo Docto"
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
        Me.txtDescuento.Location = New System.Drawing.Point(107, 157)
        Me.txtDescuento.MaxCaracteres = 16
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Oracion = False
        Me.txtDescuento.Password = False
        Me.txtDescuento.Size = New System.Drawing.Size(100, 20)
        Me.txtDescuento.TabIndex = 65
        Me.txtDescuento.Texto = Nothing
        Me.txtDescuento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Double
        Me.txtDescuento.Valor = 0.0R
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
        Me.txtIVA.Location = New System.Drawing.Point(107, 213)
        Me.txtIVA.MaxCaracteres = 16
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.Size = New System.Drawing.Size(100, 20)
        Me.txtIVA.TabIndex = 66
        Me.txtIVA.Texto = Nothing
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Double
        Me.txtIVA.Valor = 160.0R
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
        Me.txtTotal.Location = New System.Drawing.Point(107, 265)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtTotal.TabIndex = 68
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Double
        Me.txtTotal.Valor = 1160.0R
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(64, 268)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(31, 13)
        Me.Label37.TabIndex = 59
        Me.Label37.Text = "Total"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(71, 216)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(24, 13)
        Me.Label39.TabIndex = 61
        Me.Label39.Text = "IVA"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(36, 160)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(59, 13)
        Me.Label40.TabIndex = 62
        Me.Label40.Text = "Descuento"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(17, 83)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(31, 13)
        Me.Label35.TabIndex = 48
        Me.Label35.Text = "Serie"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(148, 83)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(29, 13)
        Me.Label36.TabIndex = 49
        Me.Label36.Text = "Folio"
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
        Me.txtSerie.Location = New System.Drawing.Point(52, 80)
        Me.txtSerie.MaxCaracteres = 16
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Password = False
        Me.txtSerie.Size = New System.Drawing.Size(69, 20)
        Me.txtSerie.TabIndex = 46
        Me.txtSerie.Texto = "A"
        Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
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
        Me.txtFolio.Location = New System.Drawing.Point(183, 80)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.Size = New System.Drawing.Size(69, 20)
        Me.txtFolio.TabIndex = 47
        Me.txtFolio.Texto = "1"
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtFolio.Valor = 0.0R
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(12, 56)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(37, 13)
        Me.Label34.TabIndex = 45
        Me.Label34.Text = "Fecha"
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
        Me.txtFecha.Location = New System.Drawing.Point(52, 54)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.Size = New System.Drawing.Size(200, 20)
        Me.txtFecha.TabIndex = 44
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtFecha.Valor = 0.0R
        '
        'TabQR
        '
        Me.TabQR.Controls.Add(Me.tabResultadoQR)
        Me.TabQR.Location = New System.Drawing.Point(4, 22)
        Me.TabQR.Name = "TabQR"
        Me.TabQR.Size = New System.Drawing.Size(744, 508)
        Me.TabQR.TabIndex = 6
        Me.TabQR.Text = "Código QR"
        Me.TabQR.UseVisualStyleBackColor = True
        '
        'tabResultadoQR
        '
        Me.tabResultadoQR.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabResultadoQR.Controls.Add(Me.tabQRConfiguracion)
        Me.tabResultadoQR.Controls.Add(Me.tabQRTextoResultante)
        Me.tabResultadoQR.Location = New System.Drawing.Point(16, 14)
        Me.tabResultadoQR.Name = "tabResultadoQR"
        Me.tabResultadoQR.SelectedIndex = 0
        Me.tabResultadoQR.Size = New System.Drawing.Size(535, 314)
        Me.tabResultadoQR.TabIndex = 17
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
        Me.tabQRConfiguracion.Size = New System.Drawing.Size(527, 288)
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
        Me.GroupBox1.Size = New System.Drawing.Size(513, 76)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Configuración QR "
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
        Me.pColorQR.Location = New System.Drawing.Point(417, 46)
        Me.pColorQR.Name = "pColorQR"
        Me.pColorQR.Size = New System.Drawing.Size(75, 20)
        Me.pColorQR.TabIndex = 34
        '
        'pColorFondo
        '
        Me.pColorFondo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pColorFondo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pColorFondo.Location = New System.Drawing.Point(417, 19)
        Me.pColorFondo.Name = "pColorFondo"
        Me.pColorFondo.Size = New System.Drawing.Size(75, 20)
        Me.pColorFondo.TabIndex = 33
        '
        'btColorQR
        '
        Me.btColorQR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btColorQR.Location = New System.Drawing.Point(336, 43)
        Me.btColorQR.Name = "btColorQR"
        Me.btColorQR.Size = New System.Drawing.Size(75, 23)
        Me.btColorQR.TabIndex = 32
        Me.btColorQR.Text = "Color QR"
        Me.btColorQR.UseVisualStyleBackColor = True
        '
        'btColorFondo
        '
        Me.btColorFondo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btColorFondo.Location = New System.Drawing.Point(336, 17)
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
        Me.imgQR.Size = New System.Drawing.Size(513, 151)
        Me.imgQR.TabIndex = 15
        Me.imgQR.TabStop = False
        '
        'btImprimirQR
        '
        Me.btImprimirQR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btImprimirQR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btImprimirQR.Image = CType(resources.GetObject("btImprimirQR.Image"), System.Drawing.Image)
        Me.btImprimirQR.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btImprimirQR.Location = New System.Drawing.Point(389, 88)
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
        Me.btGuardarQR.Location = New System.Drawing.Point(214, 88)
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
        Me.btGenerarQR.Location = New System.Drawing.Point(6, 88)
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
        Me.tabQRTextoResultante.Size = New System.Drawing.Size(527, 288)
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
        Me.txtTextoQR.Text = "http://www.sample.example"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Enabled = False
        Me.Label21.Location = New System.Drawing.Point(17, 109)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(33, 13)
        Me.Label21.TabIndex = 40
        Me.Label21.Text = "Calle:"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel4.Controls.Add(Me.btnCancelar)
        Me.Panel4.Controls.Add(Me.Button3)
        Me.Panel4.Controls.Add(Me.btnImprimir)
        Me.Panel4.Controls.Add(Me.btnAceptar)
        Me.Panel4.Controls.Add(Me.btnCerrar)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 585)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(781, 24)
        Me.Panel4.TabIndex = 75
        '
        'btnCancelar
        '
        Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCancelar.Image = My.Resources.Resources.cancel
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(166, 0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(97, 24)
        Me.btnCancelar.TabIndex = 55
        Me.btnCancelar.Text = "Cancelar SAT"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancelar.UseVisualStyleBackColor = True
        Me.btnCancelar.Visible = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Info
        Me.Button3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Button3.Image = My.Resources.Resources.warning2
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(0, 0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(166, 24)
        Me.Button3.TabIndex = 54
        Me.Button3.Text = "Recomendaciones CFDI 3.3"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = False
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(490, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 53
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(587, 0)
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
        Me.btnCerrar.Location = New System.Drawing.Point(684, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'cboRegimen
        '
        Me.cboRegimen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegimen.FormattingEnabled = True
        Me.cboRegimen.Location = New System.Drawing.Point(143, 79)
        Me.cboRegimen.Name = "cboRegimen"
        Me.cboRegimen.Size = New System.Drawing.Size(408, 21)
        Me.cboRegimen.TabIndex = 77
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(17, 241)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(62, 13)
        Me.Label13.TabIndex = 56
        Me.Label13.Text = "Referencia:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(17, 214)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 54
        Me.Label9.Text = "Estado:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(18, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 52
        Me.Label7.Text = "Localidad:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(479, 162)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(55, 13)
        Me.Label16.TabIndex = 50
        Me.Label16.Text = "Municipio:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 162)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "Colonia:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(325, 138)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(62, 13)
        Me.Label17.TabIndex = 44
        Me.Label17.Text = "No. Interior:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Enabled = False
        Me.Label20.Location = New System.Drawing.Point(17, 138)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 13)
        Me.Label20.TabIndex = 42
        Me.Label20.Text = "No. Exterior:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(341, 162)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(30, 13)
        Me.Label15.TabIndex = 48
        Me.Label15.Text = "C.P.:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(17, 138)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "No. Exterior:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Calle:"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(17, 79)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(82, 13)
        Me.label1.TabIndex = 38
        Me.label1.Text = "Régimen Fiscal:"
        '
        'tabPage1
        '
        Me.tabPage1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.tabPage1.Controls.Add(Me.panel3)
        Me.tabPage1.Location = New System.Drawing.Point(4, 22)
        Me.tabPage1.Name = "tabPage1"
        Me.tabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPage1.Size = New System.Drawing.Size(744, 508)
        Me.tabPage1.TabIndex = 0
        Me.tabPage1.Text = "Datos Emisor"
        '
        'panel3
        '
        Me.panel3.BackColor = System.Drawing.Color.Gainsboro
        Me.panel3.Controls.Add(Me.cboRegimen)
        Me.panel3.Controls.Add(Me.txtReferencia)
        Me.panel3.Controls.Add(Me.txtEstado)
        Me.panel3.Controls.Add(Me.txtLocalidad)
        Me.panel3.Controls.Add(Me.txtCP)
        Me.panel3.Controls.Add(Me.txtMunicipio)
        Me.panel3.Controls.Add(Me.txtColonia)
        Me.panel3.Controls.Add(Me.txtNoInterior)
        Me.panel3.Controls.Add(Me.txtNoExterior)
        Me.panel3.Controls.Add(Me.txtCalle)
        Me.panel3.Controls.Add(Me.txtRFC)
        Me.panel3.Controls.Add(Me.txtNombreRazon)
        Me.panel3.Controls.Add(Me.Label13)
        Me.panel3.Controls.Add(Me.Label9)
        Me.panel3.Controls.Add(Me.Label7)
        Me.panel3.Controls.Add(Me.Label16)
        Me.panel3.Controls.Add(Me.Label15)
        Me.panel3.Controls.Add(Me.Label6)
        Me.panel3.Controls.Add(Me.Label17)
        Me.panel3.Controls.Add(Me.Label8)
        Me.panel3.Controls.Add(Me.Label5)
        Me.panel3.Controls.Add(Me.label1)
        Me.panel3.Controls.Add(Me.Label14)
        Me.panel3.Controls.Add(Me.Label4)
        Me.panel3.Location = New System.Drawing.Point(6, 7)
        Me.panel3.Name = "panel3"
        Me.panel3.Size = New System.Drawing.Size(725, 409)
        Me.panel3.TabIndex = 0
        '
        'txtReferencia
        '
        Me.txtReferencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferencia.BackColor = System.Drawing.SystemColors.Control
        Me.txtReferencia.Bloqueado = False
        Me.txtReferencia.ButtonVisible = False
        Me.txtReferencia.Enabled = False
        Me.txtReferencia.Fecha = New Date(CType(0, Long))
        Me.txtReferencia.Hora = Nothing
        Me.txtReferencia.Location = New System.Drawing.Point(143, 241)
        Me.txtReferencia.MaxCaracteres = 16
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Oracion = False
        Me.txtReferencia.Password = False
        Me.txtReferencia.Size = New System.Drawing.Size(176, 20)
        Me.txtReferencia.TabIndex = 76
        Me.txtReferencia.Texto = Nothing
        Me.txtReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtReferencia.Valor = 0.0R
        '
        'txtEstado
        '
        Me.txtEstado.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEstado.BackColor = System.Drawing.SystemColors.Control
        Me.txtEstado.Bloqueado = False
        Me.txtEstado.ButtonVisible = False
        Me.txtEstado.Enabled = False
        Me.txtEstado.Fecha = New Date(CType(0, Long))
        Me.txtEstado.Hora = Nothing
        Me.txtEstado.Location = New System.Drawing.Point(143, 214)
        Me.txtEstado.MaxCaracteres = 16
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.Oracion = False
        Me.txtEstado.Password = False
        Me.txtEstado.Size = New System.Drawing.Size(176, 20)
        Me.txtEstado.TabIndex = 75
        Me.txtEstado.Texto = Nothing
        Me.txtEstado.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtEstado.Valor = 0.0R
        '
        'txtLocalidad
        '
        Me.txtLocalidad.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLocalidad.BackColor = System.Drawing.SystemColors.Control
        Me.txtLocalidad.Bloqueado = False
        Me.txtLocalidad.ButtonVisible = False
        Me.txtLocalidad.Enabled = False
        Me.txtLocalidad.Fecha = New Date(CType(0, Long))
        Me.txtLocalidad.Hora = Nothing
        Me.txtLocalidad.Location = New System.Drawing.Point(143, 188)
        Me.txtLocalidad.MaxCaracteres = 16
        Me.txtLocalidad.Name = "txtLocalidad"
        Me.txtLocalidad.Oracion = False
        Me.txtLocalidad.Password = False
        Me.txtLocalidad.Size = New System.Drawing.Size(176, 20)
        Me.txtLocalidad.TabIndex = 74
        Me.txtLocalidad.Texto = Nothing
        Me.txtLocalidad.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtLocalidad.Valor = 0.0R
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
        Me.txtCP.Location = New System.Drawing.Point(377, 161)
        Me.txtCP.MaxCaracteres = 5
        Me.txtCP.Name = "txtCP"
        Me.txtCP.Oracion = False
        Me.txtCP.Password = False
        Me.txtCP.Size = New System.Drawing.Size(78, 20)
        Me.txtCP.TabIndex = 73
        Me.txtCP.Texto = Nothing
        Me.txtCP.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtCP.Valor = 0.0R
        '
        'txtMunicipio
        '
        Me.txtMunicipio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMunicipio.BackColor = System.Drawing.SystemColors.Control
        Me.txtMunicipio.Bloqueado = False
        Me.txtMunicipio.ButtonVisible = False
        Me.txtMunicipio.Enabled = False
        Me.txtMunicipio.Fecha = New Date(CType(0, Long))
        Me.txtMunicipio.Hora = Nothing
        Me.txtMunicipio.Location = New System.Drawing.Point(540, 162)
        Me.txtMunicipio.MaxCaracteres = 60
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.Oracion = False
        Me.txtMunicipio.Password = False
        Me.txtMunicipio.Size = New System.Drawing.Size(176, 20)
        Me.txtMunicipio.TabIndex = 72
        Me.txtMunicipio.Texto = Nothing
        Me.txtMunicipio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtMunicipio.Valor = 0.0R
        '
        'txtColonia
        '
        Me.txtColonia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtColonia.BackColor = System.Drawing.SystemColors.Control
        Me.txtColonia.Bloqueado = False
        Me.txtColonia.ButtonVisible = False
        Me.txtColonia.Enabled = False
        Me.txtColonia.Fecha = New Date(CType(0, Long))
        Me.txtColonia.Hora = Nothing
        Me.txtColonia.Location = New System.Drawing.Point(143, 162)
        Me.txtColonia.MaxCaracteres = 60
        Me.txtColonia.Name = "txtColonia"
        Me.txtColonia.Oracion = False
        Me.txtColonia.Password = False
        Me.txtColonia.Size = New System.Drawing.Size(176, 20)
        Me.txtColonia.TabIndex = 71
        Me.txtColonia.Texto = Nothing
        Me.txtColonia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtColonia.Valor = 0.0R
        '
        'txtNoInterior
        '
        Me.txtNoInterior.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNoInterior.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoInterior.Bloqueado = False
        Me.txtNoInterior.ButtonVisible = False
        Me.txtNoInterior.Enabled = False
        Me.txtNoInterior.Fecha = New Date(CType(0, Long))
        Me.txtNoInterior.Hora = Nothing
        Me.txtNoInterior.Location = New System.Drawing.Point(402, 135)
        Me.txtNoInterior.MaxCaracteres = 10
        Me.txtNoInterior.Name = "txtNoInterior"
        Me.txtNoInterior.Oracion = False
        Me.txtNoInterior.Password = False
        Me.txtNoInterior.Size = New System.Drawing.Size(132, 20)
        Me.txtNoInterior.TabIndex = 70
        Me.txtNoInterior.Texto = Nothing
        Me.txtNoInterior.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtNoInterior.Valor = 0.0R
        '
        'txtNoExterior
        '
        Me.txtNoExterior.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNoExterior.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoExterior.Bloqueado = False
        Me.txtNoExterior.ButtonVisible = False
        Me.txtNoExterior.Enabled = False
        Me.txtNoExterior.Fecha = New Date(CType(0, Long))
        Me.txtNoExterior.Hora = Nothing
        Me.txtNoExterior.Location = New System.Drawing.Point(143, 135)
        Me.txtNoExterior.MaxCaracteres = 10
        Me.txtNoExterior.Name = "txtNoExterior"
        Me.txtNoExterior.Oracion = False
        Me.txtNoExterior.Password = False
        Me.txtNoExterior.Size = New System.Drawing.Size(145, 20)
        Me.txtNoExterior.TabIndex = 69
        Me.txtNoExterior.Texto = Nothing
        Me.txtNoExterior.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtNoExterior.Valor = 0.0R
        '
        'txtCalle
        '
        Me.txtCalle.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCalle.BackColor = System.Drawing.SystemColors.Control
        Me.txtCalle.Bloqueado = False
        Me.txtCalle.ButtonVisible = False
        Me.txtCalle.Enabled = False
        Me.txtCalle.Fecha = New Date(CType(0, Long))
        Me.txtCalle.Hora = Nothing
        Me.txtCalle.Location = New System.Drawing.Point(143, 109)
        Me.txtCalle.MaxCaracteres = 60
        Me.txtCalle.Name = "txtCalle"
        Me.txtCalle.Oracion = False
        Me.txtCalle.Password = False
        Me.txtCalle.Size = New System.Drawing.Size(363, 20)
        Me.txtCalle.TabIndex = 68
        Me.txtCalle.Texto = Nothing
        Me.txtCalle.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtCalle.Valor = 0.0R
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
        Me.txtRFC.Location = New System.Drawing.Point(576, 50)
        Me.txtRFC.MaxCaracteres = 16
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.Oracion = False
        Me.txtRFC.Password = False
        Me.txtRFC.Size = New System.Drawing.Size(140, 20)
        Me.txtRFC.TabIndex = 66
        Me.txtRFC.Texto = Nothing
        Me.txtRFC.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtRFC.Valor = 0.0R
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
        Me.txtNombreRazon.Location = New System.Drawing.Point(143, 50)
        Me.txtNombreRazon.MaxCaracteres = 100
        Me.txtNombreRazon.Name = "txtNombreRazon"
        Me.txtNombreRazon.Oracion = False
        Me.txtNombreRazon.Password = False
        Me.txtNombreRazon.Size = New System.Drawing.Size(363, 20)
        Me.txtNombreRazon.TabIndex = 65
        Me.txtNombreRazon.Texto = Nothing
        Me.txtNombreRazon.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtNombreRazon.Valor = 0.0R
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(533, 50)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "R.F.C:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Nombre o Razón social:"
        '
        'tabControl
        '
        Me.tabControl.Controls.Add(Me.tabPage1)
        Me.tabControl.Controls.Add(Me.tabPage3)
        Me.tabControl.Controls.Add(Me.tabPage5)
        Me.tabControl.Controls.Add(Me.TabPage2)
        Me.tabControl.Controls.Add(Me.TabQR)
        Me.tabControl.Location = New System.Drawing.Point(12, 39)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(752, 534)
        Me.tabControl.TabIndex = 74
        '
        'tabPage3
        '
        Me.tabPage3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.tabPage3.Controls.Add(Me.Panel1)
        Me.tabPage3.Location = New System.Drawing.Point(4, 22)
        Me.tabPage3.Name = "tabPage3"
        Me.tabPage3.Size = New System.Drawing.Size(744, 508)
        Me.tabPage3.TabIndex = 2
        Me.tabPage3.Text = "Datos Emision"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.Controls.Add(Me.chkExpedicion)
        Me.Panel1.Controls.Add(Me.txtReferenciaEmision)
        Me.Panel1.Controls.Add(Me.txtEstadoEmision)
        Me.Panel1.Controls.Add(Me.txtLocalidadEmision)
        Me.Panel1.Controls.Add(Me.txtCPEmision)
        Me.Panel1.Controls.Add(Me.txtMunicipioEmision)
        Me.Panel1.Controls.Add(Me.txtColoniaEmision)
        Me.Panel1.Controls.Add(Me.txtNoInteriorEmision)
        Me.Panel1.Controls.Add(Me.txtNoExteriorEmision)
        Me.Panel1.Controls.Add(Me.txtCalleEmision)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Location = New System.Drawing.Point(10, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(725, 409)
        Me.Panel1.TabIndex = 1
        '
        'chkExpedicion
        '
        Me.chkExpedicion.AutoSize = True
        Me.chkExpedicion.Enabled = False
        Me.chkExpedicion.Location = New System.Drawing.Point(21, 64)
        Me.chkExpedicion.Name = "chkExpedicion"
        Me.chkExpedicion.Size = New System.Drawing.Size(155, 17)
        Me.chkExpedicion.TabIndex = 77
        Me.chkExpedicion.Text = "Incluir Datos de Expedición"
        Me.chkExpedicion.UseVisualStyleBackColor = True
        '
        'txtReferenciaEmision
        '
        Me.txtReferenciaEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferenciaEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtReferenciaEmision.Bloqueado = False
        Me.txtReferenciaEmision.ButtonVisible = False
        Me.txtReferenciaEmision.Enabled = False
        Me.txtReferenciaEmision.Fecha = New Date(CType(0, Long))
        Me.txtReferenciaEmision.Hora = Nothing
        Me.txtReferenciaEmision.Location = New System.Drawing.Point(143, 241)
        Me.txtReferenciaEmision.MaxCaracteres = 16
        Me.txtReferenciaEmision.Name = "txtReferenciaEmision"
        Me.txtReferenciaEmision.Oracion = False
        Me.txtReferenciaEmision.Password = False
        Me.txtReferenciaEmision.Size = New System.Drawing.Size(176, 20)
        Me.txtReferenciaEmision.TabIndex = 76
        Me.txtReferenciaEmision.Texto = Nothing
        Me.txtReferenciaEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtReferenciaEmision.Valor = 0.0R
        '
        'txtEstadoEmision
        '
        Me.txtEstadoEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEstadoEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtEstadoEmision.Bloqueado = False
        Me.txtEstadoEmision.ButtonVisible = False
        Me.txtEstadoEmision.Enabled = False
        Me.txtEstadoEmision.Fecha = New Date(CType(0, Long))
        Me.txtEstadoEmision.Hora = Nothing
        Me.txtEstadoEmision.Location = New System.Drawing.Point(143, 214)
        Me.txtEstadoEmision.MaxCaracteres = 16
        Me.txtEstadoEmision.Name = "txtEstadoEmision"
        Me.txtEstadoEmision.Oracion = False
        Me.txtEstadoEmision.Password = False
        Me.txtEstadoEmision.Size = New System.Drawing.Size(176, 20)
        Me.txtEstadoEmision.TabIndex = 75
        Me.txtEstadoEmision.Texto = Nothing
        Me.txtEstadoEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtEstadoEmision.Valor = 0.0R
        '
        'txtLocalidadEmision
        '
        Me.txtLocalidadEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLocalidadEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtLocalidadEmision.Bloqueado = False
        Me.txtLocalidadEmision.ButtonVisible = False
        Me.txtLocalidadEmision.Enabled = False
        Me.txtLocalidadEmision.Fecha = New Date(CType(0, Long))
        Me.txtLocalidadEmision.Hora = Nothing
        Me.txtLocalidadEmision.Location = New System.Drawing.Point(143, 188)
        Me.txtLocalidadEmision.MaxCaracteres = 16
        Me.txtLocalidadEmision.Name = "txtLocalidadEmision"
        Me.txtLocalidadEmision.Oracion = False
        Me.txtLocalidadEmision.Password = False
        Me.txtLocalidadEmision.Size = New System.Drawing.Size(176, 20)
        Me.txtLocalidadEmision.TabIndex = 74
        Me.txtLocalidadEmision.Texto = Nothing
        Me.txtLocalidadEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtLocalidadEmision.Valor = 0.0R
        '
        'txtCPEmision
        '
        Me.txtCPEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCPEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtCPEmision.Bloqueado = False
        Me.txtCPEmision.ButtonVisible = False
        Me.txtCPEmision.Enabled = False
        Me.txtCPEmision.Fecha = New Date(CType(0, Long))
        Me.txtCPEmision.Hora = Nothing
        Me.txtCPEmision.Location = New System.Drawing.Point(377, 161)
        Me.txtCPEmision.MaxCaracteres = 16
        Me.txtCPEmision.Name = "txtCPEmision"
        Me.txtCPEmision.Oracion = False
        Me.txtCPEmision.Password = False
        Me.txtCPEmision.Size = New System.Drawing.Size(78, 20)
        Me.txtCPEmision.TabIndex = 73
        Me.txtCPEmision.Texto = Nothing
        Me.txtCPEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtCPEmision.Valor = 0.0R
        '
        'txtMunicipioEmision
        '
        Me.txtMunicipioEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMunicipioEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtMunicipioEmision.Bloqueado = False
        Me.txtMunicipioEmision.ButtonVisible = False
        Me.txtMunicipioEmision.Enabled = False
        Me.txtMunicipioEmision.Fecha = New Date(CType(0, Long))
        Me.txtMunicipioEmision.Hora = Nothing
        Me.txtMunicipioEmision.Location = New System.Drawing.Point(540, 162)
        Me.txtMunicipioEmision.MaxCaracteres = 16
        Me.txtMunicipioEmision.Name = "txtMunicipioEmision"
        Me.txtMunicipioEmision.Oracion = False
        Me.txtMunicipioEmision.Password = False
        Me.txtMunicipioEmision.Size = New System.Drawing.Size(176, 20)
        Me.txtMunicipioEmision.TabIndex = 72
        Me.txtMunicipioEmision.Texto = Nothing
        Me.txtMunicipioEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtMunicipioEmision.Valor = 0.0R
        '
        'txtColoniaEmision
        '
        Me.txtColoniaEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtColoniaEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtColoniaEmision.Bloqueado = False
        Me.txtColoniaEmision.ButtonVisible = False
        Me.txtColoniaEmision.Enabled = False
        Me.txtColoniaEmision.Fecha = New Date(CType(0, Long))
        Me.txtColoniaEmision.Hora = Nothing
        Me.txtColoniaEmision.Location = New System.Drawing.Point(143, 162)
        Me.txtColoniaEmision.MaxCaracteres = 16
        Me.txtColoniaEmision.Name = "txtColoniaEmision"
        Me.txtColoniaEmision.Oracion = False
        Me.txtColoniaEmision.Password = False
        Me.txtColoniaEmision.Size = New System.Drawing.Size(176, 20)
        Me.txtColoniaEmision.TabIndex = 71
        Me.txtColoniaEmision.Texto = Nothing
        Me.txtColoniaEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtColoniaEmision.Valor = 0.0R
        '
        'txtNoInteriorEmision
        '
        Me.txtNoInteriorEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNoInteriorEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoInteriorEmision.Bloqueado = False
        Me.txtNoInteriorEmision.ButtonVisible = False
        Me.txtNoInteriorEmision.Enabled = False
        Me.txtNoInteriorEmision.Fecha = New Date(CType(0, Long))
        Me.txtNoInteriorEmision.Hora = Nothing
        Me.txtNoInteriorEmision.Location = New System.Drawing.Point(402, 135)
        Me.txtNoInteriorEmision.MaxCaracteres = 16
        Me.txtNoInteriorEmision.Name = "txtNoInteriorEmision"
        Me.txtNoInteriorEmision.Oracion = False
        Me.txtNoInteriorEmision.Password = False
        Me.txtNoInteriorEmision.Size = New System.Drawing.Size(178, 20)
        Me.txtNoInteriorEmision.TabIndex = 70
        Me.txtNoInteriorEmision.Texto = Nothing
        Me.txtNoInteriorEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtNoInteriorEmision.Valor = 0.0R
        '
        'txtNoExteriorEmision
        '
        Me.txtNoExteriorEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNoExteriorEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoExteriorEmision.Bloqueado = False
        Me.txtNoExteriorEmision.ButtonVisible = False
        Me.txtNoExteriorEmision.Enabled = False
        Me.txtNoExteriorEmision.Fecha = New Date(CType(0, Long))
        Me.txtNoExteriorEmision.Hora = Nothing
        Me.txtNoExteriorEmision.Location = New System.Drawing.Point(143, 135)
        Me.txtNoExteriorEmision.MaxCaracteres = 16
        Me.txtNoExteriorEmision.Name = "txtNoExteriorEmision"
        Me.txtNoExteriorEmision.Oracion = False
        Me.txtNoExteriorEmision.Password = False
        Me.txtNoExteriorEmision.Size = New System.Drawing.Size(176, 20)
        Me.txtNoExteriorEmision.TabIndex = 69
        Me.txtNoExteriorEmision.Texto = Nothing
        Me.txtNoExteriorEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtNoExteriorEmision.Valor = 0.0R
        '
        'txtCalleEmision
        '
        Me.txtCalleEmision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCalleEmision.BackColor = System.Drawing.SystemColors.Control
        Me.txtCalleEmision.Bloqueado = False
        Me.txtCalleEmision.ButtonVisible = False
        Me.txtCalleEmision.Enabled = False
        Me.txtCalleEmision.Fecha = New Date(CType(0, Long))
        Me.txtCalleEmision.Hora = Nothing
        Me.txtCalleEmision.Location = New System.Drawing.Point(143, 109)
        Me.txtCalleEmision.MaxCaracteres = 16
        Me.txtCalleEmision.Name = "txtCalleEmision"
        Me.txtCalleEmision.Oracion = False
        Me.txtCalleEmision.Password = False
        Me.txtCalleEmision.Size = New System.Drawing.Size(363, 20)
        Me.txtCalleEmision.TabIndex = 68
        Me.txtCalleEmision.Texto = Nothing
        Me.txtCalleEmision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Sin_Decimales
        Me.txtCalleEmision.Valor = 0.0R
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(17, 241)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "Referencia:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(17, 214)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Estado:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Enabled = False
        Me.Label10.Location = New System.Drawing.Point(18, 184)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 52
        Me.Label10.Text = "Localidad:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Enabled = False
        Me.Label11.Location = New System.Drawing.Point(479, 162)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 50
        Me.Label11.Text = "Municipio:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Enabled = False
        Me.Label12.Location = New System.Drawing.Point(341, 162)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(30, 13)
        Me.Label12.TabIndex = 48
        Me.Label12.Text = "C.P.:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Enabled = False
        Me.Label18.Location = New System.Drawing.Point(17, 162)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(45, 13)
        Me.Label18.TabIndex = 46
        Me.Label18.Text = "Colonia:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Enabled = False
        Me.Label19.Location = New System.Drawing.Point(325, 138)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 13)
        Me.Label19.TabIndex = 44
        Me.Label19.Text = "No. Interior:"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(764, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(17, 10)
        Me.Button2.TabIndex = 76
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lblMoneda
        '
        Me.lblMoneda.AutoSize = True
        Me.lblMoneda.Location = New System.Drawing.Point(16, 13)
        Me.lblMoneda.Name = "lblMoneda"
        Me.lblMoneda.Size = New System.Drawing.Size(46, 13)
        Me.lblMoneda.TabIndex = 77
        Me.lblMoneda.Text = "Moneda"
        Me.lblMoneda.Visible = False
        '
        'cboMoneda
        '
        Me.cboMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMoneda.FormattingEnabled = True
        Me.cboMoneda.Items.AddRange(New Object() {"[MXN] Peso Mexicano", "[USD] Dolar Americano"})
        Me.cboMoneda.Location = New System.Drawing.Point(66, 9)
        Me.cboMoneda.Name = "cboMoneda"
        Me.cboMoneda.Size = New System.Drawing.Size(145, 21)
        Me.cboMoneda.TabIndex = 78
        Me.cboMoneda.Visible = False
        '
        'lblTipoCambio
        '
        Me.lblTipoCambio.AutoSize = True
        Me.lblTipoCambio.Location = New System.Drawing.Point(220, 12)
        Me.lblTipoCambio.Name = "lblTipoCambio"
        Me.lblTipoCambio.Size = New System.Drawing.Size(65, 13)
        Me.lblTipoCambio.TabIndex = 79
        Me.lblTipoCambio.Text = "Tipo cambio"
        Me.lblTipoCambio.Visible = False
        '
        'txtTipoCambio
        '
        Me.txtTipoCambio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTipoCambio.BackColor = System.Drawing.SystemColors.Control
        Me.txtTipoCambio.Bloqueado = False
        Me.txtTipoCambio.ButtonVisible = False
        Me.txtTipoCambio.Fecha = New Date(CType(0, Long))
        Me.txtTipoCambio.Hora = Nothing
        Me.txtTipoCambio.Location = New System.Drawing.Point(288, 10)
        Me.txtTipoCambio.MaxCaracteres = 16
        Me.txtTipoCambio.Name = "txtTipoCambio"
        Me.txtTipoCambio.Oracion = False
        Me.txtTipoCambio.Password = False
        Me.txtTipoCambio.Size = New System.Drawing.Size(73, 20)
        Me.txtTipoCambio.TabIndex = 80
        Me.txtTipoCambio.Texto = Nothing
        Me.txtTipoCambio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Double
        Me.txtTipoCambio.Valor = 1.0R
        Me.txtTipoCambio.Visible = False
        '
        'frmTimbrado33Vidrios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(781, 609)
        Me.Controls.Add(Me.txtTipoCambio)
        Me.Controls.Add(Me.lblTipoCambio)
        Me.Controls.Add(Me.cboMoneda)
        Me.Controls.Add(Me.lblMoneda)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.tabControl)
        Me.Controls.Add(Me.Button2)
        Me.Name = "frmTimbrado33Vidrios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Timbrado CFDI 3.3, Vidrios"
        Me.tabPage5.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.gridPartidas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.TabQR.ResumeLayout(False)
        Me.tabResultadoQR.ResumeLayout(False)
        Me.tabQRConfiguracion.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.imgQR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabQRTextoResultante.ResumeLayout(False)
        Me.tabQRTextoResultante.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.tabPage1.ResumeLayout(False)
        Me.panel3.ResumeLayout(False)
        Me.panel3.PerformLayout()
        Me.tabControl.ResumeLayout(False)
        Me.tabPage3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
