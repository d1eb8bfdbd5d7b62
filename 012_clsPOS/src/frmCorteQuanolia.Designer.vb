<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCorteQuanolia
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnImprimirCxC = New System.Windows.Forms.Button()
        Me.TabCxC = New System.Windows.Forms.TabPage()
        Me.gridAbonos = New System.Windows.Forms.DataGridView()
        Me.gridCredito = New System.Windows.Forms.DataGridView()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.tabControl = New ExtControls.ExtendedTabControl()
        Me.tabGenerales = New System.Windows.Forms.TabPage()
        Me.gridSaldos = New System.Windows.Forms.DataGridView()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkTotalesLinea = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkFacturadas = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gridNotas = New System.Windows.Forms.DataGridView()
        Me.gridFacturadas = New System.Windows.Forms.DataGridView()
        Me.gridIngresos = New System.Windows.Forms.DataGridView()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tabComerciales = New System.Windows.Forms.TabPage()
        Me.lblMensajeInventario = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnExpInventario = New System.Windows.Forms.Button()
        Me.gridInventario = New System.Windows.Forms.DataGridView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tabDetalle = New System.Windows.Forms.TabPage()
        Me.gridDetalleUsuario = New System.Windows.Forms.DataGridView()
        Me.tabLina = New System.Windows.Forms.TabPage()
        Me.gridDetalleLinea = New System.Windows.Forms.DataGridView()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.lblTodas = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.chkActivos = New System.Windows.Forms.CheckBox()
        Me.txtFolioCorte = New System.Windows.Forms.TextBox()
        Me.txtCaja = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCaja = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkPagados = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnRetFinal = New System.Windows.Forms.Button()
        Me.lstImprimir = New System.Windows.Forms.ListBox()
        Me.txtTotalIngresos = New ClassLibrary1.UserControl1()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.txtSubtotal = New ClassLibrary1.UserControl1()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.TabCxC.SuspendLayout()
        CType(Me.gridAbonos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridCredito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControl.SuspendLayout()
        Me.tabGenerales.SuspendLayout()
        CType(Me.gridSaldos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridNotas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridFacturadas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridIngresos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabComerciales.SuspendLayout()
        CType(Me.gridInventario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetalle.SuspendLayout()
        CType(Me.gridDetalleUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLina.SuspendLayout()
        CType(Me.gridDetalleLinea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(517, 380)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(97, 24)
        Me.Button1.TabIndex = 90
        Me.Button1.Text = "&Imprimir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(22, 253)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 13)
        Me.Label12.TabIndex = 94
        Me.Label12.Text = "Abonos"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(22, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 13)
        Me.Label11.TabIndex = 93
        Me.Label11.Text = "Cargos"
        '
        'btnImprimirCxC
        '
        Me.btnImprimirCxC.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimirCxC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimirCxC.Location = New System.Drawing.Point(526, 487)
        Me.btnImprimirCxC.Name = "btnImprimirCxC"
        Me.btnImprimirCxC.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimirCxC.TabIndex = 92
        Me.btnImprimirCxC.Text = "&Imprimir"
        Me.btnImprimirCxC.UseVisualStyleBackColor = True
        '
        'TabCxC
        '
        Me.TabCxC.Controls.Add(Me.Label12)
        Me.TabCxC.Controls.Add(Me.Label11)
        Me.TabCxC.Controls.Add(Me.btnImprimirCxC)
        Me.TabCxC.Controls.Add(Me.gridAbonos)
        Me.TabCxC.Controls.Add(Me.gridCredito)
        Me.TabCxC.Location = New System.Drawing.Point(4, 22)
        Me.TabCxC.Name = "TabCxC"
        Me.TabCxC.Size = New System.Drawing.Size(665, 549)
        Me.TabCxC.TabIndex = 4
        Me.TabCxC.Text = "CxC"
        Me.TabCxC.UseVisualStyleBackColor = True
        '
        'gridAbonos
        '
        Me.gridAbonos.AllowUserToAddRows = False
        Me.gridAbonos.AllowUserToDeleteRows = False
        Me.gridAbonos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAbonos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridAbonos.Location = New System.Drawing.Point(22, 269)
        Me.gridAbonos.Name = "gridAbonos"
        Me.gridAbonos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridAbonos.Size = New System.Drawing.Size(601, 201)
        Me.gridAbonos.TabIndex = 91
        '
        'gridCredito
        '
        Me.gridCredito.AllowUserToAddRows = False
        Me.gridCredito.AllowUserToDeleteRows = False
        Me.gridCredito.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCredito.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridCredito.Location = New System.Drawing.Point(22, 58)
        Me.gridCredito.Name = "gridCredito"
        Me.gridCredito.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridCredito.Size = New System.Drawing.Size(601, 168)
        Me.gridCredito.TabIndex = 91
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(430, 13)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(80, 23)
        Me.btnRefresh.TabIndex = 112
        Me.btnRefresh.Text = "Mostrar"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = True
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
        Me.btnAyuda.TabIndex = 74
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'tabControl
        '
        Me.tabControl.Controls.Add(Me.tabGenerales)
        Me.tabControl.Controls.Add(Me.tabComerciales)
        Me.tabControl.Controls.Add(Me.tabDetalle)
        Me.tabControl.Controls.Add(Me.tabLina)
        Me.tabControl.Controls.Add(Me.TabCxC)
        Me.tabControl.Location = New System.Drawing.Point(726, 56)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(673, 575)
        Me.tabControl.TabIndex = 119
        Me.tabControl.TabStop = False
        '
        'tabGenerales
        '
        Me.tabGenerales.Controls.Add(Me.gridSaldos)
        Me.tabGenerales.Controls.Add(Me.Label10)
        Me.tabGenerales.Controls.Add(Me.chkTotalesLinea)
        Me.tabGenerales.Controls.Add(Me.Label9)
        Me.tabGenerales.Controls.Add(Me.txtTotalIngresos)
        Me.tabGenerales.Controls.Add(Me.chkFacturadas)
        Me.tabGenerales.Controls.Add(Me.Label2)
        Me.tabGenerales.Controls.Add(Me.Label4)
        Me.tabGenerales.Controls.Add(Me.Label1)
        Me.tabGenerales.Controls.Add(Me.gridNotas)
        Me.tabGenerales.Controls.Add(Me.txtTotal)
        Me.tabGenerales.Controls.Add(Me.gridFacturadas)
        Me.tabGenerales.Controls.Add(Me.gridIngresos)
        Me.tabGenerales.Controls.Add(Me.Label6)
        Me.tabGenerales.Location = New System.Drawing.Point(4, 22)
        Me.tabGenerales.Name = "tabGenerales"
        Me.tabGenerales.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGenerales.Size = New System.Drawing.Size(665, 549)
        Me.tabGenerales.TabIndex = 0
        Me.tabGenerales.Text = "Detalle de ventas"
        Me.tabGenerales.UseVisualStyleBackColor = True
        '
        'gridSaldos
        '
        Me.gridSaldos.AllowUserToAddRows = False
        Me.gridSaldos.AllowUserToDeleteRows = False
        Me.gridSaldos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridSaldos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridSaldos.Location = New System.Drawing.Point(22, 422)
        Me.gridSaldos.Name = "gridSaldos"
        Me.gridSaldos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridSaldos.Size = New System.Drawing.Size(601, 71)
        Me.gridSaldos.TabIndex = 96
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(19, 406)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 13)
        Me.Label10.TabIndex = 97
        Me.Label10.Text = "Saldos"
        '
        'chkTotalesLinea
        '
        Me.chkTotalesLinea.AutoSize = True
        Me.chkTotalesLinea.Location = New System.Drawing.Point(229, 526)
        Me.chkTotalesLinea.Name = "chkTotalesLinea"
        Me.chkTotalesLinea.Size = New System.Drawing.Size(146, 17)
        Me.chkTotalesLinea.TabIndex = 95
        Me.chkTotalesLinea.Text = "Imprimir Totales por Linea"
        Me.chkTotalesLinea.UseVisualStyleBackColor = True
        Me.chkTotalesLinea.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(462, 161)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 13)
        Me.Label9.TabIndex = 93
        Me.Label9.Text = "Total en Caja"
        '
        'chkFacturadas
        '
        Me.chkFacturadas.AutoSize = True
        Me.chkFacturadas.Checked = True
        Me.chkFacturadas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFacturadas.Location = New System.Drawing.Point(62, 526)
        Me.chkFacturadas.Name = "chkFacturadas"
        Me.chkFacturadas.Size = New System.Drawing.Size(143, 17)
        Me.chkFacturadas.TabIndex = 92
        Me.chkFacturadas.Text = "Imprimir notas facturadas"
        Me.chkFacturadas.UseVisualStyleBackColor = True
        Me.chkFacturadas.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(19, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 13)
        Me.Label2.TabIndex = 89
        Me.Label2.Text = "Ingresos/Egresos"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(19, 172)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "Detalle Notas"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(405, 510)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 13)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "Monto total de las ventas"
        '
        'gridNotas
        '
        Me.gridNotas.AllowUserToAddRows = False
        Me.gridNotas.AllowUserToDeleteRows = False
        Me.gridNotas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridNotas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridNotas.Location = New System.Drawing.Point(22, 188)
        Me.gridNotas.Name = "gridNotas"
        Me.gridNotas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridNotas.Size = New System.Drawing.Size(601, 95)
        Me.gridNotas.TabIndex = 90
        '
        'gridFacturadas
        '
        Me.gridFacturadas.AllowUserToAddRows = False
        Me.gridFacturadas.AllowUserToDeleteRows = False
        Me.gridFacturadas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridFacturadas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridFacturadas.Location = New System.Drawing.Point(22, 321)
        Me.gridFacturadas.Name = "gridFacturadas"
        Me.gridFacturadas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridFacturadas.Size = New System.Drawing.Size(601, 71)
        Me.gridFacturadas.TabIndex = 86
        '
        'gridIngresos
        '
        Me.gridIngresos.AllowUserToAddRows = False
        Me.gridIngresos.AllowUserToDeleteRows = False
        Me.gridIngresos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridIngresos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridIngresos.Location = New System.Drawing.Point(22, 33)
        Me.gridIngresos.Name = "gridIngresos"
        Me.gridIngresos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridIngresos.Size = New System.Drawing.Size(601, 119)
        Me.gridIngresos.TabIndex = 88
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(19, 305)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(107, 13)
        Me.Label6.TabIndex = 87
        Me.Label6.Text = "Notas Facturadas"
        '
        'tabComerciales
        '
        Me.tabComerciales.Controls.Add(Me.lblMensajeInventario)
        Me.tabComerciales.Controls.Add(Me.Label3)
        Me.tabComerciales.Controls.Add(Me.btnExpInventario)
        Me.tabComerciales.Controls.Add(Me.gridInventario)
        Me.tabComerciales.Controls.Add(Me.Label8)
        Me.tabComerciales.Controls.Add(Me.txtSubtotal)
        Me.tabComerciales.Location = New System.Drawing.Point(4, 22)
        Me.tabComerciales.Name = "tabComerciales"
        Me.tabComerciales.Padding = New System.Windows.Forms.Padding(3)
        Me.tabComerciales.Size = New System.Drawing.Size(665, 549)
        Me.tabComerciales.TabIndex = 1
        Me.tabComerciales.Text = "Concentrado Inventario"
        Me.tabComerciales.UseVisualStyleBackColor = True
        '
        'lblMensajeInventario
        '
        Me.lblMensajeInventario.AutoSize = True
        Me.lblMensajeInventario.BackColor = System.Drawing.Color.Blue
        Me.lblMensajeInventario.ForeColor = System.Drawing.Color.Yellow
        Me.lblMensajeInventario.Location = New System.Drawing.Point(17, 516)
        Me.lblMensajeInventario.Name = "lblMensajeInventario"
        Me.lblMensajeInventario.Size = New System.Drawing.Size(114, 13)
        Me.lblMensajeInventario.TabIndex = 91
        Me.lblMensajeInventario.Text = "Corte a todas las cajas"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(162, 13)
        Me.Label3.TabIndex = 87
        Me.Label3.Text = "Concentrador de Inventario"
        '
        'btnExpInventario
        '
        Me.btnExpInventario.Image = My.Resources.Resources._1378088890_export_excel
        Me.btnExpInventario.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpInventario.Location = New System.Drawing.Point(555, 16)
        Me.btnExpInventario.Name = "btnExpInventario"
        Me.btnExpInventario.Size = New System.Drawing.Size(87, 23)
        Me.btnExpInventario.TabIndex = 90
        Me.btnExpInventario.TabStop = False
        Me.btnExpInventario.Text = "Exp Excel"
        Me.btnExpInventario.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExpInventario.UseVisualStyleBackColor = True
        '
        'gridInventario
        '
        Me.gridInventario.AllowUserToAddRows = False
        Me.gridInventario.AllowUserToDeleteRows = False
        Me.gridInventario.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridInventario.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridInventario.Location = New System.Drawing.Point(17, 45)
        Me.gridInventario.Name = "gridInventario"
        Me.gridInventario.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridInventario.Size = New System.Drawing.Size(625, 458)
        Me.gridInventario.TabIndex = 86
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(521, 512)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Total"
        '
        'tabDetalle
        '
        Me.tabDetalle.Controls.Add(Me.Button1)
        Me.tabDetalle.Controls.Add(Me.gridDetalleUsuario)
        Me.tabDetalle.Location = New System.Drawing.Point(4, 22)
        Me.tabDetalle.Name = "tabDetalle"
        Me.tabDetalle.Size = New System.Drawing.Size(665, 549)
        Me.tabDetalle.TabIndex = 2
        Me.tabDetalle.Text = "Detalle por usuario"
        Me.tabDetalle.UseVisualStyleBackColor = True
        '
        'gridDetalleUsuario
        '
        Me.gridDetalleUsuario.AllowUserToAddRows = False
        Me.gridDetalleUsuario.AllowUserToDeleteRows = False
        Me.gridDetalleUsuario.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDetalleUsuario.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridDetalleUsuario.Location = New System.Drawing.Point(13, 25)
        Me.gridDetalleUsuario.Name = "gridDetalleUsuario"
        Me.gridDetalleUsuario.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridDetalleUsuario.Size = New System.Drawing.Size(601, 349)
        Me.gridDetalleUsuario.TabIndex = 89
        '
        'tabLina
        '
        Me.tabLina.Controls.Add(Me.gridDetalleLinea)
        Me.tabLina.Location = New System.Drawing.Point(4, 22)
        Me.tabLina.Name = "tabLina"
        Me.tabLina.Size = New System.Drawing.Size(665, 549)
        Me.tabLina.TabIndex = 3
        Me.tabLina.Text = "Detalle por linea"
        Me.tabLina.UseVisualStyleBackColor = True
        '
        'gridDetalleLinea
        '
        Me.gridDetalleLinea.AllowUserToAddRows = False
        Me.gridDetalleLinea.AllowUserToDeleteRows = False
        Me.gridDetalleLinea.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDetalleLinea.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridDetalleLinea.Location = New System.Drawing.Point(19, 30)
        Me.gridDetalleLinea.Name = "gridDetalleLinea"
        Me.gridDetalleLinea.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridDetalleLinea.Size = New System.Drawing.Size(601, 349)
        Me.gridDetalleLinea.TabIndex = 90
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(225, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 55
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'lblTodas
        '
        Me.lblTodas.AutoSize = True
        Me.lblTodas.BackColor = System.Drawing.Color.Blue
        Me.lblTodas.ForeColor = System.Drawing.Color.Yellow
        Me.lblTodas.Location = New System.Drawing.Point(93, 6)
        Me.lblTodas.Name = "lblTodas"
        Me.lblTodas.Size = New System.Drawing.Size(114, 13)
        Me.lblTodas.TabIndex = 86
        Me.lblTodas.Text = "Corte a todas las cajas"
        Me.lblTodas.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Enabled = False
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(322, 0)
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
        Me.btnCerrar.Location = New System.Drawing.Point(419, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.Location = New System.Drawing.Point(217, 13)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(43, 13)
        Me.lblUsuario.TabIndex = 117
        Me.lblUsuario.Text = "Usuario"
        '
        'chkActivos
        '
        Me.chkActivos.AutoSize = True
        Me.chkActivos.Enabled = False
        Me.chkActivos.Location = New System.Drawing.Point(358, 7)
        Me.chkActivos.Name = "chkActivos"
        Me.chkActivos.Size = New System.Drawing.Size(61, 17)
        Me.chkActivos.TabIndex = 116
        Me.chkActivos.Text = "Activos"
        Me.chkActivos.UseVisualStyleBackColor = True
        '
        'txtFolioCorte
        '
        Me.txtFolioCorte.Enabled = False
        Me.txtFolioCorte.Location = New System.Drawing.Point(519, 25)
        Me.txtFolioCorte.Name = "txtFolioCorte"
        Me.txtFolioCorte.Size = New System.Drawing.Size(50, 20)
        Me.txtFolioCorte.TabIndex = 113
        Me.txtFolioCorte.Visible = False
        '
        'txtCaja
        '
        Me.txtCaja.Enabled = False
        Me.txtCaja.Location = New System.Drawing.Point(449, 24)
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.Size = New System.Drawing.Size(50, 20)
        Me.txtCaja.TabIndex = 114
        Me.txtCaja.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(516, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 108
        Me.Label7.Text = "Folio Corte"
        Me.Label7.Visible = False
        '
        'lblCaja
        '
        Me.lblCaja.AutoSize = True
        Me.lblCaja.Location = New System.Drawing.Point(446, 10)
        Me.lblCaja.Name = "lblCaja"
        Me.lblCaja.Size = New System.Drawing.Size(53, 13)
        Me.lblCaja.TabIndex = 109
        Me.lblCaja.Text = "Caja Num"
        Me.lblCaja.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 110
        Me.Label5.Text = "Fecha de Corte"
        '
        'chkPagados
        '
        Me.chkPagados.AutoSize = True
        Me.chkPagados.Enabled = False
        Me.chkPagados.Location = New System.Drawing.Point(358, 27)
        Me.chkPagados.Name = "chkPagados"
        Me.chkPagados.Size = New System.Drawing.Size(68, 17)
        Me.chkPagados.TabIndex = 115
        Me.chkPagados.Text = "Pagados"
        Me.chkPagados.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.lblTodas)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 663)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(516, 24)
        Me.Panel1.TabIndex = 107
        '
        'btnRetFinal
        '
        Me.btnRetFinal.Image = My.Resources.Resources._1369507967_info_rhombus1
        Me.btnRetFinal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRetFinal.Location = New System.Drawing.Point(599, 3)
        Me.btnRetFinal.Name = "btnRetFinal"
        Me.btnRetFinal.Size = New System.Drawing.Size(80, 23)
        Me.btnRetFinal.TabIndex = 120
        Me.btnRetFinal.Text = "Ret Final"
        Me.btnRetFinal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRetFinal.UseVisualStyleBackColor = True
        Me.btnRetFinal.Visible = False
        '
        'lstImprimir
        '
        Me.lstImprimir.Font = New System.Drawing.Font("OCR A Extended", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstImprimir.FormattingEnabled = True
        Me.lstImprimir.Location = New System.Drawing.Point(25, 56)
        Me.lstImprimir.Name = "lstImprimir"
        Me.lstImprimir.Size = New System.Drawing.Size(320, 576)
        Me.lstImprimir.TabIndex = 121
        '
        'txtTotalIngresos
        '
        Me.txtTotalIngresos.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotalIngresos.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotalIngresos.Bloqueado = False
        Me.txtTotalIngresos.ButtonVisible = False
        Me.txtTotalIngresos.Enabled = False
        Me.txtTotalIngresos.Fecha = New Date(CType(0, Long))
        Me.txtTotalIngresos.Hora = Nothing
        Me.txtTotalIngresos.Location = New System.Drawing.Point(536, 158)
        Me.txtTotalIngresos.MaxCaracteres = 16
        Me.txtTotalIngresos.Name = "txtTotalIngresos"
        Me.txtTotalIngresos.Oracion = False
        Me.txtTotalIngresos.Password = False
        Me.txtTotalIngresos.Size = New System.Drawing.Size(87, 20)
        Me.txtTotalIngresos.TabIndex = 94
        Me.txtTotalIngresos.Texto = Nothing
        Me.txtTotalIngresos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtTotalIngresos.Valor = 0R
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
        Me.txtTotal.Location = New System.Drawing.Point(536, 507)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.Size = New System.Drawing.Size(87, 20)
        Me.txtTotal.TabIndex = 76
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtTotal.Valor = 0R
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
        Me.txtSubtotal.Location = New System.Drawing.Point(555, 509)
        Me.txtSubtotal.MaxCaracteres = 16
        Me.txtSubtotal.Name = "txtSubtotal"
        Me.txtSubtotal.Oracion = False
        Me.txtSubtotal.Password = False
        Me.txtSubtotal.Size = New System.Drawing.Size(87, 20)
        Me.txtSubtotal.TabIndex = 89
        Me.txtSubtotal.Texto = Nothing
        Me.txtSubtotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtSubtotal.Valor = 0R
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(264, 11)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.Size = New System.Drawing.Size(68, 20)
        Me.txtUsuario.TabIndex = 118
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtUsuario.Valor = 0R
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(96, 11)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.Size = New System.Drawing.Size(94, 20)
        Me.txtFecha.TabIndex = 111
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0R
        '
        'frmCorteQuanolia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(516, 687)
        Me.Controls.Add(Me.lstImprimir)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.tabControl)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.lblUsuario)
        Me.Controls.Add(Me.chkActivos)
        Me.Controls.Add(Me.txtFolioCorte)
        Me.Controls.Add(Me.txtCaja)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.lblCaja)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkPagados)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnRetFinal)
        Me.Name = "frmCorteQuanolia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Corte Quanolia"
        Me.TabCxC.ResumeLayout(False)
        Me.TabCxC.PerformLayout()
        CType(Me.gridAbonos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridCredito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl.ResumeLayout(False)
        Me.tabGenerales.ResumeLayout(False)
        Me.tabGenerales.PerformLayout()
        CType(Me.gridSaldos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridNotas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridFacturadas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridIngresos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabComerciales.ResumeLayout(False)
        Me.tabComerciales.PerformLayout()
        CType(Me.gridInventario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetalle.ResumeLayout(False)
        CType(Me.gridDetalleUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLina.ResumeLayout(False)
        CType(Me.gridDetalleLinea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnImprimirCxC As System.Windows.Forms.Button
    Friend WithEvents TabCxC As System.Windows.Forms.TabPage
    Friend WithEvents gridAbonos As System.Windows.Forms.DataGridView
    Friend WithEvents gridCredito As System.Windows.Forms.DataGridView
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents tabControl As ExtControls.ExtendedTabControl
    Friend WithEvents tabGenerales As System.Windows.Forms.TabPage
    Friend WithEvents gridSaldos As System.Windows.Forms.DataGridView
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkTotalesLinea As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTotalIngresos As ClassLibrary1.UserControl1
    Friend WithEvents chkFacturadas As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gridNotas As System.Windows.Forms.DataGridView
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents gridFacturadas As System.Windows.Forms.DataGridView
    Friend WithEvents gridIngresos As System.Windows.Forms.DataGridView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tabComerciales As System.Windows.Forms.TabPage
    Friend WithEvents lblMensajeInventario As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnExpInventario As System.Windows.Forms.Button
    Friend WithEvents gridInventario As System.Windows.Forms.DataGridView
    Friend WithEvents txtSubtotal As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tabDetalle As System.Windows.Forms.TabPage
    Friend WithEvents gridDetalleUsuario As System.Windows.Forms.DataGridView
    Friend WithEvents tabLina As System.Windows.Forms.TabPage
    Friend WithEvents gridDetalleLinea As System.Windows.Forms.DataGridView
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents lblTodas As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents chkActivos As System.Windows.Forms.CheckBox
    Friend WithEvents txtFolioCorte As System.Windows.Forms.TextBox
    Friend WithEvents txtCaja As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents lblCaja As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkPagados As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnRetFinal As System.Windows.Forms.Button
    Friend WithEvents lstImprimir As System.Windows.Forms.ListBox
End Class
