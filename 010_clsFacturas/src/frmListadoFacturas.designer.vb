<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoFacturas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoFacturas))
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.gridAux = New System.Windows.Forms.DataGridView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.imgDevoluciones2 = New System.Windows.Forms.PictureBox()
        Me.imgCotizaciones2 = New System.Windows.Forms.PictureBox()
        Me.imgPedidos2 = New System.Windows.Forms.PictureBox()
        Me.imgRemisiones2 = New System.Windows.Forms.PictureBox()
        Me.imgFact2 = New System.Windows.Forms.PictureBox()
        Me.imgDevoluciones1 = New System.Windows.Forms.PictureBox()
        Me.imgCotizaciones1 = New System.Windows.Forms.PictureBox()
        Me.imgPedidos1 = New System.Windows.Forms.PictureBox()
        Me.imgRemisiones1 = New System.Windows.Forms.PictureBox()
        Me.imgFacturas1 = New System.Windows.Forms.PictureBox()
        Me.imgDevoluciones = New System.Windows.Forms.PictureBox()
        Me.imgCotizaciones = New System.Windows.Forms.PictureBox()
        Me.imgPedidos = New System.Windows.Forms.PictureBox()
        Me.imgRemision = New System.Windows.Forms.PictureBox()
        Me.imgFactura = New System.Windows.Forms.PictureBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbxPaginas = New System.Windows.Forms.ComboBox()
        Me.txtRegistros = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtFolioFin = New ClassLibrary1.UserControl1()
        Me.txtFolioIni = New ClassLibrary1.UserControl1()
        Me.txtSerie = New ClassLibrary1.UserControl1()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.txtFechaF = New ClassLibrary1.UserControl1()
        Me.txtFechaI = New ClassLibrary1.UserControl1()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnMostrar = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton10 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton()
        Me.FACTURAPERIODO = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCedula = New System.Windows.Forms.Button()
        Me.btnResumen = New System.Windows.Forms.Button()
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton13 = New System.Windows.Forms.ToolBarButton()
        Me.Panel4.SuspendLayout()
        CType(Me.gridAux, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.imgDevoluciones2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCotizaciones2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPedidos2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgRemisiones2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgFact2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDevoluciones1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCotizaciones1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPedidos1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgRemisiones1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgFacturas1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDevoluciones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCotizaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPedidos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgRemision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgFactura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(486, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Folio"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(665, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Serie"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(312, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Cliente"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TreeView1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(96, 433)
        Me.Panel4.TabIndex = 47
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(96, 433)
        Me.TreeView1.TabIndex = 27
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(757, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Usuario"
        '
        'gridAux
        '
        Me.gridAux.AllowUserToAddRows = False
        Me.gridAux.AllowUserToDeleteRows = False
        Me.gridAux.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAux.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridAux.Location = New System.Drawing.Point(1039, -91)
        Me.gridAux.Margin = New System.Windows.Forms.Padding(5)
        Me.gridAux.Name = "gridAux"
        Me.gridAux.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridAux.Size = New System.Drawing.Size(127, 121)
        Me.gridAux.TabIndex = 50
        Me.gridAux.Visible = False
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
        Me.SplitContainer1.Size = New System.Drawing.Size(1305, 433)
        Me.SplitContainer1.SplitterDistance = 96
        Me.SplitContainer1.TabIndex = 49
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
        Me.Grid.Size = New System.Drawing.Size(1205, 408)
        Me.Grid.TabIndex = 54
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.imgDevoluciones2)
        Me.Panel1.Controls.Add(Me.imgCotizaciones2)
        Me.Panel1.Controls.Add(Me.imgPedidos2)
        Me.Panel1.Controls.Add(Me.imgRemisiones2)
        Me.Panel1.Controls.Add(Me.imgFact2)
        Me.Panel1.Controls.Add(Me.imgDevoluciones1)
        Me.Panel1.Controls.Add(Me.imgCotizaciones1)
        Me.Panel1.Controls.Add(Me.imgPedidos1)
        Me.Panel1.Controls.Add(Me.imgRemisiones1)
        Me.Panel1.Controls.Add(Me.imgFacturas1)
        Me.Panel1.Controls.Add(Me.imgDevoluciones)
        Me.Panel1.Controls.Add(Me.imgCotizaciones)
        Me.Panel1.Controls.Add(Me.imgPedidos)
        Me.Panel1.Controls.Add(Me.imgRemision)
        Me.Panel1.Controls.Add(Me.imgFactura)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 408)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1205, 25)
        Me.Panel1.TabIndex = 52
        '
        'imgDevoluciones2
        '
        Me.imgDevoluciones2.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgDevoluciones2.Image = My.Resources.Resources.dimpletab_b5_over
        Me.imgDevoluciones2.Location = New System.Drawing.Point(1372, 0)
        Me.imgDevoluciones2.Name = "imgDevoluciones2"
        Me.imgDevoluciones2.Size = New System.Drawing.Size(98, 25)
        Me.imgDevoluciones2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgDevoluciones2.TabIndex = 58
        Me.imgDevoluciones2.TabStop = False
        Me.imgDevoluciones2.Visible = False
        '
        'imgCotizaciones2
        '
        Me.imgCotizaciones2.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgCotizaciones2.Image = My.Resources.Resources.dimpletab_b4_over
        Me.imgCotizaciones2.Location = New System.Drawing.Point(1274, 0)
        Me.imgCotizaciones2.Name = "imgCotizaciones2"
        Me.imgCotizaciones2.Size = New System.Drawing.Size(98, 25)
        Me.imgCotizaciones2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgCotizaciones2.TabIndex = 57
        Me.imgCotizaciones2.TabStop = False
        Me.imgCotizaciones2.Visible = False
        '
        'imgPedidos2
        '
        Me.imgPedidos2.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgPedidos2.Image = My.Resources.Resources.dimpletab_b3_over
        Me.imgPedidos2.Location = New System.Drawing.Point(1176, 0)
        Me.imgPedidos2.Name = "imgPedidos2"
        Me.imgPedidos2.Size = New System.Drawing.Size(98, 25)
        Me.imgPedidos2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPedidos2.TabIndex = 56
        Me.imgPedidos2.TabStop = False
        Me.imgPedidos2.Visible = False
        '
        'imgRemisiones2
        '
        Me.imgRemisiones2.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgRemisiones2.Image = My.Resources.Resources.dimpletab_b2_over
        Me.imgRemisiones2.Location = New System.Drawing.Point(1078, 0)
        Me.imgRemisiones2.Name = "imgRemisiones2"
        Me.imgRemisiones2.Size = New System.Drawing.Size(98, 25)
        Me.imgRemisiones2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgRemisiones2.TabIndex = 55
        Me.imgRemisiones2.TabStop = False
        Me.imgRemisiones2.Visible = False
        '
        'imgFact2
        '
        Me.imgFact2.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgFact2.Image = My.Resources.Resources.dimpletab_b1_over
        Me.imgFact2.Location = New System.Drawing.Point(980, 0)
        Me.imgFact2.Name = "imgFact2"
        Me.imgFact2.Size = New System.Drawing.Size(98, 25)
        Me.imgFact2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgFact2.TabIndex = 54
        Me.imgFact2.TabStop = False
        Me.imgFact2.Visible = False
        '
        'imgDevoluciones1
        '
        Me.imgDevoluciones1.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgDevoluciones1.Image = My.Resources.Resources.dimpletab_b5
        Me.imgDevoluciones1.Location = New System.Drawing.Point(882, 0)
        Me.imgDevoluciones1.Name = "imgDevoluciones1"
        Me.imgDevoluciones1.Size = New System.Drawing.Size(98, 25)
        Me.imgDevoluciones1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgDevoluciones1.TabIndex = 12
        Me.imgDevoluciones1.TabStop = False
        Me.imgDevoluciones1.Visible = False
        '
        'imgCotizaciones1
        '
        Me.imgCotizaciones1.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgCotizaciones1.Image = My.Resources.Resources.dimpletab_b4
        Me.imgCotizaciones1.Location = New System.Drawing.Point(784, 0)
        Me.imgCotizaciones1.Name = "imgCotizaciones1"
        Me.imgCotizaciones1.Size = New System.Drawing.Size(98, 25)
        Me.imgCotizaciones1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgCotizaciones1.TabIndex = 11
        Me.imgCotizaciones1.TabStop = False
        Me.imgCotizaciones1.Visible = False
        '
        'imgPedidos1
        '
        Me.imgPedidos1.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgPedidos1.Image = My.Resources.Resources.dimpletab_b3
        Me.imgPedidos1.Location = New System.Drawing.Point(686, 0)
        Me.imgPedidos1.Name = "imgPedidos1"
        Me.imgPedidos1.Size = New System.Drawing.Size(98, 25)
        Me.imgPedidos1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPedidos1.TabIndex = 10
        Me.imgPedidos1.TabStop = False
        Me.imgPedidos1.Visible = False
        '
        'imgRemisiones1
        '
        Me.imgRemisiones1.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgRemisiones1.Image = My.Resources.Resources.dimpletab_b2
        Me.imgRemisiones1.Location = New System.Drawing.Point(588, 0)
        Me.imgRemisiones1.Name = "imgRemisiones1"
        Me.imgRemisiones1.Size = New System.Drawing.Size(98, 25)
        Me.imgRemisiones1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgRemisiones1.TabIndex = 9
        Me.imgRemisiones1.TabStop = False
        Me.imgRemisiones1.Visible = False
        '
        'imgFacturas1
        '
        Me.imgFacturas1.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgFacturas1.Image = My.Resources.Resources.dimpletab_b1
        Me.imgFacturas1.Location = New System.Drawing.Point(490, 0)
        Me.imgFacturas1.Name = "imgFacturas1"
        Me.imgFacturas1.Size = New System.Drawing.Size(98, 25)
        Me.imgFacturas1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgFacturas1.TabIndex = 8
        Me.imgFacturas1.TabStop = False
        Me.imgFacturas1.Visible = False
        '
        'imgDevoluciones
        '
        Me.imgDevoluciones.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgDevoluciones.Image = My.Resources.Resources.dimpletab_b5
        Me.imgDevoluciones.Location = New System.Drawing.Point(392, 0)
        Me.imgDevoluciones.Name = "imgDevoluciones"
        Me.imgDevoluciones.Size = New System.Drawing.Size(98, 25)
        Me.imgDevoluciones.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgDevoluciones.TabIndex = 7
        Me.imgDevoluciones.TabStop = False
        '
        'imgCotizaciones
        '
        Me.imgCotizaciones.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgCotizaciones.Image = My.Resources.Resources.dimpletab_b4
        Me.imgCotizaciones.Location = New System.Drawing.Point(294, 0)
        Me.imgCotizaciones.Name = "imgCotizaciones"
        Me.imgCotizaciones.Size = New System.Drawing.Size(98, 25)
        Me.imgCotizaciones.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgCotizaciones.TabIndex = 6
        Me.imgCotizaciones.TabStop = False
        '
        'imgPedidos
        '
        Me.imgPedidos.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgPedidos.Image = My.Resources.Resources.dimpletab_b3
        Me.imgPedidos.Location = New System.Drawing.Point(196, 0)
        Me.imgPedidos.Name = "imgPedidos"
        Me.imgPedidos.Size = New System.Drawing.Size(98, 25)
        Me.imgPedidos.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPedidos.TabIndex = 5
        Me.imgPedidos.TabStop = False
        '
        'imgRemision
        '
        Me.imgRemision.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgRemision.Image = My.Resources.Resources.dimpletab_b2
        Me.imgRemision.Location = New System.Drawing.Point(98, 0)
        Me.imgRemision.Name = "imgRemision"
        Me.imgRemision.Size = New System.Drawing.Size(98, 25)
        Me.imgRemision.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgRemision.TabIndex = 4
        Me.imgRemision.TabStop = False
        '
        'imgFactura
        '
        Me.imgFactura.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgFactura.Image = My.Resources.Resources.dimpletab_b1
        Me.imgFactura.Location = New System.Drawing.Point(0, 0)
        Me.imgFactura.Name = "imgFactura"
        Me.imgFactura.Size = New System.Drawing.Size(98, 25)
        Me.imgFactura.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgFactura.TabIndex = 3
        Me.imgFactura.TabStop = False
        '
        'txtTotal
        '
        Me.txtTotal.Enabled = False
        Me.txtTotal.Location = New System.Drawing.Point(109, 1)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(38, 20)
        Me.txtTotal.TabIndex = 30
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Tag = "CANCELAR"
        Me.ToolBarButton3.ToolTipText = "Cancelar documento"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Total de Registros"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(186, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Registros por Pagina"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(366, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Ir a la Pagina"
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
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel3.Controls.Add(Me.txtFolioFin)
        Me.Panel3.Controls.Add(Me.gridAux)
        Me.Panel3.Controls.Add(Me.txtFolioIni)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.txtSerie)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.txtCliente)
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
        Me.Panel3.Location = New System.Drawing.Point(0, 36)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1305, 35)
        Me.Panel3.TabIndex = 48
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
        Me.txtFolioFin.Location = New System.Drawing.Point(578, 7)
        Me.txtFolioFin.MaxCaracteres = 16
        Me.txtFolioFin.Name = "txtFolioFin"
        Me.txtFolioFin.Oracion = False
        Me.txtFolioFin.Password = False
        Me.txtFolioFin.PoderEscribir = True
        Me.txtFolioFin.Rojo = False
        Me.txtFolioFin.Size = New System.Drawing.Size(51, 20)
        Me.txtFolioFin.TabIndex = 8
        Me.txtFolioFin.Texto = ""
        Me.txtFolioFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDEntero32
        Me.txtFolioFin.Valor = 0R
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
        Me.txtFolioIni.Location = New System.Drawing.Point(521, 7)
        Me.txtFolioIni.MaxCaracteres = 16
        Me.txtFolioIni.Name = "txtFolioIni"
        Me.txtFolioIni.Oracion = False
        Me.txtFolioIni.Password = False
        Me.txtFolioIni.PoderEscribir = True
        Me.txtFolioIni.Rojo = False
        Me.txtFolioIni.Size = New System.Drawing.Size(51, 20)
        Me.txtFolioIni.TabIndex = 7
        Me.txtFolioIni.Texto = ""
        Me.txtFolioIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDEntero32
        Me.txtFolioIni.Valor = 0R
        '
        'txtSerie
        '
        Me.txtSerie.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSerie.Azul = False
        Me.txtSerie.BackColor = System.Drawing.SystemColors.Control
        Me.txtSerie.Bloqueado = False
        Me.txtSerie.ButtonVisible = False
        Me.txtSerie.Fecha = New Date(CType(0, Long))
        Me.txtSerie.Hora = Nothing
        Me.txtSerie.Location = New System.Drawing.Point(700, 7)
        Me.txtSerie.MaxCaracteres = 16
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Password = False
        Me.txtSerie.PoderEscribir = True
        Me.txtSerie.Rojo = False
        Me.txtSerie.Size = New System.Drawing.Size(51, 20)
        Me.txtSerie.TabIndex = 10
        Me.txtSerie.Texto = ""
        Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDEntero32
        Me.txtSerie.Valor = 0R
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
        Me.txtCliente.Location = New System.Drawing.Point(357, 7)
        Me.txtCliente.MaxCaracteres = 16
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.PoderEscribir = True
        Me.txtCliente.Rojo = False
        Me.txtCliente.Size = New System.Drawing.Size(87, 20)
        Me.txtCliente.TabIndex = 5
        Me.txtCliente.Texto = ""
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDEntero32
        Me.txtCliente.Valor = 0R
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
        Me.txtUsuario.Location = New System.Drawing.Point(806, 7)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(87, 20)
        Me.txtUsuario.TabIndex = 12
        Me.txtUsuario.Texto = ""
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TDEntero32
        Me.txtUsuario.Valor = 0R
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
        Me.txtFechaF.Location = New System.Drawing.Point(202, 7)
        Me.txtFechaF.MaxCaracteres = 16
        Me.txtFechaF.Name = "txtFechaF"
        Me.txtFechaF.Oracion = False
        Me.txtFechaF.Password = False
        Me.txtFechaF.PoderEscribir = True
        Me.txtFechaF.Rojo = False
        Me.txtFechaF.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaF.TabIndex = 3
        Me.txtFechaF.Texto = Nothing
        Me.txtFechaF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaF.Valor = 0R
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
        Me.txtFechaI.Location = New System.Drawing.Point(109, 8)
        Me.txtFechaI.MaxCaracteres = 16
        Me.txtFechaI.Name = "txtFechaI"
        Me.txtFechaI.Oracion = False
        Me.txtFechaI.Password = False
        Me.txtFechaI.PoderEscribir = True
        Me.txtFechaI.Rojo = False
        Me.txtFechaI.Size = New System.Drawing.Size(87, 20)
        Me.txtFechaI.TabIndex = 2
        Me.txtFechaI.Texto = Nothing
        Me.txtFechaI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaI.Valor = 0R
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(64, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Periodo"
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(976, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(23, 23)
        Me.Button1.TabIndex = 14
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btnMostrar
        '
        Me.btnMostrar.Image = CType(resources.GetObject("btnMostrar.Image"), System.Drawing.Image)
        Me.btnMostrar.Location = New System.Drawing.Point(930, 6)
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(40, 23)
        Me.btnMostrar.TabIndex = 13
        Me.btnMostrar.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(10, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Filtros"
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
        Me.Panel2.Location = New System.Drawing.Point(0, 504)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1305, 23)
        Me.Panel2.TabIndex = 47
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(1208, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 23)
        Me.btnCerrar.TabIndex = 15
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 13
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Tag = "VER"
        Me.ToolBarButton2.ToolTipText = "Consultar documento"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Tag = "NUEVO"
        Me.ToolBarButton1.ToolTipText = "Nuevo documento"
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton7, Me.ToolBarButton8, Me.ToolBarButton6, Me.ToolBarButton10, Me.ToolBarButton5, Me.ToolBarButton9, Me.FACTURAPERIODO, Me.ToolBarButton11, Me.ToolBarButton12, Me.ToolBarButton13})
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(1305, 36)
        Me.ToolBar1.TabIndex = 46
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 10
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Tag = "VISTAS"
        Me.ToolBarButton4.ToolTipText = "Seleccionar Vista"
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.ImageIndex = 7
        Me.ToolBarButton7.Name = "ToolBarButton7"
        Me.ToolBarButton7.Tag = "SMART"
        Me.ToolBarButton7.ToolTipText = "Filtro Inteligente"
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.ImageIndex = 6
        Me.ToolBarButton8.Name = "ToolBarButton8"
        Me.ToolBarButton8.Tag = "EXCEL"
        Me.ToolBarButton8.ToolTipText = "Exportar a Excel"
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.ImageIndex = 14
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Tag = "FACT"
        Me.ToolBarButton6.ToolTipText = "Factura del dia"
        Me.ToolBarButton6.Visible = False
        '
        'ToolBarButton10
        '
        Me.ToolBarButton10.ImageIndex = 12
        Me.ToolBarButton10.Name = "ToolBarButton10"
        Me.ToolBarButton10.Tag = "COMP"
        Me.ToolBarButton10.ToolTipText = "Aplicar/Consultar REP (1/1)"
        Me.ToolBarButton10.Visible = False
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.ImageIndex = 16
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Tag = "PAGOS"
        Me.ToolBarButton5.ToolTipText = "Recibo electrónico de pago (REP)"
        Me.ToolBarButton5.Visible = False
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.ImageIndex = 17
        Me.ToolBarButton9.Name = "ToolBarButton9"
        Me.ToolBarButton9.Tag = "LISTADO"
        Me.ToolBarButton9.ToolTipText = "Listado de REP"
        Me.ToolBarButton9.Visible = False
        '
        'FACTURAPERIODO
        '
        Me.FACTURAPERIODO.ImageIndex = 14
        Me.FACTURAPERIODO.Name = "FACTURAPERIODO"
        Me.FACTURAPERIODO.Tag = "FACTURAPERIODO"
        Me.FACTURAPERIODO.ToolTipText = "Factura del periodo"
        Me.FACTURAPERIODO.Visible = False
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.ImageIndex = 18
        Me.ToolBarButton11.Name = "ToolBarButton11"
        Me.ToolBarButton11.Tag = "EDI"
        Me.ToolBarButton11.ToolTipText = "Pedidos EDI"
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
        Me.ImageList1.Images.SetKeyName(14, "calendar.png")
        Me.ImageList1.Images.SetKeyName(15, "1422058902_699748-icon-102-document-file-xml-24.png")
        Me.ImageList1.Images.SetKeyName(16, "payment.png")
        Me.ImageList1.Images.SetKeyName(17, "list_accept.png")
        Me.ImageList1.Images.SetKeyName(18, "find_in_document.png")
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
        'btnCedula
        '
        Me.btnCedula.Location = New System.Drawing.Point(521, 7)
        Me.btnCedula.Name = "btnCedula"
        Me.btnCedula.Size = New System.Drawing.Size(75, 23)
        Me.btnCedula.TabIndex = 50
        Me.btnCedula.Text = "Ced Fiscal"
        Me.btnCedula.UseVisualStyleBackColor = True
        '
        'btnResumen
        '
        Me.btnResumen.Location = New System.Drawing.Point(602, 7)
        Me.btnResumen.Name = "btnResumen"
        Me.btnResumen.Size = New System.Drawing.Size(75, 23)
        Me.btnResumen.TabIndex = 51
        Me.btnResumen.Text = "Resumen"
        Me.btnResumen.UseVisualStyleBackColor = True
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.ImageIndex = 16
        Me.ToolBarButton12.Name = "ToolBarButton12"
        Me.ToolBarButton12.Tag = "PEDIDO"
        '
        'ToolBarButton13
        '
        Me.ToolBarButton13.ImageIndex = 15
        Me.ToolBarButton13.Name = "ToolBarButton13"
        Me.ToolBarButton13.Tag = "CFDI"
        Me.ToolBarButton13.ToolTipText = "Listado de CFDI"
        '
        'frmListadoFacturas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1305, 527)
        Me.Controls.Add(Me.btnResumen)
        Me.Controls.Add(Me.btnCedula)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ToolBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmListadoFacturas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado de documentos de venta"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel4.ResumeLayout(False)
        CType(Me.gridAux, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.imgDevoluciones2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCotizaciones2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPedidos2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgRemisiones2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgFact2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgDevoluciones1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCotizaciones1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPedidos1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgRemisiones1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgFacturas1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgDevoluciones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCotizaciones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPedidos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgRemision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgFactura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFolioFin As ClassLibrary1.UserControl1
    Friend WithEvents txtFolioIni As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSerie As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents gridAux As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnMostrar As System.Windows.Forms.Button
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbxPaginas As System.Windows.Forms.ComboBox
    Friend WithEvents txtRegistros As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtFechaF As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaI As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton10 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents imgDevoluciones2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgCotizaciones2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgPedidos2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgRemisiones2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgFact2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgDevoluciones1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgCotizaciones1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgPedidos1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgRemisiones1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgFacturas1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgDevoluciones As System.Windows.Forms.PictureBox
    Friend WithEvents imgCotizaciones As System.Windows.Forms.PictureBox
    Friend WithEvents imgPedidos As System.Windows.Forms.PictureBox
    Friend WithEvents imgRemision As System.Windows.Forms.PictureBox
    Friend WithEvents imgFactura As System.Windows.Forms.PictureBox
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents btnCedula As System.Windows.Forms.Button
    Friend WithEvents FACTURAPERIODO As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnResumen As System.Windows.Forms.Button
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton13 As System.Windows.Forms.ToolBarButton
End Class
