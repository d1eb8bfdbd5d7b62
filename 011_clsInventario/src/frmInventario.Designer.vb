Partial Class frmInventario
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInventario))
        Me.txtFechaF = New ClassLibrary1.UserControl1()
        Me.UserControl11 = New ClassLibrary1.UserControl1()
        Me.txtFechaI = New ClassLibrary1.UserControl1()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtTotalVtas = New ClassLibrary1.UserControl1()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtTotalComp = New ClassLibrary1.UserControl1()
        Me.txtFechaUltCmpa = New ClassLibrary1.UserControl1()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtFechaUltVta = New ClassLibrary1.UserControl1()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtResponsable = New ClassLibrary1.UserControl1()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtCmpasAcumMonto = New ClassLibrary1.UserControl1()
        Me.ToolKardex = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.gridKardex = New System.Windows.Forms.DataGridView()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtCmpasAcumCant = New ClassLibrary1.UserControl1()
        Me.txtFechaAlta = New ClassLibrary1.UserControl1()
        Me.txtVtasAcumCant = New ClassLibrary1.UserControl1()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtVtasAcumMonto = New ClassLibrary1.UserControl1()
        Me.tabKardex = New System.Windows.Forms.TabPage()
        Me.chkKardex = New System.Windows.Forms.CheckBox()
        Me.cmdAjuste = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cmdEntSal = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtEntradas = New ClassLibrary1.UserControl1()
        Me.txtExistenciaKardex = New ClassLibrary1.UserControl1()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtSalidas = New ClassLibrary1.UserControl1()
        Me.txtVtasDiarias = New ClassLibrary1.UserControl1()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.btnRefreshClasificacion = New System.Windows.Forms.Button()
        Me.cboClasificacion = New System.Windows.Forms.ComboBox()
        Me.txtDiasStock = New ClassLibrary1.UserControl1()
        Me.toolBarMove = New System.Windows.Forms.ToolBar()
        Me.toolFirst = New System.Windows.Forms.ToolBarButton()
        Me.toolPrev = New System.Windows.Forms.ToolBarButton()
        Me.Sep1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton()
        Me.toolNext = New System.Windows.Forms.ToolBarButton()
        Me.toolLast = New System.Windows.Forms.ToolBarButton()
        Me.imgMoves = New System.Windows.Forms.ImageList(Me.components)
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.tabControl = New ExtControls.ExtendedTabControl()
        Me.tabGenerales = New System.Windows.Forms.TabPage()
        Me.lblMoneda = New System.Windows.Forms.Label()
        Me.cboMoneda = New System.Windows.Forms.ComboBox()
        Me.imgNot = New System.Windows.Forms.PictureBox()
        Me.btnImagen = New System.Windows.Forms.Button()
        Me.Img1 = New System.Windows.Forms.PictureBox()
        Me.chkBool2 = New System.Windows.Forms.CheckBox()
        Me.btnCascada = New System.Windows.Forms.Button()
        Me.chkBool1 = New System.Windows.Forms.CheckBox()
        Me.btnCalcular = New System.Windows.Forms.Button()
        Me.groupSAT = New System.Windows.Forms.GroupBox()
        Me.lblUnidad = New System.Windows.Forms.Label()
        Me.lblIdentificación = New System.Windows.Forms.Label()
        Me.txtClaveUnidad = New ClassLibrary1.UserControl1()
        Me.txtIdentificacion = New ClassLibrary1.UserControl1()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.panelTallas = New System.Windows.Forms.Panel()
        Me.radTallaColor = New System.Windows.Forms.RadioButton()
        Me.btnExist = New System.Windows.Forms.Button()
        Me.radSin = New System.Windows.Forms.RadioButton()
        Me.radColores = New System.Windows.Forms.RadioButton()
        Me.radTallas = New System.Windows.Forms.RadioButton()
        Me.panelEsquemas = New System.Windows.Forms.Panel()
        Me.chkUtil8 = New System.Windows.Forms.CheckBox()
        Me.chkUtil7 = New System.Windows.Forms.CheckBox()
        Me.chkUtil6 = New System.Windows.Forms.CheckBox()
        Me.chkUtil5 = New System.Windows.Forms.CheckBox()
        Me.chkUtil4 = New System.Windows.Forms.CheckBox()
        Me.chkUtil3 = New System.Windows.Forms.CheckBox()
        Me.chkUtil2 = New System.Windows.Forms.CheckBox()
        Me.chkUtil1 = New System.Windows.Forms.CheckBox()
        Me.lblReal8 = New System.Windows.Forms.Label()
        Me.lblReal7 = New System.Windows.Forms.Label()
        Me.lblReal6 = New System.Windows.Forms.Label()
        Me.lblReal5 = New System.Windows.Forms.Label()
        Me.lblReal4 = New System.Windows.Forms.Label()
        Me.lblReal3 = New System.Windows.Forms.Label()
        Me.lblReal2 = New System.Windows.Forms.Label()
        Me.lblReal1 = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.txtUtil1 = New ClassLibrary1.UserControl1()
        Me.btnClasPrecios = New System.Windows.Forms.Button()
        Me.txtUtil2 = New ClassLibrary1.UserControl1()
        Me.txtUtil3 = New ClassLibrary1.UserControl1()
        Me.cboClasPrecios = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtUtil8 = New ClassLibrary1.UserControl1()
        Me.txtUtil4 = New ClassLibrary1.UserControl1()
        Me.txtUtil5 = New ClassLibrary1.UserControl1()
        Me.txtUtil7 = New ClassLibrary1.UserControl1()
        Me.txtUtil6 = New ClassLibrary1.UserControl1()
        Me.groupCostos = New System.Windows.Forms.GroupBox()
        Me.btnCostoProm = New System.Windows.Forms.Button()
        Me.txtCtoPivote = New ClassLibrary1.UserControl1()
        Me.txtUltCto = New ClassLibrary1.UserControl1()
        Me.txtCtoProm = New ClassLibrary1.UserControl1()
        Me.radCtoPivote = New System.Windows.Forms.RadioButton()
        Me.radCtoPromedio = New System.Windows.Forms.RadioButton()
        Me.radUltCto = New System.Windows.Forms.RadioButton()
        Me.lblCapturado = New System.Windows.Forms.Label()
        Me.txtCodigo2 = New ClassLibrary1.UserControl1()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.lblIVA = New System.Windows.Forms.Label()
        Me.lblPromocion = New System.Windows.Forms.Label()
        Me.txtIVA = New ClassLibrary1.UserControl1()
        Me.btnRefreshPoli = New System.Windows.Forms.Button()
        Me.lblIEPS = New System.Windows.Forms.Label()
        Me.chkBase = New System.Windows.Forms.CheckBox()
        Me.txtIEPS = New ClassLibrary1.UserControl1()
        Me.cboStatus = New System.Windows.Forms.ComboBox()
        Me.groupPrecios = New System.Windows.Forms.GroupBox()
        Me.txtPrecio1 = New ClassLibrary1.UserControl1()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPrecio8 = New ClassLibrary1.UserControl1()
        Me.txtPrecio7 = New ClassLibrary1.UserControl1()
        Me.txtPrecio6 = New ClassLibrary1.UserControl1()
        Me.txtPrecio5 = New ClassLibrary1.UserControl1()
        Me.txtPrecio4 = New ClassLibrary1.UserControl1()
        Me.txtPrecio3 = New ClassLibrary1.UserControl1()
        Me.txtPrecio2 = New ClassLibrary1.UserControl1()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboUmedida = New System.Windows.Forms.ComboBox()
        Me.groupGenerales = New System.Windows.Forms.GroupBox()
        Me.btnRefreschUbicacion = New System.Windows.Forms.Button()
        Me.cboUbicacion = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnRefreshMarca = New System.Windows.Forms.Button()
        Me.btnRefreshLinea = New System.Windows.Forms.Button()
        Me.cboMarca = New System.Windows.Forms.ComboBox()
        Me.cboLinea = New System.Windows.Forms.ComboBox()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboPolitica = New System.Windows.Forms.ComboBox()
        Me.chkUCompra = New System.Windows.Forms.CheckBox()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.chkUVenta = New System.Windows.Forms.CheckBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tabAlmacen = New System.Windows.Forms.TabPage()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btnCambioCodigo = New System.Windows.Forms.Button()
        Me.lblCapturado2 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.gridAlternos = New System.Windows.Forms.DataGridView()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtDiasStockMax = New ClassLibrary1.UserControl1()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txtDiasStockMin = New ClassLibrary1.UserControl1()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.btnInfo = New System.Windows.Forms.Button()
        Me.txtPendxRecibir = New ClassLibrary1.UserControl1()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtStockMax = New ClassLibrary1.UserControl1()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtTSurtido = New ClassLibrary1.UserControl1()
        Me.txtRotacion = New ClassLibrary1.UserControl1()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtPendxSurtir = New ClassLibrary1.UserControl1()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtStockMin = New ClassLibrary1.UserControl1()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.gridPresentaciones = New System.Windows.Forms.DataGridView()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.lblPresentaciones = New System.Windows.Forms.Label()
        Me.txtCtoPivote2 = New ClassLibrary1.UserControl1()
        Me.btnPresentaciones = New System.Windows.Forms.Button()
        Me.txtCtoProm2 = New ClassLibrary1.UserControl1()
        Me.txtUltCto2 = New ClassLibrary1.UserControl1()
        Me.tabLibres = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtTxt1 = New ClassLibrary1.UserControl1()
        Me.lblLibreTxt5 = New System.Windows.Forms.Label()
        Me.lblLibreTxt4 = New System.Windows.Forms.Label()
        Me.lblLibreTxt3 = New System.Windows.Forms.Label()
        Me.lblLibreTxt2 = New System.Windows.Forms.Label()
        Me.txtTxt5 = New ClassLibrary1.UserControl1()
        Me.txtTxt4 = New ClassLibrary1.UserControl1()
        Me.txtTxt3 = New ClassLibrary1.UserControl1()
        Me.txtTxt2 = New ClassLibrary1.UserControl1()
        Me.lblLibreTxt1 = New System.Windows.Forms.Label()
        Me.groupNumericos = New System.Windows.Forms.GroupBox()
        Me.txtNum1 = New ClassLibrary1.UserControl1()
        Me.lblLibreNum5 = New System.Windows.Forms.Label()
        Me.lblLibreNum4 = New System.Windows.Forms.Label()
        Me.lblLibreNum3 = New System.Windows.Forms.Label()
        Me.lblLibreNum2 = New System.Windows.Forms.Label()
        Me.txtNum5 = New ClassLibrary1.UserControl1()
        Me.txtNum4 = New ClassLibrary1.UserControl1()
        Me.txtNum3 = New ClassLibrary1.UserControl1()
        Me.txtNum2 = New ClassLibrary1.UserControl1()
        Me.lblLibreNum1 = New System.Windows.Forms.Label()
        Me.tabMulti = New System.Windows.Forms.TabPage()
        Me.gridExistencias = New System.Windows.Forms.DataGridView()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.tabBitacora = New System.Windows.Forms.TabPage()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.gridBitacora = New System.Windows.Forms.DataGridView()
        Me.tabKitts = New System.Windows.Forms.TabPage()
        Me.btnKittDel = New System.Windows.Forms.Button()
        Me.btnKittAdd = New System.Windows.Forms.Button()
        Me.gridKitt = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tabLotes = New System.Windows.Forms.TabPage()
        Me.gridLotes = New System.Windows.Forms.DataGridView()
        Me.GridCombo = New System.Windows.Forms.DataGridView()
        Me.txtExistencia = New ClassLibrary1.UserControl1()
        Me.chkCombo = New System.Windows.Forms.CheckBox()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnEtiquetas = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.txtDescripcion = New ClassLibrary1.UserControl1()
        Me.txtCodigo = New ClassLibrary1.UserControl1()
        Me.lblExistencia = New System.Windows.Forms.Label()
        Me.chkInventariable = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tmrPosicionar = New System.Windows.Forms.Timer(Me.components)
        Me.btnLote = New System.Windows.Forms.Button()
        Me.tmrDes = New System.Windows.Forms.Timer(Me.components)
        Me.btnTallas = New System.Windows.Forms.Button()
        Me.imgNext = New System.Windows.Forms.PictureBox()
        CType(Me.gridKardex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.tabKardex.SuspendLayout()
        Me.tabControl.SuspendLayout()
        Me.tabGenerales.SuspendLayout()
        CType(Me.imgNot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Img1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupSAT.SuspendLayout()
        Me.panelTallas.SuspendLayout()
        Me.panelEsquemas.SuspendLayout()
        Me.groupCostos.SuspendLayout()
        Me.groupPrecios.SuspendLayout()
        Me.groupGenerales.SuspendLayout()
        Me.tabAlmacen.SuspendLayout()
        CType(Me.gridAlternos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.gridPresentaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLibres.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.groupNumericos.SuspendLayout()
        Me.tabMulti.SuspendLayout()
        CType(Me.gridExistencias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBitacora.SuspendLayout()
        CType(Me.gridBitacora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabKitts.SuspendLayout()
        CType(Me.gridKitt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLotes.SuspendLayout()
        CType(Me.gridLotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.txtFechaF.Location = New System.Drawing.Point(180, 17)
        Me.txtFechaF.MaxCaracteres = 16
        Me.txtFechaF.Name = "txtFechaF"
        Me.txtFechaF.Oracion = False
        Me.txtFechaF.Password = False
        Me.txtFechaF.PoderEscribir = True
        Me.txtFechaF.Rojo = False
        Me.txtFechaF.Size = New System.Drawing.Size(96, 20)
        Me.txtFechaF.TabIndex = 23
        Me.txtFechaF.Texto = Nothing
        Me.txtFechaF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtFechaF.Valor = 0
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
        Me.UserControl11.Location = New System.Drawing.Point(334, 150)
        Me.UserControl11.MaxCaracteres = 16
        Me.UserControl11.Name = "UserControl11"
        Me.UserControl11.Oracion = False
        Me.UserControl11.Password = False
        Me.UserControl11.PoderEscribir = True
        Me.UserControl11.Rojo = False
        Me.UserControl11.Size = New System.Drawing.Size(85, 20)
        Me.UserControl11.TabIndex = 41
        Me.UserControl11.Texto = ""
        Me.UserControl11.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.UserControl11.Valor = 0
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
        Me.txtFechaI.Location = New System.Drawing.Point(65, 17)
        Me.txtFechaI.MaxCaracteres = 16
        Me.txtFechaI.Name = "txtFechaI"
        Me.txtFechaI.Oracion = False
        Me.txtFechaI.Password = False
        Me.txtFechaI.PoderEscribir = True
        Me.txtFechaI.Rojo = False
        Me.txtFechaI.Size = New System.Drawing.Size(96, 20)
        Me.txtFechaI.TabIndex = 22
        Me.txtFechaI.Texto = Nothing
        Me.txtFechaI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtFechaI.Valor = 0
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Location = New System.Drawing.Point(16, 19)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(43, 13)
        Me.Label44.TabIndex = 21
        Me.Label44.Text = "Periodo"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(257, 153)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(72, 13)
        Me.Label50.TabIndex = 40
        Me.Label50.Text = "Ult Proveedor"
        '
        'txtTotalVtas
        '
        Me.txtTotalVtas.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotalVtas.Azul = False
        Me.txtTotalVtas.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotalVtas.Bloqueado = False
        Me.txtTotalVtas.ButtonVisible = False
        Me.txtTotalVtas.Enabled = False
        Me.txtTotalVtas.Fecha = New Date(CType(0, Long))
        Me.txtTotalVtas.Hora = Nothing
        Me.txtTotalVtas.Location = New System.Drawing.Point(85, 440)
        Me.txtTotalVtas.MaxCaracteres = 16
        Me.txtTotalVtas.Name = "txtTotalVtas"
        Me.txtTotalVtas.Oracion = False
        Me.txtTotalVtas.Password = False
        Me.txtTotalVtas.PoderEscribir = True
        Me.txtTotalVtas.Rojo = False
        Me.txtTotalVtas.Size = New System.Drawing.Size(76, 20)
        Me.txtTotalVtas.TabIndex = 19
        Me.txtTotalVtas.Texto = ""
        Me.txtTotalVtas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtTotalVtas.Valor = 0
        Me.txtTotalVtas.Visible = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(217, 74)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(57, 13)
        Me.Label49.TabIndex = 53
        Me.Label49.Text = "Dias stock"
        '
        'txtTotalComp
        '
        Me.txtTotalComp.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotalComp.Azul = False
        Me.txtTotalComp.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotalComp.Bloqueado = False
        Me.txtTotalComp.ButtonVisible = False
        Me.txtTotalComp.Enabled = False
        Me.txtTotalComp.Fecha = New Date(CType(0, Long))
        Me.txtTotalComp.Hora = Nothing
        Me.txtTotalComp.Location = New System.Drawing.Point(677, 453)
        Me.txtTotalComp.MaxCaracteres = 16
        Me.txtTotalComp.Name = "txtTotalComp"
        Me.txtTotalComp.Oracion = False
        Me.txtTotalComp.Password = False
        Me.txtTotalComp.PoderEscribir = True
        Me.txtTotalComp.Rojo = False
        Me.txtTotalComp.Size = New System.Drawing.Size(76, 20)
        Me.txtTotalComp.TabIndex = 17
        Me.txtTotalComp.Texto = ""
        Me.txtTotalComp.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtTotalComp.Valor = 0
        Me.txtTotalComp.Visible = False
        '
        'txtFechaUltCmpa
        '
        Me.txtFechaUltCmpa.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaUltCmpa.Azul = False
        Me.txtFechaUltCmpa.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaUltCmpa.Bloqueado = False
        Me.txtFechaUltCmpa.ButtonVisible = True
        Me.txtFechaUltCmpa.Enabled = False
        Me.txtFechaUltCmpa.Fecha = New Date(CType(0, Long))
        Me.txtFechaUltCmpa.Hora = Nothing
        Me.txtFechaUltCmpa.Location = New System.Drawing.Point(334, 124)
        Me.txtFechaUltCmpa.MaxCaracteres = 16
        Me.txtFechaUltCmpa.Name = "txtFechaUltCmpa"
        Me.txtFechaUltCmpa.Oracion = False
        Me.txtFechaUltCmpa.Password = False
        Me.txtFechaUltCmpa.PoderEscribir = True
        Me.txtFechaUltCmpa.Rojo = False
        Me.txtFechaUltCmpa.Size = New System.Drawing.Size(85, 20)
        Me.txtFechaUltCmpa.TabIndex = 39
        Me.txtFechaUltCmpa.Texto = Nothing
        Me.txtFechaUltCmpa.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtFechaUltCmpa.Valor = 0
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(246, 127)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(83, 13)
        Me.Label35.TabIndex = 38
        Me.Label35.Text = "Fecha Ult Cmpa"
        '
        'txtFechaUltVta
        '
        Me.txtFechaUltVta.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaUltVta.Azul = False
        Me.txtFechaUltVta.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaUltVta.Bloqueado = False
        Me.txtFechaUltVta.ButtonVisible = True
        Me.txtFechaUltVta.Enabled = False
        Me.txtFechaUltVta.Fecha = New Date(CType(0, Long))
        Me.txtFechaUltVta.Hora = Nothing
        Me.txtFechaUltVta.Location = New System.Drawing.Point(107, 124)
        Me.txtFechaUltVta.MaxCaracteres = 16
        Me.txtFechaUltVta.Name = "txtFechaUltVta"
        Me.txtFechaUltVta.Oracion = False
        Me.txtFechaUltVta.Password = False
        Me.txtFechaUltVta.PoderEscribir = True
        Me.txtFechaUltVta.Rojo = False
        Me.txtFechaUltVta.Size = New System.Drawing.Size(85, 20)
        Me.txtFechaUltVta.TabIndex = 37
        Me.txtFechaUltVta.Texto = Nothing
        Me.txtFechaUltVta.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtFechaUltVta.Valor = 0
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(28, 126)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(72, 13)
        Me.Label33.TabIndex = 36
        Me.Label33.Text = "Fecha Ult Vta"
        '
        'txtResponsable
        '
        Me.txtResponsable.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtResponsable.Azul = False
        Me.txtResponsable.BackColor = System.Drawing.SystemColors.Control
        Me.txtResponsable.Bloqueado = False
        Me.txtResponsable.ButtonVisible = True
        Me.txtResponsable.Fecha = New Date(CType(0, Long))
        Me.txtResponsable.Hora = Nothing
        Me.txtResponsable.Location = New System.Drawing.Point(334, 13)
        Me.txtResponsable.MaxCaracteres = 16
        Me.txtResponsable.Name = "txtResponsable"
        Me.txtResponsable.Oracion = False
        Me.txtResponsable.Password = False
        Me.txtResponsable.PoderEscribir = True
        Me.txtResponsable.Rojo = False
        Me.txtResponsable.Size = New System.Drawing.Size(117, 20)
        Me.txtResponsable.TabIndex = 25
        Me.txtResponsable.Texto = ""
        Me.txtResponsable.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtResponsable.Valor = 0
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(260, 16)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(69, 13)
        Me.Label45.TabIndex = 24
        Me.Label45.Text = "Responsable"
        '
        'txtCmpasAcumMonto
        '
        Me.txtCmpasAcumMonto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCmpasAcumMonto.Azul = False
        Me.txtCmpasAcumMonto.BackColor = System.Drawing.SystemColors.Control
        Me.txtCmpasAcumMonto.Bloqueado = False
        Me.txtCmpasAcumMonto.ButtonVisible = False
        Me.txtCmpasAcumMonto.Enabled = False
        Me.txtCmpasAcumMonto.Fecha = New Date(CType(0, Long))
        Me.txtCmpasAcumMonto.Hora = Nothing
        Me.txtCmpasAcumMonto.Location = New System.Drawing.Point(334, 85)
        Me.txtCmpasAcumMonto.MaxCaracteres = 16
        Me.txtCmpasAcumMonto.Name = "txtCmpasAcumMonto"
        Me.txtCmpasAcumMonto.Oracion = False
        Me.txtCmpasAcumMonto.Password = False
        Me.txtCmpasAcumMonto.PoderEscribir = True
        Me.txtCmpasAcumMonto.Rojo = False
        Me.txtCmpasAcumMonto.Size = New System.Drawing.Size(117, 20)
        Me.txtCmpasAcumMonto.TabIndex = 35
        Me.txtCmpasAcumMonto.Texto = Nothing
        Me.txtCmpasAcumMonto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCmpasAcumMonto.Valor = 0
        '
        'ToolKardex
        '
        Me.ToolKardex.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolKardex.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton3, Me.ToolBarButton5, Me.ToolBarButton6, Me.ToolBarButton4, Me.ToolBarButton1, Me.ToolBarButton2})
        Me.ToolKardex.Divider = False
        Me.ToolKardex.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolKardex.DropDownArrows = True
        Me.ToolKardex.ImageList = Me.ImageList1
        Me.ToolKardex.Location = New System.Drawing.Point(282, 9)
        Me.ToolKardex.Name = "ToolKardex"
        Me.ToolKardex.ShowToolTips = True
        Me.ToolKardex.Size = New System.Drawing.Size(392, 34)
        Me.ToolKardex.TabIndex = 15
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 3
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Tag = "0"
        Me.ToolBarButton3.ToolTipText = "Todos Movs"
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.ImageIndex = 0
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Tag = "1"
        Me.ToolBarButton5.ToolTipText = "Solo ver compras"
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.ImageIndex = 2
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Tag = "2"
        Me.ToolBarButton6.ToolTipText = "Solo ver Ventas"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.ToolBarButton4.Tag = "3"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 4
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Tag = "4"
        Me.ToolBarButton1.ToolTipText = "Entradas/Salidas"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 5
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Tag = "5"
        Me.ToolBarButton2.ToolTipText = "Traspasos"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "1358653587_shipping.png")
        Me.ImageList1.Images.SetKeyName(1, "1358653705_shopping_cart_webshop.png")
        Me.ImageList1.Images.SetKeyName(2, "1358653772_shopping_cart_delete.png")
        Me.ImageList1.Images.SetKeyName(3, "1358654333_chart_stock.png")
        Me.ImageList1.Images.SetKeyName(4, "1358654486_stock_opensave-32.png")
        Me.ImageList1.Images.SetKeyName(5, "1358654679_copy-document.png")
        '
        'gridKardex
        '
        Me.gridKardex.AllowUserToAddRows = False
        Me.gridKardex.AllowUserToDeleteRows = False
        Me.gridKardex.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridKardex.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridKardex.Location = New System.Drawing.Point(15, 48)
        Me.gridKardex.Name = "gridKardex"
        Me.gridKardex.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridKardex.Size = New System.Drawing.Size(725, 399)
        Me.gridKardex.TabIndex = 20
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(235, 88)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(94, 13)
        Me.Label27.TabIndex = 34
        Me.Label27.Text = "Cpas Acum Monto"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(9, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(91, 13)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = "Vtas Acum Monto"
        '
        'txtCmpasAcumCant
        '
        Me.txtCmpasAcumCant.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCmpasAcumCant.Azul = False
        Me.txtCmpasAcumCant.BackColor = System.Drawing.SystemColors.Control
        Me.txtCmpasAcumCant.Bloqueado = False
        Me.txtCmpasAcumCant.ButtonVisible = False
        Me.txtCmpasAcumCant.Enabled = False
        Me.txtCmpasAcumCant.Fecha = New Date(CType(0, Long))
        Me.txtCmpasAcumCant.Hora = Nothing
        Me.txtCmpasAcumCant.Location = New System.Drawing.Point(334, 59)
        Me.txtCmpasAcumCant.MaxCaracteres = 16
        Me.txtCmpasAcumCant.Name = "txtCmpasAcumCant"
        Me.txtCmpasAcumCant.Oracion = False
        Me.txtCmpasAcumCant.Password = False
        Me.txtCmpasAcumCant.PoderEscribir = True
        Me.txtCmpasAcumCant.Rojo = False
        Me.txtCmpasAcumCant.Size = New System.Drawing.Size(117, 20)
        Me.txtCmpasAcumCant.TabIndex = 31
        Me.txtCmpasAcumCant.Texto = Nothing
        Me.txtCmpasAcumCant.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCmpasAcumCant.Valor = 0
        '
        'txtFechaAlta
        '
        Me.txtFechaAlta.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaAlta.Azul = False
        Me.txtFechaAlta.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaAlta.Bloqueado = False
        Me.txtFechaAlta.ButtonVisible = True
        Me.txtFechaAlta.Enabled = False
        Me.txtFechaAlta.Fecha = New Date(CType(0, Long))
        Me.txtFechaAlta.Hora = Nothing
        Me.txtFechaAlta.Location = New System.Drawing.Point(107, 33)
        Me.txtFechaAlta.MaxCaracteres = 16
        Me.txtFechaAlta.Name = "txtFechaAlta"
        Me.txtFechaAlta.Oracion = False
        Me.txtFechaAlta.Password = False
        Me.txtFechaAlta.PoderEscribir = True
        Me.txtFechaAlta.Rojo = False
        Me.txtFechaAlta.Size = New System.Drawing.Size(85, 20)
        Me.txtFechaAlta.TabIndex = 27
        Me.txtFechaAlta.Texto = Nothing
        Me.txtFechaAlta.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtFechaAlta.Valor = 0
        '
        'txtVtasAcumCant
        '
        Me.txtVtasAcumCant.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtVtasAcumCant.Azul = False
        Me.txtVtasAcumCant.BackColor = System.Drawing.SystemColors.Control
        Me.txtVtasAcumCant.Bloqueado = False
        Me.txtVtasAcumCant.ButtonVisible = False
        Me.txtVtasAcumCant.Enabled = False
        Me.txtVtasAcumCant.Fecha = New Date(CType(0, Long))
        Me.txtVtasAcumCant.Hora = Nothing
        Me.txtVtasAcumCant.Location = New System.Drawing.Point(107, 59)
        Me.txtVtasAcumCant.MaxCaracteres = 16
        Me.txtVtasAcumCant.Name = "txtVtasAcumCant"
        Me.txtVtasAcumCant.Oracion = False
        Me.txtVtasAcumCant.Password = False
        Me.txtVtasAcumCant.PoderEscribir = True
        Me.txtVtasAcumCant.Rojo = False
        Me.txtVtasAcumCant.Size = New System.Drawing.Size(117, 20)
        Me.txtVtasAcumCant.TabIndex = 29
        Me.txtVtasAcumCant.Texto = Nothing
        Me.txtVtasAcumCant.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtVtasAcumCant.Valor = 0
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(243, 63)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(86, 13)
        Me.Label26.TabIndex = 30
        Me.Label26.Text = "Cpas Acum Cant"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(42, 35)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(58, 13)
        Me.Label17.TabIndex = 26
        Me.Label17.Text = "Fecha Alta"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(17, 63)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(83, 13)
        Me.Label21.TabIndex = 28
        Me.Label21.Text = "Vtas Acum Cant"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(605, 453)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 13)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "Total Cmpas"
        Me.Label23.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.UserControl11)
        Me.GroupBox4.Controls.Add(Me.Label50)
        Me.GroupBox4.Controls.Add(Me.txtFechaUltCmpa)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.txtFechaUltVta)
        Me.GroupBox4.Controls.Add(Me.Label33)
        Me.GroupBox4.Controls.Add(Me.txtResponsable)
        Me.GroupBox4.Controls.Add(Me.Label45)
        Me.GroupBox4.Controls.Add(Me.txtCmpasAcumMonto)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Controls.Add(Me.txtVtasAcumMonto)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.txtCmpasAcumCant)
        Me.GroupBox4.Controls.Add(Me.txtFechaAlta)
        Me.GroupBox4.Controls.Add(Me.txtVtasAcumCant)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Location = New System.Drawing.Point(261, 36)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(462, 182)
        Me.GroupBox4.TabIndex = 23
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Datos comerciales"
        '
        'txtVtasAcumMonto
        '
        Me.txtVtasAcumMonto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtVtasAcumMonto.Azul = False
        Me.txtVtasAcumMonto.BackColor = System.Drawing.SystemColors.Control
        Me.txtVtasAcumMonto.Bloqueado = False
        Me.txtVtasAcumMonto.ButtonVisible = False
        Me.txtVtasAcumMonto.Enabled = False
        Me.txtVtasAcumMonto.Fecha = New Date(CType(0, Long))
        Me.txtVtasAcumMonto.Hora = Nothing
        Me.txtVtasAcumMonto.Location = New System.Drawing.Point(107, 85)
        Me.txtVtasAcumMonto.MaxCaracteres = 16
        Me.txtVtasAcumMonto.Name = "txtVtasAcumMonto"
        Me.txtVtasAcumMonto.Oracion = False
        Me.txtVtasAcumMonto.Password = False
        Me.txtVtasAcumMonto.PoderEscribir = True
        Me.txtVtasAcumMonto.Rojo = False
        Me.txtVtasAcumMonto.Size = New System.Drawing.Size(117, 20)
        Me.txtVtasAcumMonto.TabIndex = 33
        Me.txtVtasAcumMonto.Texto = Nothing
        Me.txtVtasAcumMonto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtVtasAcumMonto.Valor = 0
        '
        'tabKardex
        '
        Me.tabKardex.Controls.Add(Me.chkKardex)
        Me.tabKardex.Controls.Add(Me.cmdAjuste)
        Me.tabKardex.Controls.Add(Me.Label28)
        Me.tabKardex.Controls.Add(Me.cmdEntSal)
        Me.tabKardex.Controls.Add(Me.txtFechaF)
        Me.tabKardex.Controls.Add(Me.txtFechaI)
        Me.tabKardex.Controls.Add(Me.ToolKardex)
        Me.tabKardex.Controls.Add(Me.Label44)
        Me.tabKardex.Controls.Add(Me.Label23)
        Me.tabKardex.Controls.Add(Me.gridKardex)
        Me.tabKardex.Controls.Add(Me.txtTotalComp)
        Me.tabKardex.Controls.Add(Me.txtTotalVtas)
        Me.tabKardex.Controls.Add(Me.Label31)
        Me.tabKardex.Controls.Add(Me.Label25)
        Me.tabKardex.Controls.Add(Me.txtEntradas)
        Me.tabKardex.Controls.Add(Me.txtExistenciaKardex)
        Me.tabKardex.Controls.Add(Me.Label32)
        Me.tabKardex.Controls.Add(Me.Label34)
        Me.tabKardex.Controls.Add(Me.txtSalidas)
        Me.tabKardex.Location = New System.Drawing.Point(4, 22)
        Me.tabKardex.Name = "tabKardex"
        Me.tabKardex.Size = New System.Drawing.Size(762, 476)
        Me.tabKardex.TabIndex = 2
        Me.tabKardex.Text = "Kardex"
        Me.tabKardex.UseVisualStyleBackColor = True
        '
        'chkKardex
        '
        Me.chkKardex.AutoSize = True
        Me.chkKardex.Location = New System.Drawing.Point(483, 17)
        Me.chkKardex.Name = "chkKardex"
        Me.chkKardex.Size = New System.Drawing.Size(89, 17)
        Me.chkKardex.TabIndex = 26
        Me.chkKardex.TabStop = False
        Me.chkKardex.Text = "Iniciar kardex"
        Me.chkKardex.UseVisualStyleBackColor = True
        '
        'cmdAjuste
        '
        Me.cmdAjuste.Image = My.Resources.Resources.provisions
        Me.cmdAjuste.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAjuste.Location = New System.Drawing.Point(587, 13)
        Me.cmdAjuste.Name = "cmdAjuste"
        Me.cmdAjuste.Size = New System.Drawing.Size(72, 28)
        Me.cmdAjuste.TabIndex = 25
        Me.cmdAjuste.TabStop = False
        Me.cmdAjuste.Text = "Ajuste"
        Me.cmdAjuste.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAjuste.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.SystemColors.HotTrack
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label28.Location = New System.Drawing.Point(495, 453)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(247, 13)
        Me.Label28.TabIndex = 24
        Me.Label28.Text = "Se muestra el costo y precio con incluidos"
        '
        'cmdEntSal
        '
        Me.cmdEntSal.Image = My.Resources.Resources.inventory
        Me.cmdEntSal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEntSal.Location = New System.Drawing.Point(668, 13)
        Me.cmdEntSal.Name = "cmdEntSal"
        Me.cmdEntSal.Size = New System.Drawing.Size(72, 28)
        Me.cmdEntSal.TabIndex = 23
        Me.cmdEntSal.TabStop = False
        Me.cmdEntSal.Text = "Ent/Sal"
        Me.cmdEntSal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdEntSal.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(209, 447)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(49, 13)
        Me.Label31.TabIndex = 16
        Me.Label31.Text = "Entradas"
        Me.Label31.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(13, 447)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(67, 13)
        Me.Label25.TabIndex = 18
        Me.Label25.Text = "Total Ventas"
        Me.Label25.Visible = False
        '
        'txtEntradas
        '
        Me.txtEntradas.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEntradas.Azul = False
        Me.txtEntradas.BackColor = System.Drawing.SystemColors.Control
        Me.txtEntradas.Bloqueado = False
        Me.txtEntradas.ButtonVisible = False
        Me.txtEntradas.Enabled = False
        Me.txtEntradas.Fecha = New Date(CType(0, Long))
        Me.txtEntradas.Hora = Nothing
        Me.txtEntradas.Location = New System.Drawing.Point(264, 440)
        Me.txtEntradas.MaxCaracteres = 16
        Me.txtEntradas.Name = "txtEntradas"
        Me.txtEntradas.Oracion = False
        Me.txtEntradas.Password = False
        Me.txtEntradas.PoderEscribir = True
        Me.txtEntradas.Rojo = False
        Me.txtEntradas.Size = New System.Drawing.Size(76, 20)
        Me.txtEntradas.TabIndex = 17
        Me.txtEntradas.Texto = ""
        Me.txtEntradas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtEntradas.Valor = 0
        Me.txtEntradas.Visible = False
        '
        'txtExistenciaKardex
        '
        Me.txtExistenciaKardex.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtExistenciaKardex.Azul = False
        Me.txtExistenciaKardex.BackColor = System.Drawing.SystemColors.Control
        Me.txtExistenciaKardex.Bloqueado = False
        Me.txtExistenciaKardex.ButtonVisible = False
        Me.txtExistenciaKardex.Enabled = False
        Me.txtExistenciaKardex.Fecha = New Date(CType(0, Long))
        Me.txtExistenciaKardex.Hora = Nothing
        Me.txtExistenciaKardex.Location = New System.Drawing.Point(582, 440)
        Me.txtExistenciaKardex.MaxCaracteres = 16
        Me.txtExistenciaKardex.Name = "txtExistenciaKardex"
        Me.txtExistenciaKardex.Oracion = False
        Me.txtExistenciaKardex.Password = False
        Me.txtExistenciaKardex.PoderEscribir = True
        Me.txtExistenciaKardex.Rojo = False
        Me.txtExistenciaKardex.Size = New System.Drawing.Size(76, 20)
        Me.txtExistenciaKardex.TabIndex = 17
        Me.txtExistenciaKardex.Texto = ""
        Me.txtExistenciaKardex.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtExistenciaKardex.Valor = 0
        Me.txtExistenciaKardex.Visible = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(366, 447)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(41, 13)
        Me.Label32.TabIndex = 16
        Me.Label32.Text = "Salidas"
        Me.Label32.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(521, 447)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(55, 13)
        Me.Label34.TabIndex = 16
        Me.Label34.Text = "Existencia"
        Me.Label34.Visible = False
        '
        'txtSalidas
        '
        Me.txtSalidas.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSalidas.Azul = False
        Me.txtSalidas.BackColor = System.Drawing.SystemColors.Control
        Me.txtSalidas.Bloqueado = False
        Me.txtSalidas.ButtonVisible = False
        Me.txtSalidas.Enabled = False
        Me.txtSalidas.Fecha = New Date(CType(0, Long))
        Me.txtSalidas.Hora = Nothing
        Me.txtSalidas.Location = New System.Drawing.Point(413, 440)
        Me.txtSalidas.MaxCaracteres = 16
        Me.txtSalidas.Name = "txtSalidas"
        Me.txtSalidas.Oracion = False
        Me.txtSalidas.Password = False
        Me.txtSalidas.PoderEscribir = True
        Me.txtSalidas.Rojo = False
        Me.txtSalidas.Size = New System.Drawing.Size(76, 20)
        Me.txtSalidas.TabIndex = 17
        Me.txtSalidas.Texto = ""
        Me.txtSalidas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtSalidas.Valor = 0
        Me.txtSalidas.Visible = False
        '
        'txtVtasDiarias
        '
        Me.txtVtasDiarias.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtVtasDiarias.Azul = False
        Me.txtVtasDiarias.BackColor = System.Drawing.SystemColors.Control
        Me.txtVtasDiarias.Bloqueado = False
        Me.txtVtasDiarias.ButtonVisible = False
        Me.txtVtasDiarias.Enabled = False
        Me.txtVtasDiarias.Fecha = New Date(CType(0, Long))
        Me.txtVtasDiarias.Hora = Nothing
        Me.txtVtasDiarias.Location = New System.Drawing.Point(78, 71)
        Me.txtVtasDiarias.MaxCaracteres = 16
        Me.txtVtasDiarias.Name = "txtVtasDiarias"
        Me.txtVtasDiarias.Oracion = False
        Me.txtVtasDiarias.Password = False
        Me.txtVtasDiarias.PoderEscribir = True
        Me.txtVtasDiarias.Rojo = False
        Me.txtVtasDiarias.Size = New System.Drawing.Size(42, 20)
        Me.txtVtasDiarias.TabIndex = 48
        Me.txtVtasDiarias.Texto = Nothing
        Me.txtVtasDiarias.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtVtasDiarias.Valor = 0
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(12, 74)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(61, 13)
        Me.Label48.TabIndex = 47
        Me.Label48.Text = "Vtas diarias"
        '
        'btnRefreshClasificacion
        '
        Me.btnRefreshClasificacion.Image = CType(resources.GetObject("btnRefreshClasificacion.Image"), System.Drawing.Image)
        Me.btnRefreshClasificacion.Location = New System.Drawing.Point(683, 19)
        Me.btnRefreshClasificacion.Name = "btnRefreshClasificacion"
        Me.btnRefreshClasificacion.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshClasificacion.TabIndex = 59
        Me.btnRefreshClasificacion.UseVisualStyleBackColor = True
        '
        'cboClasificacion
        '
        Me.cboClasificacion.FormattingEnabled = True
        Me.cboClasificacion.Location = New System.Drawing.Point(602, 20)
        Me.cboClasificacion.Name = "cboClasificacion"
        Me.cboClasificacion.Size = New System.Drawing.Size(77, 21)
        Me.cboClasificacion.TabIndex = 58
        '
        'txtDiasStock
        '
        Me.txtDiasStock.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDiasStock.Azul = False
        Me.txtDiasStock.BackColor = System.Drawing.SystemColors.Control
        Me.txtDiasStock.Bloqueado = False
        Me.txtDiasStock.ButtonVisible = False
        Me.txtDiasStock.Enabled = False
        Me.txtDiasStock.Fecha = New Date(CType(0, Long))
        Me.txtDiasStock.Hora = Nothing
        Me.txtDiasStock.Location = New System.Drawing.Point(279, 71)
        Me.txtDiasStock.MaxCaracteres = 16
        Me.txtDiasStock.Name = "txtDiasStock"
        Me.txtDiasStock.Oracion = False
        Me.txtDiasStock.Password = False
        Me.txtDiasStock.PoderEscribir = True
        Me.txtDiasStock.Rojo = False
        Me.txtDiasStock.Size = New System.Drawing.Size(42, 20)
        Me.txtDiasStock.TabIndex = 54
        Me.txtDiasStock.Texto = Nothing
        Me.txtDiasStock.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtDiasStock.Valor = 0
        '
        'toolBarMove
        '
        Me.toolBarMove.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.toolBarMove.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolFirst, Me.toolPrev, Me.Sep1, Me.ToolBarButton9, Me.toolNext, Me.toolLast})
        Me.toolBarMove.Divider = False
        Me.toolBarMove.Dock = System.Windows.Forms.DockStyle.None
        Me.toolBarMove.DropDownArrows = True
        Me.toolBarMove.ImageList = Me.imgMoves
        Me.toolBarMove.Location = New System.Drawing.Point(0, 0)
        Me.toolBarMove.Name = "toolBarMove"
        Me.toolBarMove.ShowToolTips = True
        Me.toolBarMove.Size = New System.Drawing.Size(112, 26)
        Me.toolBarMove.TabIndex = 71
        '
        'toolFirst
        '
        Me.toolFirst.ImageIndex = 0
        Me.toolFirst.Name = "ToolBarButton1"
        Me.toolFirst.Tag = "First"
        Me.toolFirst.ToolTipText = "Ir al primer registro"
        '
        'toolPrev
        '
        Me.toolPrev.ImageIndex = 1
        Me.toolPrev.Name = "ToolBarButton2"
        Me.toolPrev.Tag = "Prev"
        Me.toolPrev.ToolTipText = "Ir al registro anterior"
        '
        'Sep1
        '
        Me.Sep1.Name = "ToolBarButton3"
        Me.Sep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.Sep1.Tag = "0"
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.Name = "ToolBarButton9"
        Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'toolNext
        '
        Me.toolNext.ImageIndex = 2
        Me.toolNext.Name = "ToolBarButton4"
        Me.toolNext.Tag = "Next"
        Me.toolNext.ToolTipText = "Ir al registro siguiente"
        '
        'toolLast
        '
        Me.toolLast.ImageIndex = 3
        Me.toolLast.Name = "ToolBarButton5"
        Me.toolLast.Tag = "Last"
        Me.toolLast.ToolTipText = "Ir al último registro"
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
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.Image = My.Resources.Resources._1369507967_info_rhombus
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(113, 0)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(61, 24)
        Me.btnAyuda.TabIndex = 72
        Me.btnAyuda.TabStop = False
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(600, 0)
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
        Me.btnCerrar.Location = New System.Drawing.Point(697, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 45
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'tabControl
        '
        Me.tabControl.Controls.Add(Me.tabGenerales)
        Me.tabControl.Controls.Add(Me.tabAlmacen)
        Me.tabControl.Controls.Add(Me.tabKardex)
        Me.tabControl.Controls.Add(Me.tabLibres)
        Me.tabControl.Controls.Add(Me.tabMulti)
        Me.tabControl.Controls.Add(Me.tabBitacora)
        Me.tabControl.Controls.Add(Me.tabKitts)
        Me.tabControl.Controls.Add(Me.tabLotes)
        Me.tabControl.Location = New System.Drawing.Point(16, 71)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(770, 502)
        Me.tabControl.TabIndex = 4
        Me.tabControl.TabStop = False
        '
        'tabGenerales
        '
        Me.tabGenerales.Controls.Add(Me.lblMoneda)
        Me.tabGenerales.Controls.Add(Me.cboMoneda)
        Me.tabGenerales.Controls.Add(Me.imgNot)
        Me.tabGenerales.Controls.Add(Me.btnImagen)
        Me.tabGenerales.Controls.Add(Me.Img1)
        Me.tabGenerales.Controls.Add(Me.chkBool2)
        Me.tabGenerales.Controls.Add(Me.btnCascada)
        Me.tabGenerales.Controls.Add(Me.chkBool1)
        Me.tabGenerales.Controls.Add(Me.btnCalcular)
        Me.tabGenerales.Controls.Add(Me.groupSAT)
        Me.tabGenerales.Controls.Add(Me.Button2)
        Me.tabGenerales.Controls.Add(Me.panelTallas)
        Me.tabGenerales.Controls.Add(Me.panelEsquemas)
        Me.tabGenerales.Controls.Add(Me.groupCostos)
        Me.tabGenerales.Controls.Add(Me.txtCodigo2)
        Me.tabGenerales.Controls.Add(Me.Label41)
        Me.tabGenerales.Controls.Add(Me.Label43)
        Me.tabGenerales.Controls.Add(Me.lblIVA)
        Me.tabGenerales.Controls.Add(Me.lblPromocion)
        Me.tabGenerales.Controls.Add(Me.txtIVA)
        Me.tabGenerales.Controls.Add(Me.btnRefreshPoli)
        Me.tabGenerales.Controls.Add(Me.lblIEPS)
        Me.tabGenerales.Controls.Add(Me.chkBase)
        Me.tabGenerales.Controls.Add(Me.txtIEPS)
        Me.tabGenerales.Controls.Add(Me.cboStatus)
        Me.tabGenerales.Controls.Add(Me.groupPrecios)
        Me.tabGenerales.Controls.Add(Me.cboUmedida)
        Me.tabGenerales.Controls.Add(Me.groupGenerales)
        Me.tabGenerales.Controls.Add(Me.cboPolitica)
        Me.tabGenerales.Controls.Add(Me.chkUCompra)
        Me.tabGenerales.Controls.Add(Me.txtObservaciones)
        Me.tabGenerales.Controls.Add(Me.chkUVenta)
        Me.tabGenerales.Controls.Add(Me.Label46)
        Me.tabGenerales.Controls.Add(Me.Label22)
        Me.tabGenerales.Location = New System.Drawing.Point(4, 22)
        Me.tabGenerales.Name = "tabGenerales"
        Me.tabGenerales.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGenerales.Size = New System.Drawing.Size(762, 476)
        Me.tabGenerales.TabIndex = 0
        Me.tabGenerales.Text = "Generales"
        Me.tabGenerales.UseVisualStyleBackColor = True
        '
        'lblMoneda
        '
        Me.lblMoneda.AutoSize = True
        Me.lblMoneda.Location = New System.Drawing.Point(240, 53)
        Me.lblMoneda.Name = "lblMoneda"
        Me.lblMoneda.Size = New System.Drawing.Size(46, 13)
        Me.lblMoneda.TabIndex = 30
        Me.lblMoneda.Text = "Moneda"
        '
        'cboMoneda
        '
        Me.cboMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMoneda.FormattingEnabled = True
        Me.cboMoneda.Items.AddRange(New Object() {"MN", "USD"})
        Me.cboMoneda.Location = New System.Drawing.Point(290, 49)
        Me.cboMoneda.Name = "cboMoneda"
        Me.cboMoneda.Size = New System.Drawing.Size(73, 21)
        Me.cboMoneda.TabIndex = 31
        '
        'imgNot
        '
        Me.imgNot.Image = My.Resources.Resources.NOTFOUND1
        Me.imgNot.Location = New System.Drawing.Point(255, 339)
        Me.imgNot.Name = "imgNot"
        Me.imgNot.Size = New System.Drawing.Size(100, 100)
        Me.imgNot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNot.TabIndex = 78
        Me.imgNot.TabStop = False
        Me.imgNot.Visible = False
        '
        'btnImagen
        '
        Me.btnImagen.Enabled = False
        Me.btnImagen.Location = New System.Drawing.Point(376, 350)
        Me.btnImagen.Name = "btnImagen"
        Me.btnImagen.Size = New System.Drawing.Size(32, 23)
        Me.btnImagen.TabIndex = 83
        Me.btnImagen.Text = "..."
        Me.btnImagen.UseVisualStyleBackColor = True
        '
        'Img1
        '
        Me.Img1.Location = New System.Drawing.Point(269, 349)
        Me.Img1.Name = "Img1"
        Me.Img1.Size = New System.Drawing.Size(100, 100)
        Me.Img1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Img1.TabIndex = 82
        Me.Img1.TabStop = False
        '
        'chkBool2
        '
        Me.chkBool2.AutoSize = True
        Me.chkBool2.Location = New System.Drawing.Point(24, 364)
        Me.chkBool2.Name = "chkBool2"
        Me.chkBool2.Size = New System.Drawing.Size(98, 17)
        Me.chkBool2.TabIndex = 3
        Me.chkBool2.TabStop = False
        Me.chkBool2.Text = "Capturar precio"
        Me.chkBool2.UseVisualStyleBackColor = True
        '
        'btnCascada
        '
        Me.btnCascada.Image = My.Resources.Resources._1369507967_info_rhombus
        Me.btnCascada.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCascada.Location = New System.Drawing.Point(376, 426)
        Me.btnCascada.Name = "btnCascada"
        Me.btnCascada.Size = New System.Drawing.Size(100, 23)
        Me.btnCascada.TabIndex = 4
        Me.btnCascada.Text = "Act Cascada"
        Me.btnCascada.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCascada.UseVisualStyleBackColor = True
        Me.btnCascada.Visible = False
        '
        'chkBool1
        '
        Me.chkBool1.AutoSize = True
        Me.chkBool1.Location = New System.Drawing.Point(24, 341)
        Me.chkBool1.Name = "chkBool1"
        Me.chkBool1.Size = New System.Drawing.Size(65, 17)
        Me.chkBool1.TabIndex = 2
        Me.chkBool1.TabStop = False
        Me.chkBool1.Text = "A granel"
        Me.chkBool1.UseVisualStyleBackColor = True
        '
        'btnCalcular
        '
        Me.btnCalcular.Image = My.Resources.Resources.thunder
        Me.btnCalcular.Location = New System.Drawing.Point(640, 316)
        Me.btnCalcular.Name = "btnCalcular"
        Me.btnCalcular.Size = New System.Drawing.Size(22, 24)
        Me.btnCalcular.TabIndex = 77
        Me.btnCalcular.UseVisualStyleBackColor = True
        '
        'groupSAT
        '
        Me.groupSAT.Controls.Add(Me.lblUnidad)
        Me.groupSAT.Controls.Add(Me.lblIdentificación)
        Me.groupSAT.Controls.Add(Me.txtClaveUnidad)
        Me.groupSAT.Controls.Add(Me.txtIdentificacion)
        Me.groupSAT.Controls.Add(Me.Label62)
        Me.groupSAT.Controls.Add(Me.Label63)
        Me.groupSAT.Location = New System.Drawing.Point(515, 335)
        Me.groupSAT.Name = "groupSAT"
        Me.groupSAT.Size = New System.Drawing.Size(206, 135)
        Me.groupSAT.TabIndex = 81
        Me.groupSAT.TabStop = False
        Me.groupSAT.Text = "Identificadores SAT"
        Me.groupSAT.Visible = False
        '
        'lblUnidad
        '
        Me.lblUnidad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUnidad.Location = New System.Drawing.Point(10, 109)
        Me.lblUnidad.Name = "lblUnidad"
        Me.lblUnidad.Size = New System.Drawing.Size(186, 17)
        Me.lblUnidad.TabIndex = 36
        '
        'lblIdentificación
        '
        Me.lblIdentificación.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIdentificación.Location = New System.Drawing.Point(10, 43)
        Me.lblIdentificación.Name = "lblIdentificación"
        Me.lblIdentificación.Size = New System.Drawing.Size(186, 34)
        Me.lblIdentificación.TabIndex = 35
        '
        'txtClaveUnidad
        '
        Me.txtClaveUnidad.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClaveUnidad.Azul = False
        Me.txtClaveUnidad.BackColor = System.Drawing.SystemColors.Control
        Me.txtClaveUnidad.Bloqueado = False
        Me.txtClaveUnidad.ButtonVisible = True
        Me.txtClaveUnidad.Fecha = New Date(CType(0, Long))
        Me.txtClaveUnidad.Hora = Nothing
        Me.txtClaveUnidad.Location = New System.Drawing.Point(86, 86)
        Me.txtClaveUnidad.MaxCaracteres = 16
        Me.txtClaveUnidad.Name = "txtClaveUnidad"
        Me.txtClaveUnidad.Oracion = False
        Me.txtClaveUnidad.Password = False
        Me.txtClaveUnidad.PoderEscribir = True
        Me.txtClaveUnidad.Rojo = False
        Me.txtClaveUnidad.Size = New System.Drawing.Size(106, 20)
        Me.txtClaveUnidad.TabIndex = 32
        Me.txtClaveUnidad.Texto = ""
        Me.txtClaveUnidad.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtClaveUnidad.Valor = 0
        '
        'txtIdentificacion
        '
        Me.txtIdentificacion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIdentificacion.Azul = False
        Me.txtIdentificacion.BackColor = System.Drawing.SystemColors.Control
        Me.txtIdentificacion.Bloqueado = False
        Me.txtIdentificacion.ButtonVisible = True
        Me.txtIdentificacion.Fecha = New Date(CType(0, Long))
        Me.txtIdentificacion.Hora = Nothing
        Me.txtIdentificacion.Location = New System.Drawing.Point(86, 19)
        Me.txtIdentificacion.MaxCaracteres = 16
        Me.txtIdentificacion.Name = "txtIdentificacion"
        Me.txtIdentificacion.Oracion = False
        Me.txtIdentificacion.Password = False
        Me.txtIdentificacion.PoderEscribir = True
        Me.txtIdentificacion.Rojo = False
        Me.txtIdentificacion.Size = New System.Drawing.Size(106, 20)
        Me.txtIdentificacion.TabIndex = 31
        Me.txtIdentificacion.Texto = ""
        Me.txtIdentificacion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtIdentificacion.Valor = 0
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(14, 90)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(66, 13)
        Me.Label62.TabIndex = 30
        Me.Label62.Text = "Claveunidad"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(3, 22)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(80, 13)
        Me.Label63.TabIndex = 27
        Me.Label63.Text = "# Identificación"
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.thunder
        Me.Button2.Location = New System.Drawing.Point(165, 316)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(22, 24)
        Me.Button2.TabIndex = 80
        Me.Button2.UseVisualStyleBackColor = True
        '
        'panelTallas
        '
        Me.panelTallas.Controls.Add(Me.radTallaColor)
        Me.panelTallas.Controls.Add(Me.btnExist)
        Me.panelTallas.Controls.Add(Me.radSin)
        Me.panelTallas.Controls.Add(Me.radColores)
        Me.panelTallas.Controls.Add(Me.radTallas)
        Me.panelTallas.Location = New System.Drawing.Point(24, 458)
        Me.panelTallas.Name = "panelTallas"
        Me.panelTallas.Size = New System.Drawing.Size(221, 46)
        Me.panelTallas.TabIndex = 79
        '
        'radTallaColor
        '
        Me.radTallaColor.AutoSize = True
        Me.radTallaColor.Location = New System.Drawing.Point(162, 26)
        Me.radTallaColor.Name = "radTallaColor"
        Me.radTallaColor.Size = New System.Drawing.Size(136, 17)
        Me.radTallaColor.TabIndex = 3
        Me.radTallaColor.Text = "Manejo de Talla y Color"
        Me.radTallaColor.UseVisualStyleBackColor = True
        '
        'btnExist
        '
        Me.btnExist.Location = New System.Drawing.Point(394, 6)
        Me.btnExist.Name = "btnExist"
        Me.btnExist.Size = New System.Drawing.Size(49, 20)
        Me.btnExist.TabIndex = 2
        Me.btnExist.Text = "Exist"
        Me.btnExist.UseVisualStyleBackColor = True
        Me.btnExist.Visible = False
        '
        'radSin
        '
        Me.radSin.AutoSize = True
        Me.radSin.Checked = True
        Me.radSin.Location = New System.Drawing.Point(8, 7)
        Me.radSin.Name = "radSin"
        Me.radSin.Size = New System.Drawing.Size(148, 17)
        Me.radSin.TabIndex = 1
        Me.radSin.TabStop = True
        Me.radSin.Text = "Sin Manejo de Talla/Color"
        Me.radSin.UseVisualStyleBackColor = True
        '
        'radColores
        '
        Me.radColores.AutoSize = True
        Me.radColores.Location = New System.Drawing.Point(274, 6)
        Me.radColores.Name = "radColores"
        Me.radColores.Size = New System.Drawing.Size(113, 17)
        Me.radColores.TabIndex = 0
        Me.radColores.Text = "Manejo de Colores"
        Me.radColores.UseVisualStyleBackColor = True
        '
        'radTallas
        '
        Me.radTallas.AutoSize = True
        Me.radTallas.Location = New System.Drawing.Point(162, 7)
        Me.radTallas.Name = "radTallas"
        Me.radTallas.Size = New System.Drawing.Size(106, 17)
        Me.radTallas.TabIndex = 0
        Me.radTallas.Text = "Manejo de Tallas"
        Me.radTallas.UseVisualStyleBackColor = True
        '
        'panelEsquemas
        '
        Me.panelEsquemas.Controls.Add(Me.chkUtil8)
        Me.panelEsquemas.Controls.Add(Me.chkUtil7)
        Me.panelEsquemas.Controls.Add(Me.chkUtil6)
        Me.panelEsquemas.Controls.Add(Me.chkUtil5)
        Me.panelEsquemas.Controls.Add(Me.chkUtil4)
        Me.panelEsquemas.Controls.Add(Me.chkUtil3)
        Me.panelEsquemas.Controls.Add(Me.chkUtil2)
        Me.panelEsquemas.Controls.Add(Me.chkUtil1)
        Me.panelEsquemas.Controls.Add(Me.lblReal8)
        Me.panelEsquemas.Controls.Add(Me.lblReal7)
        Me.panelEsquemas.Controls.Add(Me.lblReal6)
        Me.panelEsquemas.Controls.Add(Me.lblReal5)
        Me.panelEsquemas.Controls.Add(Me.lblReal4)
        Me.panelEsquemas.Controls.Add(Me.lblReal3)
        Me.panelEsquemas.Controls.Add(Me.lblReal2)
        Me.panelEsquemas.Controls.Add(Me.lblReal1)
        Me.panelEsquemas.Controls.Add(Me.btnAdd)
        Me.panelEsquemas.Controls.Add(Me.txtUtil1)
        Me.panelEsquemas.Controls.Add(Me.btnClasPrecios)
        Me.panelEsquemas.Controls.Add(Me.txtUtil2)
        Me.panelEsquemas.Controls.Add(Me.txtUtil3)
        Me.panelEsquemas.Controls.Add(Me.cboClasPrecios)
        Me.panelEsquemas.Controls.Add(Me.Label47)
        Me.panelEsquemas.Controls.Add(Me.txtUtil8)
        Me.panelEsquemas.Controls.Add(Me.txtUtil4)
        Me.panelEsquemas.Controls.Add(Me.txtUtil5)
        Me.panelEsquemas.Controls.Add(Me.txtUtil7)
        Me.panelEsquemas.Controls.Add(Me.txtUtil6)
        Me.panelEsquemas.Location = New System.Drawing.Point(515, 79)
        Me.panelEsquemas.Name = "panelEsquemas"
        Me.panelEsquemas.Size = New System.Drawing.Size(204, 250)
        Me.panelEsquemas.TabIndex = 78
        '
        'chkUtil8
        '
        Me.chkUtil8.AutoSize = True
        Me.chkUtil8.Location = New System.Drawing.Point(23, 217)
        Me.chkUtil8.Name = "chkUtil8"
        Me.chkUtil8.Size = New System.Drawing.Size(61, 17)
        Me.chkUtil8.TabIndex = 85
        Me.chkUtil8.Text = "% Util 8"
        Me.chkUtil8.UseVisualStyleBackColor = True
        '
        'chkUtil7
        '
        Me.chkUtil7.AutoSize = True
        Me.chkUtil7.Location = New System.Drawing.Point(23, 192)
        Me.chkUtil7.Name = "chkUtil7"
        Me.chkUtil7.Size = New System.Drawing.Size(61, 17)
        Me.chkUtil7.TabIndex = 84
        Me.chkUtil7.Text = "% Util 7"
        Me.chkUtil7.UseVisualStyleBackColor = True
        '
        'chkUtil6
        '
        Me.chkUtil6.AutoSize = True
        Me.chkUtil6.Location = New System.Drawing.Point(23, 169)
        Me.chkUtil6.Name = "chkUtil6"
        Me.chkUtil6.Size = New System.Drawing.Size(61, 17)
        Me.chkUtil6.TabIndex = 83
        Me.chkUtil6.Text = "% Util 6"
        Me.chkUtil6.UseVisualStyleBackColor = True
        '
        'chkUtil5
        '
        Me.chkUtil5.AutoSize = True
        Me.chkUtil5.Location = New System.Drawing.Point(23, 147)
        Me.chkUtil5.Name = "chkUtil5"
        Me.chkUtil5.Size = New System.Drawing.Size(61, 17)
        Me.chkUtil5.TabIndex = 82
        Me.chkUtil5.Text = "% Util 5"
        Me.chkUtil5.UseVisualStyleBackColor = True
        '
        'chkUtil4
        '
        Me.chkUtil4.AutoSize = True
        Me.chkUtil4.Location = New System.Drawing.Point(23, 123)
        Me.chkUtil4.Name = "chkUtil4"
        Me.chkUtil4.Size = New System.Drawing.Size(61, 17)
        Me.chkUtil4.TabIndex = 81
        Me.chkUtil4.Text = "% Util 4"
        Me.chkUtil4.UseVisualStyleBackColor = True
        '
        'chkUtil3
        '
        Me.chkUtil3.AutoSize = True
        Me.chkUtil3.Location = New System.Drawing.Point(23, 98)
        Me.chkUtil3.Name = "chkUtil3"
        Me.chkUtil3.Size = New System.Drawing.Size(61, 17)
        Me.chkUtil3.TabIndex = 80
        Me.chkUtil3.Text = "% Util 3"
        Me.chkUtil3.UseVisualStyleBackColor = True
        '
        'chkUtil2
        '
        Me.chkUtil2.AutoSize = True
        Me.chkUtil2.Location = New System.Drawing.Point(23, 74)
        Me.chkUtil2.Name = "chkUtil2"
        Me.chkUtil2.Size = New System.Drawing.Size(61, 17)
        Me.chkUtil2.TabIndex = 79
        Me.chkUtil2.Text = "% Util 2"
        Me.chkUtil2.UseVisualStyleBackColor = True
        '
        'chkUtil1
        '
        Me.chkUtil1.AutoSize = True
        Me.chkUtil1.Location = New System.Drawing.Point(23, 51)
        Me.chkUtil1.Name = "chkUtil1"
        Me.chkUtil1.Size = New System.Drawing.Size(61, 17)
        Me.chkUtil1.TabIndex = 78
        Me.chkUtil1.Text = "% Util 1"
        Me.chkUtil1.UseVisualStyleBackColor = True
        '
        'lblReal8
        '
        Me.lblReal8.AutoSize = True
        Me.lblReal8.Location = New System.Drawing.Point(129, 216)
        Me.lblReal8.Name = "lblReal8"
        Me.lblReal8.Size = New System.Drawing.Size(64, 13)
        Me.lblReal8.TabIndex = 94
        Me.lblReal8.Text = "% Util8 Real"
        Me.lblReal8.Visible = False
        '
        'lblReal7
        '
        Me.lblReal7.AutoSize = True
        Me.lblReal7.Location = New System.Drawing.Point(129, 194)
        Me.lblReal7.Name = "lblReal7"
        Me.lblReal7.Size = New System.Drawing.Size(64, 13)
        Me.lblReal7.TabIndex = 93
        Me.lblReal7.Text = "% Util7 Real"
        Me.lblReal7.Visible = False
        '
        'lblReal6
        '
        Me.lblReal6.AutoSize = True
        Me.lblReal6.Location = New System.Drawing.Point(129, 172)
        Me.lblReal6.Name = "lblReal6"
        Me.lblReal6.Size = New System.Drawing.Size(64, 13)
        Me.lblReal6.TabIndex = 92
        Me.lblReal6.Text = "% Util6 Real"
        Me.lblReal6.Visible = False
        '
        'lblReal5
        '
        Me.lblReal5.AutoSize = True
        Me.lblReal5.Location = New System.Drawing.Point(129, 149)
        Me.lblReal5.Name = "lblReal5"
        Me.lblReal5.Size = New System.Drawing.Size(64, 13)
        Me.lblReal5.TabIndex = 91
        Me.lblReal5.Text = "% Util5 Real"
        Me.lblReal5.Visible = False
        '
        'lblReal4
        '
        Me.lblReal4.AutoSize = True
        Me.lblReal4.Location = New System.Drawing.Point(129, 125)
        Me.lblReal4.Name = "lblReal4"
        Me.lblReal4.Size = New System.Drawing.Size(64, 13)
        Me.lblReal4.TabIndex = 90
        Me.lblReal4.Text = "% Util4 Real"
        Me.lblReal4.Visible = False
        '
        'lblReal3
        '
        Me.lblReal3.AutoSize = True
        Me.lblReal3.Location = New System.Drawing.Point(129, 101)
        Me.lblReal3.Name = "lblReal3"
        Me.lblReal3.Size = New System.Drawing.Size(64, 13)
        Me.lblReal3.TabIndex = 89
        Me.lblReal3.Text = "% Util3 Real"
        Me.lblReal3.Visible = False
        '
        'lblReal2
        '
        Me.lblReal2.AutoSize = True
        Me.lblReal2.Location = New System.Drawing.Point(129, 78)
        Me.lblReal2.Name = "lblReal2"
        Me.lblReal2.Size = New System.Drawing.Size(64, 13)
        Me.lblReal2.TabIndex = 88
        Me.lblReal2.Text = "% Util2 Real"
        Me.lblReal2.Visible = False
        '
        'lblReal1
        '
        Me.lblReal1.AutoSize = True
        Me.lblReal1.Location = New System.Drawing.Point(129, 53)
        Me.lblReal1.Name = "lblReal1"
        Me.lblReal1.Size = New System.Drawing.Size(64, 13)
        Me.lblReal1.TabIndex = 87
        Me.lblReal1.Text = "% Util1 Real"
        Me.lblReal1.Visible = False
        '
        'btnAdd
        '
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.Location = New System.Drawing.Point(166, 20)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(20, 23)
        Me.btnAdd.TabIndex = 86
        Me.btnAdd.TabStop = False
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'txtUtil1
        '
        Me.txtUtil1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil1.Azul = False
        Me.txtUtil1.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil1.Bloqueado = False
        Me.txtUtil1.ButtonVisible = False
        Me.txtUtil1.Fecha = New Date(CType(0, Long))
        Me.txtUtil1.Hora = Nothing
        Me.txtUtil1.Location = New System.Drawing.Point(85, 49)
        Me.txtUtil1.MaxCaracteres = 0
        Me.txtUtil1.Name = "txtUtil1"
        Me.txtUtil1.Oracion = False
        Me.txtUtil1.Password = False
        Me.txtUtil1.PoderEscribir = True
        Me.txtUtil1.Rojo = False
        Me.txtUtil1.Size = New System.Drawing.Size(57, 20)
        Me.txtUtil1.TabIndex = 68
        Me.txtUtil1.Texto = Nothing
        Me.txtUtil1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtUtil1.Valor = 0
        '
        'btnClasPrecios
        '
        Me.btnClasPrecios.Image = CType(resources.GetObject("btnClasPrecios.Image"), System.Drawing.Image)
        Me.btnClasPrecios.Location = New System.Drawing.Point(147, 20)
        Me.btnClasPrecios.Name = "btnClasPrecios"
        Me.btnClasPrecios.Size = New System.Drawing.Size(17, 23)
        Me.btnClasPrecios.TabIndex = 46
        Me.btnClasPrecios.TabStop = False
        Me.btnClasPrecios.UseVisualStyleBackColor = True
        '
        'txtUtil2
        '
        Me.txtUtil2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil2.Azul = False
        Me.txtUtil2.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil2.Bloqueado = False
        Me.txtUtil2.ButtonVisible = False
        Me.txtUtil2.Fecha = New Date(CType(0, Long))
        Me.txtUtil2.Hora = Nothing
        Me.txtUtil2.Location = New System.Drawing.Point(85, 73)
        Me.txtUtil2.MaxCaracteres = 0
        Me.txtUtil2.Name = "txtUtil2"
        Me.txtUtil2.Oracion = False
        Me.txtUtil2.Password = False
        Me.txtUtil2.PoderEscribir = True
        Me.txtUtil2.Rojo = False
        Me.txtUtil2.Size = New System.Drawing.Size(57, 20)
        Me.txtUtil2.TabIndex = 69
        Me.txtUtil2.Texto = Nothing
        Me.txtUtil2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtUtil2.Valor = 0
        '
        'txtUtil3
        '
        Me.txtUtil3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil3.Azul = False
        Me.txtUtil3.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil3.Bloqueado = False
        Me.txtUtil3.ButtonVisible = False
        Me.txtUtil3.Fecha = New Date(CType(0, Long))
        Me.txtUtil3.Hora = Nothing
        Me.txtUtil3.Location = New System.Drawing.Point(85, 97)
        Me.txtUtil3.MaxCaracteres = 0
        Me.txtUtil3.Name = "txtUtil3"
        Me.txtUtil3.Oracion = False
        Me.txtUtil3.Password = False
        Me.txtUtil3.PoderEscribir = True
        Me.txtUtil3.Rojo = False
        Me.txtUtil3.Size = New System.Drawing.Size(57, 20)
        Me.txtUtil3.TabIndex = 70
        Me.txtUtil3.Texto = Nothing
        Me.txtUtil3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtUtil3.Valor = 0
        '
        'cboClasPrecios
        '
        Me.cboClasPrecios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboClasPrecios.FormattingEnabled = True
        Me.cboClasPrecios.Location = New System.Drawing.Point(19, 22)
        Me.cboClasPrecios.Name = "cboClasPrecios"
        Me.cboClasPrecios.Size = New System.Drawing.Size(126, 21)
        Me.cboClasPrecios.TabIndex = 45
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(15, 6)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(113, 13)
        Me.Label47.TabIndex = 44
        Me.Label47.Text = "Esquema de utilidades"
        '
        'txtUtil8
        '
        Me.txtUtil8.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil8.Azul = False
        Me.txtUtil8.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil8.Bloqueado = False
        Me.txtUtil8.ButtonVisible = False
        Me.txtUtil8.Fecha = New Date(CType(0, Long))
        Me.txtUtil8.Hora = Nothing
        Me.txtUtil8.Location = New System.Drawing.Point(85, 214)
        Me.txtUtil8.MaxCaracteres = 0
        Me.txtUtil8.Name = "txtUtil8"
        Me.txtUtil8.Oracion = False
        Me.txtUtil8.Password = False
        Me.txtUtil8.PoderEscribir = True
        Me.txtUtil8.Rojo = False
        Me.txtUtil8.Size = New System.Drawing.Size(57, 20)
        Me.txtUtil8.TabIndex = 75
        Me.txtUtil8.Texto = Nothing
        Me.txtUtil8.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtUtil8.Valor = 0
        '
        'txtUtil4
        '
        Me.txtUtil4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil4.Azul = False
        Me.txtUtil4.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil4.Bloqueado = False
        Me.txtUtil4.ButtonVisible = False
        Me.txtUtil4.Fecha = New Date(CType(0, Long))
        Me.txtUtil4.Hora = Nothing
        Me.txtUtil4.Location = New System.Drawing.Point(85, 120)
        Me.txtUtil4.MaxCaracteres = 0
        Me.txtUtil4.Name = "txtUtil4"
        Me.txtUtil4.Oracion = False
        Me.txtUtil4.Password = False
        Me.txtUtil4.PoderEscribir = True
        Me.txtUtil4.Rojo = False
        Me.txtUtil4.Size = New System.Drawing.Size(57, 20)
        Me.txtUtil4.TabIndex = 71
        Me.txtUtil4.Texto = Nothing
        Me.txtUtil4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtUtil4.Valor = 0
        '
        'txtUtil5
        '
        Me.txtUtil5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil5.Azul = False
        Me.txtUtil5.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil5.Bloqueado = False
        Me.txtUtil5.ButtonVisible = False
        Me.txtUtil5.Fecha = New Date(CType(0, Long))
        Me.txtUtil5.Hora = Nothing
        Me.txtUtil5.Location = New System.Drawing.Point(85, 144)
        Me.txtUtil5.MaxCaracteres = 0
        Me.txtUtil5.Name = "txtUtil5"
        Me.txtUtil5.Oracion = False
        Me.txtUtil5.Password = False
        Me.txtUtil5.PoderEscribir = True
        Me.txtUtil5.Rojo = False
        Me.txtUtil5.Size = New System.Drawing.Size(57, 20)
        Me.txtUtil5.TabIndex = 72
        Me.txtUtil5.Texto = Nothing
        Me.txtUtil5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtUtil5.Valor = 0
        '
        'txtUtil7
        '
        Me.txtUtil7.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil7.Azul = False
        Me.txtUtil7.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil7.Bloqueado = False
        Me.txtUtil7.ButtonVisible = False
        Me.txtUtil7.Fecha = New Date(CType(0, Long))
        Me.txtUtil7.Hora = Nothing
        Me.txtUtil7.Location = New System.Drawing.Point(85, 189)
        Me.txtUtil7.MaxCaracteres = 0
        Me.txtUtil7.Name = "txtUtil7"
        Me.txtUtil7.Oracion = False
        Me.txtUtil7.Password = False
        Me.txtUtil7.PoderEscribir = True
        Me.txtUtil7.Rojo = False
        Me.txtUtil7.Size = New System.Drawing.Size(57, 20)
        Me.txtUtil7.TabIndex = 74
        Me.txtUtil7.Texto = Nothing
        Me.txtUtil7.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtUtil7.Valor = 0
        '
        'txtUtil6
        '
        Me.txtUtil6.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtil6.Azul = False
        Me.txtUtil6.BackColor = System.Drawing.Color.DarkGray
        Me.txtUtil6.Bloqueado = False
        Me.txtUtil6.ButtonVisible = False
        Me.txtUtil6.Fecha = New Date(CType(0, Long))
        Me.txtUtil6.Hora = Nothing
        Me.txtUtil6.Location = New System.Drawing.Point(85, 167)
        Me.txtUtil6.MaxCaracteres = 0
        Me.txtUtil6.Name = "txtUtil6"
        Me.txtUtil6.Oracion = False
        Me.txtUtil6.Password = False
        Me.txtUtil6.PoderEscribir = True
        Me.txtUtil6.Rojo = False
        Me.txtUtil6.Size = New System.Drawing.Size(57, 20)
        Me.txtUtil6.TabIndex = 73
        Me.txtUtil6.Texto = Nothing
        Me.txtUtil6.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtUtil6.Valor = 0
        '
        'groupCostos
        '
        Me.groupCostos.Controls.Add(Me.btnCostoProm)
        Me.groupCostos.Controls.Add(Me.txtCtoPivote)
        Me.groupCostos.Controls.Add(Me.txtUltCto)
        Me.groupCostos.Controls.Add(Me.txtCtoProm)
        Me.groupCostos.Controls.Add(Me.radCtoPivote)
        Me.groupCostos.Controls.Add(Me.radCtoPromedio)
        Me.groupCostos.Controls.Add(Me.radUltCto)
        Me.groupCostos.Controls.Add(Me.lblCapturado)
        Me.groupCostos.Location = New System.Drawing.Point(243, 222)
        Me.groupCostos.Name = "groupCostos"
        Me.groupCostos.Size = New System.Drawing.Size(228, 111)
        Me.groupCostos.TabIndex = 23
        Me.groupCostos.TabStop = False
        Me.groupCostos.Text = "Costos netos"
        '
        'btnCostoProm
        '
        Me.btnCostoProm.Image = My.Resources.Resources.warning2
        Me.btnCostoProm.Location = New System.Drawing.Point(196, 23)
        Me.btnCostoProm.Name = "btnCostoProm"
        Me.btnCostoProm.Size = New System.Drawing.Size(20, 20)
        Me.btnCostoProm.TabIndex = 88
        Me.btnCostoProm.TabStop = False
        Me.btnCostoProm.UseVisualStyleBackColor = True
        '
        'txtCtoPivote
        '
        Me.txtCtoPivote.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCtoPivote.Azul = False
        Me.txtCtoPivote.BackColor = System.Drawing.SystemColors.Control
        Me.txtCtoPivote.Bloqueado = False
        Me.txtCtoPivote.ButtonVisible = True
        Me.txtCtoPivote.Fecha = New Date(CType(0, Long))
        Me.txtCtoPivote.Hora = Nothing
        Me.txtCtoPivote.Location = New System.Drawing.Point(120, 75)
        Me.txtCtoPivote.MaxCaracteres = 16
        Me.txtCtoPivote.Name = "txtCtoPivote"
        Me.txtCtoPivote.Oracion = False
        Me.txtCtoPivote.Password = False
        Me.txtCtoPivote.PoderEscribir = True
        Me.txtCtoPivote.Rojo = False
        Me.txtCtoPivote.Size = New System.Drawing.Size(99, 20)
        Me.txtCtoPivote.TabIndex = 6
        Me.txtCtoPivote.Texto = Nothing
        Me.txtCtoPivote.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCtoPivote.Valor = 0
        '
        'txtUltCto
        '
        Me.txtUltCto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUltCto.Azul = False
        Me.txtUltCto.BackColor = System.Drawing.SystemColors.Control
        Me.txtUltCto.Bloqueado = False
        Me.txtUltCto.ButtonVisible = False
        Me.txtUltCto.Enabled = False
        Me.txtUltCto.Fecha = New Date(CType(0, Long))
        Me.txtUltCto.Hora = Nothing
        Me.txtUltCto.Location = New System.Drawing.Point(120, 49)
        Me.txtUltCto.MaxCaracteres = 16
        Me.txtUltCto.Name = "txtUltCto"
        Me.txtUltCto.Oracion = False
        Me.txtUltCto.Password = False
        Me.txtUltCto.PoderEscribir = True
        Me.txtUltCto.Rojo = False
        Me.txtUltCto.Size = New System.Drawing.Size(76, 20)
        Me.txtUltCto.TabIndex = 6
        Me.txtUltCto.Texto = Nothing
        Me.txtUltCto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtUltCto.Valor = 0
        '
        'txtCtoProm
        '
        Me.txtCtoProm.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCtoProm.Azul = False
        Me.txtCtoProm.BackColor = System.Drawing.SystemColors.Control
        Me.txtCtoProm.Bloqueado = False
        Me.txtCtoProm.ButtonVisible = False
        Me.txtCtoProm.Enabled = False
        Me.txtCtoProm.Fecha = New Date(CType(0, Long))
        Me.txtCtoProm.Hora = Nothing
        Me.txtCtoProm.Location = New System.Drawing.Point(120, 23)
        Me.txtCtoProm.MaxCaracteres = 16
        Me.txtCtoProm.Name = "txtCtoProm"
        Me.txtCtoProm.Oracion = False
        Me.txtCtoProm.Password = False
        Me.txtCtoProm.PoderEscribir = True
        Me.txtCtoProm.Rojo = False
        Me.txtCtoProm.Size = New System.Drawing.Size(76, 20)
        Me.txtCtoProm.TabIndex = 6
        Me.txtCtoProm.Texto = Nothing
        Me.txtCtoProm.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCtoProm.Valor = 0
        '
        'radCtoPivote
        '
        Me.radCtoPivote.AutoSize = True
        Me.radCtoPivote.Checked = True
        Me.radCtoPivote.Location = New System.Drawing.Point(13, 76)
        Me.radCtoPivote.Name = "radCtoPivote"
        Me.radCtoPivote.Size = New System.Drawing.Size(103, 17)
        Me.radCtoPivote.TabIndex = 86
        Me.radCtoPivote.TabStop = True
        Me.radCtoPivote.Text = "Costo capturado"
        Me.radCtoPivote.UseVisualStyleBackColor = True
        '
        'radCtoPromedio
        '
        Me.radCtoPromedio.AutoSize = True
        Me.radCtoPromedio.Location = New System.Drawing.Point(13, 24)
        Me.radCtoPromedio.Name = "radCtoPromedio"
        Me.radCtoPromedio.Size = New System.Drawing.Size(98, 17)
        Me.radCtoPromedio.TabIndex = 84
        Me.radCtoPromedio.Text = "Costo promedio"
        Me.radCtoPromedio.UseVisualStyleBackColor = True
        '
        'radUltCto
        '
        Me.radUltCto.AutoSize = True
        Me.radUltCto.Location = New System.Drawing.Point(13, 50)
        Me.radUltCto.Name = "radUltCto"
        Me.radUltCto.Size = New System.Drawing.Size(83, 17)
        Me.radUltCto.TabIndex = 85
        Me.radUltCto.Text = "Último costo"
        Me.radUltCto.UseVisualStyleBackColor = True
        '
        'lblCapturado
        '
        Me.lblCapturado.AutoSize = True
        Me.lblCapturado.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblCapturado.Location = New System.Drawing.Point(9, 94)
        Me.lblCapturado.Name = "lblCapturado"
        Me.lblCapturado.Size = New System.Drawing.Size(202, 13)
        Me.lblCapturado.TabIndex = 87
        Me.lblCapturado.Text = "Todos costos se muestran con impuestos"
        '
        'txtCodigo2
        '
        Me.txtCodigo2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigo2.Azul = False
        Me.txtCodigo2.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigo2.Bloqueado = False
        Me.txtCodigo2.ButtonVisible = False
        Me.txtCodigo2.Fecha = New Date(CType(0, Long))
        Me.txtCodigo2.Hora = Nothing
        Me.txtCodigo2.Location = New System.Drawing.Point(97, 15)
        Me.txtCodigo2.MaxCaracteres = 16
        Me.txtCodigo2.Name = "txtCodigo2"
        Me.txtCodigo2.Oracion = False
        Me.txtCodigo2.Password = False
        Me.txtCodigo2.PoderEscribir = True
        Me.txtCodigo2.Rojo = False
        Me.txtCodigo2.Size = New System.Drawing.Size(130, 20)
        Me.txtCodigo2.TabIndex = 6
        Me.txtCodigo2.Texto = ""
        Me.txtCodigo2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtCodigo2.Valor = 0
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(21, 18)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(72, 13)
        Me.Label41.TabIndex = 5
        Me.Label41.Text = "Código barras"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(21, 400)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(78, 13)
        Me.Label43.TabIndex = 5
        Me.Label43.Text = "Observaciones"
        '
        'lblIVA
        '
        Me.lblIVA.AutoSize = True
        Me.lblIVA.Location = New System.Drawing.Point(21, 51)
        Me.lblIVA.Name = "lblIVA"
        Me.lblIVA.Size = New System.Drawing.Size(32, 13)
        Me.lblIVA.TabIndex = 11
        Me.lblIVA.Text = "%IVA"
        '
        'lblPromocion
        '
        Me.lblPromocion.AutoSize = True
        Me.lblPromocion.Location = New System.Drawing.Point(526, 50)
        Me.lblPromocion.Name = "lblPromocion"
        Me.lblPromocion.Size = New System.Drawing.Size(92, 13)
        Me.lblPromocion.TabIndex = 36
        Me.lblPromocion.Text = "Aplicar Promoción"
        Me.lblPromocion.Visible = False
        '
        'txtIVA
        '
        Me.txtIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIVA.Azul = False
        Me.txtIVA.BackColor = System.Drawing.SystemColors.Control
        Me.txtIVA.Bloqueado = False
        Me.txtIVA.ButtonVisible = False
        Me.txtIVA.Fecha = New Date(CType(0, Long))
        Me.txtIVA.Hora = Nothing
        Me.txtIVA.Location = New System.Drawing.Point(59, 48)
        Me.txtIVA.MaxCaracteres = 16
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.PoderEscribir = True
        Me.txtIVA.Rojo = False
        Me.txtIVA.Size = New System.Drawing.Size(49, 20)
        Me.txtIVA.TabIndex = 12
        Me.txtIVA.Texto = ""
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtIVA.Valor = 0
        '
        'btnRefreshPoli
        '
        Me.btnRefreshPoli.Image = CType(resources.GetObject("btnRefreshPoli.Image"), System.Drawing.Image)
        Me.btnRefreshPoli.Location = New System.Drawing.Point(707, 45)
        Me.btnRefreshPoli.Name = "btnRefreshPoli"
        Me.btnRefreshPoli.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshPoli.TabIndex = 43
        Me.btnRefreshPoli.UseVisualStyleBackColor = True
        Me.btnRefreshPoli.Visible = False
        '
        'lblIEPS
        '
        Me.lblIEPS.AutoSize = True
        Me.lblIEPS.Location = New System.Drawing.Point(134, 51)
        Me.lblIEPS.Name = "lblIEPS"
        Me.lblIEPS.Size = New System.Drawing.Size(39, 13)
        Me.lblIEPS.TabIndex = 13
        Me.lblIEPS.Text = "%IEPS"
        '
        'chkBase
        '
        Me.chkBase.AutoSize = True
        Me.chkBase.Checked = True
        Me.chkBase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBase.Location = New System.Drawing.Point(632, 2)
        Me.chkBase.Name = "chkBase"
        Me.chkBase.Size = New System.Drawing.Size(87, 17)
        Me.chkBase.TabIndex = 10
        Me.chkBase.Text = "Unidad Base"
        Me.chkBase.UseVisualStyleBackColor = True
        Me.chkBase.Visible = False
        '
        'txtIEPS
        '
        Me.txtIEPS.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIEPS.Azul = False
        Me.txtIEPS.BackColor = System.Drawing.SystemColors.Control
        Me.txtIEPS.Bloqueado = False
        Me.txtIEPS.ButtonVisible = False
        Me.txtIEPS.Fecha = New Date(CType(0, Long))
        Me.txtIEPS.Hora = Nothing
        Me.txtIEPS.Location = New System.Drawing.Point(177, 48)
        Me.txtIEPS.MaxCaracteres = 16
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.PoderEscribir = True
        Me.txtIEPS.Rojo = False
        Me.txtIEPS.Size = New System.Drawing.Size(48, 20)
        Me.txtIEPS.TabIndex = 14
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtIEPS.Valor = 0
        '
        'cboStatus
        '
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.Location = New System.Drawing.Point(510, 14)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(100, 21)
        Me.cboStatus.TabIndex = 10
        '
        'groupPrecios
        '
        Me.groupPrecios.Controls.Add(Me.txtPrecio1)
        Me.groupPrecios.Controls.Add(Me.Label11)
        Me.groupPrecios.Controls.Add(Me.Label12)
        Me.groupPrecios.Controls.Add(Me.Label10)
        Me.groupPrecios.Controls.Add(Me.Label9)
        Me.groupPrecios.Controls.Add(Me.Label8)
        Me.groupPrecios.Controls.Add(Me.Label7)
        Me.groupPrecios.Controls.Add(Me.Label6)
        Me.groupPrecios.Controls.Add(Me.txtPrecio8)
        Me.groupPrecios.Controls.Add(Me.txtPrecio7)
        Me.groupPrecios.Controls.Add(Me.txtPrecio6)
        Me.groupPrecios.Controls.Add(Me.txtPrecio5)
        Me.groupPrecios.Controls.Add(Me.txtPrecio4)
        Me.groupPrecios.Controls.Add(Me.txtPrecio3)
        Me.groupPrecios.Controls.Add(Me.txtPrecio2)
        Me.groupPrecios.Controls.Add(Me.Label4)
        Me.groupPrecios.Location = New System.Drawing.Point(17, 79)
        Me.groupPrecios.Name = "groupPrecios"
        Me.groupPrecios.Size = New System.Drawing.Size(193, 250)
        Me.groupPrecios.TabIndex = 15
        Me.groupPrecios.TabStop = False
        Me.groupPrecios.Text = "Precios netos"
        '
        'txtPrecio1
        '
        Me.txtPrecio1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPrecio1.Azul = False
        Me.txtPrecio1.BackColor = System.Drawing.SystemColors.Control
        Me.txtPrecio1.Bloqueado = False
        Me.txtPrecio1.ButtonVisible = True
        Me.txtPrecio1.Fecha = New Date(CType(0, Long))
        Me.txtPrecio1.Hora = Nothing
        Me.txtPrecio1.Location = New System.Drawing.Point(65, 30)
        Me.txtPrecio1.MaxCaracteres = 16
        Me.txtPrecio1.Name = "txtPrecio1"
        Me.txtPrecio1.Oracion = False
        Me.txtPrecio1.Password = False
        Me.txtPrecio1.PoderEscribir = True
        Me.txtPrecio1.Rojo = False
        Me.txtPrecio1.Size = New System.Drawing.Size(106, 20)
        Me.txtPrecio1.TabIndex = 17
        Me.txtPrecio1.Texto = Nothing
        Me.txtPrecio1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtPrecio1.Valor = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(13, 160)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Precio 6"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 212)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 13)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Precio 8"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(13, 186)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 13)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Precio 7"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 134)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Precio 5"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Precio 4"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 82)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Precio 3"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Precio 2"
        '
        'txtPrecio8
        '
        Me.txtPrecio8.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPrecio8.Azul = False
        Me.txtPrecio8.BackColor = System.Drawing.SystemColors.Control
        Me.txtPrecio8.Bloqueado = False
        Me.txtPrecio8.ButtonVisible = True
        Me.txtPrecio8.Fecha = New Date(CType(0, Long))
        Me.txtPrecio8.Hora = Nothing
        Me.txtPrecio8.Location = New System.Drawing.Point(65, 212)
        Me.txtPrecio8.MaxCaracteres = 16
        Me.txtPrecio8.Name = "txtPrecio8"
        Me.txtPrecio8.Oracion = False
        Me.txtPrecio8.Password = False
        Me.txtPrecio8.PoderEscribir = True
        Me.txtPrecio8.Rojo = False
        Me.txtPrecio8.Size = New System.Drawing.Size(106, 20)
        Me.txtPrecio8.TabIndex = 31
        Me.txtPrecio8.Texto = Nothing
        Me.txtPrecio8.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtPrecio8.Valor = 0
        '
        'txtPrecio7
        '
        Me.txtPrecio7.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPrecio7.Azul = False
        Me.txtPrecio7.BackColor = System.Drawing.SystemColors.Control
        Me.txtPrecio7.Bloqueado = False
        Me.txtPrecio7.ButtonVisible = True
        Me.txtPrecio7.Fecha = New Date(CType(0, Long))
        Me.txtPrecio7.Hora = Nothing
        Me.txtPrecio7.Location = New System.Drawing.Point(65, 186)
        Me.txtPrecio7.MaxCaracteres = 16
        Me.txtPrecio7.Name = "txtPrecio7"
        Me.txtPrecio7.Oracion = False
        Me.txtPrecio7.Password = False
        Me.txtPrecio7.PoderEscribir = True
        Me.txtPrecio7.Rojo = False
        Me.txtPrecio7.Size = New System.Drawing.Size(106, 20)
        Me.txtPrecio7.TabIndex = 29
        Me.txtPrecio7.Texto = Nothing
        Me.txtPrecio7.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtPrecio7.Valor = 0
        '
        'txtPrecio6
        '
        Me.txtPrecio6.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPrecio6.Azul = False
        Me.txtPrecio6.BackColor = System.Drawing.SystemColors.Control
        Me.txtPrecio6.Bloqueado = False
        Me.txtPrecio6.ButtonVisible = True
        Me.txtPrecio6.Fecha = New Date(CType(0, Long))
        Me.txtPrecio6.Hora = Nothing
        Me.txtPrecio6.Location = New System.Drawing.Point(65, 160)
        Me.txtPrecio6.MaxCaracteres = 16
        Me.txtPrecio6.Name = "txtPrecio6"
        Me.txtPrecio6.Oracion = False
        Me.txtPrecio6.Password = False
        Me.txtPrecio6.PoderEscribir = True
        Me.txtPrecio6.Rojo = False
        Me.txtPrecio6.Size = New System.Drawing.Size(106, 20)
        Me.txtPrecio6.TabIndex = 27
        Me.txtPrecio6.Texto = Nothing
        Me.txtPrecio6.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtPrecio6.Valor = 0
        '
        'txtPrecio5
        '
        Me.txtPrecio5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPrecio5.Azul = False
        Me.txtPrecio5.BackColor = System.Drawing.SystemColors.Control
        Me.txtPrecio5.Bloqueado = False
        Me.txtPrecio5.ButtonVisible = True
        Me.txtPrecio5.Fecha = New Date(CType(0, Long))
        Me.txtPrecio5.Hora = Nothing
        Me.txtPrecio5.Location = New System.Drawing.Point(65, 134)
        Me.txtPrecio5.MaxCaracteres = 16
        Me.txtPrecio5.Name = "txtPrecio5"
        Me.txtPrecio5.Oracion = False
        Me.txtPrecio5.Password = False
        Me.txtPrecio5.PoderEscribir = True
        Me.txtPrecio5.Rojo = False
        Me.txtPrecio5.Size = New System.Drawing.Size(106, 20)
        Me.txtPrecio5.TabIndex = 25
        Me.txtPrecio5.Texto = Nothing
        Me.txtPrecio5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtPrecio5.Valor = 0
        '
        'txtPrecio4
        '
        Me.txtPrecio4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPrecio4.Azul = False
        Me.txtPrecio4.BackColor = System.Drawing.SystemColors.Control
        Me.txtPrecio4.Bloqueado = False
        Me.txtPrecio4.ButtonVisible = True
        Me.txtPrecio4.Fecha = New Date(CType(0, Long))
        Me.txtPrecio4.Hora = Nothing
        Me.txtPrecio4.Location = New System.Drawing.Point(65, 108)
        Me.txtPrecio4.MaxCaracteres = 16
        Me.txtPrecio4.Name = "txtPrecio4"
        Me.txtPrecio4.Oracion = False
        Me.txtPrecio4.Password = False
        Me.txtPrecio4.PoderEscribir = True
        Me.txtPrecio4.Rojo = False
        Me.txtPrecio4.Size = New System.Drawing.Size(106, 20)
        Me.txtPrecio4.TabIndex = 23
        Me.txtPrecio4.Texto = Nothing
        Me.txtPrecio4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtPrecio4.Valor = 0
        '
        'txtPrecio3
        '
        Me.txtPrecio3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPrecio3.Azul = False
        Me.txtPrecio3.BackColor = System.Drawing.SystemColors.Control
        Me.txtPrecio3.Bloqueado = False
        Me.txtPrecio3.ButtonVisible = True
        Me.txtPrecio3.Fecha = New Date(CType(0, Long))
        Me.txtPrecio3.Hora = Nothing
        Me.txtPrecio3.Location = New System.Drawing.Point(65, 82)
        Me.txtPrecio3.MaxCaracteres = 16
        Me.txtPrecio3.Name = "txtPrecio3"
        Me.txtPrecio3.Oracion = False
        Me.txtPrecio3.Password = False
        Me.txtPrecio3.PoderEscribir = True
        Me.txtPrecio3.Rojo = False
        Me.txtPrecio3.Size = New System.Drawing.Size(106, 20)
        Me.txtPrecio3.TabIndex = 21
        Me.txtPrecio3.Texto = Nothing
        Me.txtPrecio3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtPrecio3.Valor = 0
        '
        'txtPrecio2
        '
        Me.txtPrecio2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPrecio2.Azul = False
        Me.txtPrecio2.BackColor = System.Drawing.SystemColors.Control
        Me.txtPrecio2.Bloqueado = False
        Me.txtPrecio2.ButtonVisible = True
        Me.txtPrecio2.Fecha = New Date(CType(0, Long))
        Me.txtPrecio2.Hora = Nothing
        Me.txtPrecio2.Location = New System.Drawing.Point(65, 56)
        Me.txtPrecio2.MaxCaracteres = 16
        Me.txtPrecio2.Name = "txtPrecio2"
        Me.txtPrecio2.Oracion = False
        Me.txtPrecio2.Password = False
        Me.txtPrecio2.PoderEscribir = True
        Me.txtPrecio2.Rojo = False
        Me.txtPrecio2.Size = New System.Drawing.Size(106, 20)
        Me.txtPrecio2.TabIndex = 19
        Me.txtPrecio2.Texto = Nothing
        Me.txtPrecio2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtPrecio2.Valor = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Precio 1"
        '
        'cboUmedida
        '
        Me.cboUmedida.FormattingEnabled = True
        Me.cboUmedida.Location = New System.Drawing.Point(334, 15)
        Me.cboUmedida.Name = "cboUmedida"
        Me.cboUmedida.Size = New System.Drawing.Size(72, 21)
        Me.cboUmedida.TabIndex = 8
        '
        'groupGenerales
        '
        Me.groupGenerales.Controls.Add(Me.btnRefreschUbicacion)
        Me.groupGenerales.Controls.Add(Me.cboUbicacion)
        Me.groupGenerales.Controls.Add(Me.Label5)
        Me.groupGenerales.Controls.Add(Me.btnRefreshMarca)
        Me.groupGenerales.Controls.Add(Me.btnRefreshLinea)
        Me.groupGenerales.Controls.Add(Me.cboMarca)
        Me.groupGenerales.Controls.Add(Me.cboLinea)
        Me.groupGenerales.Controls.Add(Me.txtProveedor)
        Me.groupGenerales.Controls.Add(Me.Label13)
        Me.groupGenerales.Controls.Add(Me.Label14)
        Me.groupGenerales.Controls.Add(Me.Label15)
        Me.groupGenerales.Location = New System.Drawing.Point(241, 76)
        Me.groupGenerales.Name = "groupGenerales"
        Me.groupGenerales.Size = New System.Drawing.Size(230, 140)
        Me.groupGenerales.TabIndex = 32
        Me.groupGenerales.TabStop = False
        Me.groupGenerales.Text = "Generales"
        '
        'btnRefreschUbicacion
        '
        Me.btnRefreschUbicacion.Image = CType(resources.GetObject("btnRefreschUbicacion.Image"), System.Drawing.Image)
        Me.btnRefreschUbicacion.Location = New System.Drawing.Point(187, 110)
        Me.btnRefreschUbicacion.Name = "btnRefreschUbicacion"
        Me.btnRefreschUbicacion.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreschUbicacion.TabIndex = 43
        Me.btnRefreschUbicacion.TabStop = False
        Me.btnRefreschUbicacion.UseVisualStyleBackColor = True
        Me.btnRefreschUbicacion.Visible = False
        '
        'cboUbicacion
        '
        Me.cboUbicacion.FormattingEnabled = True
        Me.cboUbicacion.Location = New System.Drawing.Point(88, 112)
        Me.cboUbicacion.Name = "cboUbicacion"
        Me.cboUbicacion.Size = New System.Drawing.Size(97, 21)
        Me.cboUbicacion.TabIndex = 42
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 115)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Ubicación"
        '
        'btnRefreshMarca
        '
        Me.btnRefreshMarca.Image = CType(resources.GetObject("btnRefreshMarca.Image"), System.Drawing.Image)
        Me.btnRefreshMarca.Location = New System.Drawing.Point(185, 50)
        Me.btnRefreshMarca.Name = "btnRefreshMarca"
        Me.btnRefreshMarca.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshMarca.TabIndex = 38
        Me.btnRefreshMarca.TabStop = False
        Me.btnRefreshMarca.UseVisualStyleBackColor = True
        Me.btnRefreshMarca.Visible = False
        '
        'btnRefreshLinea
        '
        Me.btnRefreshLinea.Image = CType(resources.GetObject("btnRefreshLinea.Image"), System.Drawing.Image)
        Me.btnRefreshLinea.Location = New System.Drawing.Point(185, 21)
        Me.btnRefreshLinea.Name = "btnRefreshLinea"
        Me.btnRefreshLinea.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshLinea.TabIndex = 35
        Me.btnRefreshLinea.TabStop = False
        Me.btnRefreshLinea.UseVisualStyleBackColor = True
        Me.btnRefreshLinea.Visible = False
        '
        'cboMarca
        '
        Me.cboMarca.FormattingEnabled = True
        Me.cboMarca.Location = New System.Drawing.Point(87, 50)
        Me.cboMarca.Name = "cboMarca"
        Me.cboMarca.Size = New System.Drawing.Size(97, 21)
        Me.cboMarca.TabIndex = 37
        '
        'cboLinea
        '
        Me.cboLinea.FormattingEnabled = True
        Me.cboLinea.Location = New System.Drawing.Point(86, 23)
        Me.cboLinea.Name = "cboLinea"
        Me.cboLinea.Size = New System.Drawing.Size(97, 21)
        Me.cboLinea.TabIndex = 34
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
        Me.txtProveedor.Location = New System.Drawing.Point(88, 82)
        Me.txtProveedor.MaxCaracteres = 10
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.PoderEscribir = True
        Me.txtProveedor.Rojo = False
        Me.txtProveedor.Size = New System.Drawing.Size(87, 20)
        Me.txtProveedor.TabIndex = 40
        Me.txtProveedor.Texto = ""
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtProveedor.Valor = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(24, 85)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 39
        Me.Label13.Text = "Proveedor"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(43, 54)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "Marca"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(47, 25)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(33, 13)
        Me.Label15.TabIndex = 33
        Me.Label15.Text = "Linea"
        '
        'cboPolitica
        '
        Me.cboPolitica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPolitica.FormattingEnabled = True
        Me.cboPolitica.Location = New System.Drawing.Point(624, 47)
        Me.cboPolitica.Name = "cboPolitica"
        Me.cboPolitica.Size = New System.Drawing.Size(77, 21)
        Me.cboPolitica.TabIndex = 41
        Me.cboPolitica.Visible = False
        '
        'chkUCompra
        '
        Me.chkUCompra.AutoSize = True
        Me.chkUCompra.Checked = True
        Me.chkUCompra.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUCompra.Location = New System.Drawing.Point(630, 25)
        Me.chkUCompra.Name = "chkUCompra"
        Me.chkUCompra.Size = New System.Drawing.Size(113, 17)
        Me.chkUCompra.TabIndex = 9
        Me.chkUCompra.Text = "Unidad de compra"
        Me.chkUCompra.UseVisualStyleBackColor = True
        Me.chkUCompra.Visible = False
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(24, 417)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(221, 32)
        Me.txtObservaciones.TabIndex = 47
        '
        'chkUVenta
        '
        Me.chkUVenta.AutoSize = True
        Me.chkUVenta.Checked = True
        Me.chkUVenta.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUVenta.Location = New System.Drawing.Point(632, 14)
        Me.chkUVenta.Name = "chkUVenta"
        Me.chkUVenta.Size = New System.Drawing.Size(105, 17)
        Me.chkUVenta.TabIndex = 9
        Me.chkUVenta.Text = "Unidad de venta"
        Me.chkUVenta.UseVisualStyleBackColor = True
        Me.chkUVenta.Visible = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(467, 18)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(37, 13)
        Me.Label46.TabIndex = 9
        Me.Label46.Text = "Status"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(263, 18)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(64, 13)
        Me.Label22.TabIndex = 7
        Me.Label22.Text = "Unidad med"
        '
        'tabAlmacen
        '
        Me.tabAlmacen.Controls.Add(Me.Label29)
        Me.tabAlmacen.Controls.Add(Me.Button3)
        Me.tabAlmacen.Controls.Add(Me.btnCambioCodigo)
        Me.tabAlmacen.Controls.Add(Me.lblCapturado2)
        Me.tabAlmacen.Controls.Add(Me.Label38)
        Me.tabAlmacen.Controls.Add(Me.gridAlternos)
        Me.tabAlmacen.Controls.Add(Me.GroupBox4)
        Me.tabAlmacen.Controls.Add(Me.Label52)
        Me.tabAlmacen.Controls.Add(Me.GroupBox5)
        Me.tabAlmacen.Controls.Add(Me.gridPresentaciones)
        Me.tabAlmacen.Controls.Add(Me.Label51)
        Me.tabAlmacen.Controls.Add(Me.lblPresentaciones)
        Me.tabAlmacen.Controls.Add(Me.txtCtoPivote2)
        Me.tabAlmacen.Controls.Add(Me.btnPresentaciones)
        Me.tabAlmacen.Controls.Add(Me.txtCtoProm2)
        Me.tabAlmacen.Controls.Add(Me.txtUltCto2)
        Me.tabAlmacen.Location = New System.Drawing.Point(4, 22)
        Me.tabAlmacen.Name = "tabAlmacen"
        Me.tabAlmacen.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAlmacen.Size = New System.Drawing.Size(762, 476)
        Me.tabAlmacen.TabIndex = 1
        Me.tabAlmacen.Text = "Almácen"
        Me.tabAlmacen.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Red
        Me.Label29.Location = New System.Drawing.Point(153, 20)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(99, 13)
        Me.Label29.TabIndex = 75
        Me.Label29.Text = "[F8] Eliminar código"
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(454, 348)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(20, 23)
        Me.Button3.TabIndex = 74
        Me.Button3.UseVisualStyleBackColor = True
        '
        'btnCambioCodigo
        '
        Me.btnCambioCodigo.Location = New System.Drawing.Point(617, 432)
        Me.btnCambioCodigo.Name = "btnCambioCodigo"
        Me.btnCambioCodigo.Size = New System.Drawing.Size(97, 23)
        Me.btnCambioCodigo.TabIndex = 73
        Me.btnCambioCodigo.TabStop = False
        Me.btnCambioCodigo.Text = "Cambio código"
        Me.btnCambioCodigo.UseVisualStyleBackColor = True
        '
        'lblCapturado2
        '
        Me.lblCapturado2.AutoSize = True
        Me.lblCapturado2.Location = New System.Drawing.Point(530, 409)
        Me.lblCapturado2.Name = "lblCapturado2"
        Me.lblCapturado2.Size = New System.Drawing.Size(75, 13)
        Me.lblCapturado2.TabIndex = 71
        Me.lblCapturado2.Text = "Cto Capturado"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(17, 20)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(85, 13)
        Me.Label38.TabIndex = 21
        Me.Label38.Text = "Códigos alternos"
        '
        'gridAlternos
        '
        Me.gridAlternos.AllowUserToDeleteRows = False
        Me.gridAlternos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAlternos.Location = New System.Drawing.Point(20, 36)
        Me.gridAlternos.Name = "gridAlternos"
        Me.gridAlternos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridAlternos.Size = New System.Drawing.Size(235, 182)
        Me.gridAlternos.TabIndex = 22
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(555, 384)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(50, 13)
        Me.Label52.TabIndex = 69
        Me.Label52.Text = "Ult Costo"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtDiasStockMax)
        Me.GroupBox5.Controls.Add(Me.Label60)
        Me.GroupBox5.Controls.Add(Me.txtDiasStockMin)
        Me.GroupBox5.Controls.Add(Me.Label61)
        Me.GroupBox5.Controls.Add(Me.Button1)
        Me.GroupBox5.Controls.Add(Me.txtDiasStock)
        Me.GroupBox5.Controls.Add(Me.Label49)
        Me.GroupBox5.Controls.Add(Me.txtVtasDiarias)
        Me.GroupBox5.Controls.Add(Me.Label48)
        Me.GroupBox5.Controls.Add(Me.btnRefreshClasificacion)
        Me.GroupBox5.Controls.Add(Me.cboClasificacion)
        Me.GroupBox5.Controls.Add(Me.Label24)
        Me.GroupBox5.Controls.Add(Me.btnInfo)
        Me.GroupBox5.Controls.Add(Me.txtPendxRecibir)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.txtStockMax)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.txtTSurtido)
        Me.GroupBox5.Controls.Add(Me.txtRotacion)
        Me.GroupBox5.Controls.Add(Me.Label42)
        Me.GroupBox5.Controls.Add(Me.txtPendxSurtir)
        Me.GroupBox5.Controls.Add(Me.Label36)
        Me.GroupBox5.Controls.Add(Me.txtStockMin)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.Label37)
        Me.GroupBox5.Location = New System.Drawing.Point(20, 224)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(705, 105)
        Me.GroupBox5.TabIndex = 42
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Stock"
        '
        'txtDiasStockMax
        '
        Me.txtDiasStockMax.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDiasStockMax.Azul = False
        Me.txtDiasStockMax.BackColor = System.Drawing.SystemColors.Control
        Me.txtDiasStockMax.Bloqueado = False
        Me.txtDiasStockMax.ButtonVisible = False
        Me.txtDiasStockMax.Fecha = New Date(CType(0, Long))
        Me.txtDiasStockMax.Hora = Nothing
        Me.txtDiasStockMax.Location = New System.Drawing.Point(279, 43)
        Me.txtDiasStockMax.MaxCaracteres = 16
        Me.txtDiasStockMax.Name = "txtDiasStockMax"
        Me.txtDiasStockMax.Oracion = False
        Me.txtDiasStockMax.Password = False
        Me.txtDiasStockMax.PoderEscribir = True
        Me.txtDiasStockMax.Rojo = False
        Me.txtDiasStockMax.Size = New System.Drawing.Size(48, 20)
        Me.txtDiasStockMax.TabIndex = 52
        Me.txtDiasStockMax.Texto = Nothing
        Me.txtDiasStockMax.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtDiasStockMax.Valor = 0
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(195, 46)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(79, 13)
        Me.Label60.TabIndex = 51
        Me.Label60.Text = "Dias stock max"
        '
        'txtDiasStockMin
        '
        Me.txtDiasStockMin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDiasStockMin.Azul = False
        Me.txtDiasStockMin.BackColor = System.Drawing.SystemColors.Control
        Me.txtDiasStockMin.Bloqueado = False
        Me.txtDiasStockMin.ButtonVisible = False
        Me.txtDiasStockMin.Fecha = New Date(CType(0, Long))
        Me.txtDiasStockMin.Hora = Nothing
        Me.txtDiasStockMin.Location = New System.Drawing.Point(279, 17)
        Me.txtDiasStockMin.MaxCaracteres = 16
        Me.txtDiasStockMin.Name = "txtDiasStockMin"
        Me.txtDiasStockMin.Oracion = False
        Me.txtDiasStockMin.Password = False
        Me.txtDiasStockMin.PoderEscribir = True
        Me.txtDiasStockMin.Rojo = False
        Me.txtDiasStockMin.Size = New System.Drawing.Size(48, 20)
        Me.txtDiasStockMin.TabIndex = 50
        Me.txtDiasStockMin.Texto = Nothing
        Me.txtDiasStockMin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtDiasStockMin.Valor = 0
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(198, 20)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(76, 13)
        Me.Label61.TabIndex = 49
        Me.Label61.Text = "Dias stock min"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(493, 46)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 20)
        Me.Button1.TabIndex = 52
        Me.Button1.TabStop = False
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(537, 23)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(66, 13)
        Me.Label24.TabIndex = 57
        Me.Label24.Text = "Clasificación"
        '
        'btnInfo
        '
        Me.btnInfo.Location = New System.Drawing.Point(493, 19)
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.Size = New System.Drawing.Size(24, 20)
        Me.btnInfo.TabIndex = 49
        Me.btnInfo.TabStop = False
        Me.btnInfo.UseVisualStyleBackColor = True
        Me.btnInfo.Visible = False
        '
        'txtPendxRecibir
        '
        Me.txtPendxRecibir.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPendxRecibir.Azul = False
        Me.txtPendxRecibir.BackColor = System.Drawing.SystemColors.Control
        Me.txtPendxRecibir.Bloqueado = False
        Me.txtPendxRecibir.ButtonVisible = False
        Me.txtPendxRecibir.Enabled = False
        Me.txtPendxRecibir.Fecha = New Date(CType(0, Long))
        Me.txtPendxRecibir.Hora = Nothing
        Me.txtPendxRecibir.Location = New System.Drawing.Point(432, 45)
        Me.txtPendxRecibir.MaxCaracteres = 16
        Me.txtPendxRecibir.Name = "txtPendxRecibir"
        Me.txtPendxRecibir.Oracion = False
        Me.txtPendxRecibir.Password = False
        Me.txtPendxRecibir.PoderEscribir = True
        Me.txtPendxRecibir.Rojo = False
        Me.txtPendxRecibir.Size = New System.Drawing.Size(58, 20)
        Me.txtPendxRecibir.TabIndex = 58
        Me.txtPendxRecibir.Texto = Nothing
        Me.txtPendxRecibir.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtPendxRecibir.Valor = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(358, 48)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(71, 13)
        Me.Label18.TabIndex = 57
        Me.Label18.Text = "Pend x recibir"
        '
        'txtStockMax
        '
        Me.txtStockMax.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtStockMax.Azul = False
        Me.txtStockMax.BackColor = System.Drawing.SystemColors.Control
        Me.txtStockMax.Bloqueado = False
        Me.txtStockMax.ButtonVisible = False
        Me.txtStockMax.Fecha = New Date(CType(0, Long))
        Me.txtStockMax.Hora = Nothing
        Me.txtStockMax.Location = New System.Drawing.Point(78, 45)
        Me.txtStockMax.MaxCaracteres = 16
        Me.txtStockMax.Name = "txtStockMax"
        Me.txtStockMax.Oracion = False
        Me.txtStockMax.Password = False
        Me.txtStockMax.PoderEscribir = True
        Me.txtStockMax.Rojo = False
        Me.txtStockMax.Size = New System.Drawing.Size(85, 20)
        Me.txtStockMax.TabIndex = 46
        Me.txtStockMax.Texto = Nothing
        Me.txtStockMax.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtStockMax.Valor = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(16, 48)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(57, 13)
        Me.Label19.TabIndex = 45
        Me.Label19.Text = "Stock max"
        '
        'txtTSurtido
        '
        Me.txtTSurtido.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTSurtido.Azul = False
        Me.txtTSurtido.BackColor = System.Drawing.SystemColors.Control
        Me.txtTSurtido.Bloqueado = False
        Me.txtTSurtido.ButtonVisible = False
        Me.txtTSurtido.Fecha = New Date(CType(0, Long))
        Me.txtTSurtido.Hora = Nothing
        Me.txtTSurtido.Location = New System.Drawing.Point(645, 67)
        Me.txtTSurtido.MaxCaracteres = 16
        Me.txtTSurtido.Name = "txtTSurtido"
        Me.txtTSurtido.Oracion = False
        Me.txtTSurtido.Password = False
        Me.txtTSurtido.PoderEscribir = True
        Me.txtTSurtido.Rojo = False
        Me.txtTSurtido.Size = New System.Drawing.Size(42, 20)
        Me.txtTSurtido.TabIndex = 56
        Me.txtTSurtido.Texto = ""
        Me.txtTSurtido.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtTSurtido.Valor = 0
        Me.txtTSurtido.Visible = False
        '
        'txtRotacion
        '
        Me.txtRotacion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRotacion.Azul = False
        Me.txtRotacion.BackColor = System.Drawing.SystemColors.Control
        Me.txtRotacion.Bloqueado = False
        Me.txtRotacion.ButtonVisible = False
        Me.txtRotacion.Fecha = New Date(CType(0, Long))
        Me.txtRotacion.Hora = Nothing
        Me.txtRotacion.Location = New System.Drawing.Point(644, 50)
        Me.txtRotacion.MaxCaracteres = 1
        Me.txtRotacion.Name = "txtRotacion"
        Me.txtRotacion.Oracion = False
        Me.txtRotacion.Password = False
        Me.txtRotacion.PoderEscribir = True
        Me.txtRotacion.Rojo = False
        Me.txtRotacion.Size = New System.Drawing.Size(33, 20)
        Me.txtRotacion.TabIndex = 54
        Me.txtRotacion.Texto = ""
        Me.txtRotacion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtRotacion.Valor = 0
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(642, 49)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(58, 13)
        Me.Label42.TabIndex = 55
        Me.Label42.Text = "Tiemp Surt"
        Me.Label42.Visible = False
        '
        'txtPendxSurtir
        '
        Me.txtPendxSurtir.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPendxSurtir.Azul = False
        Me.txtPendxSurtir.BackColor = System.Drawing.SystemColors.Control
        Me.txtPendxSurtir.Bloqueado = False
        Me.txtPendxSurtir.ButtonVisible = False
        Me.txtPendxSurtir.Enabled = False
        Me.txtPendxSurtir.Fecha = New Date(CType(0, Long))
        Me.txtPendxSurtir.Hora = Nothing
        Me.txtPendxSurtir.Location = New System.Drawing.Point(432, 19)
        Me.txtPendxSurtir.MaxCaracteres = 16
        Me.txtPendxSurtir.Name = "txtPendxSurtir"
        Me.txtPendxSurtir.Oracion = False
        Me.txtPendxSurtir.Password = False
        Me.txtPendxSurtir.PoderEscribir = True
        Me.txtPendxSurtir.Rojo = False
        Me.txtPendxSurtir.Size = New System.Drawing.Size(58, 20)
        Me.txtPendxSurtir.TabIndex = 56
        Me.txtPendxSurtir.Texto = Nothing
        Me.txtPendxSurtir.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtPendxSurtir.Valor = 0
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(588, 52)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(50, 13)
        Me.Label36.TabIndex = 53
        Me.Label36.Text = "Rotación"
        '
        'txtStockMin
        '
        Me.txtStockMin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtStockMin.Azul = False
        Me.txtStockMin.BackColor = System.Drawing.SystemColors.Control
        Me.txtStockMin.Bloqueado = False
        Me.txtStockMin.ButtonVisible = False
        Me.txtStockMin.Fecha = New Date(CType(0, Long))
        Me.txtStockMin.Hora = Nothing
        Me.txtStockMin.Location = New System.Drawing.Point(78, 19)
        Me.txtStockMin.MaxCaracteres = 16
        Me.txtStockMin.Name = "txtStockMin"
        Me.txtStockMin.Oracion = False
        Me.txtStockMin.Password = False
        Me.txtStockMin.PoderEscribir = True
        Me.txtStockMin.Rojo = False
        Me.txtStockMin.Size = New System.Drawing.Size(85, 20)
        Me.txtStockMin.TabIndex = 44
        Me.txtStockMin.Texto = Nothing
        Me.txtStockMin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtStockMin.Valor = 0
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(364, 22)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 13)
        Me.Label20.TabIndex = 55
        Me.Label20.Text = "Pend x surtir"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(19, 22)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(54, 13)
        Me.Label37.TabIndex = 43
        Me.Label37.Text = "Stock min"
        '
        'gridPresentaciones
        '
        Me.gridPresentaciones.AllowUserToAddRows = False
        Me.gridPresentaciones.AllowUserToDeleteRows = False
        Me.gridPresentaciones.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridPresentaciones.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridPresentaciones.Location = New System.Drawing.Point(20, 348)
        Me.gridPresentaciones.Name = "gridPresentaciones"
        Me.gridPresentaciones.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridPresentaciones.Size = New System.Drawing.Size(428, 79)
        Me.gridPresentaciones.TabIndex = 65
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(555, 357)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(50, 13)
        Me.Label51.TabIndex = 67
        Me.Label51.Text = "Cto Prom"
        '
        'lblPresentaciones
        '
        Me.lblPresentaciones.AutoSize = True
        Me.lblPresentaciones.Location = New System.Drawing.Point(17, 332)
        Me.lblPresentaciones.Name = "lblPresentaciones"
        Me.lblPresentaciones.Size = New System.Drawing.Size(206, 13)
        Me.lblPresentaciones.TabIndex = 64
        Me.lblPresentaciones.Text = "Otras presentaciones de este código base"
        '
        'txtCtoPivote2
        '
        Me.txtCtoPivote2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCtoPivote2.Azul = False
        Me.txtCtoPivote2.BackColor = System.Drawing.SystemColors.Control
        Me.txtCtoPivote2.Bloqueado = False
        Me.txtCtoPivote2.ButtonVisible = True
        Me.txtCtoPivote2.Enabled = False
        Me.txtCtoPivote2.Fecha = New Date(CType(0, Long))
        Me.txtCtoPivote2.Hora = Nothing
        Me.txtCtoPivote2.Location = New System.Drawing.Point(617, 406)
        Me.txtCtoPivote2.MaxCaracteres = 16
        Me.txtCtoPivote2.Name = "txtCtoPivote2"
        Me.txtCtoPivote2.Oracion = False
        Me.txtCtoPivote2.Password = False
        Me.txtCtoPivote2.PoderEscribir = True
        Me.txtCtoPivote2.Rojo = False
        Me.txtCtoPivote2.Size = New System.Drawing.Size(99, 20)
        Me.txtCtoPivote2.TabIndex = 72
        Me.txtCtoPivote2.Texto = Nothing
        Me.txtCtoPivote2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCtoPivote2.Valor = 0
        '
        'btnPresentaciones
        '
        Me.btnPresentaciones.Location = New System.Drawing.Point(355, 433)
        Me.btnPresentaciones.Name = "btnPresentaciones"
        Me.btnPresentaciones.Size = New System.Drawing.Size(93, 23)
        Me.btnPresentaciones.TabIndex = 66
        Me.btnPresentaciones.Text = "Presentaciones"
        Me.btnPresentaciones.UseVisualStyleBackColor = True
        '
        'txtCtoProm2
        '
        Me.txtCtoProm2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCtoProm2.Azul = False
        Me.txtCtoProm2.BackColor = System.Drawing.SystemColors.Control
        Me.txtCtoProm2.Bloqueado = False
        Me.txtCtoProm2.ButtonVisible = False
        Me.txtCtoProm2.Enabled = False
        Me.txtCtoProm2.Fecha = New Date(CType(0, Long))
        Me.txtCtoProm2.Hora = Nothing
        Me.txtCtoProm2.Location = New System.Drawing.Point(617, 354)
        Me.txtCtoProm2.MaxCaracteres = 16
        Me.txtCtoProm2.Name = "txtCtoProm2"
        Me.txtCtoProm2.Oracion = False
        Me.txtCtoProm2.Password = False
        Me.txtCtoProm2.PoderEscribir = True
        Me.txtCtoProm2.Rojo = False
        Me.txtCtoProm2.Size = New System.Drawing.Size(76, 20)
        Me.txtCtoProm2.TabIndex = 68
        Me.txtCtoProm2.Texto = Nothing
        Me.txtCtoProm2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtCtoProm2.Valor = 0
        '
        'txtUltCto2
        '
        Me.txtUltCto2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUltCto2.Azul = False
        Me.txtUltCto2.BackColor = System.Drawing.SystemColors.Control
        Me.txtUltCto2.Bloqueado = False
        Me.txtUltCto2.ButtonVisible = False
        Me.txtUltCto2.Enabled = False
        Me.txtUltCto2.Fecha = New Date(CType(0, Long))
        Me.txtUltCto2.Hora = Nothing
        Me.txtUltCto2.Location = New System.Drawing.Point(617, 380)
        Me.txtUltCto2.MaxCaracteres = 16
        Me.txtUltCto2.Name = "txtUltCto2"
        Me.txtUltCto2.Oracion = False
        Me.txtUltCto2.Password = False
        Me.txtUltCto2.PoderEscribir = True
        Me.txtUltCto2.Rojo = False
        Me.txtUltCto2.Size = New System.Drawing.Size(76, 20)
        Me.txtUltCto2.TabIndex = 70
        Me.txtUltCto2.Texto = Nothing
        Me.txtUltCto2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtUltCto2.Valor = 0
        '
        'tabLibres
        '
        Me.tabLibres.Controls.Add(Me.GroupBox1)
        Me.tabLibres.Controls.Add(Me.groupNumericos)
        Me.tabLibres.Location = New System.Drawing.Point(4, 22)
        Me.tabLibres.Name = "tabLibres"
        Me.tabLibres.Size = New System.Drawing.Size(762, 476)
        Me.tabLibres.TabIndex = 5
        Me.tabLibres.Text = "Campos Libres"
        Me.tabLibres.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtTxt1)
        Me.GroupBox1.Controls.Add(Me.lblLibreTxt5)
        Me.GroupBox1.Controls.Add(Me.lblLibreTxt4)
        Me.GroupBox1.Controls.Add(Me.lblLibreTxt3)
        Me.GroupBox1.Controls.Add(Me.lblLibreTxt2)
        Me.GroupBox1.Controls.Add(Me.txtTxt5)
        Me.GroupBox1.Controls.Add(Me.txtTxt4)
        Me.GroupBox1.Controls.Add(Me.txtTxt3)
        Me.GroupBox1.Controls.Add(Me.txtTxt2)
        Me.GroupBox1.Controls.Add(Me.lblLibreTxt1)
        Me.GroupBox1.Location = New System.Drawing.Point(304, 30)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(436, 191)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Libres tipo Texto"
        '
        'txtTxt1
        '
        Me.txtTxt1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTxt1.Azul = False
        Me.txtTxt1.BackColor = System.Drawing.SystemColors.Control
        Me.txtTxt1.Bloqueado = False
        Me.txtTxt1.ButtonVisible = False
        Me.txtTxt1.Fecha = New Date(CType(0, Long))
        Me.txtTxt1.Hora = Nothing
        Me.txtTxt1.Location = New System.Drawing.Point(72, 33)
        Me.txtTxt1.MaxCaracteres = 100
        Me.txtTxt1.Name = "txtTxt1"
        Me.txtTxt1.Oracion = True
        Me.txtTxt1.Password = False
        Me.txtTxt1.PoderEscribir = True
        Me.txtTxt1.Rojo = False
        Me.txtTxt1.Size = New System.Drawing.Size(340, 20)
        Me.txtTxt1.TabIndex = 27
        Me.txtTxt1.Texto = ""
        Me.txtTxt1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtTxt1.Valor = 0
        '
        'lblLibreTxt5
        '
        Me.lblLibreTxt5.AutoSize = True
        Me.lblLibreTxt5.Location = New System.Drawing.Point(20, 137)
        Me.lblLibreTxt5.Name = "lblLibreTxt5"
        Me.lblLibreTxt5.Size = New System.Drawing.Size(40, 13)
        Me.lblLibreTxt5.TabIndex = 34
        Me.lblLibreTxt5.Text = "Texto5"
        '
        'lblLibreTxt4
        '
        Me.lblLibreTxt4.AutoSize = True
        Me.lblLibreTxt4.Location = New System.Drawing.Point(20, 111)
        Me.lblLibreTxt4.Name = "lblLibreTxt4"
        Me.lblLibreTxt4.Size = New System.Drawing.Size(40, 13)
        Me.lblLibreTxt4.TabIndex = 32
        Me.lblLibreTxt4.Text = "Texto4"
        '
        'lblLibreTxt3
        '
        Me.lblLibreTxt3.AutoSize = True
        Me.lblLibreTxt3.Location = New System.Drawing.Point(20, 85)
        Me.lblLibreTxt3.Name = "lblLibreTxt3"
        Me.lblLibreTxt3.Size = New System.Drawing.Size(40, 13)
        Me.lblLibreTxt3.TabIndex = 30
        Me.lblLibreTxt3.Text = "Texto3"
        '
        'lblLibreTxt2
        '
        Me.lblLibreTxt2.AutoSize = True
        Me.lblLibreTxt2.Location = New System.Drawing.Point(20, 59)
        Me.lblLibreTxt2.Name = "lblLibreTxt2"
        Me.lblLibreTxt2.Size = New System.Drawing.Size(40, 13)
        Me.lblLibreTxt2.TabIndex = 28
        Me.lblLibreTxt2.Text = "Texto2"
        '
        'txtTxt5
        '
        Me.txtTxt5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTxt5.Azul = False
        Me.txtTxt5.BackColor = System.Drawing.SystemColors.Control
        Me.txtTxt5.Bloqueado = False
        Me.txtTxt5.ButtonVisible = False
        Me.txtTxt5.Fecha = New Date(CType(0, Long))
        Me.txtTxt5.Hora = Nothing
        Me.txtTxt5.Location = New System.Drawing.Point(72, 137)
        Me.txtTxt5.MaxCaracteres = 100
        Me.txtTxt5.Name = "txtTxt5"
        Me.txtTxt5.Oracion = True
        Me.txtTxt5.Password = False
        Me.txtTxt5.PoderEscribir = True
        Me.txtTxt5.Rojo = False
        Me.txtTxt5.Size = New System.Drawing.Size(340, 20)
        Me.txtTxt5.TabIndex = 35
        Me.txtTxt5.Texto = ""
        Me.txtTxt5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtTxt5.Valor = 0
        '
        'txtTxt4
        '
        Me.txtTxt4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTxt4.Azul = False
        Me.txtTxt4.BackColor = System.Drawing.SystemColors.Control
        Me.txtTxt4.Bloqueado = False
        Me.txtTxt4.ButtonVisible = False
        Me.txtTxt4.Fecha = New Date(CType(0, Long))
        Me.txtTxt4.Hora = Nothing
        Me.txtTxt4.Location = New System.Drawing.Point(72, 111)
        Me.txtTxt4.MaxCaracteres = 100
        Me.txtTxt4.Name = "txtTxt4"
        Me.txtTxt4.Oracion = True
        Me.txtTxt4.Password = False
        Me.txtTxt4.PoderEscribir = True
        Me.txtTxt4.Rojo = False
        Me.txtTxt4.Size = New System.Drawing.Size(340, 20)
        Me.txtTxt4.TabIndex = 33
        Me.txtTxt4.Texto = ""
        Me.txtTxt4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtTxt4.Valor = 0
        '
        'txtTxt3
        '
        Me.txtTxt3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTxt3.Azul = False
        Me.txtTxt3.BackColor = System.Drawing.SystemColors.Control
        Me.txtTxt3.Bloqueado = False
        Me.txtTxt3.ButtonVisible = False
        Me.txtTxt3.Fecha = New Date(CType(0, Long))
        Me.txtTxt3.Hora = Nothing
        Me.txtTxt3.Location = New System.Drawing.Point(72, 85)
        Me.txtTxt3.MaxCaracteres = 100
        Me.txtTxt3.Name = "txtTxt3"
        Me.txtTxt3.Oracion = True
        Me.txtTxt3.Password = False
        Me.txtTxt3.PoderEscribir = True
        Me.txtTxt3.Rojo = False
        Me.txtTxt3.Size = New System.Drawing.Size(340, 20)
        Me.txtTxt3.TabIndex = 31
        Me.txtTxt3.Texto = ""
        Me.txtTxt3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtTxt3.Valor = 0
        '
        'txtTxt2
        '
        Me.txtTxt2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTxt2.Azul = False
        Me.txtTxt2.BackColor = System.Drawing.SystemColors.Control
        Me.txtTxt2.Bloqueado = False
        Me.txtTxt2.ButtonVisible = False
        Me.txtTxt2.Fecha = New Date(CType(0, Long))
        Me.txtTxt2.Hora = Nothing
        Me.txtTxt2.Location = New System.Drawing.Point(72, 59)
        Me.txtTxt2.MaxCaracteres = 100
        Me.txtTxt2.Name = "txtTxt2"
        Me.txtTxt2.Oracion = True
        Me.txtTxt2.Password = False
        Me.txtTxt2.PoderEscribir = True
        Me.txtTxt2.Rojo = False
        Me.txtTxt2.Size = New System.Drawing.Size(340, 20)
        Me.txtTxt2.TabIndex = 29
        Me.txtTxt2.Texto = ""
        Me.txtTxt2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtTxt2.Valor = 0
        '
        'lblLibreTxt1
        '
        Me.lblLibreTxt1.AutoSize = True
        Me.lblLibreTxt1.Location = New System.Drawing.Point(20, 33)
        Me.lblLibreTxt1.Name = "lblLibreTxt1"
        Me.lblLibreTxt1.Size = New System.Drawing.Size(40, 13)
        Me.lblLibreTxt1.TabIndex = 26
        Me.lblLibreTxt1.Text = "Texto1"
        '
        'groupNumericos
        '
        Me.groupNumericos.Controls.Add(Me.txtNum1)
        Me.groupNumericos.Controls.Add(Me.lblLibreNum5)
        Me.groupNumericos.Controls.Add(Me.lblLibreNum4)
        Me.groupNumericos.Controls.Add(Me.lblLibreNum3)
        Me.groupNumericos.Controls.Add(Me.lblLibreNum2)
        Me.groupNumericos.Controls.Add(Me.txtNum5)
        Me.groupNumericos.Controls.Add(Me.txtNum4)
        Me.groupNumericos.Controls.Add(Me.txtNum3)
        Me.groupNumericos.Controls.Add(Me.txtNum2)
        Me.groupNumericos.Controls.Add(Me.lblLibreNum1)
        Me.groupNumericos.Location = New System.Drawing.Point(24, 30)
        Me.groupNumericos.Name = "groupNumericos"
        Me.groupNumericos.Size = New System.Drawing.Size(250, 191)
        Me.groupNumericos.TabIndex = 0
        Me.groupNumericos.TabStop = False
        Me.groupNumericos.Text = "Libres tipo Número"
        '
        'txtNum1
        '
        Me.txtNum1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNum1.Azul = False
        Me.txtNum1.BackColor = System.Drawing.SystemColors.Control
        Me.txtNum1.Bloqueado = False
        Me.txtNum1.ButtonVisible = True
        Me.txtNum1.Fecha = New Date(CType(0, Long))
        Me.txtNum1.Hora = Nothing
        Me.txtNum1.Location = New System.Drawing.Point(89, 33)
        Me.txtNum1.MaxCaracteres = 16
        Me.txtNum1.Name = "txtNum1"
        Me.txtNum1.Oracion = False
        Me.txtNum1.Password = False
        Me.txtNum1.PoderEscribir = True
        Me.txtNum1.Rojo = False
        Me.txtNum1.Size = New System.Drawing.Size(106, 20)
        Me.txtNum1.TabIndex = 27
        Me.txtNum1.Texto = Nothing
        Me.txtNum1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtNum1.Valor = 0
        '
        'lblLibreNum5
        '
        Me.lblLibreNum5.AutoSize = True
        Me.lblLibreNum5.Location = New System.Drawing.Point(20, 137)
        Me.lblLibreNum5.Name = "lblLibreNum5"
        Me.lblLibreNum5.Size = New System.Drawing.Size(50, 13)
        Me.lblLibreNum5.TabIndex = 34
        Me.lblLibreNum5.Text = "Numero5"
        '
        'lblLibreNum4
        '
        Me.lblLibreNum4.AutoSize = True
        Me.lblLibreNum4.Location = New System.Drawing.Point(20, 111)
        Me.lblLibreNum4.Name = "lblLibreNum4"
        Me.lblLibreNum4.Size = New System.Drawing.Size(50, 13)
        Me.lblLibreNum4.TabIndex = 32
        Me.lblLibreNum4.Text = "Numero4"
        '
        'lblLibreNum3
        '
        Me.lblLibreNum3.AutoSize = True
        Me.lblLibreNum3.Location = New System.Drawing.Point(20, 85)
        Me.lblLibreNum3.Name = "lblLibreNum3"
        Me.lblLibreNum3.Size = New System.Drawing.Size(50, 13)
        Me.lblLibreNum3.TabIndex = 30
        Me.lblLibreNum3.Text = "Numero3"
        '
        'lblLibreNum2
        '
        Me.lblLibreNum2.AutoSize = True
        Me.lblLibreNum2.Location = New System.Drawing.Point(20, 59)
        Me.lblLibreNum2.Name = "lblLibreNum2"
        Me.lblLibreNum2.Size = New System.Drawing.Size(50, 13)
        Me.lblLibreNum2.TabIndex = 28
        Me.lblLibreNum2.Text = "Numero2"
        '
        'txtNum5
        '
        Me.txtNum5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNum5.Azul = False
        Me.txtNum5.BackColor = System.Drawing.SystemColors.Control
        Me.txtNum5.Bloqueado = False
        Me.txtNum5.ButtonVisible = True
        Me.txtNum5.Fecha = New Date(CType(0, Long))
        Me.txtNum5.Hora = Nothing
        Me.txtNum5.Location = New System.Drawing.Point(89, 137)
        Me.txtNum5.MaxCaracteres = 16
        Me.txtNum5.Name = "txtNum5"
        Me.txtNum5.Oracion = False
        Me.txtNum5.Password = False
        Me.txtNum5.PoderEscribir = True
        Me.txtNum5.Rojo = False
        Me.txtNum5.Size = New System.Drawing.Size(106, 20)
        Me.txtNum5.TabIndex = 35
        Me.txtNum5.Texto = Nothing
        Me.txtNum5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtNum5.Valor = 0
        '
        'txtNum4
        '
        Me.txtNum4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNum4.Azul = False
        Me.txtNum4.BackColor = System.Drawing.SystemColors.Control
        Me.txtNum4.Bloqueado = False
        Me.txtNum4.ButtonVisible = True
        Me.txtNum4.Fecha = New Date(CType(0, Long))
        Me.txtNum4.Hora = Nothing
        Me.txtNum4.Location = New System.Drawing.Point(89, 111)
        Me.txtNum4.MaxCaracteres = 16
        Me.txtNum4.Name = "txtNum4"
        Me.txtNum4.Oracion = False
        Me.txtNum4.Password = False
        Me.txtNum4.PoderEscribir = True
        Me.txtNum4.Rojo = False
        Me.txtNum4.Size = New System.Drawing.Size(106, 20)
        Me.txtNum4.TabIndex = 33
        Me.txtNum4.Texto = Nothing
        Me.txtNum4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtNum4.Valor = 0
        '
        'txtNum3
        '
        Me.txtNum3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNum3.Azul = False
        Me.txtNum3.BackColor = System.Drawing.SystemColors.Control
        Me.txtNum3.Bloqueado = False
        Me.txtNum3.ButtonVisible = True
        Me.txtNum3.Fecha = New Date(CType(0, Long))
        Me.txtNum3.Hora = Nothing
        Me.txtNum3.Location = New System.Drawing.Point(89, 85)
        Me.txtNum3.MaxCaracteres = 16
        Me.txtNum3.Name = "txtNum3"
        Me.txtNum3.Oracion = False
        Me.txtNum3.Password = False
        Me.txtNum3.PoderEscribir = True
        Me.txtNum3.Rojo = False
        Me.txtNum3.Size = New System.Drawing.Size(106, 20)
        Me.txtNum3.TabIndex = 31
        Me.txtNum3.Texto = Nothing
        Me.txtNum3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtNum3.Valor = 0
        '
        'txtNum2
        '
        Me.txtNum2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNum2.Azul = False
        Me.txtNum2.BackColor = System.Drawing.SystemColors.Control
        Me.txtNum2.Bloqueado = False
        Me.txtNum2.ButtonVisible = True
        Me.txtNum2.Fecha = New Date(CType(0, Long))
        Me.txtNum2.Hora = Nothing
        Me.txtNum2.Location = New System.Drawing.Point(89, 59)
        Me.txtNum2.MaxCaracteres = 16
        Me.txtNum2.Name = "txtNum2"
        Me.txtNum2.Oracion = False
        Me.txtNum2.Password = False
        Me.txtNum2.PoderEscribir = True
        Me.txtNum2.Rojo = False
        Me.txtNum2.Size = New System.Drawing.Size(106, 20)
        Me.txtNum2.TabIndex = 29
        Me.txtNum2.Texto = Nothing
        Me.txtNum2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtNum2.Valor = 0
        '
        'lblLibreNum1
        '
        Me.lblLibreNum1.AutoSize = True
        Me.lblLibreNum1.Location = New System.Drawing.Point(20, 33)
        Me.lblLibreNum1.Name = "lblLibreNum1"
        Me.lblLibreNum1.Size = New System.Drawing.Size(50, 13)
        Me.lblLibreNum1.TabIndex = 26
        Me.lblLibreNum1.Text = "Número1"
        '
        'tabMulti
        '
        Me.tabMulti.Controls.Add(Me.gridExistencias)
        Me.tabMulti.Controls.Add(Me.Label40)
        Me.tabMulti.Controls.Add(Me.Label39)
        Me.tabMulti.Controls.Add(Me.DataGridView5)
        Me.tabMulti.Location = New System.Drawing.Point(4, 22)
        Me.tabMulti.Name = "tabMulti"
        Me.tabMulti.Size = New System.Drawing.Size(762, 476)
        Me.tabMulti.TabIndex = 3
        Me.tabMulti.Text = "Múlti Almácen"
        Me.tabMulti.UseVisualStyleBackColor = True
        '
        'gridExistencias
        '
        Me.gridExistencias.AllowUserToAddRows = False
        Me.gridExistencias.AllowUserToDeleteRows = False
        Me.gridExistencias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridExistencias.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridExistencias.Location = New System.Drawing.Point(15, 28)
        Me.gridExistencias.Name = "gridExistencias"
        Me.gridExistencias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridExistencias.Size = New System.Drawing.Size(317, 415)
        Me.gridExistencias.TabIndex = 13
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(371, 12)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(110, 13)
        Me.Label40.TabIndex = 12
        Me.Label40.Text = "Movimientos Almacen"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(12, 12)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(81, 13)
        Me.Label39.TabIndex = 12
        Me.Label39.Text = "Exist x Almacen"
        '
        'DataGridView5
        '
        Me.DataGridView5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView5.Location = New System.Drawing.Point(374, 28)
        Me.DataGridView5.Name = "DataGridView5"
        Me.DataGridView5.Size = New System.Drawing.Size(307, 415)
        Me.DataGridView5.TabIndex = 11
        '
        'tabBitacora
        '
        Me.tabBitacora.Controls.Add(Me.Label53)
        Me.tabBitacora.Controls.Add(Me.gridBitacora)
        Me.tabBitacora.Location = New System.Drawing.Point(4, 22)
        Me.tabBitacora.Name = "tabBitacora"
        Me.tabBitacora.Size = New System.Drawing.Size(762, 476)
        Me.tabBitacora.TabIndex = 4
        Me.tabBitacora.Text = "Bitacora"
        Me.tabBitacora.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(11, 15)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(178, 13)
        Me.Label53.TabIndex = 96
        Me.Label53.Text = "Bitacora de actualización de precios"
        '
        'gridBitacora
        '
        Me.gridBitacora.AllowUserToAddRows = False
        Me.gridBitacora.AllowUserToDeleteRows = False
        Me.gridBitacora.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridBitacora.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridBitacora.Location = New System.Drawing.Point(8, 34)
        Me.gridBitacora.Margin = New System.Windows.Forms.Padding(5)
        Me.gridBitacora.Name = "gridBitacora"
        Me.gridBitacora.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridBitacora.Size = New System.Drawing.Size(742, 429)
        Me.gridBitacora.TabIndex = 95
        '
        'tabKitts
        '
        Me.tabKitts.Controls.Add(Me.btnKittDel)
        Me.tabKitts.Controls.Add(Me.btnKittAdd)
        Me.tabKitts.Controls.Add(Me.gridKitt)
        Me.tabKitts.Controls.Add(Me.Label3)
        Me.tabKitts.Location = New System.Drawing.Point(4, 22)
        Me.tabKitts.Name = "tabKitts"
        Me.tabKitts.Size = New System.Drawing.Size(762, 476)
        Me.tabKitts.TabIndex = 6
        Me.tabKitts.Text = "Contenido"
        Me.tabKitts.UseVisualStyleBackColor = True
        '
        'btnKittDel
        '
        Me.btnKittDel.Image = CType(resources.GetObject("btnKittDel.Image"), System.Drawing.Image)
        Me.btnKittDel.Location = New System.Drawing.Point(694, 65)
        Me.btnKittDel.Name = "btnKittDel"
        Me.btnKittDel.Size = New System.Drawing.Size(20, 23)
        Me.btnKittDel.TabIndex = 71
        Me.btnKittDel.UseVisualStyleBackColor = True
        '
        'btnKittAdd
        '
        Me.btnKittAdd.Image = CType(resources.GetObject("btnKittAdd.Image"), System.Drawing.Image)
        Me.btnKittAdd.Location = New System.Drawing.Point(694, 36)
        Me.btnKittAdd.Name = "btnKittAdd"
        Me.btnKittAdd.Size = New System.Drawing.Size(20, 23)
        Me.btnKittAdd.TabIndex = 70
        Me.btnKittAdd.UseVisualStyleBackColor = True
        '
        'gridKitt
        '
        Me.gridKitt.AllowUserToAddRows = False
        Me.gridKitt.AllowUserToDeleteRows = False
        Me.gridKitt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridKitt.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridKitt.Location = New System.Drawing.Point(24, 36)
        Me.gridKitt.Name = "gridKitt"
        Me.gridKitt.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridKitt.Size = New System.Drawing.Size(664, 382)
        Me.gridKitt.TabIndex = 68
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(260, 13)
        Me.Label3.TabIndex = 67
        Me.Label3.Text = "Presentaciones (Productos que contiene este código)"
        '
        'tabLotes
        '
        Me.tabLotes.Controls.Add(Me.gridLotes)
        Me.tabLotes.Location = New System.Drawing.Point(4, 22)
        Me.tabLotes.Name = "tabLotes"
        Me.tabLotes.Size = New System.Drawing.Size(762, 476)
        Me.tabLotes.TabIndex = 7
        Me.tabLotes.Text = "Lotes"
        Me.tabLotes.UseVisualStyleBackColor = True
        '
        'gridLotes
        '
        Me.gridLotes.AllowUserToAddRows = False
        Me.gridLotes.AllowUserToDeleteRows = False
        Me.gridLotes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridLotes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridLotes.Location = New System.Drawing.Point(49, 47)
        Me.gridLotes.Name = "gridLotes"
        Me.gridLotes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridLotes.Size = New System.Drawing.Size(664, 382)
        Me.gridLotes.TabIndex = 69
        '
        'GridCombo
        '
        Me.GridCombo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridCombo.Location = New System.Drawing.Point(206, 564)
        Me.GridCombo.Name = "GridCombo"
        Me.GridCombo.Size = New System.Drawing.Size(135, 33)
        Me.GridCombo.TabIndex = 67
        Me.GridCombo.Visible = False
        '
        'txtExistencia
        '
        Me.txtExistencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtExistencia.Azul = False
        Me.txtExistencia.BackColor = System.Drawing.SystemColors.Control
        Me.txtExistencia.Bloqueado = False
        Me.txtExistencia.ButtonVisible = False
        Me.txtExistencia.Enabled = False
        Me.txtExistencia.Fecha = New Date(CType(0, Long))
        Me.txtExistencia.Hora = Nothing
        Me.txtExistencia.Location = New System.Drawing.Point(684, 38)
        Me.txtExistencia.MaxCaracteres = 16
        Me.txtExistencia.Name = "txtExistencia"
        Me.txtExistencia.Oracion = False
        Me.txtExistencia.Password = False
        Me.txtExistencia.PoderEscribir = True
        Me.txtExistencia.Rojo = False
        Me.txtExistencia.Size = New System.Drawing.Size(76, 20)
        Me.txtExistencia.TabIndex = 77
        Me.txtExistencia.Texto = Nothing
        Me.txtExistencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtExistencia.Valor = 0
        '
        'chkCombo
        '
        Me.chkCombo.AutoSize = True
        Me.chkCombo.Enabled = False
        Me.chkCombo.Location = New System.Drawing.Point(609, 6)
        Me.chkCombo.Name = "chkCombo"
        Me.chkCombo.Size = New System.Drawing.Size(59, 17)
        Me.chkCombo.TabIndex = 76
        Me.chkCombo.Text = "Combo"
        Me.chkCombo.UseVisualStyleBackColor = True
        Me.chkCombo.Visible = False
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = My.Resources.Resources._1360700090_plus_blue
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(503, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
        Me.btnNuevo.TabIndex = 46
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnEtiquetas)
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.toolBarMove)
        Me.Panel1.Controls.Add(Me.btnNuevo)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 579)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(794, 24)
        Me.Panel1.TabIndex = 75
        '
        'btnEtiquetas
        '
        Me.btnEtiquetas.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEtiquetas.Image = My.Resources.Resources.Bar_Code
        Me.btnEtiquetas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEtiquetas.Location = New System.Drawing.Point(406, 0)
        Me.btnEtiquetas.Name = "btnEtiquetas"
        Me.btnEtiquetas.Size = New System.Drawing.Size(97, 24)
        Me.btnEtiquetas.TabIndex = 73
        Me.btnEtiquetas.Text = "Etiquetas"
        Me.btnEtiquetas.UseVisualStyleBackColor = True
        Me.btnEtiquetas.Visible = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'txtDescripcion
        '
        Me.txtDescripcion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion.Azul = False
        Me.txtDescripcion.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion.Bloqueado = False
        Me.txtDescripcion.ButtonVisible = False
        Me.txtDescripcion.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion.Hora = Nothing
        Me.txtDescripcion.Location = New System.Drawing.Point(82, 38)
        Me.txtDescripcion.MaxCaracteres = 60
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Oracion = False
        Me.txtDescripcion.Password = False
        Me.txtDescripcion.PoderEscribir = True
        Me.txtDescripcion.Rojo = False
        Me.txtDescripcion.Size = New System.Drawing.Size(586, 20)
        Me.txtDescripcion.TabIndex = 3
        Me.txtDescripcion.Texto = ""
        Me.txtDescripcion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtDescripcion.Valor = 0
        '
        'txtCodigo
        '
        Me.txtCodigo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigo.Azul = False
        Me.txtCodigo.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = False
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(82, 12)
        Me.txtCodigo.MaxCaracteres = 16
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Rojo = False
        Me.txtCodigo.Size = New System.Drawing.Size(140, 20)
        Me.txtCodigo.TabIndex = 1
        Me.txtCodigo.Texto = ""
        Me.txtCodigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtCodigo.Valor = 0
        '
        'lblExistencia
        '
        Me.lblExistencia.AutoSize = True
        Me.lblExistencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExistencia.Location = New System.Drawing.Point(682, 22)
        Me.lblExistencia.Name = "lblExistencia"
        Me.lblExistencia.Size = New System.Drawing.Size(65, 13)
        Me.lblExistencia.TabIndex = 73
        Me.lblExistencia.Text = "Existencia"
        '
        'chkInventariable
        '
        Me.chkInventariable.AutoSize = True
        Me.chkInventariable.Checked = True
        Me.chkInventariable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInventariable.Location = New System.Drawing.Point(684, 6)
        Me.chkInventariable.Name = "chkInventariable"
        Me.chkInventariable.Size = New System.Drawing.Size(87, 17)
        Me.chkInventariable.TabIndex = 74
        Me.chkInventariable.Text = "Inventariable"
        Me.chkInventariable.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Descripción"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(30, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código"
        '
        'tmrPosicionar
        '
        Me.tmrPosicionar.Interval = 10
        '
        'btnLote
        '
        Me.btnLote.Location = New System.Drawing.Point(439, 6)
        Me.btnLote.Name = "btnLote"
        Me.btnLote.Size = New System.Drawing.Size(73, 22)
        Me.btnLote.TabIndex = 78
        Me.btnLote.Text = "Lote"
        Me.btnLote.UseVisualStyleBackColor = True
        '
        'tmrDes
        '
        Me.tmrDes.Interval = 50
        '
        'btnTallas
        '
        Me.btnTallas.Location = New System.Drawing.Point(228, 9)
        Me.btnTallas.Name = "btnTallas"
        Me.btnTallas.Size = New System.Drawing.Size(61, 23)
        Me.btnTallas.TabIndex = 79
        Me.btnTallas.TabStop = False
        Me.btnTallas.Text = "Tallas"
        Me.btnTallas.UseVisualStyleBackColor = True
        Me.btnTallas.Visible = False
        '
        'imgNext
        '
        Me.imgNext.Image = My.Resources.Resources.up
        Me.imgNext.Location = New System.Drawing.Point(14, 12)
        Me.imgNext.Name = "imgNext"
        Me.imgNext.Size = New System.Drawing.Size(16, 16)
        Me.imgNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgNext.TabIndex = 80
        Me.imgNext.TabStop = False
        Me.imgNext.Visible = False
        '
        'frmInventario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 603)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgNext)
        Me.Controls.Add(Me.btnTallas)
        Me.Controls.Add(Me.btnLote)
        Me.Controls.Add(Me.tabControl)
        Me.Controls.Add(Me.txtExistencia)
        Me.Controls.Add(Me.chkCombo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.lblExistencia)
        Me.Controls.Add(Me.GridCombo)
        Me.Controls.Add(Me.chkInventariable)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmInventario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inventario"
        CType(Me.gridKardex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.tabKardex.ResumeLayout(False)
        Me.tabKardex.PerformLayout()
        Me.tabControl.ResumeLayout(False)
        Me.tabGenerales.ResumeLayout(False)
        Me.tabGenerales.PerformLayout()
        CType(Me.imgNot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Img1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupSAT.ResumeLayout(False)
        Me.groupSAT.PerformLayout()
        Me.panelTallas.ResumeLayout(False)
        Me.panelTallas.PerformLayout()
        Me.panelEsquemas.ResumeLayout(False)
        Me.panelEsquemas.PerformLayout()
        Me.groupCostos.ResumeLayout(False)
        Me.groupCostos.PerformLayout()
        Me.groupPrecios.ResumeLayout(False)
        Me.groupPrecios.PerformLayout()
        Me.groupGenerales.ResumeLayout(False)
        Me.groupGenerales.PerformLayout()
        Me.tabAlmacen.ResumeLayout(False)
        Me.tabAlmacen.PerformLayout()
        CType(Me.gridAlternos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.gridPresentaciones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLibres.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.groupNumericos.ResumeLayout(False)
        Me.groupNumericos.PerformLayout()
        Me.tabMulti.ResumeLayout(False)
        Me.tabMulti.PerformLayout()
        CType(Me.gridExistencias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBitacora.ResumeLayout(False)
        Me.tabBitacora.PerformLayout()
        CType(Me.gridBitacora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabKitts.ResumeLayout(False)
        Me.tabKitts.PerformLayout()
        CType(Me.gridKitt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLotes.ResumeLayout(False)
        CType(Me.gridLotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
