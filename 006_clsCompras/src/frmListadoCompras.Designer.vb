<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoCompras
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoCompras))
        Me.txtFolioFin = New ClassLibrary1.UserControl1()
        Me.txtFolioIni = New ClassLibrary1.UserControl1()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.picDev2 = New System.Windows.Forms.PictureBox()
        Me.picOrden2 = New System.Windows.Forms.PictureBox()
        Me.picComp2 = New System.Windows.Forms.PictureBox()
        Me.picDev1 = New System.Windows.Forms.PictureBox()
        Me.picOrden1 = New System.Windows.Forms.PictureBox()
        Me.picComp1 = New System.Windows.Forms.PictureBox()
        Me.imgDevoluciones = New System.Windows.Forms.PictureBox()
        Me.imgOrden = New System.Windows.Forms.PictureBox()
        Me.imgCompra = New System.Windows.Forms.PictureBox()
        Me.gridAux = New System.Windows.Forms.DataGridView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRegistros = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.cbxPaginas = New System.Windows.Forms.ComboBox()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtFechaI = New ClassLibrary1.UserControl1()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnMostrar = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtFechaF = New ClassLibrary1.UserControl1()
        Me.btnCedula = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.picDev2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOrden2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picComp2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDev1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOrden1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picComp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDevoluciones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgOrden, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridAux, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFolioFin
        '
        Me.txtFolioFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolioFin.Azul = False
        Me.txtFolioFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolioFin.Bloqueado = False
        Me.txtFolioFin.ButtonVisible = False
        Me.txtFolioFin.Fecha = New Date(CType(0, Long))
        Me.txtFolioFin.Hora = Nothing
        Me.txtFolioFin.Location = New System.Drawing.Point(696, 8)
        Me.txtFolioFin.MaxCaracteres = 16
        Me.txtFolioFin.Name = "txtFolioFin"
        Me.txtFolioFin.Oracion = False
        Me.txtFolioFin.Password = False
        Me.txtFolioFin.PoderEscribir = True
        Me.txtFolioFin.Rojo = False
        Me.txtFolioFin.Size = New System.Drawing.Size(51, 20)
        Me.txtFolioFin.TabIndex = 8
        Me.txtFolioFin.Texto = ""
        Me.txtFolioFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtFolioFin.Valor = 0.0R
        '
        'txtFolioIni
        '
        Me.txtFolioIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolioIni.Azul = False
        Me.txtFolioIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolioIni.Bloqueado = False
        Me.txtFolioIni.ButtonVisible = False
        Me.txtFolioIni.Fecha = New Date(CType(0, Long))
        Me.txtFolioIni.Hora = Nothing
        Me.txtFolioIni.Location = New System.Drawing.Point(639, 8)
        Me.txtFolioIni.MaxCaracteres = 16
        Me.txtFolioIni.Name = "txtFolioIni"
        Me.txtFolioIni.Oracion = False
        Me.txtFolioIni.Password = False
        Me.txtFolioIni.PoderEscribir = True
        Me.txtFolioIni.Rojo = False
        Me.txtFolioIni.Size = New System.Drawing.Size(51, 20)
        Me.txtFolioIni.TabIndex = 7
        Me.txtFolioIni.Texto = ""
        Me.txtFolioIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtFolioIni.Valor = 0.0R
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(604, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Folio"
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
        Me.txtProveedor.Location = New System.Drawing.Point(465, 8)
        Me.txtProveedor.MaxCaracteres = 16
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.PoderEscribir = True
        Me.txtProveedor.Rojo = False
        Me.txtProveedor.Size = New System.Drawing.Size(87, 20)
        Me.txtProveedor.TabIndex = 5
        Me.txtProveedor.Texto = ""
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtProveedor.Valor = 0.0R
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
        Me.txtUsuario.Location = New System.Drawing.Point(838, 8)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(87, 20)
        Me.txtUsuario.TabIndex = 10
        Me.txtUsuario.Texto = ""
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtUsuario.Valor = 0.0R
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.Grid)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.gridAux)
        Me.SplitContainer1.Size = New System.Drawing.Size(1143, 409)
        Me.SplitContainer1.SplitterDistance = 83
        Me.SplitContainer1.TabIndex = 50
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TreeView1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(83, 409)
        Me.Panel4.TabIndex = 47
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(83, 409)
        Me.TreeView1.TabIndex = 27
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
        Me.Grid.Size = New System.Drawing.Size(1056, 387)
        Me.Grid.TabIndex = 52
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.picDev2)
        Me.Panel1.Controls.Add(Me.picOrden2)
        Me.Panel1.Controls.Add(Me.picComp2)
        Me.Panel1.Controls.Add(Me.picDev1)
        Me.Panel1.Controls.Add(Me.picOrden1)
        Me.Panel1.Controls.Add(Me.picComp1)
        Me.Panel1.Controls.Add(Me.imgDevoluciones)
        Me.Panel1.Controls.Add(Me.imgOrden)
        Me.Panel1.Controls.Add(Me.imgCompra)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 387)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1056, 22)
        Me.Panel1.TabIndex = 51
        '
        'picDev2
        '
        Me.picDev2.Dock = System.Windows.Forms.DockStyle.Left
        Me.picDev2.Image = Global.clsCompras.My.Resources.Resources.dimpletab_b3_over
        Me.picDev2.Location = New System.Drawing.Point(1152, 0)
        Me.picDev2.Name = "picDev2"
        Me.picDev2.Size = New System.Drawing.Size(144, 22)
        Me.picDev2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picDev2.TabIndex = 10
        Me.picDev2.TabStop = False
        Me.picDev2.Visible = False
        '
        'picOrden2
        '
        Me.picOrden2.Dock = System.Windows.Forms.DockStyle.Left
        Me.picOrden2.Image = Global.clsCompras.My.Resources.Resources.dimpletab_b2_over
        Me.picOrden2.Location = New System.Drawing.Point(1008, 0)
        Me.picOrden2.Name = "picOrden2"
        Me.picOrden2.Size = New System.Drawing.Size(144, 22)
        Me.picOrden2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picOrden2.TabIndex = 9
        Me.picOrden2.TabStop = False
        Me.picOrden2.Visible = False
        '
        'picComp2
        '
        Me.picComp2.Dock = System.Windows.Forms.DockStyle.Left
        Me.picComp2.Image = Global.clsCompras.My.Resources.Resources.dimpletab_b1_over
        Me.picComp2.Location = New System.Drawing.Point(864, 0)
        Me.picComp2.Name = "picComp2"
        Me.picComp2.Size = New System.Drawing.Size(144, 22)
        Me.picComp2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picComp2.TabIndex = 8
        Me.picComp2.TabStop = False
        Me.picComp2.Visible = False
        '
        'picDev1
        '
        Me.picDev1.Dock = System.Windows.Forms.DockStyle.Left
        Me.picDev1.Image = Global.clsCompras.My.Resources.Resources.dimpletab_b3
        Me.picDev1.Location = New System.Drawing.Point(720, 0)
        Me.picDev1.Name = "picDev1"
        Me.picDev1.Size = New System.Drawing.Size(144, 22)
        Me.picDev1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picDev1.TabIndex = 7
        Me.picDev1.TabStop = False
        Me.picDev1.Visible = False
        '
        'picOrden1
        '
        Me.picOrden1.Dock = System.Windows.Forms.DockStyle.Left
        Me.picOrden1.Image = Global.clsCompras.My.Resources.Resources.dimpletab_b21
        Me.picOrden1.Location = New System.Drawing.Point(576, 0)
        Me.picOrden1.Name = "picOrden1"
        Me.picOrden1.Size = New System.Drawing.Size(144, 22)
        Me.picOrden1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picOrden1.TabIndex = 6
        Me.picOrden1.TabStop = False
        Me.picOrden1.Visible = False
        '
        'picComp1
        '
        Me.picComp1.Dock = System.Windows.Forms.DockStyle.Left
        Me.picComp1.Image = Global.clsCompras.My.Resources.Resources.dimpletab_b12
        Me.picComp1.Location = New System.Drawing.Point(432, 0)
        Me.picComp1.Name = "picComp1"
        Me.picComp1.Size = New System.Drawing.Size(144, 22)
        Me.picComp1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picComp1.TabIndex = 5
        Me.picComp1.TabStop = False
        Me.picComp1.Visible = False
        '
        'imgDevoluciones
        '
        Me.imgDevoluciones.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgDevoluciones.Image = Global.clsCompras.My.Resources.Resources.dimpletab_b3
        Me.imgDevoluciones.Location = New System.Drawing.Point(288, 0)
        Me.imgDevoluciones.Name = "imgDevoluciones"
        Me.imgDevoluciones.Size = New System.Drawing.Size(144, 22)
        Me.imgDevoluciones.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgDevoluciones.TabIndex = 4
        Me.imgDevoluciones.TabStop = False
        '
        'imgOrden
        '
        Me.imgOrden.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgOrden.Image = Global.clsCompras.My.Resources.Resources.dimpletab_b21
        Me.imgOrden.Location = New System.Drawing.Point(144, 0)
        Me.imgOrden.Name = "imgOrden"
        Me.imgOrden.Size = New System.Drawing.Size(144, 22)
        Me.imgOrden.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgOrden.TabIndex = 3
        Me.imgOrden.TabStop = False
        '
        'imgCompra
        '
        Me.imgCompra.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgCompra.Image = Global.clsCompras.My.Resources.Resources.dimpletab_b12
        Me.imgCompra.Location = New System.Drawing.Point(0, 0)
        Me.imgCompra.Name = "imgCompra"
        Me.imgCompra.Size = New System.Drawing.Size(144, 22)
        Me.imgCompra.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgCompra.TabIndex = 2
        Me.imgCompra.TabStop = False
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
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(406, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Proveedor"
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
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(789, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Usuario"
        '
        'txtTotal
        '
        Me.txtTotal.Enabled = False
        Me.txtTotal.Location = New System.Drawing.Point(109, 3)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(38, 20)
        Me.txtTotal.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Total de Registros"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(186, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Registros por Pagina"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(366, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Ir a la Pagina"
        '
        'txtRegistros
        '
        Me.txtRegistros.Location = New System.Drawing.Point(297, 2)
        Me.txtRegistros.Name = "txtRegistros"
        Me.txtRegistros.Size = New System.Drawing.Size(38, 20)
        Me.txtRegistros.TabIndex = 29
        Me.txtRegistros.Text = "100"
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
        Me.Panel2.Location = New System.Drawing.Point(0, 480)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1143, 27)
        Me.Panel2.TabIndex = 48
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsCompras.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(1046, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 27)
        Me.btnCerrar.TabIndex = 31
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'cbxPaginas
        '
        Me.cbxPaginas.FormattingEnabled = True
        Me.cbxPaginas.Location = New System.Drawing.Point(441, 3)
        Me.cbxPaginas.Name = "cbxPaginas"
        Me.cbxPaginas.Size = New System.Drawing.Size(61, 21)
        Me.cbxPaginas.TabIndex = 28
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Tag = "CANCELAR"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 13
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Tag = "VER"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Tag = "NUEVO"
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton6, Me.ToolBarButton5})
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 35)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(1143, 36)
        Me.ToolBar1.TabIndex = 47
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 10
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Tag = "VISTAS"
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.ImageIndex = 7
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Tag = "SMART"
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.ImageIndex = 6
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Tag = "EXCEL"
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
        Me.txtFechaI.Location = New System.Drawing.Point(197, 8)
        Me.txtFechaI.MaxCaracteres = 16
        Me.txtFechaI.Name = "txtFechaI"
        Me.txtFechaI.Oracion = False
        Me.txtFechaI.Password = False
        Me.txtFechaI.PoderEscribir = True
        Me.txtFechaI.Rojo = False
        Me.txtFechaI.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaI.TabIndex = 2
        Me.txtFechaI.Texto = Nothing
        Me.txtFechaI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.FechaCorta
        Me.txtFechaI.Valor = 0.0R
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(129, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Del Periodo"
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(992, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(23, 23)
        Me.Button1.TabIndex = 12
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnMostrar
        '
        Me.btnMostrar.Image = CType(resources.GetObject("btnMostrar.Image"), System.Drawing.Image)
        Me.btnMostrar.Location = New System.Drawing.Point(946, 6)
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(40, 23)
        Me.btnMostrar.TabIndex = 11
        Me.btnMostrar.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Mostrar las Compras"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel3.Controls.Add(Me.txtFolioFin)
        Me.Panel3.Controls.Add(Me.txtFolioIni)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.txtProveedor)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.txtUsuario)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.txtFechaF)
        Me.Panel3.Controls.Add(Me.txtFechaI)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.btnMostrar)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1143, 35)
        Me.Panel3.TabIndex = 49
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
        Me.txtFechaF.Location = New System.Drawing.Point(290, 7)
        Me.txtFechaF.MaxCaracteres = 16
        Me.txtFechaF.Name = "txtFechaF"
        Me.txtFechaF.Oracion = False
        Me.txtFechaF.Password = False
        Me.txtFechaF.PoderEscribir = True
        Me.txtFechaF.Rojo = False
        Me.txtFechaF.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaF.TabIndex = 3
        Me.txtFechaF.Texto = Nothing
        Me.txtFechaF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.FechaCorta
        Me.txtFechaF.Valor = 0.0R
        '
        'btnCedula
        '
        Me.btnCedula.Location = New System.Drawing.Point(465, 41)
        Me.btnCedula.Name = "btnCedula"
        Me.btnCedula.Size = New System.Drawing.Size(93, 24)
        Me.btnCedula.TabIndex = 51
        Me.btnCedula.Text = "Cédula fiscal"
        Me.btnCedula.UseVisualStyleBackColor = True
        '
        'frmListadoCompras
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1143, 507)
        Me.Controls.Add(Me.btnCedula)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Panel3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmListadoCompras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado Documentos de Compra"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.picDev2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOrden2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picComp2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDev1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOrden1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picComp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgDevoluciones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgOrden, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCompra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridAux, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFolioFin As ClassLibrary1.UserControl1
    Friend WithEvents txtFolioIni As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents picDev2 As System.Windows.Forms.PictureBox
    Friend WithEvents picOrden2 As System.Windows.Forms.PictureBox
    Friend WithEvents picComp2 As System.Windows.Forms.PictureBox
    Friend WithEvents picDev1 As System.Windows.Forms.PictureBox
    Friend WithEvents picOrden1 As System.Windows.Forms.PictureBox
    Friend WithEvents picComp1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgDevoluciones As System.Windows.Forms.PictureBox
    Friend WithEvents imgOrden As System.Windows.Forms.PictureBox
    Friend WithEvents imgCompra As System.Windows.Forms.PictureBox
    Friend WithEvents gridAux As System.Windows.Forms.DataGridView
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRegistros As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents cbxPaginas As System.Windows.Forms.ComboBox
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtFechaI As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnMostrar As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtFechaF As ClassLibrary1.UserControl1
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCedula As System.Windows.Forms.Button
End Class
