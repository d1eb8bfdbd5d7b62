<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoCxP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoCxP))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton14 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.gridCxP = New System.Windows.Forms.DataGridView()
        Me.ToolBar3 = New System.Windows.Forms.ToolBar()
        Me.ImageList4 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lblNombreProveedor = New System.Windows.Forms.Label()
        Me.btnRefreshCxP = New System.Windows.Forms.Button()
        Me.cboTipoMov = New System.Windows.Forms.ComboBox()
        Me.txtFechaFin = New ClassLibrary1.UserControl1()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFechaIni = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnCuadreCxP = New System.Windows.Forms.Button()
        Me.chkSaldados = New System.Windows.Forms.CheckBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.gridProveedor = New System.Windows.Forms.DataGridView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel2.SuspendLayout()
        CType(Me.gridCxP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.gridProveedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 424)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1205, 24)
        Me.Panel2.TabIndex = 46
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(1108, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 31
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Tag = "3"
        Me.ToolBarButton3.Visible = False
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Tag = "0"
        '
        'ToolBarButton14
        '
        Me.ToolBarButton14.ImageIndex = 1
        Me.ToolBarButton14.Name = "ToolBarButton14"
        Me.ToolBarButton14.Tag = "2"
        Me.ToolBarButton14.Visible = False
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.ImageIndex = 6
        Me.ToolBarButton11.Name = "ToolBarButton11"
        Me.ToolBarButton11.Tag = "4"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 10
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Tag = "1"
        '
        'gridCxP
        '
        Me.gridCxP.AllowUserToAddRows = False
        Me.gridCxP.AllowUserToDeleteRows = False
        Me.gridCxP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCxP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridCxP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridCxP.Location = New System.Drawing.Point(0, 35)
        Me.gridCxP.Margin = New System.Windows.Forms.Padding(5)
        Me.gridCxP.Name = "gridCxP"
        Me.gridCxP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridCxP.Size = New System.Drawing.Size(1091, 187)
        Me.gridCxP.TabIndex = 54
        '
        'ToolBar3
        '
        Me.ToolBar3.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton14, Me.ToolBarButton3, Me.ToolBarButton11})
        Me.ToolBar3.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolBar3.DropDownArrows = True
        Me.ToolBar3.ImageList = Me.ImageList4
        Me.ToolBar3.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar3.Name = "ToolBar3"
        Me.ToolBar3.ShowToolTips = True
        Me.ToolBar3.Size = New System.Drawing.Size(97, 36)
        Me.ToolBar3.TabIndex = 37
        '
        'ImageList4
        '
        Me.ImageList4.ImageStream = CType(resources.GetObject("ImageList4.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList4.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList4.Images.SetKeyName(0, "1359766280_file_add.png")
        Me.ImageList4.Images.SetKeyName(1, "1359766340_file_edit.png")
        Me.ImageList4.Images.SetKeyName(2, "1359766270_file_delete.png")
        Me.ImageList4.Images.SetKeyName(3, "1366956444_sales-report.png")
        Me.ImageList4.Images.SetKeyName(4, "list.png")
        Me.ImageList4.Images.SetKeyName(5, "1373695455_filesaveas.png")
        Me.ImageList4.Images.SetKeyName(6, "1371858340_export_excel.png")
        Me.ImageList4.Images.SetKeyName(7, "1378014122_paperclip.png")
        Me.ImageList4.Images.SetKeyName(8, "1378089661_pie-chart_graph.png")
        Me.ImageList4.Images.SetKeyName(9, "1366496882_Calendar.png")
        Me.ImageList4.Images.SetKeyName(10, "1383019004_file_search.png")
        Me.ImageList4.Images.SetKeyName(11, "1380232081_application_view_detail.png")
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.ToolBar3)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(97, 35)
        Me.Panel6.TabIndex = 124
        '
        'lblNombreProveedor
        '
        Me.lblNombreProveedor.AutoSize = True
        Me.lblNombreProveedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreProveedor.Location = New System.Drawing.Point(105, 6)
        Me.lblNombreProveedor.Name = "lblNombreProveedor"
        Me.lblNombreProveedor.Size = New System.Drawing.Size(0, 20)
        Me.lblNombreProveedor.TabIndex = 56
        '
        'btnRefreshCxP
        '
        Me.btnRefreshCxP.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRefreshCxP.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefreshCxP.Location = New System.Drawing.Point(990, 3)
        Me.btnRefreshCxP.Name = "btnRefreshCxP"
        Me.btnRefreshCxP.Size = New System.Drawing.Size(68, 23)
        Me.btnRefreshCxP.TabIndex = 95
        Me.btnRefreshCxP.Text = "Mostrar"
        Me.btnRefreshCxP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefreshCxP.UseVisualStyleBackColor = True
        '
        'cboTipoMov
        '
        Me.cboTipoMov.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoMov.FormattingEnabled = True
        Me.cboTipoMov.Items.AddRange(New Object() {"PENDIENTES", "SALDADOS", "TODOS"})
        Me.cboTipoMov.Location = New System.Drawing.Point(853, 6)
        Me.cboTipoMov.Name = "cboTipoMov"
        Me.cboTipoMov.Size = New System.Drawing.Size(116, 21)
        Me.cboTipoMov.TabIndex = 53
        '
        'txtFechaFin
        '
        Me.txtFechaFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFin.Bloqueado = False
        Me.txtFechaFin.ButtonVisible = True
        Me.txtFechaFin.Fecha = New Date(0L)
        Me.txtFechaFin.Hora = Nothing
        Me.txtFechaFin.Location = New System.Drawing.Point(656, 6)
        Me.txtFechaFin.MaxCaracteres = 16
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Oracion = False
        Me.txtFechaFin.Password = False
        Me.txtFechaFin.PoderEscribir = True
        Me.txtFechaFin.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaFin.TabIndex = 43
        Me.txtFechaFin.Texto = Nothing
        Me.txtFechaFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFin.Valor = 0R
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel3.Controls.Add(Me.Panel6)
        Me.Panel3.Controls.Add(Me.btnRefreshCxP)
        Me.Panel3.Controls.Add(Me.cboTipoMov)
        Me.Panel3.Controls.Add(Me.txtFechaFin)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.txtFechaIni)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.lblNombreProveedor)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1091, 35)
        Me.Panel3.TabIndex = 54
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(763, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Ver movimientos"
        '
        'txtFechaIni
        '
        Me.txtFechaIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaIni.Bloqueado = False
        Me.txtFechaIni.ButtonVisible = True
        Me.txtFechaIni.Fecha = New Date(0L)
        Me.txtFechaIni.Hora = Nothing
        Me.txtFechaIni.Location = New System.Drawing.Point(563, 7)
        Me.txtFechaIni.MaxCaracteres = 16
        Me.txtFechaIni.Name = "txtFechaIni"
        Me.txtFechaIni.Oracion = False
        Me.txtFechaIni.Password = False
        Me.txtFechaIni.PoderEscribir = True
        Me.txtFechaIni.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaIni.TabIndex = 43
        Me.txtFechaIni.Texto = Nothing
        Me.txtFechaIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaIni.Valor = 0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(495, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Periodo"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Button1)
        Me.Panel5.Controls.Add(Me.btnCuadreCxP)
        Me.Panel5.Controls.Add(Me.chkSaldados)
        Me.Panel5.Controls.Add(Me.btnRefresh)
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.txtProveedor)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(228, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(863, 35)
        Me.Panel5.TabIndex = 98
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(477, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(38, 19)
        Me.Button1.TabIndex = 96
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btnCuadreCxP
        '
        Me.btnCuadreCxP.Image = My.Resources.Resources._1369591831_tick_circle_frame
        Me.btnCuadreCxP.Location = New System.Drawing.Point(602, 5)
        Me.btnCuadreCxP.Name = "btnCuadreCxP"
        Me.btnCuadreCxP.Size = New System.Drawing.Size(38, 23)
        Me.btnCuadreCxP.TabIndex = 95
        Me.btnCuadreCxP.UseVisualStyleBackColor = True
        '
        'chkSaldados
        '
        Me.chkSaldados.AutoSize = True
        Me.chkSaldados.Location = New System.Drawing.Point(221, 8)
        Me.chkSaldados.Name = "chkSaldados"
        Me.chkSaldados.Size = New System.Drawing.Size(108, 17)
        Me.chkSaldados.TabIndex = 61
        Me.chkSaldados.Text = "Mostrar Saldados"
        Me.chkSaldados.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(335, 4)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(68, 23)
        Me.btnRefresh.TabIndex = 94
        Me.btnRefresh.Text = "Mostrar"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Proveedor"
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.Bloqueado = False
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Fecha = New Date(0L)
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(76, 5)
        Me.txtProveedor.MaxCaracteres = 16
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.PoderEscribir = True
        Me.txtProveedor.Size = New System.Drawing.Size(87, 20)
        Me.txtProveedor.TabIndex = 53
        Me.txtProveedor.Texto = ""
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtProveedor.Valor = 0R
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 2
        Me.ToolBarButton4.Name = "ToolBarButton3"
        Me.ToolBarButton4.Tag = "2"
        Me.ToolBarButton4.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Controls.Add(Me.ToolBar1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1091, 35)
        Me.Panel4.TabIndex = 0
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton5, Me.ToolBarButton6, Me.ToolBarButton4, Me.ToolBarButton12})
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList3
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(1091, 36)
        Me.ToolBar1.TabIndex = 97
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.ImageIndex = 0
        Me.ToolBarButton5.Name = "ToolBarButton1"
        Me.ToolBarButton5.Tag = "0"
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.ImageIndex = 10
        Me.ToolBarButton6.Name = "ToolBarButton2"
        Me.ToolBarButton6.Tag = "1"
        Me.ToolBarButton6.Visible = False
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.ImageIndex = 6
        Me.ToolBarButton12.Name = "ToolBarButton12"
        Me.ToolBarButton12.Tag = "3"
        '
        'ImageList3
        '
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList3.Images.SetKeyName(0, "1359766280_file_add.png")
        Me.ImageList3.Images.SetKeyName(1, "1359766340_file_edit.png")
        Me.ImageList3.Images.SetKeyName(2, "1359766270_file_delete.png")
        Me.ImageList3.Images.SetKeyName(3, "1366956444_sales-report.png")
        Me.ImageList3.Images.SetKeyName(4, "list.png")
        Me.ImageList3.Images.SetKeyName(5, "1373695455_filesaveas.png")
        Me.ImageList3.Images.SetKeyName(6, "1371858340_export_excel.png")
        Me.ImageList3.Images.SetKeyName(7, "1378014122_paperclip.png")
        Me.ImageList3.Images.SetKeyName(8, "1378089661_pie-chart_graph.png")
        Me.ImageList3.Images.SetKeyName(9, "1366496882_Calendar.png")
        Me.ImageList3.Images.SetKeyName(10, "1383019004_file_search.png")
        Me.ImageList3.Images.SetKeyName(11, "1380232081_application_view_detail.png")
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(106, 424)
        Me.TreeView1.TabIndex = 27
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TreeView1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(106, 424)
        Me.Panel1.TabIndex = 47
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.gridCxP)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Panel4)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.gridProveedor)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel3)
        Me.SplitContainer2.Size = New System.Drawing.Size(1095, 424)
        Me.SplitContainer2.SplitterDistance = 226
        Me.SplitContainer2.SplitterWidth = 2
        Me.SplitContainer2.TabIndex = 48
        '
        'gridProveedor
        '
        Me.gridProveedor.AllowUserToAddRows = False
        Me.gridProveedor.AllowUserToDeleteRows = False
        Me.gridProveedor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridProveedor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridProveedor.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridProveedor.Location = New System.Drawing.Point(0, 35)
        Me.gridProveedor.Margin = New System.Windows.Forms.Padding(5)
        Me.gridProveedor.Name = "gridProveedor"
        Me.gridProveedor.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridProveedor.Size = New System.Drawing.Size(1091, 157)
        Me.gridProveedor.TabIndex = 55
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1205, 424)
        Me.SplitContainer1.SplitterDistance = 106
        Me.SplitContainer1.TabIndex = 47
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "1380148644_folder.png")
        Me.ImageList2.Images.SetKeyName(1, "1380156766_folder_closed.png")
        Me.ImageList2.Images.SetKeyName(2, "document_add2.png")
        Me.ImageList2.Images.SetKeyName(3, "document_delete4 (1).png")
        Me.ImageList2.Images.SetKeyName(4, "1367448356_list-accept.png")
        Me.ImageList2.Images.SetKeyName(5, "list_information (1).png")
        Me.ImageList2.Images.SetKeyName(6, "1378088890_export_excel.png")
        Me.ImageList2.Images.SetKeyName(7, "database_import.png")
        Me.ImageList2.Images.SetKeyName(8, "update (2).png")
        Me.ImageList2.Images.SetKeyName(9, "process.png")
        Me.ImageList2.Images.SetKeyName(10, "folder_add2.png")
        Me.ImageList2.Images.SetKeyName(11, "list_error.png")
        Me.ImageList2.Images.SetKeyName(12, "list_go.png")
        Me.ImageList2.Images.SetKeyName(13, "list_star.png")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "1359766280_file_add.png")
        Me.ImageList1.Images.SetKeyName(1, "1359766340_file_edit.png")
        Me.ImageList1.Images.SetKeyName(2, "1359766270_file_delete.png")
        Me.ImageList1.Images.SetKeyName(3, "1359964325_folder_search.png")
        Me.ImageList1.Images.SetKeyName(4, "1359964452_file_warning.png")
        Me.ImageList1.Images.SetKeyName(5, "reporte.png")
        Me.ImageList1.Images.SetKeyName(6, "1362014213_Refresh.png")
        '
        'frmListadoCxP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1205, 448)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "frmListadoCxP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consulta de Movimientos de CxP"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel2.ResumeLayout(False)
        CType(Me.gridCxP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.gridProveedor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton14 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents gridCxP As System.Windows.Forms.DataGridView
    Friend WithEvents ToolBar3 As System.Windows.Forms.ToolBar
    Friend WithEvents ImageList4 As System.Windows.Forms.ImageList
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblNombreProveedor As System.Windows.Forms.Label
    Friend WithEvents btnRefreshCxP As System.Windows.Forms.Button
    Friend WithEvents cboTipoMov As System.Windows.Forms.ComboBox
    Friend WithEvents txtFechaFin As ClassLibrary1.UserControl1
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFechaIni As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents chkSaldados As System.Windows.Forms.CheckBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents gridProveedor As System.Windows.Forms.DataGridView
    Friend WithEvents btnCuadreCxP As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
