<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoAlmacen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoAlmacen))
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.PanelDoctos = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ListBox = New System.Windows.Forms.ListBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.tmrDoctos = New System.Windows.Forms.Timer(Me.components)
        Me.txtDoctos = New ClassLibrary1.UserControl1()
        Me.txtFechaF = New ClassLibrary1.UserControl1()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbxPaginas = New System.Windows.Forms.ComboBox()
        Me.txtRegistros = New System.Windows.Forms.TextBox()
        Me.txtFechaI = New ClassLibrary1.UserControl1()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnMostrar = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.gridAux = New System.Windows.Forms.DataGridView()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.PanelDoctos.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.gridAux, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton5, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton6, Me.ToolBarButton4, Me.ToolBarButton1, Me.ToolBarButton7})
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 35)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(853, 36)
        Me.ToolBar1.TabIndex = 50
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.ImageIndex = 0
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Tag = "NUEVO"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 13
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Tag = "VER"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Tag = "CANCELAR"
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.ImageIndex = 10
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Tag = "VISTAS"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 7
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Tag = "SMART"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 6
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Tag = "EXCEL"
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.ImageIndex = 14
        Me.ToolBarButton7.Name = "ToolBarButton7"
        Me.ToolBarButton7.Tag = "APP"
        Me.ToolBarButton7.ToolTipText = "Finalizar selectivos con la App"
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
        Me.ImageList1.Images.SetKeyName(6, "1371858340_export_excel.png")
        Me.ImageList1.Images.SetKeyName(7, "1380149965_google_adsense.png")
        Me.ImageList1.Images.SetKeyName(8, "1380044005_document-print-preview.png")
        Me.ImageList1.Images.SetKeyName(9, "red_view.png")
        Me.ImageList1.Images.SetKeyName(10, "1380232081_application_view_detail.png")
        Me.ImageList1.Images.SetKeyName(11, "1380391869_order-history.png")
        Me.ImageList1.Images.SetKeyName(12, "document_attach_01.png")
        Me.ImageList1.Images.SetKeyName(13, "file_search.png")
        Me.ImageList1.Images.SetKeyName(14, "inventory.png")
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.Azul = False
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = True
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(688, 7)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(87, 20)
        Me.txtUsuario.TabIndex = 11
        Me.txtUsuario.Texto = ""
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtUsuario.Valor = 0R
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(641, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Usuario"
        '
        'btnDown
        '
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.Location = New System.Drawing.Point(321, 7)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(15, 23)
        Me.btnDown.TabIndex = 2
        Me.btnDown.TabStop = False
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'PanelDoctos
        '
        Me.PanelDoctos.Controls.Add(Me.Button1)
        Me.PanelDoctos.Controls.Add(Me.Label7)
        Me.PanelDoctos.Controls.Add(Me.ListBox)
        Me.PanelDoctos.Controls.Add(Me.btnOk)
        Me.PanelDoctos.Location = New System.Drawing.Point(342, 31)
        Me.PanelDoctos.Name = "PanelDoctos"
        Me.PanelDoctos.Size = New System.Drawing.Size(206, 215)
        Me.PanelDoctos.TabIndex = 3
        Me.PanelDoctos.Visible = False
        '
        'Button1
        '
        Me.Button1.Image = Global.clsProcesosAlmacen.My.Resources.Resources._1358294016_close
        Me.Button1.Location = New System.Drawing.Point(156, 186)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(47, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(142, 13)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "Solo mostrar los documentos"
        '
        'ListBox
        '
        Me.ListBox.FormattingEnabled = True
        Me.ListBox.Location = New System.Drawing.Point(9, 35)
        Me.ListBox.Name = "ListBox"
        Me.ListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.ListBox.Size = New System.Drawing.Size(192, 147)
        Me.ListBox.TabIndex = 4
        '
        'btnOk
        '
        Me.btnOk.Image = Global.clsProcesosAlmacen.My.Resources.Resources._1358293822_accept
        Me.btnOk.Location = New System.Drawing.Point(104, 186)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(47, 23)
        Me.btnOk.TabIndex = 5
        Me.btnOk.UseVisualStyleBackColor = True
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
        'txtDoctos
        '
        Me.txtDoctos.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDoctos.Azul = False
        Me.txtDoctos.BackColor = System.Drawing.SystemColors.Control
        Me.txtDoctos.Bloqueado = False
        Me.txtDoctos.ButtonVisible = False
        Me.txtDoctos.Enabled = False
        Me.txtDoctos.Fecha = New Date(CType(0, Long))
        Me.txtDoctos.Hora = Nothing
        Me.txtDoctos.Location = New System.Drawing.Point(143, 7)
        Me.txtDoctos.MaxCaracteres = 16
        Me.txtDoctos.Name = "txtDoctos"
        Me.txtDoctos.Oracion = False
        Me.txtDoctos.Password = False
        Me.txtDoctos.PoderEscribir = True
        Me.txtDoctos.Rojo = False
        Me.txtDoctos.Size = New System.Drawing.Size(179, 20)
        Me.txtDoctos.TabIndex = 1
        Me.txtDoctos.Texto = ""
        Me.txtDoctos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtDoctos.Valor = 0R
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
        Me.txtFechaF.Location = New System.Drawing.Point(527, 7)
        Me.txtFechaF.MaxCaracteres = 16
        Me.txtFechaF.Name = "txtFechaF"
        Me.txtFechaF.Oracion = False
        Me.txtFechaF.Password = False
        Me.txtFechaF.PoderEscribir = True
        Me.txtFechaF.Rojo = False
        Me.txtFechaF.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaF.TabIndex = 9
        Me.txtFechaF.Texto = Nothing
        Me.txtFechaF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaF.Valor = 0R
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Controls.Add(Me.txtTotal)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.cbxPaginas)
        Me.Panel2.Controls.Add(Me.txtRegistros)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 467)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(853, 23)
        Me.Panel2.TabIndex = 51
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsProcesosAlmacen.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(756, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 23)
        Me.btnCerrar.TabIndex = 31
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtTotal
        '
        Me.txtTotal.Enabled = False
        Me.txtTotal.Location = New System.Drawing.Point(109, 1)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(38, 20)
        Me.txtTotal.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Total de registros"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(186, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Registros por página"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(366, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Ir a la página"
        '
        'cbxPaginas
        '
        Me.cbxPaginas.FormattingEnabled = True
        Me.cbxPaginas.Location = New System.Drawing.Point(441, 1)
        Me.cbxPaginas.Name = "cbxPaginas"
        Me.cbxPaginas.Size = New System.Drawing.Size(61, 21)
        Me.cbxPaginas.TabIndex = 28
        '
        'txtRegistros
        '
        Me.txtRegistros.Location = New System.Drawing.Point(297, 0)
        Me.txtRegistros.Name = "txtRegistros"
        Me.txtRegistros.Size = New System.Drawing.Size(38, 20)
        Me.txtRegistros.TabIndex = 29
        Me.txtRegistros.Text = "100"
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
        Me.txtFechaI.Location = New System.Drawing.Point(434, 7)
        Me.txtFechaI.MaxCaracteres = 16
        Me.txtFechaI.Name = "txtFechaI"
        Me.txtFechaI.Oracion = False
        Me.txtFechaI.Password = False
        Me.txtFechaI.PoderEscribir = True
        Me.txtFechaI.Rojo = False
        Me.txtFechaI.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaI.TabIndex = 8
        Me.txtFechaI.Texto = Nothing
        Me.txtFechaI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaI.Valor = 0R
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(369, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Del periodo"
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.Location = New System.Drawing.Point(918, 5)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(23, 23)
        Me.btnRefresh.TabIndex = 40
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnMostrar
        '
        Me.btnMostrar.Image = CType(resources.GetObject("btnMostrar.Image"), System.Drawing.Image)
        Me.btnMostrar.Location = New System.Drawing.Point(796, 6)
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(40, 23)
        Me.btnMostrar.TabIndex = 12
        Me.btnMostrar.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(119, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Mostrar los documentos"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.txtUsuario)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.btnDown)
        Me.Panel1.Controls.Add(Me.txtDoctos)
        Me.Panel1.Controls.Add(Me.txtFechaF)
        Me.Panel1.Controls.Add(Me.txtFechaI)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.btnRefresh)
        Me.Panel1.Controls.Add(Me.btnMostrar)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(853, 35)
        Me.Panel1.TabIndex = 52
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 71)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel4)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.gridAux)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Grid)
        Me.SplitContainer1.Size = New System.Drawing.Size(853, 396)
        Me.SplitContainer1.SplitterDistance = 108
        Me.SplitContainer1.TabIndex = 55
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TreeView1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(108, 396)
        Me.Panel4.TabIndex = 47
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(108, 396)
        Me.TreeView1.TabIndex = 27
        '
        'gridAux
        '
        Me.gridAux.AllowUserToAddRows = False
        Me.gridAux.AllowUserToDeleteRows = False
        Me.gridAux.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAux.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridAux.Location = New System.Drawing.Point(340, 187)
        Me.gridAux.Margin = New System.Windows.Forms.Padding(5)
        Me.gridAux.Name = "gridAux"
        Me.gridAux.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridAux.Size = New System.Drawing.Size(127, 121)
        Me.gridAux.TabIndex = 50
        Me.gridAux.Visible = False
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(0, 0)
        Me.Grid.Margin = New System.Windows.Forms.Padding(5)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(741, 396)
        Me.Grid.TabIndex = 49
        '
        'frmListadoAlmacen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(853, 490)
        Me.Controls.Add(Me.PanelDoctos)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmListadoAlmacen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado de documentos de almacén"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PanelDoctos.ResumeLayout(False)
        Me.PanelDoctos.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.gridAux, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents VISTAS As System.Windows.Forms.ToolBarButton
    Friend WithEvents SMART As System.Windows.Forms.ToolBarButton
    Friend WithEvents EXCEL As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents PanelDoctos As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ListBox As System.Windows.Forms.ListBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents tmrDoctos As System.Windows.Forms.Timer
    Friend WithEvents txtDoctos As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaF As ClassLibrary1.UserControl1
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbxPaginas As System.Windows.Forms.ComboBox
    Friend WithEvents txtRegistros As System.Windows.Forms.TextBox
    Friend WithEvents txtFechaI As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnMostrar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents gridAux As System.Windows.Forms.DataGridView
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
End Class
