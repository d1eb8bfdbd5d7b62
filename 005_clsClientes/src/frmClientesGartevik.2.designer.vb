Partial Class frmClientesGartevik
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientesGartevik))
        Me.cboTipoMov = New System.Windows.Forms.ComboBox()
        Me.gridCxC = New System.Windows.Forms.DataGridView()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.tabEdoCta = New System.Windows.Forms.TabPage()
        Me.btnRefreshCxC = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cboPrecios = New System.Windows.Forms.ComboBox()
        Me.lblPrecioVta = New System.Windows.Forms.Label()
        Me.btnZona = New System.Windows.Forms.Button()
        Me.cboZona = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.lblDescuentos = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.tabGenerales = New System.Windows.Forms.TabPage()
        Me.imgNot = New System.Windows.Forms.PictureBox()
        Me.btnImagen = New System.Windows.Forms.Button()
        Me.Img1 = New System.Windows.Forms.PictureBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cboRegimen = New System.Windows.Forms.ComboBox()
        Me.cboColonia = New System.Windows.Forms.ComboBox()
        Me.cboStatus = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tabComerciales = New System.Windows.Forms.TabPage()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.panelCredito = New System.Windows.Forms.Panel()
        Me.chkCredito = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.btnRefreshClasif = New System.Windows.Forms.Button()
        Me.cboClasificacion = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.tabContactos = New System.Windows.Forms.TabPage()
        Me.gridContactos = New System.Windows.Forms.DataGridView()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.tabControl = New ExtControls.ExtendedTabControl()
        Me.tabPOS = New System.Windows.Forms.TabPage()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.gridDetalle = New System.Windows.Forms.DataGridView()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.tabHistorico = New System.Windows.Forms.TabPage()
        Me.gridHistorico = New System.Windows.Forms.DataGridView()
        Me.btnRefreshLinea = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.radRemisiones = New System.Windows.Forms.RadioButton()
        Me.radFacturas = New System.Windows.Forms.RadioButton()
        Me.radPOS = New System.Windows.Forms.RadioButton()
        Me.tabCuentas = New System.Windows.Forms.TabPage()
        Me.btnEliminarCuenta = New System.Windows.Forms.Button()
        Me.btnVerCuenta = New System.Windows.Forms.Button()
        Me.bntNuevaCuenta = New System.Windows.Forms.Button()
        Me.gridCuentas = New System.Windows.Forms.DataGridView()
        Me.tabPuntos = New System.Windows.Forms.TabPage()
        Me.gridAplicados = New System.Windows.Forms.DataGridView()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lblPuntos = New System.Windows.Forms.Label()
        Me.gridPuntos = New System.Windows.Forms.DataGridView()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.imgMoves = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.toolBarMove = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnEtiquetas = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tmrDes = New System.Windows.Forms.Timer(Me.components)
        Me.imgNext = New System.Windows.Forms.PictureBox()
        Me.txtTxt1 = New ClassLibrary1.UserControl1()
        Me.txtFechaEvento = New ClassLibrary1.UserControl1()
        Me.txtNoInt = New ClassLibrary1.UserControl1()
        Me.txtRFC = New ClassLibrary1.UserControl1()
        Me.txtCP = New ClassLibrary1.UserControl1()
        Me.txtCalle = New ClassLibrary1.UserControl1()
        Me.txtNoExt = New ClassLibrary1.UserControl1()
        Me.txtEmail = New ClassLibrary1.UserControl1()
        Me.txtLocalidad = New ClassLibrary1.UserControl1()
        Me.txtReferencia = New ClassLibrary1.UserControl1()
        Me.txtMunicipio = New ClassLibrary1.UserControl1()
        Me.txtPais = New ClassLibrary1.UserControl1()
        Me.txtEstado = New ClassLibrary1.UserControl1()
        Me.txtTelefono3 = New ClassLibrary1.UserControl1()
        Me.txtTelefono1 = New ClassLibrary1.UserControl1()
        Me.txtTelefono2 = New ClassLibrary1.UserControl1()
        Me.UserControl11 = New ClassLibrary1.UserControl1()
        Me.txtDescto3 = New ClassLibrary1.UserControl1()
        Me.txtDescto2 = New ClassLibrary1.UserControl1()
        Me.txtLimCredito = New ClassLibrary1.UserControl1()
        Me.txtSaldo = New ClassLibrary1.UserControl1()
        Me.txtDiasCredito = New ClassLibrary1.UserControl1()
        Me.txtDesctoCredito = New ClassLibrary1.UserControl1()
        Me.txtDiaCobro = New ClassLibrary1.UserControl1()
        Me.txtUltVta = New ClassLibrary1.UserControl1()
        Me.txtDesctoContado = New ClassLibrary1.UserControl1()
        Me.txtCC = New ClassLibrary1.UserControl1()
        Me.txtVtasAcumuladas = New ClassLibrary1.UserControl1()
        Me.txtVendedor = New ClassLibrary1.UserControl1()
        Me.txtFechaIni = New ClassLibrary1.UserControl1()
        Me.txtFechaFin = New ClassLibrary1.UserControl1()
        Me.txtCargos = New ClassLibrary1.UserControl1()
        Me.txtAbonos = New ClassLibrary1.UserControl1()
        Me.txtSaldoTot = New ClassLibrary1.UserControl1()
        Me.txtSaldoTotal = New ClassLibrary1.UserControl1()
        Me.txtFechaF = New ClassLibrary1.UserControl1()
        Me.txtFechaI = New ClassLibrary1.UserControl1()
        Me.txtNombre = New ClassLibrary1.UserControl1()
        Me.txtClave = New ClassLibrary1.UserControl1()
        CType(Me.gridCxC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEdoCta.SuspendLayout()
        Me.tabGenerales.SuspendLayout()
        CType(Me.imgNot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Img1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabComerciales.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.panelCredito.SuspendLayout()
        Me.tabContactos.SuspendLayout()
        CType(Me.gridContactos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControl.SuspendLayout()
        Me.tabPOS.SuspendLayout()
        CType(Me.gridDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHistorico.SuspendLayout()
        CType(Me.gridHistorico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCuentas.SuspendLayout()
        CType(Me.gridCuentas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPuntos.SuspendLayout()
        CType(Me.gridAplicados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridPuntos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboTipoMov
        '
        Me.cboTipoMov.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoMov.FormattingEnabled = True
        Me.cboTipoMov.Items.AddRange(New Object() {"PENDIENTES", "SALDADOS", "TODOS"})
        Me.cboTipoMov.Location = New System.Drawing.Point(372, 11)
        Me.cboTipoMov.Name = "cboTipoMov"
        Me.cboTipoMov.Size = New System.Drawing.Size(116, 21)
        Me.cboTipoMov.TabIndex = 60
        '
        'gridCxC
        '
        Me.gridCxC.AllowUserToAddRows = False
        Me.gridCxC.AllowUserToDeleteRows = False
        Me.gridCxC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCxC.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridCxC.Location = New System.Drawing.Point(17, 47)
        Me.gridCxC.Name = "gridCxC"
        Me.gridCxC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridCxC.Size = New System.Drawing.Size(714, 266)
        Me.gridCxC.TabIndex = 21
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(282, 14)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(84, 13)
        Me.Label28.TabIndex = 59
        Me.Label28.Text = "Ver movimientos"
        '
        'tabEdoCta
        '
        Me.tabEdoCta.Controls.Add(Me.btnRefreshCxC)
        Me.tabEdoCta.Controls.Add(Me.cboTipoMov)
        Me.tabEdoCta.Controls.Add(Me.gridCxC)
        Me.tabEdoCta.Controls.Add(Me.Label31)
        Me.tabEdoCta.Controls.Add(Me.Label28)
        Me.tabEdoCta.Controls.Add(Me.Label32)
        Me.tabEdoCta.Controls.Add(Me.Label29)
        Me.tabEdoCta.Controls.Add(Me.Label34)
        Me.tabEdoCta.Controls.Add(Me.txtFechaIni)
        Me.tabEdoCta.Controls.Add(Me.txtFechaFin)
        Me.tabEdoCta.Controls.Add(Me.txtCargos)
        Me.tabEdoCta.Controls.Add(Me.txtAbonos)
        Me.tabEdoCta.Controls.Add(Me.txtSaldoTot)
        Me.tabEdoCta.Location = New System.Drawing.Point(4, 22)
        Me.tabEdoCta.Name = "tabEdoCta"
        Me.tabEdoCta.Size = New System.Drawing.Size(743, 364)
        Me.tabEdoCta.TabIndex = 2
        Me.tabEdoCta.Text = "Estado de Cuenta"
        Me.tabEdoCta.UseVisualStyleBackColor = True
        '
        'btnRefreshCxC
        '
        Me.btnRefreshCxC.Image = CType(resources.GetObject("btnRefreshCxC.Image"), System.Drawing.Image)
        Me.btnRefreshCxC.Location = New System.Drawing.Point(508, 11)
        Me.btnRefreshCxC.Name = "btnRefreshCxC"
        Me.btnRefreshCxC.Size = New System.Drawing.Size(40, 23)
        Me.btnRefreshCxC.TabIndex = 62
        Me.btnRefreshCxC.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(326, 334)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(40, 13)
        Me.Label31.TabIndex = 28
        Me.Label31.Text = "Cargos"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(472, 334)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(38, 13)
        Me.Label32.TabIndex = 26
        Me.Label32.Text = "Abono"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(14, 15)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(62, 13)
        Me.Label29.TabIndex = 56
        Me.Label29.Text = "Del Periodo"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(610, 334)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(34, 13)
        Me.Label34.TabIndex = 27
        Me.Label34.Text = "Saldo"
        '
        'cboPrecios
        '
        Me.cboPrecios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrecios.FormattingEnabled = True
        Me.cboPrecios.Location = New System.Drawing.Point(138, 150)
        Me.cboPrecios.Name = "cboPrecios"
        Me.cboPrecios.Size = New System.Drawing.Size(129, 21)
        Me.cboPrecios.TabIndex = 45
        '
        'lblPrecioVta
        '
        Me.lblPrecioVta.AutoSize = True
        Me.lblPrecioVta.Location = New System.Drawing.Point(79, 155)
        Me.lblPrecioVta.Name = "lblPrecioVta"
        Me.lblPrecioVta.Size = New System.Drawing.Size(56, 13)
        Me.lblPrecioVta.TabIndex = 44
        Me.lblPrecioVta.Text = "Precio Vta"
        '
        'btnZona
        '
        Me.btnZona.Image = CType(resources.GetObject("btnZona.Image"), System.Drawing.Image)
        Me.btnZona.Location = New System.Drawing.Point(221, 113)
        Me.btnZona.Name = "btnZona"
        Me.btnZona.Size = New System.Drawing.Size(17, 23)
        Me.btnZona.TabIndex = 45
        Me.btnZona.UseVisualStyleBackColor = True
        '
        'cboZona
        '
        Me.cboZona.FormattingEnabled = True
        Me.cboZona.Location = New System.Drawing.Point(138, 115)
        Me.cboZona.Name = "cboZona"
        Me.cboZona.Size = New System.Drawing.Size(77, 21)
        Me.cboZona.TabIndex = 44
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(278, 32)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(72, 13)
        Me.Label35.TabIndex = 50
        Me.Label35.Text = "Fecha Ult Vta"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(14, 87)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(77, 13)
        Me.Label33.TabIndex = 55
        Me.Label33.Text = "Descto Crédito"
        '
        'lblDescuentos
        '
        Me.lblDescuentos.AutoSize = True
        Me.lblDescuentos.Location = New System.Drawing.Point(76, 184)
        Me.lblDescuentos.Name = "lblDescuentos"
        Me.lblDescuentos.Size = New System.Drawing.Size(59, 13)
        Me.lblDescuentos.TabIndex = 46
        Me.lblDescuentos.Text = "Descuento"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(22, 140)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(69, 13)
        Me.Label27.TabIndex = 59
        Me.Label27.Text = "Dia de Cobro"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(103, 118)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(32, 13)
        Me.Label26.TabIndex = 43
        Me.Label26.Text = "Zona"
        '
        'tabGenerales
        '
        Me.tabGenerales.Controls.Add(Me.imgNot)
        Me.tabGenerales.Controls.Add(Me.txtTxt1)
        Me.tabGenerales.Controls.Add(Me.btnImagen)
        Me.tabGenerales.Controls.Add(Me.Img1)
        Me.tabGenerales.Controls.Add(Me.Label30)
        Me.tabGenerales.Controls.Add(Me.txtFechaEvento)
        Me.tabGenerales.Controls.Add(Me.Label48)
        Me.tabGenerales.Controls.Add(Me.cboRegimen)
        Me.tabGenerales.Controls.Add(Me.cboColonia)
        Me.tabGenerales.Controls.Add(Me.cboStatus)
        Me.tabGenerales.Controls.Add(Me.Label38)
        Me.tabGenerales.Controls.Add(Me.txtNoInt)
        Me.tabGenerales.Controls.Add(Me.txtRFC)
        Me.tabGenerales.Controls.Add(Me.Label9)
        Me.tabGenerales.Controls.Add(Me.Label3)
        Me.tabGenerales.Controls.Add(Me.txtCP)
        Me.tabGenerales.Controls.Add(Me.Label4)
        Me.tabGenerales.Controls.Add(Me.Label12)
        Me.tabGenerales.Controls.Add(Me.txtCalle)
        Me.tabGenerales.Controls.Add(Me.txtNoExt)
        Me.tabGenerales.Controls.Add(Me.Label5)
        Me.tabGenerales.Controls.Add(Me.Label8)
        Me.tabGenerales.Controls.Add(Me.txtEmail)
        Me.tabGenerales.Controls.Add(Me.Label6)
        Me.tabGenerales.Controls.Add(Me.Label13)
        Me.tabGenerales.Controls.Add(Me.txtLocalidad)
        Me.tabGenerales.Controls.Add(Me.txtReferencia)
        Me.tabGenerales.Controls.Add(Me.Label7)
        Me.tabGenerales.Controls.Add(Me.Label22)
        Me.tabGenerales.Controls.Add(Me.txtMunicipio)
        Me.tabGenerales.Controls.Add(Me.txtPais)
        Me.tabGenerales.Controls.Add(Me.Label10)
        Me.tabGenerales.Controls.Add(Me.Label11)
        Me.tabGenerales.Controls.Add(Me.txtEstado)
        Me.tabGenerales.Controls.Add(Me.txtTelefono3)
        Me.tabGenerales.Controls.Add(Me.Label14)
        Me.tabGenerales.Controls.Add(Me.Label16)
        Me.tabGenerales.Controls.Add(Me.txtTelefono1)
        Me.tabGenerales.Controls.Add(Me.txtTelefono2)
        Me.tabGenerales.Controls.Add(Me.Label15)
        Me.tabGenerales.Location = New System.Drawing.Point(4, 22)
        Me.tabGenerales.Name = "tabGenerales"
        Me.tabGenerales.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGenerales.Size = New System.Drawing.Size(743, 383)
        Me.tabGenerales.TabIndex = 0
        Me.tabGenerales.Text = "Generales"
        Me.tabGenerales.UseVisualStyleBackColor = True
        '
        'imgNot
        '
        Me.imgNot.Image = My.Resources.Resources.NOTFOUND1
        Me.imgNot.Location = New System.Drawing.Point(285, 264)
        Me.imgNot.Name = "imgNot"
        Me.imgNot.Size = New System.Drawing.Size(100, 100)
        Me.imgNot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNot.TabIndex = 83
        Me.imgNot.TabStop = False
        Me.imgNot.Visible = False
        '
        'btnImagen
        '
        Me.btnImagen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImagen.Image = My.Resources.Resources.field_image1
        Me.btnImagen.Location = New System.Drawing.Point(648, 252)
        Me.btnImagen.Name = "btnImagen"
        Me.btnImagen.Size = New System.Drawing.Size(26, 23)
        Me.btnImagen.TabIndex = 85
        Me.btnImagen.UseVisualStyleBackColor = True
        '
        'Img1
        '
        Me.Img1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Img1.Location = New System.Drawing.Point(545, 252)
        Me.Img1.Name = "Img1"
        Me.Img1.Size = New System.Drawing.Size(100, 100)
        Me.Img1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Img1.TabIndex = 84
        Me.Img1.TabStop = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(26, 22)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(37, 13)
        Me.Label30.TabIndex = 58
        Me.Label30.Text = "Fecha"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.Red
        Me.Label48.Location = New System.Drawing.Point(246, 197)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(56, 13)
        Me.Label48.TabIndex = 26
        Me.Label48.Text = "Regimen"
        '
        'cboRegimen
        '
        Me.cboRegimen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegimen.FormattingEnabled = True
        Me.cboRegimen.Location = New System.Drawing.Point(305, 193)
        Me.cboRegimen.Name = "cboRegimen"
        Me.cboRegimen.Size = New System.Drawing.Size(337, 21)
        Me.cboRegimen.TabIndex = 27
        '
        'cboColonia
        '
        Me.cboColonia.FormattingEnabled = True
        Me.cboColonia.Location = New System.Drawing.Point(216, 105)
        Me.cboColonia.Name = "cboColonia"
        Me.cboColonia.Size = New System.Drawing.Size(270, 21)
        Me.cboColonia.TabIndex = 37
        '
        'cboStatus
        '
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.Items.AddRange(New Object() {"Activo", "Suspendido", "Cancelado"})
        Me.cboStatus.Location = New System.Drawing.Point(585, 52)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(122, 21)
        Me.cboStatus.TabIndex = 36
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(542, 52)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(37, 13)
        Me.Label38.TabIndex = 35
        Me.Label38.Text = "Status"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(631, 82)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "No Int"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(33, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "RFC"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(34, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Calle"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(41, 108)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(23, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "CP"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(170, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Colonia"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(498, 82)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "No Ext"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 135)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Localidad"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(27, 253)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 13)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "Email"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(328, 136)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Municipio"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(5, 226)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(59, 13)
        Me.Label22.TabIndex = 26
        Me.Label22.Text = "Referencia"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(24, 171)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Estado"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(37, 197)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(27, 13)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Pais"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 281)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 13)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "Teléfono 1"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 332)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(58, 13)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "Telefono 3"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 307)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(58, 13)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "Telefono 2"
        '
        'tabComerciales
        '
        Me.tabComerciales.Controls.Add(Me.txtObservaciones)
        Me.tabComerciales.Controls.Add(Me.GroupBox1)
        Me.tabComerciales.Controls.Add(Me.Label24)
        Me.tabComerciales.Location = New System.Drawing.Point(4, 22)
        Me.tabComerciales.Name = "tabComerciales"
        Me.tabComerciales.Padding = New System.Windows.Forms.Padding(3)
        Me.tabComerciales.Size = New System.Drawing.Size(743, 364)
        Me.tabComerciales.TabIndex = 1
        Me.tabComerciales.Text = "Comerciales"
        Me.tabComerciales.UseVisualStyleBackColor = True
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(16, 309)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(584, 39)
        Me.txtObservaciones.TabIndex = 66
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.UserControl11)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.txtDescto3)
        Me.GroupBox1.Controls.Add(Me.txtDescto2)
        Me.GroupBox1.Controls.Add(Me.panelCredito)
        Me.GroupBox1.Controls.Add(Me.cboPrecios)
        Me.GroupBox1.Controls.Add(Me.lblPrecioVta)
        Me.GroupBox1.Controls.Add(Me.btnZona)
        Me.GroupBox1.Controls.Add(Me.cboZona)
        Me.GroupBox1.Controls.Add(Me.txtUltVta)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.txtDesctoContado)
        Me.GroupBox1.Controls.Add(Me.lblDescuentos)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.txtCC)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.btnRefreshClasif)
        Me.GroupBox1.Controls.Add(Me.cboClasificacion)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.txtVtasAcumuladas)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.txtVendedor)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(724, 271)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Comerciales"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(55, 248)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(80, 13)
        Me.Label44.TabIndex = 66
        Me.Label44.Text = "Cuenta Pago"
        Me.Label44.Visible = False
        '
        'panelCredito
        '
        Me.panelCredito.Controls.Add(Me.chkCredito)
        Me.panelCredito.Controls.Add(Me.Label18)
        Me.panelCredito.Controls.Add(Me.txtLimCredito)
        Me.panelCredito.Controls.Add(Me.Label19)
        Me.panelCredito.Controls.Add(Me.txtSaldo)
        Me.panelCredito.Controls.Add(Me.Label21)
        Me.panelCredito.Controls.Add(Me.txtDiasCredito)
        Me.panelCredito.Controls.Add(Me.txtDesctoCredito)
        Me.panelCredito.Controls.Add(Me.Label27)
        Me.panelCredito.Controls.Add(Me.Label33)
        Me.panelCredito.Controls.Add(Me.txtDiaCobro)
        Me.panelCredito.Location = New System.Drawing.Point(471, 30)
        Me.panelCredito.Name = "panelCredito"
        Me.panelCredito.Size = New System.Drawing.Size(221, 207)
        Me.panelCredito.TabIndex = 63
        Me.panelCredito.Visible = False
        '
        'chkCredito
        '
        Me.chkCredito.AutoSize = True
        Me.chkCredito.Checked = True
        Me.chkCredito.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCredito.Location = New System.Drawing.Point(99, 24)
        Me.chkCredito.Name = "chkCredito"
        Me.chkCredito.Size = New System.Drawing.Size(104, 17)
        Me.chkCredito.TabIndex = 52
        Me.chkCredito.Text = "Ventas a Crédito"
        Me.chkCredito.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(32, 59)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(59, 13)
        Me.Label18.TabIndex = 53
        Me.Label18.Text = "Lim Crédito"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(19, 170)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(72, 13)
        Me.Label19.TabIndex = 61
        Me.Label19.Text = "Saldo Total"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(13, 115)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(78, 13)
        Me.Label21.TabIndex = 57
        Me.Label21.Text = "Dias de crédito"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(49, 219)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(86, 13)
        Me.Label25.TabIndex = 48
        Me.Label25.Text = "Cuenta Contable"
        '
        'btnRefreshClasif
        '
        Me.btnRefreshClasif.Image = CType(resources.GetObject("btnRefreshClasif.Image"), System.Drawing.Image)
        Me.btnRefreshClasif.Location = New System.Drawing.Point(220, 84)
        Me.btnRefreshClasif.Name = "btnRefreshClasif"
        Me.btnRefreshClasif.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshClasif.TabIndex = 42
        Me.btnRefreshClasif.TabStop = False
        Me.btnRefreshClasif.UseVisualStyleBackColor = True
        '
        'cboClasificacion
        '
        Me.cboClasificacion.FormattingEnabled = True
        Me.cboClasificacion.Location = New System.Drawing.Point(138, 84)
        Me.cboClasificacion.Name = "cboClasificacion"
        Me.cboClasificacion.Size = New System.Drawing.Size(77, 21)
        Me.cboClasificacion.TabIndex = 41
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(69, 87)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 13)
        Me.Label23.TabIndex = 40
        Me.Label23.Text = "Clasificación"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(34, 32)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(101, 13)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "Ventas Acumuladas"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(82, 59)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = "Vendedor"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(13, 293)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(78, 13)
        Me.Label24.TabIndex = 65
        Me.Label24.Text = "Observaciones"
        '
        'tabContactos
        '
        Me.tabContactos.Controls.Add(Me.gridContactos)
        Me.tabContactos.Controls.Add(Me.Label36)
        Me.tabContactos.Location = New System.Drawing.Point(4, 22)
        Me.tabContactos.Name = "tabContactos"
        Me.tabContactos.Size = New System.Drawing.Size(743, 364)
        Me.tabContactos.TabIndex = 3
        Me.tabContactos.Text = "Contactos"
        Me.tabContactos.UseVisualStyleBackColor = True
        '
        'gridContactos
        '
        Me.gridContactos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridContactos.Location = New System.Drawing.Point(16, 27)
        Me.gridContactos.Name = "gridContactos"
        Me.gridContactos.Size = New System.Drawing.Size(712, 299)
        Me.gridContactos.TabIndex = 76
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(13, 11)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(55, 13)
        Me.Label36.TabIndex = 75
        Me.Label36.Text = "Contactos"
        '
        'tabControl
        '
        Me.tabControl.Controls.Add(Me.tabGenerales)
        Me.tabControl.Controls.Add(Me.tabComerciales)
        Me.tabControl.Controls.Add(Me.tabEdoCta)
        Me.tabControl.Controls.Add(Me.tabContactos)
        Me.tabControl.Controls.Add(Me.tabPOS)
        Me.tabControl.Controls.Add(Me.tabHistorico)
        Me.tabControl.Controls.Add(Me.tabCuentas)
        Me.tabControl.Controls.Add(Me.tabPuntos)
        Me.tabControl.Location = New System.Drawing.Point(16, 44)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(751, 409)
        Me.tabControl.TabIndex = 5
        Me.tabControl.TabStop = False
        '
        'tabPOS
        '
        Me.tabPOS.Controls.Add(Me.txtSaldoTotal)
        Me.tabPOS.Controls.Add(Me.Label43)
        Me.tabPOS.Controls.Add(Me.Label40)
        Me.tabPOS.Controls.Add(Me.gridDetalle)
        Me.tabPOS.Controls.Add(Me.Label39)
        Me.tabPOS.Controls.Add(Me.Grid)
        Me.tabPOS.Location = New System.Drawing.Point(4, 22)
        Me.tabPOS.Name = "tabPOS"
        Me.tabPOS.Size = New System.Drawing.Size(743, 364)
        Me.tabPOS.TabIndex = 4
        Me.tabPOS.Text = "Tickets a crédito"
        Me.tabPOS.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(519, 210)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(85, 13)
        Me.Label43.TabIndex = 146
        Me.Label43.Text = "Saldo Tickets"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(14, 237)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(90, 13)
        Me.Label40.TabIndex = 141
        Me.Label40.Text = "Detalle del Ticket"
        '
        'gridDetalle
        '
        Me.gridDetalle.AllowUserToAddRows = False
        Me.gridDetalle.AllowUserToDeleteRows = False
        Me.gridDetalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDetalle.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridDetalle.Location = New System.Drawing.Point(17, 253)
        Me.gridDetalle.Name = "gridDetalle"
        Me.gridDetalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridDetalle.Size = New System.Drawing.Size(691, 90)
        Me.gridDetalle.TabIndex = 140
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(14, 11)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(122, 13)
        Me.Label39.TabIndex = 138
        Me.Label39.Text = "Saldo pendiente Tickets"
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(17, 29)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(691, 172)
        Me.Grid.TabIndex = 137
        '
        'tabHistorico
        '
        Me.tabHistorico.Controls.Add(Me.gridHistorico)
        Me.tabHistorico.Controls.Add(Me.btnRefreshLinea)
        Me.tabHistorico.Controls.Add(Me.Label41)
        Me.tabHistorico.Controls.Add(Me.radRemisiones)
        Me.tabHistorico.Controls.Add(Me.radFacturas)
        Me.tabHistorico.Controls.Add(Me.radPOS)
        Me.tabHistorico.Controls.Add(Me.txtFechaF)
        Me.tabHistorico.Controls.Add(Me.txtFechaI)
        Me.tabHistorico.Location = New System.Drawing.Point(4, 22)
        Me.tabHistorico.Name = "tabHistorico"
        Me.tabHistorico.Size = New System.Drawing.Size(743, 364)
        Me.tabHistorico.TabIndex = 5
        Me.tabHistorico.Text = "Historico"
        Me.tabHistorico.UseVisualStyleBackColor = True
        '
        'gridHistorico
        '
        Me.gridHistorico.AllowUserToAddRows = False
        Me.gridHistorico.AllowUserToDeleteRows = False
        Me.gridHistorico.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridHistorico.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridHistorico.Location = New System.Drawing.Point(13, 41)
        Me.gridHistorico.Name = "gridHistorico"
        Me.gridHistorico.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridHistorico.Size = New System.Drawing.Size(708, 299)
        Me.gridHistorico.TabIndex = 37
        '
        'btnRefreshLinea
        '
        Me.btnRefreshLinea.Image = CType(resources.GetObject("btnRefreshLinea.Image"), System.Drawing.Image)
        Me.btnRefreshLinea.Location = New System.Drawing.Point(682, 11)
        Me.btnRefreshLinea.Name = "btnRefreshLinea"
        Me.btnRefreshLinea.Size = New System.Drawing.Size(28, 23)
        Me.btnRefreshLinea.TabIndex = 36
        Me.btnRefreshLinea.TabStop = False
        Me.btnRefreshLinea.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(406, 14)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(43, 13)
        Me.Label41.TabIndex = 23
        Me.Label41.Text = "Periodo"
        '
        'radRemisiones
        '
        Me.radRemisiones.AutoSize = True
        Me.radRemisiones.Location = New System.Drawing.Point(205, 12)
        Me.radRemisiones.Name = "radRemisiones"
        Me.radRemisiones.Size = New System.Drawing.Size(79, 17)
        Me.radRemisiones.TabIndex = 0
        Me.radRemisiones.Text = "Remisiones"
        Me.radRemisiones.UseVisualStyleBackColor = True
        '
        'radFacturas
        '
        Me.radFacturas.AutoSize = True
        Me.radFacturas.Checked = True
        Me.radFacturas.Location = New System.Drawing.Point(113, 12)
        Me.radFacturas.Name = "radFacturas"
        Me.radFacturas.Size = New System.Drawing.Size(81, 17)
        Me.radFacturas.TabIndex = 0
        Me.radFacturas.TabStop = True
        Me.radFacturas.Text = "Facturación"
        Me.radFacturas.UseVisualStyleBackColor = True
        '
        'radPOS
        '
        Me.radPOS.AutoSize = True
        Me.radPOS.Location = New System.Drawing.Point(13, 12)
        Me.radPOS.Name = "radPOS"
        Me.radPOS.Size = New System.Drawing.Size(99, 17)
        Me.radPOS.TabIndex = 0
        Me.radPOS.Text = "Punto de Venta"
        Me.radPOS.UseVisualStyleBackColor = True
        '
        'tabCuentas
        '
        Me.tabCuentas.Controls.Add(Me.btnEliminarCuenta)
        Me.tabCuentas.Controls.Add(Me.btnVerCuenta)
        Me.tabCuentas.Controls.Add(Me.bntNuevaCuenta)
        Me.tabCuentas.Controls.Add(Me.gridCuentas)
        Me.tabCuentas.Location = New System.Drawing.Point(4, 22)
        Me.tabCuentas.Name = "tabCuentas"
        Me.tabCuentas.Size = New System.Drawing.Size(743, 364)
        Me.tabCuentas.TabIndex = 6
        Me.tabCuentas.Text = "Cuentas Bancarias"
        Me.tabCuentas.UseVisualStyleBackColor = True
        '
        'btnEliminarCuenta
        '
        Me.btnEliminarCuenta.Image = My.Resources.Resources.delete
        Me.btnEliminarCuenta.Location = New System.Drawing.Point(622, 107)
        Me.btnEliminarCuenta.Name = "btnEliminarCuenta"
        Me.btnEliminarCuenta.Size = New System.Drawing.Size(26, 23)
        Me.btnEliminarCuenta.TabIndex = 25
        Me.btnEliminarCuenta.UseVisualStyleBackColor = True
        '
        'btnVerCuenta
        '
        Me.btnVerCuenta.Image = My.Resources.Resources.view_detailed
        Me.btnVerCuenta.Location = New System.Drawing.Point(622, 78)
        Me.btnVerCuenta.Name = "btnVerCuenta"
        Me.btnVerCuenta.Size = New System.Drawing.Size(26, 23)
        Me.btnVerCuenta.TabIndex = 24
        Me.btnVerCuenta.UseVisualStyleBackColor = True
        '
        'bntNuevaCuenta
        '
        Me.bntNuevaCuenta.Image = My.Resources.Resources._new
        Me.bntNuevaCuenta.Location = New System.Drawing.Point(622, 49)
        Me.bntNuevaCuenta.Name = "bntNuevaCuenta"
        Me.bntNuevaCuenta.Size = New System.Drawing.Size(26, 23)
        Me.bntNuevaCuenta.TabIndex = 23
        Me.bntNuevaCuenta.UseVisualStyleBackColor = True
        '
        'gridCuentas
        '
        Me.gridCuentas.AllowUserToAddRows = False
        Me.gridCuentas.AllowUserToDeleteRows = False
        Me.gridCuentas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCuentas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridCuentas.Location = New System.Drawing.Point(33, 49)
        Me.gridCuentas.Name = "gridCuentas"
        Me.gridCuentas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridCuentas.Size = New System.Drawing.Size(573, 266)
        Me.gridCuentas.TabIndex = 22
        '
        'tabPuntos
        '
        Me.tabPuntos.Controls.Add(Me.gridAplicados)
        Me.tabPuntos.Controls.Add(Me.Label37)
        Me.tabPuntos.Controls.Add(Me.lblPuntos)
        Me.tabPuntos.Controls.Add(Me.gridPuntos)
        Me.tabPuntos.Location = New System.Drawing.Point(4, 22)
        Me.tabPuntos.Name = "tabPuntos"
        Me.tabPuntos.Size = New System.Drawing.Size(743, 364)
        Me.tabPuntos.TabIndex = 7
        Me.tabPuntos.Text = "Puntos"
        Me.tabPuntos.UseVisualStyleBackColor = True
        '
        'gridAplicados
        '
        Me.gridAplicados.AllowUserToAddRows = False
        Me.gridAplicados.AllowUserToDeleteRows = False
        Me.gridAplicados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAplicados.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridAplicados.Location = New System.Drawing.Point(14, 217)
        Me.gridAplicados.Name = "gridAplicados"
        Me.gridAplicados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridAplicados.Size = New System.Drawing.Size(717, 131)
        Me.gridAplicados.TabIndex = 142
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(11, 201)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(88, 13)
        Me.Label37.TabIndex = 141
        Me.Label37.Text = "Puntos aplicados"
        '
        'lblPuntos
        '
        Me.lblPuntos.AutoSize = True
        Me.lblPuntos.Location = New System.Drawing.Point(11, 15)
        Me.lblPuntos.Name = "lblPuntos"
        Me.lblPuntos.Size = New System.Drawing.Size(100, 13)
        Me.lblPuntos.TabIndex = 140
        Me.lblPuntos.Text = "Puntos acumulados"
        '
        'gridPuntos
        '
        Me.gridPuntos.AllowUserToAddRows = False
        Me.gridPuntos.AllowUserToDeleteRows = False
        Me.gridPuntos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridPuntos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridPuntos.Location = New System.Drawing.Point(14, 33)
        Me.gridPuntos.Name = "gridPuntos"
        Me.gridPuntos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridPuntos.Size = New System.Drawing.Size(717, 152)
        Me.gridPuntos.TabIndex = 139
        '
        'btnHelp
        '
        Me.btnHelp.Image = My.Resources.Resources._1370739843_stock_update_data_16
        Me.btnHelp.Location = New System.Drawing.Point(236, 2)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(25, 19)
        Me.btnHelp.TabIndex = 2
        Me.btnHelp.TabStop = False
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = My.Resources.Resources._1360700090_plus_blue
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(488, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
        Me.btnNuevo.TabIndex = 38
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(585, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 36
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(682, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 37
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'imgMoves
        '
        Me.imgMoves.ImageStream = CType(resources.GetObject("imgMoves.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMoves.TransparentColor = System.Drawing.Color.Transparent
        Me.imgMoves.Images.SetKeyName(0, "1361482480_resultset_first.png")
        Me.imgMoves.Images.SetKeyName(1, "1361482629_resultset_previous.png")
        Me.imgMoves.Images.SetKeyName(2, "next.png")
        Me.imgMoves.Images.SetKeyName(3, "1361482491_resultset_last.png")
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.ImageIndex = 3
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Tag = "Last"
        Me.ToolBarButton5.ToolTipText = "Ir al último registro"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 2
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Tag = "Next"
        Me.ToolBarButton4.ToolTipText = "Ir al registro siguiente"
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.Name = "ToolBarButton9"
        Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 1
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Tag = "Prev"
        Me.ToolBarButton2.ToolTipText = "Ir al registro anterior"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Tag = "First"
        Me.ToolBarButton1.ToolTipText = "Ir al primer registro"
        '
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.Image = My.Resources.Resources._1369507967_info_rhombus
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(113, 0)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(61, 24)
        Me.btnAyuda.TabIndex = 73
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'toolBarMove
        '
        Me.toolBarMove.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.toolBarMove.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton9, Me.ToolBarButton4, Me.ToolBarButton5})
        Me.toolBarMove.Divider = False
        Me.toolBarMove.Dock = System.Windows.Forms.DockStyle.None
        Me.toolBarMove.DropDownArrows = True
        Me.toolBarMove.ImageList = Me.imgMoves
        Me.toolBarMove.Location = New System.Drawing.Point(0, 0)
        Me.toolBarMove.Name = "toolBarMove"
        Me.toolBarMove.ShowToolTips = True
        Me.toolBarMove.Size = New System.Drawing.Size(112, 26)
        Me.toolBarMove.TabIndex = 69
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.ToolBarButton3.Tag = "0"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnEtiquetas)
        Me.Panel1.Controls.Add(Me.btnHelp)
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.toolBarMove)
        Me.Panel1.Controls.Add(Me.btnNuevo)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 470)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(779, 24)
        Me.Panel1.TabIndex = 73
        '
        'btnEtiquetas
        '
        Me.btnEtiquetas.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEtiquetas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEtiquetas.Location = New System.Drawing.Point(391, 0)
        Me.btnEtiquetas.Name = "btnEtiquetas"
        Me.btnEtiquetas.Size = New System.Drawing.Size(97, 24)
        Me.btnEtiquetas.TabIndex = 74
        Me.btnEtiquetas.Text = "Etiquetas"
        Me.btnEtiquetas.UseVisualStyleBackColor = True
        Me.btnEtiquetas.Visible = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(188, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Nombre"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(45, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Clave"
        '
        'tmrDes
        '
        Me.tmrDes.Interval = 50
        '
        'imgNext
        '
        Me.imgNext.Image = My.Resources.Resources.up
        Me.imgNext.Location = New System.Drawing.Point(20, 14)
        Me.imgNext.Name = "imgNext"
        Me.imgNext.Size = New System.Drawing.Size(16, 16)
        Me.imgNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgNext.TabIndex = 82
        Me.imgNext.TabStop = False
        Me.imgNext.Visible = False
        '
        'txtTxt1
        '
        Me.txtTxt1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTxt1.Azul = False
        Me.txtTxt1.BackColor = System.Drawing.SystemColors.Control
        Me.txtTxt1.Bloqueado = False
        Me.txtTxt1.ButtonVisible = False
        Me.txtTxt1.Enabled = False
        Me.txtTxt1.Fecha = New Date(CType(0, Long))
        Me.txtTxt1.Hora = Nothing
        Me.txtTxt1.Location = New System.Drawing.Point(391, 307)
        Me.txtTxt1.MaxCaracteres = 100
        Me.txtTxt1.Name = "txtTxt1"
        Me.txtTxt1.Oracion = True
        Me.txtTxt1.Password = False
        Me.txtTxt1.PoderEscribir = True
        Me.txtTxt1.Rojo = False
        Me.txtTxt1.Size = New System.Drawing.Size(146, 20)
        Me.txtTxt1.TabIndex = 86
        Me.txtTxt1.Texto = ""
        Me.txtTxt1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtTxt1.Valor = 0.0R
        Me.txtTxt1.Visible = False
        '
        'txtFechaEvento
        '
        Me.txtFechaEvento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaEvento.Azul = False
        Me.txtFechaEvento.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaEvento.Bloqueado = False
        Me.txtFechaEvento.ButtonVisible = True
        Me.txtFechaEvento.Fecha = New Date(CType(0, Long))
        Me.txtFechaEvento.Hora = Nothing
        Me.txtFechaEvento.Location = New System.Drawing.Point(69, 20)
        Me.txtFechaEvento.MaxCaracteres = 16
        Me.txtFechaEvento.Name = "txtFechaEvento"
        Me.txtFechaEvento.Oracion = False
        Me.txtFechaEvento.Password = False
        Me.txtFechaEvento.PoderEscribir = True
        Me.txtFechaEvento.Rojo = False
        Me.txtFechaEvento.Size = New System.Drawing.Size(98, 20)
        Me.txtFechaEvento.TabIndex = 59
        Me.txtFechaEvento.Texto = Nothing
        Me.txtFechaEvento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.NumeroTexto
        Me.txtFechaEvento.Valor = 0.0R
        '
        'txtNoInt
        '
        Me.txtNoInt.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNoInt.Azul = False
        Me.txtNoInt.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoInt.Bloqueado = False
        Me.txtNoInt.ButtonVisible = False
        Me.txtNoInt.Fecha = New Date(CType(0, Long))
        Me.txtNoInt.Hora = Nothing
        Me.txtNoInt.Location = New System.Drawing.Point(671, 79)
        Me.txtNoInt.MaxCaracteres = 25
        Me.txtNoInt.Name = "txtNoInt"
        Me.txtNoInt.Oracion = False
        Me.txtNoInt.Password = False
        Me.txtNoInt.PoderEscribir = True
        Me.txtNoInt.Rojo = False
        Me.txtNoInt.Size = New System.Drawing.Size(38, 20)
        Me.txtNoInt.TabIndex = 13
        Me.txtNoInt.Texto = ""
        Me.txtNoInt.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtNoInt.Valor = 0.0R
        '
        'txtRFC
        '
        Me.txtRFC.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRFC.Azul = False
        Me.txtRFC.BackColor = System.Drawing.SystemColors.Control
        Me.txtRFC.Bloqueado = False
        Me.txtRFC.ButtonVisible = False
        Me.txtRFC.Fecha = New Date(CType(0, Long))
        Me.txtRFC.Hora = Nothing
        Me.txtRFC.Location = New System.Drawing.Point(68, 52)
        Me.txtRFC.MaxCaracteres = 13
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.Oracion = False
        Me.txtRFC.Password = False
        Me.txtRFC.PoderEscribir = True
        Me.txtRFC.Rojo = False
        Me.txtRFC.Size = New System.Drawing.Size(137, 20)
        Me.txtRFC.TabIndex = 7
        Me.txtRFC.Texto = ""
        Me.txtRFC.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtRFC.Valor = 0.0R
        '
        'txtCP
        '
        Me.txtCP.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCP.Azul = False
        Me.txtCP.BackColor = System.Drawing.SystemColors.Control
        Me.txtCP.Bloqueado = False
        Me.txtCP.ButtonVisible = False
        Me.txtCP.Fecha = New Date(CType(0, Long))
        Me.txtCP.Hora = Nothing
        Me.txtCP.Location = New System.Drawing.Point(68, 105)
        Me.txtCP.MaxCaracteres = 5
        Me.txtCP.Name = "txtCP"
        Me.txtCP.Oracion = False
        Me.txtCP.Password = False
        Me.txtCP.PoderEscribir = True
        Me.txtCP.Rojo = False
        Me.txtCP.Size = New System.Drawing.Size(59, 20)
        Me.txtCP.TabIndex = 17
        Me.txtCP.Texto = ""
        Me.txtCP.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCP.Valor = 0.0R
        '
        'txtCalle
        '
        Me.txtCalle.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCalle.Azul = False
        Me.txtCalle.BackColor = System.Drawing.SystemColors.Control
        Me.txtCalle.Bloqueado = False
        Me.txtCalle.ButtonVisible = False
        Me.txtCalle.Fecha = New Date(CType(0, Long))
        Me.txtCalle.Hora = Nothing
        Me.txtCalle.Location = New System.Drawing.Point(68, 79)
        Me.txtCalle.MaxCaracteres = 60
        Me.txtCalle.Name = "txtCalle"
        Me.txtCalle.Oracion = False
        Me.txtCalle.Password = False
        Me.txtCalle.PoderEscribir = True
        Me.txtCalle.Rojo = False
        Me.txtCalle.Size = New System.Drawing.Size(398, 20)
        Me.txtCalle.TabIndex = 9
        Me.txtCalle.Texto = ""
        Me.txtCalle.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCalle.Valor = 0.0R
        '
        'txtNoExt
        '
        Me.txtNoExt.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNoExt.Azul = False
        Me.txtNoExt.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoExt.Bloqueado = False
        Me.txtNoExt.ButtonVisible = False
        Me.txtNoExt.Fecha = New Date(CType(0, Long))
        Me.txtNoExt.Hora = Nothing
        Me.txtNoExt.Location = New System.Drawing.Point(541, 79)
        Me.txtNoExt.MaxCaracteres = 25
        Me.txtNoExt.Name = "txtNoExt"
        Me.txtNoExt.Oracion = False
        Me.txtNoExt.Password = False
        Me.txtNoExt.PoderEscribir = True
        Me.txtNoExt.Rojo = False
        Me.txtNoExt.Size = New System.Drawing.Size(59, 20)
        Me.txtNoExt.TabIndex = 11
        Me.txtNoExt.Texto = ""
        Me.txtNoExt.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtNoExt.Valor = 0.0R
        '
        'txtEmail
        '
        Me.txtEmail.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEmail.Azul = False
        Me.txtEmail.BackColor = System.Drawing.SystemColors.Control
        Me.txtEmail.Bloqueado = False
        Me.txtEmail.ButtonVisible = False
        Me.txtEmail.Fecha = New Date(CType(0, Long))
        Me.txtEmail.Hora = Nothing
        Me.txtEmail.Location = New System.Drawing.Point(68, 252)
        Me.txtEmail.MaxCaracteres = 255
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Oracion = True
        Me.txtEmail.Password = False
        Me.txtEmail.PoderEscribir = True
        Me.txtEmail.Rojo = False
        Me.txtEmail.Size = New System.Drawing.Size(398, 20)
        Me.txtEmail.TabIndex = 29
        Me.txtEmail.Texto = ""
        Me.txtEmail.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtEmail.Valor = 0.0R
        '
        'txtLocalidad
        '
        Me.txtLocalidad.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLocalidad.Azul = False
        Me.txtLocalidad.BackColor = System.Drawing.SystemColors.Control
        Me.txtLocalidad.Bloqueado = False
        Me.txtLocalidad.ButtonVisible = False
        Me.txtLocalidad.Fecha = New Date(CType(0, Long))
        Me.txtLocalidad.Hora = Nothing
        Me.txtLocalidad.Location = New System.Drawing.Point(68, 133)
        Me.txtLocalidad.MaxCaracteres = 50
        Me.txtLocalidad.Name = "txtLocalidad"
        Me.txtLocalidad.Oracion = False
        Me.txtLocalidad.Password = False
        Me.txtLocalidad.PoderEscribir = True
        Me.txtLocalidad.Rojo = False
        Me.txtLocalidad.Size = New System.Drawing.Size(252, 20)
        Me.txtLocalidad.TabIndex = 19
        Me.txtLocalidad.Texto = ""
        Me.txtLocalidad.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtLocalidad.Valor = 0.0R
        '
        'txtReferencia
        '
        Me.txtReferencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferencia.Azul = False
        Me.txtReferencia.BackColor = System.Drawing.SystemColors.Control
        Me.txtReferencia.Bloqueado = False
        Me.txtReferencia.ButtonVisible = False
        Me.txtReferencia.Fecha = New Date(CType(0, Long))
        Me.txtReferencia.Hora = Nothing
        Me.txtReferencia.Location = New System.Drawing.Point(68, 224)
        Me.txtReferencia.MaxCaracteres = 50
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Oracion = False
        Me.txtReferencia.Password = False
        Me.txtReferencia.PoderEscribir = True
        Me.txtReferencia.Rojo = False
        Me.txtReferencia.Size = New System.Drawing.Size(574, 20)
        Me.txtReferencia.TabIndex = 27
        Me.txtReferencia.TabStop = False
        Me.txtReferencia.Texto = ""
        Me.txtReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtReferencia.Valor = 0.0R
        '
        'txtMunicipio
        '
        Me.txtMunicipio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMunicipio.Azul = False
        Me.txtMunicipio.BackColor = System.Drawing.SystemColors.Control
        Me.txtMunicipio.Bloqueado = False
        Me.txtMunicipio.ButtonVisible = False
        Me.txtMunicipio.Fecha = New Date(CType(0, Long))
        Me.txtMunicipio.Hora = Nothing
        Me.txtMunicipio.Location = New System.Drawing.Point(384, 133)
        Me.txtMunicipio.MaxCaracteres = 50
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.Oracion = False
        Me.txtMunicipio.Password = False
        Me.txtMunicipio.PoderEscribir = True
        Me.txtMunicipio.Rojo = False
        Me.txtMunicipio.Size = New System.Drawing.Size(258, 20)
        Me.txtMunicipio.TabIndex = 21
        Me.txtMunicipio.Texto = ""
        Me.txtMunicipio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtMunicipio.Valor = 0.0R
        '
        'txtPais
        '
        Me.txtPais.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPais.Azul = False
        Me.txtPais.BackColor = System.Drawing.SystemColors.Control
        Me.txtPais.Bloqueado = False
        Me.txtPais.ButtonVisible = False
        Me.txtPais.Fecha = New Date(CType(0, Long))
        Me.txtPais.Hora = Nothing
        Me.txtPais.Location = New System.Drawing.Point(68, 194)
        Me.txtPais.MaxCaracteres = 20
        Me.txtPais.Name = "txtPais"
        Me.txtPais.Oracion = False
        Me.txtPais.Password = False
        Me.txtPais.PoderEscribir = True
        Me.txtPais.Rojo = False
        Me.txtPais.Size = New System.Drawing.Size(153, 20)
        Me.txtPais.TabIndex = 25
        Me.txtPais.Texto = ""
        Me.txtPais.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtPais.Valor = 0.0R
        '
        'txtEstado
        '
        Me.txtEstado.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEstado.Azul = False
        Me.txtEstado.BackColor = System.Drawing.SystemColors.Control
        Me.txtEstado.Bloqueado = False
        Me.txtEstado.ButtonVisible = False
        Me.txtEstado.Fecha = New Date(CType(0, Long))
        Me.txtEstado.Hora = Nothing
        Me.txtEstado.Location = New System.Drawing.Point(68, 168)
        Me.txtEstado.MaxCaracteres = 20
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.Oracion = False
        Me.txtEstado.Password = False
        Me.txtEstado.PoderEscribir = True
        Me.txtEstado.Rojo = False
        Me.txtEstado.Size = New System.Drawing.Size(195, 20)
        Me.txtEstado.TabIndex = 23
        Me.txtEstado.Texto = ""
        Me.txtEstado.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtEstado.Valor = 0.0R
        '
        'txtTelefono3
        '
        Me.txtTelefono3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTelefono3.Azul = False
        Me.txtTelefono3.BackColor = System.Drawing.SystemColors.Control
        Me.txtTelefono3.Bloqueado = False
        Me.txtTelefono3.ButtonVisible = False
        Me.txtTelefono3.Fecha = New Date(CType(0, Long))
        Me.txtTelefono3.Hora = Nothing
        Me.txtTelefono3.Location = New System.Drawing.Point(68, 330)
        Me.txtTelefono3.MaxCaracteres = 20
        Me.txtTelefono3.Name = "txtTelefono3"
        Me.txtTelefono3.Oracion = False
        Me.txtTelefono3.Password = False
        Me.txtTelefono3.PoderEscribir = True
        Me.txtTelefono3.Rojo = False
        Me.txtTelefono3.Size = New System.Drawing.Size(195, 20)
        Me.txtTelefono3.TabIndex = 34
        Me.txtTelefono3.Texto = ""
        Me.txtTelefono3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtTelefono3.Valor = 0.0R
        '
        'txtTelefono1
        '
        Me.txtTelefono1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTelefono1.Azul = False
        Me.txtTelefono1.BackColor = System.Drawing.SystemColors.Control
        Me.txtTelefono1.Bloqueado = False
        Me.txtTelefono1.ButtonVisible = False
        Me.txtTelefono1.Fecha = New Date(CType(0, Long))
        Me.txtTelefono1.Hora = Nothing
        Me.txtTelefono1.Location = New System.Drawing.Point(68, 278)
        Me.txtTelefono1.MaxCaracteres = 20
        Me.txtTelefono1.Name = "txtTelefono1"
        Me.txtTelefono1.Oracion = False
        Me.txtTelefono1.Password = False
        Me.txtTelefono1.PoderEscribir = True
        Me.txtTelefono1.Rojo = False
        Me.txtTelefono1.Size = New System.Drawing.Size(195, 20)
        Me.txtTelefono1.TabIndex = 31
        Me.txtTelefono1.Texto = ""
        Me.txtTelefono1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtTelefono1.Valor = 0.0R
        '
        'txtTelefono2
        '
        Me.txtTelefono2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTelefono2.Azul = False
        Me.txtTelefono2.BackColor = System.Drawing.SystemColors.Control
        Me.txtTelefono2.Bloqueado = False
        Me.txtTelefono2.ButtonVisible = False
        Me.txtTelefono2.Fecha = New Date(CType(0, Long))
        Me.txtTelefono2.Hora = Nothing
        Me.txtTelefono2.Location = New System.Drawing.Point(68, 304)
        Me.txtTelefono2.MaxCaracteres = 20
        Me.txtTelefono2.Name = "txtTelefono2"
        Me.txtTelefono2.Oracion = False
        Me.txtTelefono2.Password = False
        Me.txtTelefono2.PoderEscribir = True
        Me.txtTelefono2.Rojo = False
        Me.txtTelefono2.Size = New System.Drawing.Size(195, 20)
        Me.txtTelefono2.TabIndex = 33
        Me.txtTelefono2.Texto = ""
        Me.txtTelefono2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtTelefono2.Valor = 0.0R
        '
        'UserControl11
        '
        Me.UserControl11.AccessibleDescription = "Caja de Texto Personalizada"
        Me.UserControl11.Azul = False
        Me.UserControl11.BackColor = System.Drawing.SystemColors.Control
        Me.UserControl11.Bloqueado = False
        Me.UserControl11.ButtonVisible = False
        Me.UserControl11.Fecha = New Date(CType(0, Long))
        Me.UserControl11.Hora = Nothing
        Me.UserControl11.Location = New System.Drawing.Point(136, 245)
        Me.UserControl11.MaxCaracteres = 10
        Me.UserControl11.Name = "UserControl11"
        Me.UserControl11.Oracion = False
        Me.UserControl11.Password = False
        Me.UserControl11.PoderEscribir = True
        Me.UserControl11.Rojo = False
        Me.UserControl11.Size = New System.Drawing.Size(88, 20)
        Me.UserControl11.TabIndex = 67
        Me.UserControl11.Texto = ""
        Me.UserControl11.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.UserControl11.Valor = 0.0R
        Me.UserControl11.Visible = False
        '
        'txtDescto3
        '
        Me.txtDescto3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescto3.Azul = False
        Me.txtDescto3.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescto3.Bloqueado = False
        Me.txtDescto3.ButtonVisible = False
        Me.txtDescto3.Fecha = New Date(CType(0, Long))
        Me.txtDescto3.Hora = Nothing
        Me.txtDescto3.Location = New System.Drawing.Point(244, 182)
        Me.txtDescto3.MaxCaracteres = 0
        Me.txtDescto3.Name = "txtDescto3"
        Me.txtDescto3.Oracion = False
        Me.txtDescto3.Password = False
        Me.txtDescto3.PoderEscribir = True
        Me.txtDescto3.Rojo = False
        Me.txtDescto3.Size = New System.Drawing.Size(46, 20)
        Me.txtDescto3.TabIndex = 65
        Me.txtDescto3.Texto = Nothing
        Me.txtDescto3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.DecimalDosLugares
        Me.txtDescto3.Valor = 0.0R
        Me.txtDescto3.Visible = False
        '
        'txtDescto2
        '
        Me.txtDescto2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescto2.Azul = False
        Me.txtDescto2.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescto2.Bloqueado = False
        Me.txtDescto2.ButtonVisible = False
        Me.txtDescto2.Fecha = New Date(CType(0, Long))
        Me.txtDescto2.Hora = Nothing
        Me.txtDescto2.Location = New System.Drawing.Point(192, 182)
        Me.txtDescto2.MaxCaracteres = 0
        Me.txtDescto2.Name = "txtDescto2"
        Me.txtDescto2.Oracion = False
        Me.txtDescto2.Password = False
        Me.txtDescto2.PoderEscribir = True
        Me.txtDescto2.Rojo = False
        Me.txtDescto2.Size = New System.Drawing.Size(46, 20)
        Me.txtDescto2.TabIndex = 64
        Me.txtDescto2.Texto = Nothing
        Me.txtDescto2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.DecimalDosLugares
        Me.txtDescto2.Valor = 0.0R
        Me.txtDescto2.Visible = False
        '
        'txtLimCredito
        '
        Me.txtLimCredito.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtLimCredito.Azul = False
        Me.txtLimCredito.BackColor = System.Drawing.SystemColors.Control
        Me.txtLimCredito.Bloqueado = False
        Me.txtLimCredito.ButtonVisible = False
        Me.txtLimCredito.Fecha = New Date(CType(0, Long))
        Me.txtLimCredito.Hora = Nothing
        Me.txtLimCredito.Location = New System.Drawing.Point(99, 56)
        Me.txtLimCredito.MaxCaracteres = 0
        Me.txtLimCredito.Name = "txtLimCredito"
        Me.txtLimCredito.Oracion = False
        Me.txtLimCredito.Password = False
        Me.txtLimCredito.PoderEscribir = True
        Me.txtLimCredito.Rojo = False
        Me.txtLimCredito.Size = New System.Drawing.Size(86, 20)
        Me.txtLimCredito.TabIndex = 54
        Me.txtLimCredito.Texto = Nothing
        Me.txtLimCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.DecimalDosLugares
        Me.txtLimCredito.Valor = 0.0R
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
        Me.txtSaldo.Location = New System.Drawing.Point(99, 167)
        Me.txtSaldo.MaxCaracteres = 0
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Oracion = False
        Me.txtSaldo.Password = False
        Me.txtSaldo.PoderEscribir = True
        Me.txtSaldo.Rojo = False
        Me.txtSaldo.Size = New System.Drawing.Size(86, 20)
        Me.txtSaldo.TabIndex = 62
        Me.txtSaldo.Texto = Nothing
        Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.DecimalDosLugares
        Me.txtSaldo.Valor = 0.0R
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
        Me.txtDiasCredito.Location = New System.Drawing.Point(99, 113)
        Me.txtDiasCredito.MaxCaracteres = 0
        Me.txtDiasCredito.Name = "txtDiasCredito"
        Me.txtDiasCredito.Oracion = False
        Me.txtDiasCredito.Password = False
        Me.txtDiasCredito.PoderEscribir = True
        Me.txtDiasCredito.Rojo = False
        Me.txtDiasCredito.Size = New System.Drawing.Size(46, 20)
        Me.txtDiasCredito.TabIndex = 58
        Me.txtDiasCredito.Texto = Nothing
        Me.txtDiasCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.DecimalDosLugares
        Me.txtDiasCredito.Valor = 0.0R
        '
        'txtDesctoCredito
        '
        Me.txtDesctoCredito.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesctoCredito.Azul = False
        Me.txtDesctoCredito.BackColor = System.Drawing.SystemColors.Control
        Me.txtDesctoCredito.Bloqueado = False
        Me.txtDesctoCredito.ButtonVisible = False
        Me.txtDesctoCredito.Fecha = New Date(CType(0, Long))
        Me.txtDesctoCredito.Hora = Nothing
        Me.txtDesctoCredito.Location = New System.Drawing.Point(99, 85)
        Me.txtDesctoCredito.MaxCaracteres = 0
        Me.txtDesctoCredito.Name = "txtDesctoCredito"
        Me.txtDesctoCredito.Oracion = False
        Me.txtDesctoCredito.Password = False
        Me.txtDesctoCredito.PoderEscribir = True
        Me.txtDesctoCredito.Rojo = False
        Me.txtDesctoCredito.Size = New System.Drawing.Size(46, 20)
        Me.txtDesctoCredito.TabIndex = 56
        Me.txtDesctoCredito.Texto = Nothing
        Me.txtDesctoCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.DecimalDosLugares
        Me.txtDesctoCredito.Valor = 0.0R
        '
        'txtDiaCobro
        '
        Me.txtDiaCobro.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDiaCobro.Azul = False
        Me.txtDiaCobro.BackColor = System.Drawing.SystemColors.Control
        Me.txtDiaCobro.Bloqueado = False
        Me.txtDiaCobro.ButtonVisible = False
        Me.txtDiaCobro.Fecha = New Date(CType(0, Long))
        Me.txtDiaCobro.Hora = Nothing
        Me.txtDiaCobro.Location = New System.Drawing.Point(99, 140)
        Me.txtDiaCobro.MaxCaracteres = 2
        Me.txtDiaCobro.Name = "txtDiaCobro"
        Me.txtDiaCobro.Oracion = False
        Me.txtDiaCobro.Password = False
        Me.txtDiaCobro.PoderEscribir = True
        Me.txtDiaCobro.Rojo = False
        Me.txtDiaCobro.Size = New System.Drawing.Size(46, 20)
        Me.txtDiaCobro.TabIndex = 60
        Me.txtDiaCobro.Texto = ""
        Me.txtDiaCobro.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtDiaCobro.Valor = 0.0R
        '
        'txtUltVta
        '
        Me.txtUltVta.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUltVta.Azul = False
        Me.txtUltVta.BackColor = System.Drawing.SystemColors.Control
        Me.txtUltVta.Bloqueado = False
        Me.txtUltVta.ButtonVisible = False
        Me.txtUltVta.Enabled = False
        Me.txtUltVta.Fecha = New Date(CType(0, Long))
        Me.txtUltVta.Hora = Nothing
        Me.txtUltVta.Location = New System.Drawing.Point(362, 30)
        Me.txtUltVta.MaxCaracteres = 0
        Me.txtUltVta.Name = "txtUltVta"
        Me.txtUltVta.Oracion = False
        Me.txtUltVta.Password = False
        Me.txtUltVta.PoderEscribir = True
        Me.txtUltVta.Rojo = False
        Me.txtUltVta.Size = New System.Drawing.Size(86, 20)
        Me.txtUltVta.TabIndex = 51
        Me.txtUltVta.Texto = Nothing
        Me.txtUltVta.TipoCaja = ClassLibrary1.UserControl1.TipoDato.NumeroTexto
        Me.txtUltVta.Valor = 0.0R
        '
        'txtDesctoContado
        '
        Me.txtDesctoContado.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesctoContado.Azul = False
        Me.txtDesctoContado.BackColor = System.Drawing.SystemColors.Control
        Me.txtDesctoContado.Bloqueado = False
        Me.txtDesctoContado.ButtonVisible = False
        Me.txtDesctoContado.Fecha = New Date(CType(0, Long))
        Me.txtDesctoContado.Hora = Nothing
        Me.txtDesctoContado.Location = New System.Drawing.Point(138, 182)
        Me.txtDesctoContado.MaxCaracteres = 0
        Me.txtDesctoContado.Name = "txtDesctoContado"
        Me.txtDesctoContado.Oracion = False
        Me.txtDesctoContado.Password = False
        Me.txtDesctoContado.PoderEscribir = True
        Me.txtDesctoContado.Rojo = False
        Me.txtDesctoContado.Size = New System.Drawing.Size(46, 20)
        Me.txtDesctoContado.TabIndex = 47
        Me.txtDesctoContado.Texto = Nothing
        Me.txtDesctoContado.TipoCaja = ClassLibrary1.UserControl1.TipoDato.DecimalDosLugares
        Me.txtDesctoContado.Valor = 0.0R
        '
        'txtCC
        '
        Me.txtCC.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCC.Azul = False
        Me.txtCC.BackColor = System.Drawing.SystemColors.Control
        Me.txtCC.Bloqueado = False
        Me.txtCC.ButtonVisible = False
        Me.txtCC.Fecha = New Date(CType(0, Long))
        Me.txtCC.Hora = Nothing
        Me.txtCC.Location = New System.Drawing.Point(138, 217)
        Me.txtCC.MaxCaracteres = 20
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Oracion = False
        Me.txtCC.Password = False
        Me.txtCC.PoderEscribir = True
        Me.txtCC.Rojo = False
        Me.txtCC.Size = New System.Drawing.Size(181, 20)
        Me.txtCC.TabIndex = 49
        Me.txtCC.Texto = ""
        Me.txtCC.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCC.Valor = 0.0R
        '
        'txtVtasAcumuladas
        '
        Me.txtVtasAcumuladas.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtVtasAcumuladas.Azul = False
        Me.txtVtasAcumuladas.BackColor = System.Drawing.SystemColors.Control
        Me.txtVtasAcumuladas.Bloqueado = False
        Me.txtVtasAcumuladas.ButtonVisible = False
        Me.txtVtasAcumuladas.Enabled = False
        Me.txtVtasAcumuladas.Fecha = New Date(CType(0, Long))
        Me.txtVtasAcumuladas.Hora = Nothing
        Me.txtVtasAcumuladas.Location = New System.Drawing.Point(138, 30)
        Me.txtVtasAcumuladas.MaxCaracteres = 0
        Me.txtVtasAcumuladas.Name = "txtVtasAcumuladas"
        Me.txtVtasAcumuladas.Oracion = False
        Me.txtVtasAcumuladas.Password = False
        Me.txtVtasAcumuladas.PoderEscribir = True
        Me.txtVtasAcumuladas.Rojo = False
        Me.txtVtasAcumuladas.Size = New System.Drawing.Size(86, 20)
        Me.txtVtasAcumuladas.TabIndex = 37
        Me.txtVtasAcumuladas.Texto = Nothing
        Me.txtVtasAcumuladas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.DecimalDosLugares
        Me.txtVtasAcumuladas.Valor = 0.0R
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
        Me.txtVendedor.Location = New System.Drawing.Point(138, 58)
        Me.txtVendedor.MaxCaracteres = 10
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Oracion = False
        Me.txtVendedor.Password = False
        Me.txtVendedor.PoderEscribir = True
        Me.txtVendedor.Rojo = False
        Me.txtVendedor.Size = New System.Drawing.Size(100, 20)
        Me.txtVendedor.TabIndex = 39
        Me.txtVendedor.Texto = ""
        Me.txtVendedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtVendedor.Valor = 0.0R
        '
        'txtFechaIni
        '
        Me.txtFechaIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaIni.Azul = False
        Me.txtFechaIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaIni.Bloqueado = False
        Me.txtFechaIni.ButtonVisible = True
        Me.txtFechaIni.Fecha = New Date(CType(0, Long))
        Me.txtFechaIni.Hora = Nothing
        Me.txtFechaIni.Location = New System.Drawing.Point(82, 12)
        Me.txtFechaIni.MaxCaracteres = 16
        Me.txtFechaIni.Name = "txtFechaIni"
        Me.txtFechaIni.Oracion = False
        Me.txtFechaIni.Password = False
        Me.txtFechaIni.PoderEscribir = True
        Me.txtFechaIni.Rojo = False
        Me.txtFechaIni.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaIni.TabIndex = 57
        Me.txtFechaIni.Texto = Nothing
        Me.txtFechaIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.NumeroTexto
        Me.txtFechaIni.Valor = 0.0R
        '
        'txtFechaFin
        '
        Me.txtFechaFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFin.Azul = False
        Me.txtFechaFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFin.Bloqueado = False
        Me.txtFechaFin.ButtonVisible = True
        Me.txtFechaFin.Fecha = New Date(CType(0, Long))
        Me.txtFechaFin.Hora = Nothing
        Me.txtFechaFin.Location = New System.Drawing.Point(175, 11)
        Me.txtFechaFin.MaxCaracteres = 16
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Oracion = False
        Me.txtFechaFin.Password = False
        Me.txtFechaFin.PoderEscribir = True
        Me.txtFechaFin.Rojo = False
        Me.txtFechaFin.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaFin.TabIndex = 58
        Me.txtFechaFin.Texto = Nothing
        Me.txtFechaFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.NumeroTexto
        Me.txtFechaFin.Valor = 0.0R
        '
        'txtCargos
        '
        Me.txtCargos.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCargos.Azul = False
        Me.txtCargos.BackColor = System.Drawing.SystemColors.Control
        Me.txtCargos.Bloqueado = False
        Me.txtCargos.ButtonVisible = False
        Me.txtCargos.Enabled = False
        Me.txtCargos.Fecha = New Date(CType(0, Long))
        Me.txtCargos.Hora = Nothing
        Me.txtCargos.Location = New System.Drawing.Point(372, 331)
        Me.txtCargos.MaxCaracteres = 16
        Me.txtCargos.Name = "txtCargos"
        Me.txtCargos.Oracion = False
        Me.txtCargos.Password = False
        Me.txtCargos.PoderEscribir = True
        Me.txtCargos.Rojo = False
        Me.txtCargos.Size = New System.Drawing.Size(76, 20)
        Me.txtCargos.TabIndex = 30
        Me.txtCargos.Texto = Nothing
        Me.txtCargos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.DecimalDosLugares
        Me.txtCargos.Valor = 0.0R
        '
        'txtAbonos
        '
        Me.txtAbonos.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAbonos.Azul = False
        Me.txtAbonos.BackColor = System.Drawing.SystemColors.Control
        Me.txtAbonos.Bloqueado = False
        Me.txtAbonos.ButtonVisible = False
        Me.txtAbonos.Enabled = False
        Me.txtAbonos.Fecha = New Date(CType(0, Long))
        Me.txtAbonos.Hora = Nothing
        Me.txtAbonos.Location = New System.Drawing.Point(518, 331)
        Me.txtAbonos.MaxCaracteres = 16
        Me.txtAbonos.Name = "txtAbonos"
        Me.txtAbonos.Oracion = False
        Me.txtAbonos.Password = False
        Me.txtAbonos.PoderEscribir = True
        Me.txtAbonos.Rojo = False
        Me.txtAbonos.Size = New System.Drawing.Size(76, 20)
        Me.txtAbonos.TabIndex = 31
        Me.txtAbonos.Texto = Nothing
        Me.txtAbonos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.DecimalDosLugares
        Me.txtAbonos.Valor = 0.0R
        '
        'txtSaldoTot
        '
        Me.txtSaldoTot.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSaldoTot.Azul = False
        Me.txtSaldoTot.BackColor = System.Drawing.SystemColors.Control
        Me.txtSaldoTot.Bloqueado = False
        Me.txtSaldoTot.ButtonVisible = False
        Me.txtSaldoTot.Enabled = False
        Me.txtSaldoTot.Fecha = New Date(CType(0, Long))
        Me.txtSaldoTot.Hora = Nothing
        Me.txtSaldoTot.Location = New System.Drawing.Point(650, 331)
        Me.txtSaldoTot.MaxCaracteres = 16
        Me.txtSaldoTot.Name = "txtSaldoTot"
        Me.txtSaldoTot.Oracion = False
        Me.txtSaldoTot.Password = False
        Me.txtSaldoTot.PoderEscribir = True
        Me.txtSaldoTot.Rojo = False
        Me.txtSaldoTot.Size = New System.Drawing.Size(76, 20)
        Me.txtSaldoTot.TabIndex = 29
        Me.txtSaldoTot.Texto = ""
        Me.txtSaldoTot.TipoCaja = ClassLibrary1.UserControl1.TipoDato.DecimalDosLugares
        Me.txtSaldoTot.Valor = 0.0R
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
        Me.txtSaldoTotal.Location = New System.Drawing.Point(607, 207)
        Me.txtSaldoTotal.MaxCaracteres = 0
        Me.txtSaldoTotal.Name = "txtSaldoTotal"
        Me.txtSaldoTotal.Oracion = False
        Me.txtSaldoTotal.Password = False
        Me.txtSaldoTotal.PoderEscribir = True
        Me.txtSaldoTotal.Rojo = False
        Me.txtSaldoTotal.Size = New System.Drawing.Size(101, 20)
        Me.txtSaldoTotal.TabIndex = 147
        Me.txtSaldoTotal.Texto = ""
        Me.txtSaldoTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.DecimalDosLugares
        Me.txtSaldoTotal.Valor = 0.0R
        '
        'txtFechaF
        '
        Me.txtFechaF.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaF.Azul = False
        Me.txtFechaF.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaF.Bloqueado = False
        Me.txtFechaF.ButtonVisible = True
        Me.txtFechaF.Fecha = New Date(CType(0, Long))
        Me.txtFechaF.Hora = Nothing
        Me.txtFechaF.Location = New System.Drawing.Point(571, 12)
        Me.txtFechaF.MaxCaracteres = 16
        Me.txtFechaF.Name = "txtFechaF"
        Me.txtFechaF.Oracion = False
        Me.txtFechaF.Password = False
        Me.txtFechaF.PoderEscribir = True
        Me.txtFechaF.Rojo = False
        Me.txtFechaF.Size = New System.Drawing.Size(96, 20)
        Me.txtFechaF.TabIndex = 25
        Me.txtFechaF.Texto = Nothing
        Me.txtFechaF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.NumeroTexto
        Me.txtFechaF.Valor = 0.0R
        '
        'txtFechaI
        '
        Me.txtFechaI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaI.Azul = False
        Me.txtFechaI.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaI.Bloqueado = False
        Me.txtFechaI.ButtonVisible = True
        Me.txtFechaI.Fecha = New Date(CType(0, Long))
        Me.txtFechaI.Hora = Nothing
        Me.txtFechaI.Location = New System.Drawing.Point(455, 12)
        Me.txtFechaI.MaxCaracteres = 16
        Me.txtFechaI.Name = "txtFechaI"
        Me.txtFechaI.Oracion = False
        Me.txtFechaI.Password = False
        Me.txtFechaI.PoderEscribir = True
        Me.txtFechaI.Rojo = False
        Me.txtFechaI.Size = New System.Drawing.Size(96, 20)
        Me.txtFechaI.TabIndex = 24
        Me.txtFechaI.Texto = Nothing
        Me.txtFechaI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.NumeroTexto
        Me.txtFechaI.Valor = 0.0R
        '
        'txtNombre
        '
        Me.txtNombre.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombre.Azul = False
        Me.txtNombre.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombre.Bloqueado = False
        Me.txtNombre.ButtonVisible = False
        Me.txtNombre.Fecha = New Date(CType(0, Long))
        Me.txtNombre.Hora = Nothing
        Me.txtNombre.Location = New System.Drawing.Point(238, 11)
        Me.txtNombre.MaxCaracteres = 0
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Oracion = False
        Me.txtNombre.Password = False
        Me.txtNombre.PoderEscribir = True
        Me.txtNombre.Rojo = False
        Me.txtNombre.Size = New System.Drawing.Size(529, 20)
        Me.txtNombre.TabIndex = 4
        Me.txtNombre.Texto = ""
        Me.txtNombre.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtNombre.Valor = 0.0R
        '
        'txtClave
        '
        Me.txtClave.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClave.Azul = False
        Me.txtClave.BackColor = System.Drawing.SystemColors.Control
        Me.txtClave.Bloqueado = False
        Me.txtClave.ButtonVisible = False
        Me.txtClave.Fecha = New Date(CType(0, Long))
        Me.txtClave.Hora = Nothing
        Me.txtClave.Location = New System.Drawing.Point(88, 14)
        Me.txtClave.MaxCaracteres = 10
        Me.txtClave.Name = "txtClave"
        Me.txtClave.Oracion = False
        Me.txtClave.Password = False
        Me.txtClave.PoderEscribir = True
        Me.txtClave.Rojo = False
        Me.txtClave.Size = New System.Drawing.Size(88, 20)
        Me.txtClave.TabIndex = 1
        Me.txtClave.Texto = ""
        Me.txtClave.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtClave.Valor = 0.0R
        '
        'frmClientesGartevik
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(779, 494)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgNext)
        Me.Controls.Add(Me.tabControl)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.txtClave)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmClientesGartevik"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Clientes"
        Me.TopMost = True
        CType(Me.gridCxC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEdoCta.ResumeLayout(False)
        Me.tabEdoCta.PerformLayout()
        Me.tabGenerales.ResumeLayout(False)
        Me.tabGenerales.PerformLayout()
        CType(Me.imgNot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Img1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabComerciales.ResumeLayout(False)
        Me.tabComerciales.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.panelCredito.ResumeLayout(False)
        Me.panelCredito.PerformLayout()
        Me.tabContactos.ResumeLayout(False)
        Me.tabContactos.PerformLayout()
        CType(Me.gridContactos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl.ResumeLayout(False)
        Me.tabPOS.ResumeLayout(False)
        Me.tabPOS.PerformLayout()
        CType(Me.gridDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHistorico.ResumeLayout(False)
        Me.tabHistorico.PerformLayout()
        CType(Me.gridHistorico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCuentas.ResumeLayout(False)
        CType(Me.gridCuentas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPuntos.ResumeLayout(False)
        Me.tabPuntos.PerformLayout()
        CType(Me.gridAplicados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridPuntos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
