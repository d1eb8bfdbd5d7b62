<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProveedores
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProveedores))
        Me.cboTipoMov = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.btnRefreshCxP = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.gridCxP = New System.Windows.Forms.DataGridView()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.tmrPosicionar = New System.Windows.Forms.Timer(Me.components)
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.imgMoves = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.toolBarMove = New System.Windows.Forms.ToolBar()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.gridContactos = New System.Windows.Forms.DataGridView()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.panelCxP = New System.Windows.Forms.Panel()
        Me.txtLimCredito = New ClassLibrary1.UserControl1()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtSaldo = New ClassLibrary1.UserControl1()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtDiasCredito = New ClassLibrary1.UserControl1()
        Me.txtFechaUltCmpa = New ClassLibrary1.UserControl1()
        Me.UserControl13 = New ClassLibrary1.UserControl1()
        Me.UserControl11 = New ClassLibrary1.UserControl1()
        Me.UserControl12 = New ClassLibrary1.UserControl1()
        Me.txtDesctobase = New ClassLibrary1.UserControl1()
        Me.txtCLABE = New ClassLibrary1.UserControl1()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtCuenta = New ClassLibrary1.UserControl1()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtBanco = New ClassLibrary1.UserControl1()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtCC = New ClassLibrary1.UserControl1()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.btnRefreshClasif = New System.Windows.Forms.Button()
        Me.cboClasificacion = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtVtasAcumuladas = New ClassLibrary1.UserControl1()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl = New ExtControls.ExtendedTabControl()
        Me.tabGenerales = New System.Windows.Forms.TabPage()
        Me.txtNoInt = New ClassLibrary1.UserControl1()
        Me.txtRFC = New ClassLibrary1.UserControl1()
        Me.txtCP = New ClassLibrary1.UserControl1()
        Me.txtCalle = New ClassLibrary1.UserControl1()
        Me.txtNoExt = New ClassLibrary1.UserControl1()
        Me.txtColonia = New ClassLibrary1.UserControl1()
        Me.txtEmail = New ClassLibrary1.UserControl1()
        Me.txtLocalidad = New ClassLibrary1.UserControl1()
        Me.txtReferencia = New ClassLibrary1.UserControl1()
        Me.txtMunicipio = New ClassLibrary1.UserControl1()
        Me.txtPais = New ClassLibrary1.UserControl1()
        Me.txtEstado = New ClassLibrary1.UserControl1()
        Me.txtTelefono3 = New ClassLibrary1.UserControl1()
        Me.txtTelefono1 = New ClassLibrary1.UserControl1()
        Me.txtTelefono2 = New ClassLibrary1.UserControl1()
        Me.tabComerciales = New System.Windows.Forms.TabPage()
        Me.tabEdoCta = New System.Windows.Forms.TabPage()
        Me.txtFechaIni = New ClassLibrary1.UserControl1()
        Me.txtFechaFin = New ClassLibrary1.UserControl1()
        Me.txtCargos = New ClassLibrary1.UserControl1()
        Me.txtAbonos = New ClassLibrary1.UserControl1()
        Me.txtSaldoTot = New ClassLibrary1.UserControl1()
        Me.tabContactos = New System.Windows.Forms.TabPage()
        Me.txtNombre = New ClassLibrary1.UserControl1()
        Me.txtClave = New ClassLibrary1.UserControl1()
        Me.tmrDes = New System.Windows.Forms.Timer(Me.components)
        Me.imgNext = New System.Windows.Forms.PictureBox()
        CType(Me.gridCxP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridContactos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.panelCxP.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.tabGenerales.SuspendLayout()
        Me.tabComerciales.SuspendLayout()
        Me.tabEdoCta.SuspendLayout()
        Me.tabContactos.SuspendLayout()
        CType(Me.imgNext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboTipoMov
        '
        Me.cboTipoMov.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoMov.FormattingEnabled = True
        Me.cboTipoMov.Items.AddRange(New Object() {"PENDIENTES", "SALDADOS", "TODOS"})
        Me.cboTipoMov.Location = New System.Drawing.Point(367, 17)
        Me.cboTipoMov.Name = "cboTipoMov"
        Me.cboTipoMov.Size = New System.Drawing.Size(116, 21)
        Me.cboTipoMov.TabIndex = 73
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(277, 20)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(84, 13)
        Me.Label28.TabIndex = 72
        Me.Label28.Text = "Ver movimientos"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(9, 21)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(62, 13)
        Me.Label29.TabIndex = 69
        Me.Label29.Text = "Del Periodo"
        '
        'btnRefreshCxP
        '
        Me.btnRefreshCxP.Image = CType(resources.GetObject("btnRefreshCxP.Image"), System.Drawing.Image)
        Me.btnRefreshCxP.Location = New System.Drawing.Point(512, 17)
        Me.btnRefreshCxP.Name = "btnRefreshCxP"
        Me.btnRefreshCxP.Size = New System.Drawing.Size(40, 23)
        Me.btnRefreshCxP.TabIndex = 74
        Me.btnRefreshCxP.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(605, 337)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(34, 13)
        Me.Label34.TabIndex = 64
        Me.Label34.Text = "Saldo"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(429, 337)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(38, 13)
        Me.Label32.TabIndex = 63
        Me.Label32.Text = "Abono"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(272, 337)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(40, 13)
        Me.Label31.TabIndex = 65
        Me.Label31.Text = "Cargos"
        '
        'gridCxP
        '
        Me.gridCxP.AllowUserToAddRows = False
        Me.gridCxP.AllowUserToDeleteRows = False
        Me.gridCxP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCxP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridCxP.Location = New System.Drawing.Point(12, 53)
        Me.gridCxP.Name = "gridCxP"
        Me.gridCxP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridCxP.Size = New System.Drawing.Size(714, 266)
        Me.gridCxP.TabIndex = 62
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(675, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 36
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(358, 142)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(65, 13)
        Me.Label37.TabIndex = 53
        Me.Label37.Text = "Días crédito"
        Me.Label37.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(267, 79)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(58, 13)
        Me.Label26.TabIndex = 51
        Me.Label26.Text = "Descto PP"
        Me.Label26.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(232, 53)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(93, 13)
        Me.Label25.TabIndex = 51
        Me.Label25.Text = "Descto Financiero"
        Me.Label25.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(352, 114)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(68, 13)
        Me.Label17.TabIndex = 47
        Me.Label17.Text = "Descto Base"
        Me.Label17.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(25, 53)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(83, 13)
        Me.Label38.TabIndex = 42
        Me.Label38.Text = "Fecha Ult Cmpa"
        '
        'tmrPosicionar
        '
        Me.tmrPosicionar.Interval = 10
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = My.Resources.Resources._1360700090_plus_blue
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(481, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
        Me.btnNuevo.TabIndex = 37
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(578, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 35
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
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
        'ToolBarButton3
        '
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.ToolBarButton3.Tag = "0"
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
        Me.btnAyuda.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAyuda.Image = My.Resources.Resources._1369507967_info_rhombus
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(0, 0)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(61, 24)
        Me.btnAyuda.TabIndex = 38
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.toolBarMove)
        Me.Panel1.Controls.Add(Me.btnNuevo)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 445)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(772, 24)
        Me.Panel1.TabIndex = 72
        '
        'toolBarMove
        '
        Me.toolBarMove.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.toolBarMove.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton9, Me.ToolBarButton4, Me.ToolBarButton5})
        Me.toolBarMove.Divider = False
        Me.toolBarMove.Dock = System.Windows.Forms.DockStyle.None
        Me.toolBarMove.DropDownArrows = True
        Me.toolBarMove.ImageList = Me.imgMoves
        Me.toolBarMove.Location = New System.Drawing.Point(61, 0)
        Me.toolBarMove.Name = "toolBarMove"
        Me.toolBarMove.ShowToolTips = True
        Me.toolBarMove.Size = New System.Drawing.Size(112, 26)
        Me.toolBarMove.TabIndex = 70
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'gridContactos
        '
        Me.gridContactos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridContactos.Location = New System.Drawing.Point(13, 28)
        Me.gridContactos.Name = "gridContactos"
        Me.gridContactos.Size = New System.Drawing.Size(712, 299)
        Me.gridContactos.TabIndex = 74
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(10, 12)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(55, 13)
        Me.Label36.TabIndex = 73
        Me.Label36.Text = "Contactos"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(613, 53)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 13)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "No Int"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(518, 77)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(21, 13)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "CP"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(508, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "No Ext"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(34, 261)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 13)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Email"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(7, 199)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(59, 13)
        Me.Label22.TabIndex = 25
        Me.Label22.Text = "Referencia"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(39, 166)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(27, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Pais"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(376, 315)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(58, 13)
        Me.Label16.TabIndex = 33
        Me.Label16.Text = "Telefono 3"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(376, 289)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(58, 13)
        Me.Label15.TabIndex = 31
        Me.Label15.Text = "Telefono 2"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(376, 262)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 13)
        Me.Label14.TabIndex = 29
        Me.Label14.Text = "Teléfono 1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(26, 140)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Estado"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(333, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Municipio"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 105)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Localidad"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Colonia"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Dirección"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(38, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "RFC"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(19, 315)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(584, 39)
        Me.txtObservaciones.TabIndex = 65
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(16, 299)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(78, 13)
        Me.Label24.TabIndex = 64
        Me.Label24.Text = "Observaciones"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.panelCxP)
        Me.GroupBox1.Controls.Add(Me.txtFechaUltCmpa)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.UserControl13)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.UserControl11)
        Me.GroupBox1.Controls.Add(Me.UserControl12)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.txtDesctobase)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.txtCLABE)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.txtCuenta)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.txtBanco)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.txtCC)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.btnRefreshClasif)
        Me.GroupBox1.Controls.Add(Me.cboClasificacion)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.txtVtasAcumuladas)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 17)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(724, 271)
        Me.GroupBox1.TabIndex = 39
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Comerciales"
        '
        'panelCxP
        '
        Me.panelCxP.Controls.Add(Me.txtLimCredito)
        Me.panelCxP.Controls.Add(Me.Label18)
        Me.panelCxP.Controls.Add(Me.Label19)
        Me.panelCxP.Controls.Add(Me.txtSaldo)
        Me.panelCxP.Controls.Add(Me.Label21)
        Me.panelCxP.Controls.Add(Me.txtDiasCredito)
        Me.panelCxP.Location = New System.Drawing.Point(501, 25)
        Me.panelCxP.Name = "panelCxP"
        Me.panelCxP.Size = New System.Drawing.Size(202, 106)
        Me.panelCxP.TabIndex = 57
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
        Me.txtLimCredito.Location = New System.Drawing.Point(104, 15)
        Me.txtLimCredito.MaxCaracteres = CType(0, Short)
        Me.txtLimCredito.Name = "txtLimCredito"
        Me.txtLimCredito.Oracion = False
        Me.txtLimCredito.Password = False
        Me.txtLimCredito.PoderEscribir = True
        Me.txtLimCredito.Rojo = False
        Me.txtLimCredito.Size = New System.Drawing.Size(86, 20)
        Me.txtLimCredito.TabIndex = 59
        Me.txtLimCredito.Texto = Nothing
        Me.txtLimCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtLimCredito.Valor = 0.0R
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(38, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(59, 13)
        Me.Label18.TabIndex = 58
        Me.Label18.Text = "Lim Crédito"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(63, 70)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(34, 13)
        Me.Label19.TabIndex = 62
        Me.Label19.Text = "Saldo"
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
        Me.txtSaldo.Location = New System.Drawing.Point(104, 67)
        Me.txtSaldo.MaxCaracteres = CType(0, Short)
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Oracion = False
        Me.txtSaldo.Password = False
        Me.txtSaldo.PoderEscribir = True
        Me.txtSaldo.Rojo = False
        Me.txtSaldo.Size = New System.Drawing.Size(86, 20)
        Me.txtSaldo.TabIndex = 63
        Me.txtSaldo.Texto = Nothing
        Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtSaldo.Valor = 0.0R
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(59, 43)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(78, 13)
        Me.Label21.TabIndex = 60
        Me.Label21.Text = "Dias de crédito"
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
        Me.txtDiasCredito.Location = New System.Drawing.Point(144, 41)
        Me.txtDiasCredito.MaxCaracteres = CType(0, Short)
        Me.txtDiasCredito.Name = "txtDiasCredito"
        Me.txtDiasCredito.Oracion = False
        Me.txtDiasCredito.Password = False
        Me.txtDiasCredito.PoderEscribir = True
        Me.txtDiasCredito.Rojo = False
        Me.txtDiasCredito.Size = New System.Drawing.Size(46, 20)
        Me.txtDiasCredito.TabIndex = 61
        Me.txtDiasCredito.Texto = Nothing
        Me.txtDiasCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtDiasCredito.Valor = 0.0R
        '
        'txtFechaUltCmpa
        '
        Me.txtFechaUltCmpa.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaUltCmpa.Azul = False
        Me.txtFechaUltCmpa.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaUltCmpa.Bloqueado = False
        Me.txtFechaUltCmpa.ButtonVisible = False
        Me.txtFechaUltCmpa.Enabled = False
        Me.txtFechaUltCmpa.Fecha = New Date(CType(0, Long))
        Me.txtFechaUltCmpa.Hora = Nothing
        Me.txtFechaUltCmpa.Location = New System.Drawing.Point(121, 52)
        Me.txtFechaUltCmpa.MaxCaracteres = CType(0, Short)
        Me.txtFechaUltCmpa.Name = "txtFechaUltCmpa"
        Me.txtFechaUltCmpa.Oracion = False
        Me.txtFechaUltCmpa.Password = False
        Me.txtFechaUltCmpa.PoderEscribir = True
        Me.txtFechaUltCmpa.Rojo = False
        Me.txtFechaUltCmpa.Size = New System.Drawing.Size(86, 20)
        Me.txtFechaUltCmpa.TabIndex = 43
        Me.txtFechaUltCmpa.Texto = Nothing
        Me.txtFechaUltCmpa.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaUltCmpa.Valor = 0.0R
        '
        'UserControl13
        '
        Me.UserControl13.AccessibleDescription = "Caja de Texto Personalizada"
        Me.UserControl13.Azul = False
        Me.UserControl13.BackColor = System.Drawing.SystemColors.Control
        Me.UserControl13.Bloqueado = False
        Me.UserControl13.ButtonVisible = False
        Me.UserControl13.Fecha = New Date(CType(0, Long))
        Me.UserControl13.Hora = Nothing
        Me.UserControl13.Location = New System.Drawing.Point(341, 79)
        Me.UserControl13.MaxCaracteres = CType(0, Short)
        Me.UserControl13.Name = "UserControl13"
        Me.UserControl13.Oracion = False
        Me.UserControl13.Password = False
        Me.UserControl13.PoderEscribir = True
        Me.UserControl13.Rojo = False
        Me.UserControl13.Size = New System.Drawing.Size(46, 20)
        Me.UserControl13.TabIndex = 52
        Me.UserControl13.Texto = Nothing
        Me.UserControl13.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.UserControl13.Valor = 0.0R
        Me.UserControl13.Visible = False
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
        Me.UserControl11.Location = New System.Drawing.Point(436, 140)
        Me.UserControl11.MaxCaracteres = CType(0, Short)
        Me.UserControl11.Name = "UserControl11"
        Me.UserControl11.Oracion = False
        Me.UserControl11.Password = False
        Me.UserControl11.PoderEscribir = True
        Me.UserControl11.Rojo = False
        Me.UserControl11.Size = New System.Drawing.Size(46, 20)
        Me.UserControl11.TabIndex = 52
        Me.UserControl11.Texto = Nothing
        Me.UserControl11.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.UserControl11.Valor = 0.0R
        Me.UserControl11.Visible = False
        '
        'UserControl12
        '
        Me.UserControl12.AccessibleDescription = "Caja de Texto Personalizada"
        Me.UserControl12.Azul = False
        Me.UserControl12.BackColor = System.Drawing.SystemColors.Control
        Me.UserControl12.Bloqueado = False
        Me.UserControl12.ButtonVisible = False
        Me.UserControl12.Fecha = New Date(CType(0, Long))
        Me.UserControl12.Hora = Nothing
        Me.UserControl12.Location = New System.Drawing.Point(341, 53)
        Me.UserControl12.MaxCaracteres = CType(0, Short)
        Me.UserControl12.Name = "UserControl12"
        Me.UserControl12.Oracion = False
        Me.UserControl12.Password = False
        Me.UserControl12.PoderEscribir = True
        Me.UserControl12.Rojo = False
        Me.UserControl12.Size = New System.Drawing.Size(46, 20)
        Me.UserControl12.TabIndex = 52
        Me.UserControl12.Texto = Nothing
        Me.UserControl12.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.UserControl12.Valor = 0.0R
        Me.UserControl12.Visible = False
        '
        'txtDesctobase
        '
        Me.txtDesctobase.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesctobase.Azul = False
        Me.txtDesctobase.BackColor = System.Drawing.SystemColors.Control
        Me.txtDesctobase.Bloqueado = False
        Me.txtDesctobase.ButtonVisible = False
        Me.txtDesctobase.Fecha = New Date(CType(0, Long))
        Me.txtDesctobase.Hora = Nothing
        Me.txtDesctobase.Location = New System.Drawing.Point(436, 111)
        Me.txtDesctobase.MaxCaracteres = CType(0, Short)
        Me.txtDesctobase.Name = "txtDesctobase"
        Me.txtDesctobase.Oracion = False
        Me.txtDesctobase.Password = False
        Me.txtDesctobase.PoderEscribir = True
        Me.txtDesctobase.Rojo = False
        Me.txtDesctobase.Size = New System.Drawing.Size(46, 20)
        Me.txtDesctobase.TabIndex = 48
        Me.txtDesctobase.Texto = Nothing
        Me.txtDesctobase.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtDesctobase.Valor = 0.0R
        Me.txtDesctobase.Visible = False
        '
        'txtCLABE
        '
        Me.txtCLABE.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCLABE.Azul = False
        Me.txtCLABE.BackColor = System.Drawing.SystemColors.Control
        Me.txtCLABE.Bloqueado = False
        Me.txtCLABE.ButtonVisible = False
        Me.txtCLABE.Fecha = New Date(CType(0, Long))
        Me.txtCLABE.Hora = Nothing
        Me.txtCLABE.Location = New System.Drawing.Point(121, 225)
        Me.txtCLABE.MaxCaracteres = CType(20, Short)
        Me.txtCLABE.Name = "txtCLABE"
        Me.txtCLABE.Oracion = False
        Me.txtCLABE.Password = False
        Me.txtCLABE.PoderEscribir = True
        Me.txtCLABE.Rojo = False
        Me.txtCLABE.Size = New System.Drawing.Size(189, 20)
        Me.txtCLABE.TabIndex = 56
        Me.txtCLABE.Texto = ""
        Me.txtCLABE.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCLABE.Valor = 0.0R
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(67, 225)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(41, 13)
        Me.Label35.TabIndex = 55
        Me.Label35.Text = "CLABE"
        '
        'txtCuenta
        '
        Me.txtCuenta.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCuenta.Azul = False
        Me.txtCuenta.BackColor = System.Drawing.SystemColors.Control
        Me.txtCuenta.Bloqueado = False
        Me.txtCuenta.ButtonVisible = False
        Me.txtCuenta.Fecha = New Date(CType(0, Long))
        Me.txtCuenta.Hora = Nothing
        Me.txtCuenta.Location = New System.Drawing.Point(121, 199)
        Me.txtCuenta.MaxCaracteres = CType(20, Short)
        Me.txtCuenta.Name = "txtCuenta"
        Me.txtCuenta.Oracion = False
        Me.txtCuenta.Password = False
        Me.txtCuenta.PoderEscribir = True
        Me.txtCuenta.Rojo = False
        Me.txtCuenta.Size = New System.Drawing.Size(114, 20)
        Me.txtCuenta.TabIndex = 54
        Me.txtCuenta.Texto = ""
        Me.txtCuenta.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCuenta.Valor = 0.0R
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(22, 199)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(86, 13)
        Me.Label33.TabIndex = 53
        Me.Label33.Text = "Cuenta Bancaria"
        '
        'txtBanco
        '
        Me.txtBanco.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtBanco.Azul = False
        Me.txtBanco.BackColor = System.Drawing.SystemColors.Control
        Me.txtBanco.Bloqueado = False
        Me.txtBanco.ButtonVisible = False
        Me.txtBanco.Fecha = New Date(CType(0, Long))
        Me.txtBanco.Hora = Nothing
        Me.txtBanco.Location = New System.Drawing.Point(121, 173)
        Me.txtBanco.MaxCaracteres = CType(20, Short)
        Me.txtBanco.Name = "txtBanco"
        Me.txtBanco.Oracion = False
        Me.txtBanco.Password = False
        Me.txtBanco.PoderEscribir = True
        Me.txtBanco.Rojo = False
        Me.txtBanco.Size = New System.Drawing.Size(114, 20)
        Me.txtBanco.TabIndex = 52
        Me.txtBanco.Texto = ""
        Me.txtBanco.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtBanco.Valor = 0.0R
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(70, 173)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(38, 13)
        Me.Label30.TabIndex = 51
        Me.Label30.Text = "Banco"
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
        Me.txtCC.Location = New System.Drawing.Point(121, 140)
        Me.txtCC.MaxCaracteres = CType(20, Short)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Oracion = False
        Me.txtCC.Password = False
        Me.txtCC.PoderEscribir = True
        Me.txtCC.Rojo = False
        Me.txtCC.Size = New System.Drawing.Size(189, 20)
        Me.txtCC.TabIndex = 50
        Me.txtCC.Texto = ""
        Me.txtCC.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCC.Valor = 0.0R
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(22, 140)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(86, 13)
        Me.Label27.TabIndex = 49
        Me.Label27.Text = "Cuenta Contable"
        '
        'btnRefreshClasif
        '
        Me.btnRefreshClasif.Image = CType(resources.GetObject("btnRefreshClasif.Image"), System.Drawing.Image)
        Me.btnRefreshClasif.Location = New System.Drawing.Point(203, 82)
        Me.btnRefreshClasif.Name = "btnRefreshClasif"
        Me.btnRefreshClasif.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshClasif.TabIndex = 46
        Me.btnRefreshClasif.TabStop = False
        Me.btnRefreshClasif.UseVisualStyleBackColor = True
        '
        'cboClasificacion
        '
        Me.cboClasificacion.FormattingEnabled = True
        Me.cboClasificacion.Location = New System.Drawing.Point(121, 82)
        Me.cboClasificacion.Name = "cboClasificacion"
        Me.cboClasificacion.Size = New System.Drawing.Size(77, 21)
        Me.cboClasificacion.TabIndex = 45
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(42, 85)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 13)
        Me.Label23.TabIndex = 44
        Me.Label23.Text = "Clasificación"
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
        Me.txtVtasAcumuladas.Location = New System.Drawing.Point(121, 23)
        Me.txtVtasAcumuladas.MaxCaracteres = CType(0, Short)
        Me.txtVtasAcumuladas.Name = "txtVtasAcumuladas"
        Me.txtVtasAcumuladas.Oracion = False
        Me.txtVtasAcumuladas.Password = False
        Me.txtVtasAcumuladas.PoderEscribir = True
        Me.txtVtasAcumuladas.Rojo = False
        Me.txtVtasAcumuladas.Size = New System.Drawing.Size(86, 20)
        Me.txtVtasAcumuladas.TabIndex = 41
        Me.txtVtasAcumuladas.Texto = Nothing
        Me.txtVtasAcumuladas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtVtasAcumuladas.Valor = 0.0R
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(16, 23)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(92, 13)
        Me.Label20.TabIndex = 40
        Me.Label20.Text = "Cpas Acumuladas"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(181, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nombre"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(34, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Clave"
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.tabGenerales)
        Me.TabControl.Controls.Add(Me.tabComerciales)
        Me.TabControl.Controls.Add(Me.tabEdoCta)
        Me.TabControl.Controls.Add(Me.tabContactos)
        Me.TabControl.Location = New System.Drawing.Point(12, 46)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(752, 389)
        Me.TabControl.TabIndex = 4
        Me.TabControl.TabStop = False
        '
        'tabGenerales
        '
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
        Me.tabGenerales.Controls.Add(Me.txtColonia)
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
        Me.tabGenerales.Size = New System.Drawing.Size(744, 363)
        Me.tabGenerales.TabIndex = 0
        Me.tabGenerales.Text = "Generales"
        Me.tabGenerales.UseVisualStyleBackColor = True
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
        Me.txtNoInt.Location = New System.Drawing.Point(653, 50)
        Me.txtNoInt.MaxCaracteres = CType(0, Short)
        Me.txtNoInt.Name = "txtNoInt"
        Me.txtNoInt.Oracion = False
        Me.txtNoInt.Password = False
        Me.txtNoInt.PoderEscribir = True
        Me.txtNoInt.Rojo = False
        Me.txtNoInt.Size = New System.Drawing.Size(38, 20)
        Me.txtNoInt.TabIndex = 12
        Me.txtNoInt.Texto = ""
        Me.txtNoInt.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtRFC.Location = New System.Drawing.Point(75, 23)
        Me.txtRFC.MaxCaracteres = CType(13, Short)
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.Oracion = False
        Me.txtRFC.Password = False
        Me.txtRFC.PoderEscribir = True
        Me.txtRFC.Rojo = False
        Me.txtRFC.Size = New System.Drawing.Size(137, 20)
        Me.txtRFC.TabIndex = 6
        Me.txtRFC.Texto = ""
        Me.txtRFC.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtCP.Location = New System.Drawing.Point(548, 77)
        Me.txtCP.MaxCaracteres = CType(0, Short)
        Me.txtCP.Name = "txtCP"
        Me.txtCP.Oracion = False
        Me.txtCP.Password = False
        Me.txtCP.PoderEscribir = True
        Me.txtCP.Rojo = False
        Me.txtCP.Size = New System.Drawing.Size(38, 20)
        Me.txtCP.TabIndex = 16
        Me.txtCP.Texto = ""
        Me.txtCP.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtCalle.Location = New System.Drawing.Point(75, 50)
        Me.txtCalle.MaxCaracteres = CType(0, Short)
        Me.txtCalle.Name = "txtCalle"
        Me.txtCalle.Oracion = False
        Me.txtCalle.Password = False
        Me.txtCalle.PoderEscribir = True
        Me.txtCalle.Rojo = False
        Me.txtCalle.Size = New System.Drawing.Size(398, 20)
        Me.txtCalle.TabIndex = 8
        Me.txtCalle.Texto = ""
        Me.txtCalle.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtNoExt.Location = New System.Drawing.Point(548, 50)
        Me.txtNoExt.MaxCaracteres = CType(0, Short)
        Me.txtNoExt.Name = "txtNoExt"
        Me.txtNoExt.Oracion = False
        Me.txtNoExt.Password = False
        Me.txtNoExt.PoderEscribir = True
        Me.txtNoExt.Rojo = False
        Me.txtNoExt.Size = New System.Drawing.Size(38, 20)
        Me.txtNoExt.TabIndex = 10
        Me.txtNoExt.Texto = ""
        Me.txtNoExt.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtNoExt.Valor = 0.0R
        '
        'txtColonia
        '
        Me.txtColonia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtColonia.Azul = False
        Me.txtColonia.BackColor = System.Drawing.SystemColors.Control
        Me.txtColonia.Bloqueado = False
        Me.txtColonia.ButtonVisible = False
        Me.txtColonia.Fecha = New Date(CType(0, Long))
        Me.txtColonia.Hora = Nothing
        Me.txtColonia.Location = New System.Drawing.Point(75, 77)
        Me.txtColonia.MaxCaracteres = CType(0, Short)
        Me.txtColonia.Name = "txtColonia"
        Me.txtColonia.Oracion = False
        Me.txtColonia.Password = False
        Me.txtColonia.PoderEscribir = True
        Me.txtColonia.Rojo = False
        Me.txtColonia.Size = New System.Drawing.Size(398, 20)
        Me.txtColonia.TabIndex = 14
        Me.txtColonia.Texto = ""
        Me.txtColonia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtColonia.Valor = 0.0R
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
        Me.txtEmail.Location = New System.Drawing.Point(75, 260)
        Me.txtEmail.MaxCaracteres = CType(0, Short)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Oracion = False
        Me.txtEmail.Password = False
        Me.txtEmail.PoderEscribir = True
        Me.txtEmail.Rojo = False
        Me.txtEmail.Size = New System.Drawing.Size(252, 20)
        Me.txtEmail.TabIndex = 28
        Me.txtEmail.Texto = ""
        Me.txtEmail.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtLocalidad.Location = New System.Drawing.Point(75, 104)
        Me.txtLocalidad.MaxCaracteres = CType(0, Short)
        Me.txtLocalidad.Name = "txtLocalidad"
        Me.txtLocalidad.Oracion = False
        Me.txtLocalidad.Password = False
        Me.txtLocalidad.PoderEscribir = True
        Me.txtLocalidad.Rojo = False
        Me.txtLocalidad.Size = New System.Drawing.Size(252, 20)
        Me.txtLocalidad.TabIndex = 18
        Me.txtLocalidad.Texto = ""
        Me.txtLocalidad.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtReferencia.Location = New System.Drawing.Point(75, 195)
        Me.txtReferencia.MaxCaracteres = CType(0, Short)
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Oracion = False
        Me.txtReferencia.Password = False
        Me.txtReferencia.PoderEscribir = True
        Me.txtReferencia.Rojo = False
        Me.txtReferencia.Size = New System.Drawing.Size(574, 20)
        Me.txtReferencia.TabIndex = 26
        Me.txtReferencia.Texto = ""
        Me.txtReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtMunicipio.Location = New System.Drawing.Point(391, 104)
        Me.txtMunicipio.MaxCaracteres = CType(0, Short)
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.Oracion = False
        Me.txtMunicipio.Password = False
        Me.txtMunicipio.PoderEscribir = True
        Me.txtMunicipio.Rojo = False
        Me.txtMunicipio.Size = New System.Drawing.Size(258, 20)
        Me.txtMunicipio.TabIndex = 20
        Me.txtMunicipio.Texto = ""
        Me.txtMunicipio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtPais.Location = New System.Drawing.Point(75, 165)
        Me.txtPais.MaxCaracteres = CType(0, Short)
        Me.txtPais.Name = "txtPais"
        Me.txtPais.Oracion = False
        Me.txtPais.Password = False
        Me.txtPais.PoderEscribir = True
        Me.txtPais.Rojo = False
        Me.txtPais.Size = New System.Drawing.Size(153, 20)
        Me.txtPais.TabIndex = 24
        Me.txtPais.Texto = ""
        Me.txtPais.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtEstado.Location = New System.Drawing.Point(75, 139)
        Me.txtEstado.MaxCaracteres = CType(0, Short)
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.Oracion = False
        Me.txtEstado.Password = False
        Me.txtEstado.PoderEscribir = True
        Me.txtEstado.Rojo = False
        Me.txtEstado.Size = New System.Drawing.Size(195, 20)
        Me.txtEstado.TabIndex = 22
        Me.txtEstado.Texto = ""
        Me.txtEstado.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtTelefono3.Location = New System.Drawing.Point(436, 312)
        Me.txtTelefono3.MaxCaracteres = CType(0, Short)
        Me.txtTelefono3.Name = "txtTelefono3"
        Me.txtTelefono3.Oracion = False
        Me.txtTelefono3.Password = False
        Me.txtTelefono3.PoderEscribir = True
        Me.txtTelefono3.Rojo = False
        Me.txtTelefono3.Size = New System.Drawing.Size(195, 20)
        Me.txtTelefono3.TabIndex = 34
        Me.txtTelefono3.Texto = ""
        Me.txtTelefono3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtTelefono1.Location = New System.Drawing.Point(436, 260)
        Me.txtTelefono1.MaxCaracteres = CType(0, Short)
        Me.txtTelefono1.Name = "txtTelefono1"
        Me.txtTelefono1.Oracion = False
        Me.txtTelefono1.Password = False
        Me.txtTelefono1.PoderEscribir = True
        Me.txtTelefono1.Rojo = False
        Me.txtTelefono1.Size = New System.Drawing.Size(195, 20)
        Me.txtTelefono1.TabIndex = 30
        Me.txtTelefono1.Texto = ""
        Me.txtTelefono1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtTelefono2.Location = New System.Drawing.Point(436, 286)
        Me.txtTelefono2.MaxCaracteres = CType(0, Short)
        Me.txtTelefono2.Name = "txtTelefono2"
        Me.txtTelefono2.Oracion = False
        Me.txtTelefono2.Password = False
        Me.txtTelefono2.PoderEscribir = True
        Me.txtTelefono2.Rojo = False
        Me.txtTelefono2.Size = New System.Drawing.Size(195, 20)
        Me.txtTelefono2.TabIndex = 32
        Me.txtTelefono2.Texto = ""
        Me.txtTelefono2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtTelefono2.Valor = 0.0R
        '
        'tabComerciales
        '
        Me.tabComerciales.Controls.Add(Me.txtObservaciones)
        Me.tabComerciales.Controls.Add(Me.GroupBox1)
        Me.tabComerciales.Controls.Add(Me.Label24)
        Me.tabComerciales.Location = New System.Drawing.Point(4, 22)
        Me.tabComerciales.Name = "tabComerciales"
        Me.tabComerciales.Padding = New System.Windows.Forms.Padding(3)
        Me.tabComerciales.Size = New System.Drawing.Size(744, 363)
        Me.tabComerciales.TabIndex = 1
        Me.tabComerciales.Text = "Comerciales"
        Me.tabComerciales.UseVisualStyleBackColor = True
        '
        'tabEdoCta
        '
        Me.tabEdoCta.Controls.Add(Me.btnRefreshCxP)
        Me.tabEdoCta.Controls.Add(Me.cboTipoMov)
        Me.tabEdoCta.Controls.Add(Me.gridCxP)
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
        Me.tabEdoCta.Size = New System.Drawing.Size(744, 363)
        Me.tabEdoCta.TabIndex = 2
        Me.tabEdoCta.Text = "Estado de Cuenta"
        Me.tabEdoCta.UseVisualStyleBackColor = True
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
        Me.txtFechaIni.Location = New System.Drawing.Point(77, 18)
        Me.txtFechaIni.MaxCaracteres = CType(16, Short)
        Me.txtFechaIni.Name = "txtFechaIni"
        Me.txtFechaIni.Oracion = False
        Me.txtFechaIni.Password = False
        Me.txtFechaIni.PoderEscribir = True
        Me.txtFechaIni.Rojo = False
        Me.txtFechaIni.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaIni.TabIndex = 70
        Me.txtFechaIni.Texto = Nothing
        Me.txtFechaIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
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
        Me.txtFechaFin.Location = New System.Drawing.Point(170, 17)
        Me.txtFechaFin.MaxCaracteres = CType(16, Short)
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Oracion = False
        Me.txtFechaFin.Password = False
        Me.txtFechaFin.PoderEscribir = True
        Me.txtFechaFin.Rojo = False
        Me.txtFechaFin.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaFin.TabIndex = 71
        Me.txtFechaFin.Texto = Nothing
        Me.txtFechaFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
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
        Me.txtCargos.Location = New System.Drawing.Point(327, 337)
        Me.txtCargos.MaxCaracteres = CType(16, Short)
        Me.txtCargos.Name = "txtCargos"
        Me.txtCargos.Oracion = False
        Me.txtCargos.Password = False
        Me.txtCargos.PoderEscribir = True
        Me.txtCargos.Rojo = False
        Me.txtCargos.Size = New System.Drawing.Size(76, 20)
        Me.txtCargos.TabIndex = 67
        Me.txtCargos.Texto = ""
        Me.txtCargos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtAbonos.Location = New System.Drawing.Point(476, 337)
        Me.txtAbonos.MaxCaracteres = CType(16, Short)
        Me.txtAbonos.Name = "txtAbonos"
        Me.txtAbonos.Oracion = False
        Me.txtAbonos.Password = False
        Me.txtAbonos.PoderEscribir = True
        Me.txtAbonos.Rojo = False
        Me.txtAbonos.Size = New System.Drawing.Size(76, 20)
        Me.txtAbonos.TabIndex = 68
        Me.txtAbonos.Texto = ""
        Me.txtAbonos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtSaldoTot.Location = New System.Drawing.Point(645, 337)
        Me.txtSaldoTot.MaxCaracteres = CType(16, Short)
        Me.txtSaldoTot.Name = "txtSaldoTot"
        Me.txtSaldoTot.Oracion = False
        Me.txtSaldoTot.Password = False
        Me.txtSaldoTot.PoderEscribir = True
        Me.txtSaldoTot.Rojo = False
        Me.txtSaldoTot.Size = New System.Drawing.Size(76, 20)
        Me.txtSaldoTot.TabIndex = 66
        Me.txtSaldoTot.Texto = ""
        Me.txtSaldoTot.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtSaldoTot.Valor = 0.0R
        '
        'tabContactos
        '
        Me.tabContactos.Controls.Add(Me.gridContactos)
        Me.tabContactos.Controls.Add(Me.Label36)
        Me.tabContactos.Location = New System.Drawing.Point(4, 22)
        Me.tabContactos.Name = "tabContactos"
        Me.tabContactos.Size = New System.Drawing.Size(744, 363)
        Me.tabContactos.TabIndex = 3
        Me.tabContactos.Text = "Contactos"
        Me.tabContactos.UseVisualStyleBackColor = True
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
        Me.txtNombre.Location = New System.Drawing.Point(234, 13)
        Me.txtNombre.MaxCaracteres = CType(0, Short)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Oracion = False
        Me.txtNombre.Password = False
        Me.txtNombre.PoderEscribir = True
        Me.txtNombre.Rojo = False
        Me.txtNombre.Size = New System.Drawing.Size(529, 20)
        Me.txtNombre.TabIndex = 3
        Me.txtNombre.Texto = ""
        Me.txtNombre.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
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
        Me.txtClave.Location = New System.Drawing.Point(79, 13)
        Me.txtClave.MaxCaracteres = CType(10, Short)
        Me.txtClave.Name = "txtClave"
        Me.txtClave.Oracion = False
        Me.txtClave.Password = False
        Me.txtClave.PoderEscribir = True
        Me.txtClave.Rojo = False
        Me.txtClave.Size = New System.Drawing.Size(88, 20)
        Me.txtClave.TabIndex = 1
        Me.txtClave.Texto = ""
        Me.txtClave.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtClave.Valor = 0.0R
        '
        'tmrDes
        '
        Me.tmrDes.Interval = 50
        '
        'imgNext
        '
        Me.imgNext.Image = My.Resources.Resources.up
        Me.imgNext.Location = New System.Drawing.Point(13, 15)
        Me.imgNext.Name = "imgNext"
        Me.imgNext.Size = New System.Drawing.Size(16, 16)
        Me.imgNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgNext.TabIndex = 82
        Me.imgNext.TabStop = False
        Me.imgNext.Visible = False
        '
        'frmProveedores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 469)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgNext)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.txtClave)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmProveedores"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Proveedores"
        Me.TopMost = True
        CType(Me.gridCxP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridContactos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.panelCxP.ResumeLayout(False)
        Me.panelCxP.PerformLayout()
        Me.TabControl.ResumeLayout(False)
        Me.tabGenerales.ResumeLayout(False)
        Me.tabGenerales.PerformLayout()
        Me.tabComerciales.ResumeLayout(False)
        Me.tabComerciales.PerformLayout()
        Me.tabEdoCta.ResumeLayout(False)
        Me.tabEdoCta.PerformLayout()
        Me.tabContactos.ResumeLayout(False)
        Me.tabContactos.PerformLayout()
        CType(Me.imgNext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboTipoMov As System.Windows.Forms.ComboBox
    Friend WithEvents txtFechaFin As ClassLibrary1.UserControl1
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtFechaIni As ClassLibrary1.UserControl1
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtSaldoTot As ClassLibrary1.UserControl1
    Friend WithEvents txtAbonos As ClassLibrary1.UserControl1
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtCargos As ClassLibrary1.UserControl1
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents gridCxP As System.Windows.Forms.DataGridView
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents UserControl13 As ClassLibrary1.UserControl1
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents UserControl11 As ClassLibrary1.UserControl1
    Friend WithEvents UserControl12 As ClassLibrary1.UserControl1
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtDesctobase As ClassLibrary1.UserControl1
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents tmrPosicionar As System.Windows.Forms.Timer
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents imgMoves As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtFechaUltCmpa As ClassLibrary1.UserControl1
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents toolBarMove As System.Windows.Forms.ToolBar
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtNoInt As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCP As ClassLibrary1.UserControl1
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtNoExt As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtPais As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtTelefono3 As ClassLibrary1.UserControl1
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtTelefono2 As ClassLibrary1.UserControl1
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtTelefono1 As ClassLibrary1.UserControl1
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtEstado As ClassLibrary1.UserControl1
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtMunicipio As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtLocalidad As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtColonia As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCalle As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRFC As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCLABE As ClassLibrary1.UserControl1
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtCuenta As ClassLibrary1.UserControl1
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtBanco As ClassLibrary1.UserControl1
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtCC As ClassLibrary1.UserControl1
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents btnRefreshClasif As System.Windows.Forms.Button
    Friend WithEvents cboClasificacion As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtVtasAcumuladas As ClassLibrary1.UserControl1
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtDiasCredito As ClassLibrary1.UserControl1
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtSaldo As ClassLibrary1.UserControl1
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtLimCredito As ClassLibrary1.UserControl1
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents gridContactos As System.Windows.Forms.DataGridView
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As ClassLibrary1.UserControl1
    Friend WithEvents txtClave As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRefreshCxP As System.Windows.Forms.Button
    Friend WithEvents TabControl As ExtControls.ExtendedTabControl
    Friend WithEvents tabGenerales As System.Windows.Forms.TabPage
    Friend WithEvents tabComerciales As System.Windows.Forms.TabPage
    Friend WithEvents tabEdoCta As System.Windows.Forms.TabPage
    Friend WithEvents tabContactos As System.Windows.Forms.TabPage
    Friend WithEvents panelCxP As System.Windows.Forms.Panel
    Friend WithEvents tmrDes As System.Windows.Forms.Timer
    Friend WithEvents imgNext As System.Windows.Forms.PictureBox

End Class
