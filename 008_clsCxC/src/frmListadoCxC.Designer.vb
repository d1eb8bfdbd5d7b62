<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoCxC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoCxC))
        Me.ImageList4 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.gridCxC = New System.Windows.Forms.DataGridView()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnCuadreCxC = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.cboEmpresa = New System.Windows.Forms.ComboBox()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkSaldados = New System.Windows.Forms.CheckBox()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnRep = New System.Windows.Forms.Button()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton15 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton18 = New System.Windows.Forms.ToolBarButton()
        Me.gridCliente = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnNC = New System.Windows.Forms.Button()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.ToolBar2 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton14 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton16 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton17 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.btnRefrescaCliente = New System.Windows.Forms.Button()
        Me.cboTipoMov = New System.Windows.Forms.ComboBox()
        Me.txtFechaFin = New ClassLibrary1.UserControl1()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFechaIni = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblNombreCliente = New System.Windows.Forms.Label()
        Me.Panel3.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.gridCxC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.gridCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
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
        Me.ImageList4.Images.SetKeyName(12, "1368223923_User Card.png")
        Me.ImageList4.Images.SetKeyName(13, "1359792774_printer_basic_blue mini.png")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "1380148644_folder.png")
        Me.ImageList1.Images.SetKeyName(1, "1380156766_folder_closed.png")
        Me.ImageList1.Images.SetKeyName(2, "1380133614_barcode.png")
        Me.ImageList1.Images.SetKeyName(3, "1380133680_Copy.png")
        Me.ImageList1.Images.SetKeyName(4, "1380133388_User Card.png")
        Me.ImageList1.Images.SetKeyName(5, "1380133371_Usercard_01.png")
        Me.ImageList1.Images.SetKeyName(6, "1379786099_sales-report.png")
        Me.ImageList1.Images.SetKeyName(7, "1380133449_order-history.png")
        Me.ImageList1.Images.SetKeyName(8, "1380133932_money.png")
        Me.ImageList1.Images.SetKeyName(9, "1380148576_preferences-system.png")
        Me.ImageList1.Images.SetKeyName(10, "1377833520_calendar.png")
        Me.ImageList1.Images.SetKeyName(11, "1377833824_Report.png")
        Me.ImageList1.Images.SetKeyName(12, "1380161444_system-users.png")
        Me.ImageList1.Images.SetKeyName(13, "1380180509_Sync.png")
        Me.ImageList1.Images.SetKeyName(14, "Currency.ico")
        Me.ImageList1.Images.SetKeyName(15, "Chart.ico")
        Me.ImageList1.Images.SetKeyName(16, "Help.ico")
        Me.ImageList1.Images.SetKeyName(17, "Users.ico")
        Me.ImageList1.Images.SetKeyName(18, "Copia de Accounts.ico")
        Me.ImageList1.Images.SetKeyName(19, "Report.ico")
        Me.ImageList1.Images.SetKeyName(20, "Report-2.ico")
        Me.ImageList1.Images.SetKeyName(21, "Auto-Type.ico")
        Me.ImageList1.Images.SetKeyName(22, "Edit.ico")
        Me.ImageList1.Images.SetKeyName(23, "Tables and Borders.ico")
        Me.ImageList1.Images.SetKeyName(24, "Books.ico")
        Me.ImageList1.Images.SetKeyName(25, "Users.ico")
        Me.ImageList1.Images.SetKeyName(26, "Bar Code.ico")
        Me.ImageList1.Images.SetKeyName(27, "To Do List.ico")
        Me.ImageList1.Images.SetKeyName(28, "1380257057_Synchronize.png")
        Me.ImageList1.Images.SetKeyName(29, "To Do List.ico")
        Me.ImageList1.Images.SetKeyName(30, "Grid-Wizard-2.ico")
        Me.ImageList1.Images.SetKeyName(31, "Folder-Options.ico")
        Me.ImageList1.Images.SetKeyName(32, "1380257557_519840-52_Cloud_Sync.png")
        Me.ImageList1.Images.SetKeyName(33, "Wizard.ico")
        Me.ImageList1.Images.SetKeyName(34, "Chart.ico")
        Me.ImageList1.Images.SetKeyName(35, "Database-Wizard.ico")
        Me.ImageList1.Images.SetKeyName(36, "Properties.ico")
        Me.ImageList1.Images.SetKeyName(37, "Hand Shake.ico")
        Me.ImageList1.Images.SetKeyName(38, "Grid-Select Row-2.ico")
        Me.ImageList1.Images.SetKeyName(39, "Key.ico")
        Me.ImageList1.Images.SetKeyName(40, "Flow Chart.ico")
        Me.ImageList1.Images.SetKeyName(41, "Database-Search.ico")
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
        Me.ImageList3.Images.SetKeyName(12, "1368223923_User Card.png")
        Me.ImageList3.Images.SetKeyName(13, "search.png")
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
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel3.Controls.Add(Me.btnCerrar)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 471)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1170, 24)
        Me.Panel3.TabIndex = 48
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(1073, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 31
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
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
        Me.SplitContainer1.Size = New System.Drawing.Size(1170, 471)
        Me.SplitContainer1.SplitterDistance = 71
        Me.SplitContainer1.TabIndex = 49
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TreeView1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(71, 471)
        Me.Panel1.TabIndex = 47
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(71, 471)
        Me.TreeView1.TabIndex = 27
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
        Me.SplitContainer2.Panel1.Controls.Add(Me.gridCxC)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Panel4)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.gridCliente)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer2.Size = New System.Drawing.Size(1095, 471)
        Me.SplitContainer2.SplitterDistance = 253
        Me.SplitContainer2.SplitterWidth = 2
        Me.SplitContainer2.TabIndex = 48
        '
        'gridCxC
        '
        Me.gridCxC.AllowUserToAddRows = False
        Me.gridCxC.AllowUserToDeleteRows = False
        Me.gridCxC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCxC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridCxC.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridCxC.Location = New System.Drawing.Point(0, 35)
        Me.gridCxC.Margin = New System.Windows.Forms.Padding(5)
        Me.gridCxC.Name = "gridCxC"
        Me.gridCxC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridCxC.Size = New System.Drawing.Size(1091, 214)
        Me.gridCxC.TabIndex = 51
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Controls.Add(Me.btnCuadreCxC)
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1091, 35)
        Me.Panel4.TabIndex = 50
        '
        'btnCuadreCxC
        '
        Me.btnCuadreCxC.Image = My.Resources.Resources._1369591831_tick_circle_frame
        Me.btnCuadreCxC.Location = New System.Drawing.Point(879, 5)
        Me.btnCuadreCxC.Name = "btnCuadreCxC"
        Me.btnCuadreCxC.Size = New System.Drawing.Size(38, 23)
        Me.btnCuadreCxC.TabIndex = 64
        Me.btnCuadreCxC.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(770, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(38, 19)
        Me.Button1.TabIndex = 63
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.cboEmpresa)
        Me.Panel6.Controls.Add(Me.lblEmpresa)
        Me.Panel6.Controls.Add(Me.Button2)
        Me.Panel6.Controls.Add(Me.Label1)
        Me.Panel6.Controls.Add(Me.chkSaldados)
        Me.Panel6.Controls.Add(Me.txtCliente)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(271, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(457, 35)
        Me.Panel6.TabIndex = 62
        '
        'cboEmpresa
        '
        Me.cboEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEmpresa.FormattingEnabled = True
        Me.cboEmpresa.Items.AddRange(New Object() {"", "NORTE", "GPO", "SUR"})
        Me.cboEmpresa.Location = New System.Drawing.Point(291, 7)
        Me.cboEmpresa.Name = "cboEmpresa"
        Me.cboEmpresa.Size = New System.Drawing.Size(56, 21)
        Me.cboEmpresa.TabIndex = 99
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblEmpresa.Location = New System.Drawing.Point(243, 11)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(48, 13)
        Me.lblEmpresa.TabIndex = 98
        Me.lblEmpresa.Text = "Empresa"
        Me.lblEmpresa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(354, 6)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(68, 23)
        Me.Button2.TabIndex = 93
        Me.Button2.Text = "Mostrar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Cliente"
        '
        'chkSaldados
        '
        Me.chkSaldados.AutoSize = True
        Me.chkSaldados.Location = New System.Drawing.Point(133, 10)
        Me.chkSaldados.Name = "chkSaldados"
        Me.chkSaldados.Size = New System.Drawing.Size(106, 17)
        Me.chkSaldados.TabIndex = 60
        Me.chkSaldados.Text = "Mostrar saldados"
        Me.chkSaldados.UseVisualStyleBackColor = True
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
        Me.txtCliente.Location = New System.Drawing.Point(43, 7)
        Me.txtCliente.MaxCaracteres = CType(16, Short)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.PoderEscribir = True
        Me.txtCliente.Rojo = False
        Me.txtCliente.Size = New System.Drawing.Size(87, 20)
        Me.txtCliente.TabIndex = 53
        Me.txtCliente.Texto = ""
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO_CORTO
        Me.txtCliente.Valor = 0.0R
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.btnRep)
        Me.Panel5.Controls.Add(Me.ToolBar1)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(271, 35)
        Me.Panel5.TabIndex = 61
        '
        'btnRep
        '
        Me.btnRep.Location = New System.Drawing.Point(135, 6)
        Me.btnRep.Name = "btnRep"
        Me.btnRep.Size = New System.Drawing.Size(75, 23)
        Me.btnRep.TabIndex = 35
        Me.btnRep.Text = "REP"
        Me.btnRep.UseVisualStyleBackColor = True
        Me.btnRep.Visible = False
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton15, Me.ToolBarButton18})
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList3
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(271, 36)
        Me.ToolBar1.TabIndex = 34
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Tag = "NUEVO"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 10
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Tag = "1"
        Me.ToolBarButton2.Visible = False
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Tag = "2"
        Me.ToolBarButton3.Visible = False
        '
        'ToolBarButton15
        '
        Me.ToolBarButton15.ImageIndex = 6
        Me.ToolBarButton15.Name = "ToolBarButton15"
        Me.ToolBarButton15.Tag = "EXCEL"
        '
        'ToolBarButton18
        '
        Me.ToolBarButton18.ImageIndex = 13
        Me.ToolBarButton18.Name = "ToolBarButton18"
        Me.ToolBarButton18.Tag = "BUSCAR"
        Me.ToolBarButton18.ToolTipText = "Buscar Movimientos"
        '
        'gridCliente
        '
        Me.gridCliente.AllowUserToAddRows = False
        Me.gridCliente.AllowUserToDeleteRows = False
        Me.gridCliente.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridCliente.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridCliente.Location = New System.Drawing.Point(0, 35)
        Me.gridCliente.Margin = New System.Windows.Forms.Padding(5)
        Me.gridCliente.Name = "gridCliente"
        Me.gridCliente.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridCliente.Size = New System.Drawing.Size(1091, 177)
        Me.gridCliente.TabIndex = 50
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.btnNC)
        Me.Panel2.Controls.Add(Me.Panel7)
        Me.Panel2.Controls.Add(Me.btnRefrescaCliente)
        Me.Panel2.Controls.Add(Me.cboTipoMov)
        Me.Panel2.Controls.Add(Me.txtFechaFin)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.txtFechaIni)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.lblNombreCliente)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1091, 35)
        Me.Panel2.TabIndex = 49
        '
        'btnNC
        '
        Me.btnNC.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnNC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNC.Location = New System.Drawing.Point(934, 5)
        Me.btnNC.Name = "btnNC"
        Me.btnNC.Size = New System.Drawing.Size(68, 23)
        Me.btnNC.TabIndex = 94
        Me.btnNC.Text = "NC Directa"
        Me.btnNC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNC.UseVisualStyleBackColor = True
        Me.btnNC.Visible = False
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.ToolBar2)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(165, 35)
        Me.Panel7.TabIndex = 124
        '
        'ToolBar2
        '
        Me.ToolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton11, Me.ToolBarButton12, Me.ToolBarButton14, Me.ToolBarButton4, Me.ToolBarButton16, Me.ToolBarButton17, Me.ToolBarButton5})
        Me.ToolBar2.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolBar2.DropDownArrows = True
        Me.ToolBar2.ImageList = Me.ImageList4
        Me.ToolBar2.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar2.Name = "ToolBar2"
        Me.ToolBar2.ShowToolTips = True
        Me.ToolBar2.Size = New System.Drawing.Size(165, 36)
        Me.ToolBar2.TabIndex = 35
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.ImageIndex = 0
        Me.ToolBarButton11.Name = "ToolBarButton1"
        Me.ToolBarButton11.Tag = "0"
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.ImageIndex = 10
        Me.ToolBarButton12.Name = "ToolBarButton2"
        Me.ToolBarButton12.Tag = "1"
        '
        'ToolBarButton14
        '
        Me.ToolBarButton14.ImageIndex = 1
        Me.ToolBarButton14.Name = "ToolBarButton14"
        Me.ToolBarButton14.Tag = "2"
        Me.ToolBarButton14.Visible = False
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 2
        Me.ToolBarButton4.Name = "ToolBarButton3"
        Me.ToolBarButton4.Tag = "3"
        Me.ToolBarButton4.Visible = False
        '
        'ToolBarButton16
        '
        Me.ToolBarButton16.ImageIndex = 6
        Me.ToolBarButton16.Name = "ToolBarButton16"
        Me.ToolBarButton16.Tag = "4"
        '
        'ToolBarButton17
        '
        Me.ToolBarButton17.ImageIndex = 12
        Me.ToolBarButton17.Name = "ToolBarButton17"
        Me.ToolBarButton17.Tag = "5"
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.ImageIndex = 13
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Tag = "6"
        '
        'btnRefrescaCliente
        '
        Me.btnRefrescaCliente.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRefrescaCliente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefrescaCliente.Location = New System.Drawing.Point(860, 5)
        Me.btnRefrescaCliente.Name = "btnRefrescaCliente"
        Me.btnRefrescaCliente.Size = New System.Drawing.Size(68, 23)
        Me.btnRefrescaCliente.TabIndex = 123
        Me.btnRefrescaCliente.Text = "Mostrar"
        Me.btnRefrescaCliente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefrescaCliente.UseVisualStyleBackColor = True
        '
        'cboTipoMov
        '
        Me.cboTipoMov.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoMov.FormattingEnabled = True
        Me.cboTipoMov.Items.AddRange(New Object() {"PENDIENTES", "SALDADOS", "TODOS"})
        Me.cboTipoMov.Location = New System.Drawing.Point(766, 7)
        Me.cboTipoMov.Name = "cboTipoMov"
        Me.cboTipoMov.Size = New System.Drawing.Size(88, 21)
        Me.cboTipoMov.TabIndex = 53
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
        Me.txtFechaFin.Location = New System.Drawing.Point(608, 7)
        Me.txtFechaFin.MaxCaracteres = CType(16, Short)
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Oracion = False
        Me.txtFechaFin.Password = False
        Me.txtFechaFin.PoderEscribir = True
        Me.txtFechaFin.Rojo = False
        Me.txtFechaFin.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaFin.TabIndex = 43
        Me.txtFechaFin.Texto = Nothing
        Me.txtFechaFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.FECHA
        Me.txtFechaFin.Valor = 0R
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(708, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Ver Movs"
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
        Me.txtFechaIni.Location = New System.Drawing.Point(515, 8)
        Me.txtFechaIni.MaxCaracteres = CType(16, Short)
        Me.txtFechaIni.Name = "txtFechaIni"
        Me.txtFechaIni.Oracion = False
        Me.txtFechaIni.Password = False
        Me.txtFechaIni.PoderEscribir = True
        Me.txtFechaIni.Rojo = False
        Me.txtFechaIni.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaIni.TabIndex = 43
        Me.txtFechaIni.Texto = Nothing
        Me.txtFechaIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.FECHA
        Me.txtFechaIni.Valor = 0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(462, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Periodo"
        '
        'lblNombreCliente
        '
        Me.lblNombreCliente.AutoSize = True
        Me.lblNombreCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreCliente.Location = New System.Drawing.Point(165, 8)
        Me.lblNombreCliente.Name = "lblNombreCliente"
        Me.lblNombreCliente.Size = New System.Drawing.Size(0, 20)
        Me.lblNombreCliente.TabIndex = 56
        '
        'frmListadoCxC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1170, 495)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmListadoCxC"
        Me.Text = "Consulta de movimientos de CxC"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel3.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.gridCxC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.gridCliente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList4 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Private WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents gridCxC As System.Windows.Forms.DataGridView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents cboEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkSaldados As System.Windows.Forms.CheckBox
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton15 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton18 As System.Windows.Forms.ToolBarButton
    Friend WithEvents gridCliente As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents btnRefrescaCliente As System.Windows.Forms.Button
    Friend WithEvents lblNombreCliente As System.Windows.Forms.Label
    Friend WithEvents cboTipoMov As System.Windows.Forms.ComboBox
    Friend WithEvents txtFechaFin As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFechaIni As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnNC As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnCuadreCxC As System.Windows.Forms.Button
    Friend WithEvents ToolBar2 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton14 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton16 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton17 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnRep As System.Windows.Forms.Button
End Class
