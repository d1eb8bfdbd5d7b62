<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnalisisPOS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnalisisPOS))
        Me.btnTop = New System.Windows.Forms.Button()
        Me.btnHora = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.gridRango = New System.Windows.Forms.DataGridView()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.radVentasMontos = New System.Windows.Forms.RadioButton()
        Me.radVentasTickets = New System.Windows.Forms.RadioButton()
        Me.btnBarraRangos = New System.Windows.Forms.Button()
        Me.btnPieRangos = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabControl3 = New System.Windows.Forms.TabControl()
        Me.tabRangos = New System.Windows.Forms.TabPage()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.txtRangoInicial = New ClassLibrary1.UserControl1()
        Me.btnRango = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtIncremento = New ClassLibrary1.UserControl1()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtRangoFinal = New ClassLibrary1.UserControl1()
        Me.radMontos = New System.Windows.Forms.RadioButton()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.gridHora = New System.Windows.Forms.DataGridView()
        Me.radTickets = New System.Windows.Forms.RadioButton()
        Me.btnBarraHoras = New System.Windows.Forms.Button()
        Me.txtHoraFinal = New ClassLibrary1.UserControl1()
        Me.btnPieHoras = New System.Windows.Forms.Button()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.txtHoraInicial = New ClassLibrary1.UserControl1()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TabControl = New ExtControls.ExtendedTabControl()
        Me.tabVentas = New System.Windows.Forms.TabPage()
        Me.GridVentas = New System.Windows.Forms.DataGridView()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.btnVentas = New System.Windows.Forms.Button()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtVentaTotal = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPromedioTicket = New ClassLibrary1.UserControl1()
        Me.txtNumeroTickets = New ClassLibrary1.UserControl1()
        Me.tabUtilidades = New System.Windows.Forms.TabPage()
        Me.TabControl4 = New System.Windows.Forms.TabControl()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.gridUtilidad = New System.Windows.Forms.DataGridView()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.btnUtilidades = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txtUtilidad = New ClassLibrary1.UserControl1()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tabTops = New System.Windows.Forms.TabPage()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Informe = New System.Windows.Forms.TabPage()
        Me.gridTop = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.panelGraficaTops = New System.Windows.Forms.Panel()
        Me.btnBarraHora = New System.Windows.Forms.Button()
        Me.btnPieHora = New System.Windows.Forms.Button()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.radPiezas = New System.Windows.Forms.RadioButton()
        Me.txtTops = New ClassLibrary1.UserControl1()
        Me.radVentas = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.radMargen = New System.Windows.Forms.RadioButton()
        Me.tabHoras = New System.Windows.Forms.TabPage()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExpExcel = New System.Windows.Forms.Button()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.chkPagados = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtFechaFin = New ClassLibrary1.UserControl1()
        Me.txtFechaIni = New ClassLibrary1.UserControl1()
        Me.chkActivos = New System.Windows.Forms.CheckBox()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        CType(Me.gridRango, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.tabRangos.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.gridHora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.tabVentas.SuspendLayout()
        CType(Me.GridVentas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel11.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.tabUtilidades.SuspendLayout()
        Me.TabControl4.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        CType(Me.gridUtilidad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.tabTops.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.Informe.SuspendLayout()
        CType(Me.gridTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.panelGraficaTops.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.tabHoras.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnTop
        '
        Me.btnTop.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnTop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTop.Location = New System.Drawing.Point(399, 49)
        Me.btnTop.Name = "btnTop"
        Me.btnTop.Size = New System.Drawing.Size(80, 23)
        Me.btnTop.TabIndex = 118
        Me.btnTop.Text = "Mostrar"
        Me.btnTop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTop.UseVisualStyleBackColor = True
        '
        'btnHora
        '
        Me.btnHora.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnHora.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHora.Location = New System.Drawing.Point(210, 24)
        Me.btnHora.Name = "btnHora"
        Me.btnHora.Size = New System.Drawing.Size(80, 23)
        Me.btnHora.TabIndex = 125
        Me.btnHora.Text = "Mostrar"
        Me.btnHora.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnHora.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 120
        Me.Label1.Text = "Hora Inicial"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 13)
        Me.Label7.TabIndex = 121
        Me.Label7.Text = "Hora Final"
        '
        'gridRango
        '
        Me.gridRango.AllowUserToAddRows = False
        Me.gridRango.AllowUserToDeleteRows = False
        Me.gridRango.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridRango.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridRango.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridRango.Location = New System.Drawing.Point(3, 3)
        Me.gridRango.Margin = New System.Windows.Forms.Padding(5)
        Me.gridRango.Name = "gridRango"
        Me.gridRango.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridRango.Size = New System.Drawing.Size(1011, 378)
        Me.gridRango.TabIndex = 53
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Panel13)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(1017, 384)
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.Text = "Gráfica"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.radVentasMontos)
        Me.Panel13.Controls.Add(Me.radVentasTickets)
        Me.Panel13.Controls.Add(Me.btnBarraRangos)
        Me.Panel13.Controls.Add(Me.btnPieRangos)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(3, 3)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1011, 31)
        Me.Panel13.TabIndex = 57
        '
        'radVentasMontos
        '
        Me.radVentasMontos.AutoSize = True
        Me.radVentasMontos.Location = New System.Drawing.Point(210, 7)
        Me.radVentasMontos.Name = "radVentasMontos"
        Me.radVentasMontos.Size = New System.Drawing.Size(100, 17)
        Me.radVentasMontos.TabIndex = 3
        Me.radVentasMontos.Text = "Gráficar Montos"
        Me.radVentasMontos.UseVisualStyleBackColor = True
        '
        'radVentasTickets
        '
        Me.radVentasTickets.AutoSize = True
        Me.radVentasTickets.Checked = True
        Me.radVentasTickets.Location = New System.Drawing.Point(104, 8)
        Me.radVentasTickets.Name = "radVentasTickets"
        Me.radVentasTickets.Size = New System.Drawing.Size(100, 17)
        Me.radVentasTickets.TabIndex = 2
        Me.radVentasTickets.TabStop = True
        Me.radVentasTickets.Text = "Gráficar Tickets"
        Me.radVentasTickets.UseVisualStyleBackColor = True
        '
        'btnBarraRangos
        '
        Me.btnBarraRangos.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnBarraRangos.Image = My.Resources.Resources._1378089661_pie_chart_graph
        Me.btnBarraRangos.Location = New System.Drawing.Point(44, 0)
        Me.btnBarraRangos.Name = "btnBarraRangos"
        Me.btnBarraRangos.Size = New System.Drawing.Size(44, 31)
        Me.btnBarraRangos.TabIndex = 1
        Me.btnBarraRangos.UseVisualStyleBackColor = True
        '
        'btnPieRangos
        '
        Me.btnPieRangos.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPieRangos.Image = My.Resources.Resources._1378089700_pie_chart_diagram
        Me.btnPieRangos.Location = New System.Drawing.Point(0, 0)
        Me.btnPieRangos.Name = "btnPieRangos"
        Me.btnPieRangos.Size = New System.Drawing.Size(44, 31)
        Me.btnPieRangos.TabIndex = 0
        Me.btnPieRangos.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.gridRango)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1017, 384)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Informe"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.TabPage4)
        Me.TabControl3.Controls.Add(Me.TabPage5)
        Me.TabControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl3.Location = New System.Drawing.Point(0, 50)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(1025, 410)
        Me.TabControl3.TabIndex = 134
        '
        'tabRangos
        '
        Me.tabRangos.Controls.Add(Me.TabControl3)
        Me.tabRangos.Controls.Add(Me.Panel9)
        Me.tabRangos.Location = New System.Drawing.Point(4, 22)
        Me.tabRangos.Name = "tabRangos"
        Me.tabRangos.Size = New System.Drawing.Size(1025, 460)
        Me.tabRangos.TabIndex = 4
        Me.tabRangos.Text = "Rangos de Ventas"
        Me.tabRangos.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txtRangoInicial)
        Me.Panel9.Controls.Add(Me.btnRango)
        Me.Panel9.Controls.Add(Me.Label9)
        Me.Panel9.Controls.Add(Me.txtIncremento)
        Me.Panel9.Controls.Add(Me.Label8)
        Me.Panel9.Controls.Add(Me.Label10)
        Me.Panel9.Controls.Add(Me.txtRangoFinal)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1025, 50)
        Me.Panel9.TabIndex = 133
        '
        'txtRangoInicial
        '
        Me.txtRangoInicial.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRangoInicial.BackColor = System.Drawing.SystemColors.Control
        Me.txtRangoInicial.ButtonVisible = False
        Me.txtRangoInicial.Fecha = New Date(CType(0, Long))
        Me.txtRangoInicial.Hora = Nothing
        Me.txtRangoInicial.Location = New System.Drawing.Point(82, 12)
        Me.txtRangoInicial.MaxCaracteres = 16
        Me.txtRangoInicial.Name = "txtRangoInicial"
        Me.txtRangoInicial.Oracion = False
        Me.txtRangoInicial.Password = False
        Me.txtRangoInicial.Size = New System.Drawing.Size(94, 20)
        Me.txtRangoInicial.TabIndex = 128
        Me.txtRangoInicial.Texto = ""
        Me.txtRangoInicial.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtRangoInicial.Valor = CType(1, Double)
        '
        'btnRango
        '
        Me.btnRango.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRango.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRango.Location = New System.Drawing.Point(552, 9)
        Me.btnRango.Name = "btnRango"
        Me.btnRango.Size = New System.Drawing.Size(80, 23)
        Me.btnRango.TabIndex = 132
        Me.btnRango.Text = "Mostrar"
        Me.btnRango.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRango.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(11, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 13)
        Me.Label9.TabIndex = 126
        Me.Label9.Text = "Rango Inicial"
        '
        'txtIncremento
        '
        Me.txtIncremento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIncremento.BackColor = System.Drawing.SystemColors.Control
        Me.txtIncremento.ButtonVisible = False
        Me.txtIncremento.Fecha = New Date(CType(0, Long))
        Me.txtIncremento.Hora = Nothing
        Me.txtIncremento.Location = New System.Drawing.Point(452, 12)
        Me.txtIncremento.MaxCaracteres = 16
        Me.txtIncremento.Name = "txtIncremento"
        Me.txtIncremento.Oracion = False
        Me.txtIncremento.Password = False
        Me.txtIncremento.Size = New System.Drawing.Size(94, 20)
        Me.txtIncremento.TabIndex = 131
        Me.txtIncremento.Texto = ""
        Me.txtIncremento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtIncremento.Valor = CType(50, Double)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(188, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 127
        Me.Label8.Text = "Rango Final"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(381, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 13)
        Me.Label10.TabIndex = 130
        Me.Label10.Text = "Incremento"
        '
        'txtRangoFinal
        '
        Me.txtRangoFinal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRangoFinal.BackColor = System.Drawing.SystemColors.Control
        Me.txtRangoFinal.ButtonVisible = False
        Me.txtRangoFinal.Fecha = New Date(CType(0, Long))
        Me.txtRangoFinal.Hora = Nothing
        Me.txtRangoFinal.Location = New System.Drawing.Point(259, 12)
        Me.txtRangoFinal.MaxCaracteres = 16
        Me.txtRangoFinal.Name = "txtRangoFinal"
        Me.txtRangoFinal.Oracion = False
        Me.txtRangoFinal.Password = False
        Me.txtRangoFinal.Size = New System.Drawing.Size(94, 20)
        Me.txtRangoFinal.TabIndex = 129
        Me.txtRangoFinal.Texto = ""
        Me.txtRangoFinal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtRangoFinal.Valor = CType(500, Double)
        '
        'radMontos
        '
        Me.radMontos.AutoSize = True
        Me.radMontos.Location = New System.Drawing.Point(210, 7)
        Me.radMontos.Name = "radMontos"
        Me.radMontos.Size = New System.Drawing.Size(100, 17)
        Me.radMontos.TabIndex = 3
        Me.radMontos.Text = "Gráficar Montos"
        Me.radMontos.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.gridHora)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1017, 360)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Informe"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'gridHora
        '
        Me.gridHora.AllowUserToAddRows = False
        Me.gridHora.AllowUserToDeleteRows = False
        Me.gridHora.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridHora.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridHora.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridHora.Location = New System.Drawing.Point(3, 3)
        Me.gridHora.Margin = New System.Windows.Forms.Padding(5)
        Me.gridHora.Name = "gridHora"
        Me.gridHora.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridHora.Size = New System.Drawing.Size(1011, 354)
        Me.gridHora.TabIndex = 53
        '
        'radTickets
        '
        Me.radTickets.AutoSize = True
        Me.radTickets.Checked = True
        Me.radTickets.Location = New System.Drawing.Point(104, 8)
        Me.radTickets.Name = "radTickets"
        Me.radTickets.Size = New System.Drawing.Size(100, 17)
        Me.radTickets.TabIndex = 2
        Me.radTickets.TabStop = True
        Me.radTickets.Text = "Gráficar Tickets"
        Me.radTickets.UseVisualStyleBackColor = True
        '
        'btnBarraHoras
        '
        Me.btnBarraHoras.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnBarraHoras.Image = My.Resources.Resources._1378089661_pie_chart_graph
        Me.btnBarraHoras.Location = New System.Drawing.Point(44, 0)
        Me.btnBarraHoras.Name = "btnBarraHoras"
        Me.btnBarraHoras.Size = New System.Drawing.Size(44, 31)
        Me.btnBarraHoras.TabIndex = 1
        Me.btnBarraHoras.UseVisualStyleBackColor = True
        '
        'txtHoraFinal
        '
        Me.txtHoraFinal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtHoraFinal.BackColor = System.Drawing.SystemColors.Control
        Me.txtHoraFinal.ButtonVisible = False
        Me.txtHoraFinal.Fecha = New Date(CType(0, Long))
        Me.txtHoraFinal.Hora = "00:00"
        Me.txtHoraFinal.Location = New System.Drawing.Point(85, 43)
        Me.txtHoraFinal.MaxCaracteres = 16
        Me.txtHoraFinal.Name = "txtHoraFinal"
        Me.txtHoraFinal.Oracion = False
        Me.txtHoraFinal.Password = False
        Me.txtHoraFinal.Size = New System.Drawing.Size(94, 20)
        Me.txtHoraFinal.TabIndex = 123
        Me.txtHoraFinal.Texto = Nothing
        Me.txtHoraFinal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Hora
        Me.txtHoraFinal.Valor = CType(0, Double)
        '
        'btnPieHoras
        '
        Me.btnPieHoras.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPieHoras.Image = My.Resources.Resources._1378089700_pie_chart_diagram
        Me.btnPieHoras.Location = New System.Drawing.Point(0, 0)
        Me.btnPieHoras.Name = "btnPieHoras"
        Me.btnPieHoras.Size = New System.Drawing.Size(44, 31)
        Me.btnPieHoras.TabIndex = 0
        Me.btnPieHoras.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txtHoraInicial)
        Me.Panel8.Controls.Add(Me.btnHora)
        Me.Panel8.Controls.Add(Me.Label1)
        Me.Panel8.Controls.Add(Me.Label7)
        Me.Panel8.Controls.Add(Me.txtHoraFinal)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1025, 74)
        Me.Panel8.TabIndex = 126
        '
        'txtHoraInicial
        '
        Me.txtHoraInicial.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtHoraInicial.BackColor = System.Drawing.SystemColors.Control
        Me.txtHoraInicial.ButtonVisible = False
        Me.txtHoraInicial.Fecha = New Date(CType(0, Long))
        Me.txtHoraInicial.Hora = "00:00"
        Me.txtHoraInicial.Location = New System.Drawing.Point(85, 13)
        Me.txtHoraInicial.MaxCaracteres = 16
        Me.txtHoraInicial.Name = "txtHoraInicial"
        Me.txtHoraInicial.Oracion = False
        Me.txtHoraInicial.Password = False
        Me.txtHoraInicial.Size = New System.Drawing.Size(94, 20)
        Me.txtHoraInicial.TabIndex = 122
        Me.txtHoraInicial.Texto = Nothing
        Me.txtHoraInicial.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Hora
        Me.txtHoraInicial.Valor = CType(0, Double)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 114
        Me.Label5.Text = "Fecha"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(332, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 120
        Me.Label2.Text = "Considerar"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.TabControl)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 46)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1033, 486)
        Me.Panel3.TabIndex = 135
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.tabVentas)
        Me.TabControl.Controls.Add(Me.tabUtilidades)
        Me.TabControl.Controls.Add(Me.tabTops)
        Me.TabControl.Controls.Add(Me.tabHoras)
        Me.TabControl.Controls.Add(Me.tabRangos)
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.Location = New System.Drawing.Point(0, 0)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(1033, 486)
        Me.TabControl.TabIndex = 123
        '
        'tabVentas
        '
        Me.tabVentas.Controls.Add(Me.GridVentas)
        Me.tabVentas.Controls.Add(Me.Panel11)
        Me.tabVentas.Controls.Add(Me.Panel5)
        Me.tabVentas.Location = New System.Drawing.Point(4, 22)
        Me.tabVentas.Name = "tabVentas"
        Me.tabVentas.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVentas.Size = New System.Drawing.Size(1025, 460)
        Me.tabVentas.TabIndex = 0
        Me.tabVentas.Text = "Ventas"
        Me.tabVentas.UseVisualStyleBackColor = True
        '
        'GridVentas
        '
        Me.GridVentas.AllowUserToAddRows = False
        Me.GridVentas.AllowUserToDeleteRows = False
        Me.GridVentas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridVentas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridVentas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.GridVentas.Location = New System.Drawing.Point(3, 39)
        Me.GridVentas.Name = "GridVentas"
        Me.GridVentas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridVentas.Size = New System.Drawing.Size(1019, 327)
        Me.GridVentas.TabIndex = 123
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.btnVentas)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(3, 3)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1019, 36)
        Me.Panel11.TabIndex = 122
        '
        'btnVentas
        '
        Me.btnVentas.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnVentas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVentas.Location = New System.Drawing.Point(801, 5)
        Me.btnVentas.Name = "btnVentas"
        Me.btnVentas.Size = New System.Drawing.Size(80, 23)
        Me.btnVentas.TabIndex = 117
        Me.btnVentas.Text = "Mostrar"
        Me.btnVentas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnVentas.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtVentaTotal)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Controls.Add(Me.Label4)
        Me.Panel5.Controls.Add(Me.txtPromedioTicket)
        Me.Panel5.Controls.Add(Me.txtNumeroTickets)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(3, 366)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1019, 91)
        Me.Panel5.TabIndex = 121
        '
        'txtVentaTotal
        '
        Me.txtVentaTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtVentaTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtVentaTotal.ButtonVisible = False
        Me.txtVentaTotal.Enabled = False
        Me.txtVentaTotal.Fecha = New Date(CType(0, Long))
        Me.txtVentaTotal.Hora = Nothing
        Me.txtVentaTotal.Location = New System.Drawing.Point(700, 9)
        Me.txtVentaTotal.MaxCaracteres = 16
        Me.txtVentaTotal.Name = "txtVentaTotal"
        Me.txtVentaTotal.Oracion = False
        Me.txtVentaTotal.Password = False
        Me.txtVentaTotal.Size = New System.Drawing.Size(94, 20)
        Me.txtVentaTotal.TabIndex = 120
        Me.txtVentaTotal.Texto = Nothing
        Me.txtVentaTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtVentaTotal.Valor = CType(0, Double)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(600, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 13)
        Me.Label3.TabIndex = 95
        Me.Label3.Text = "Número de tickets"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(600, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 119
        Me.Label6.Text = "Venta Total"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(550, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(143, 13)
        Me.Label4.TabIndex = 96
        Me.Label4.Text = "Promedio de venta por ticket"
        '
        'txtPromedioTicket
        '
        Me.txtPromedioTicket.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPromedioTicket.BackColor = System.Drawing.SystemColors.Control
        Me.txtPromedioTicket.ButtonVisible = False
        Me.txtPromedioTicket.Enabled = False
        Me.txtPromedioTicket.Fecha = New Date(CType(0, Long))
        Me.txtPromedioTicket.Hora = Nothing
        Me.txtPromedioTicket.Location = New System.Drawing.Point(700, 62)
        Me.txtPromedioTicket.MaxCaracteres = 16
        Me.txtPromedioTicket.Name = "txtPromedioTicket"
        Me.txtPromedioTicket.Oracion = False
        Me.txtPromedioTicket.Password = False
        Me.txtPromedioTicket.Size = New System.Drawing.Size(94, 20)
        Me.txtPromedioTicket.TabIndex = 118
        Me.txtPromedioTicket.Texto = Nothing
        Me.txtPromedioTicket.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtPromedioTicket.Valor = CType(0, Double)
        '
        'txtNumeroTickets
        '
        Me.txtNumeroTickets.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNumeroTickets.BackColor = System.Drawing.SystemColors.Control
        Me.txtNumeroTickets.ButtonVisible = False
        Me.txtNumeroTickets.Enabled = False
        Me.txtNumeroTickets.Fecha = New Date(CType(0, Long))
        Me.txtNumeroTickets.Hora = Nothing
        Me.txtNumeroTickets.Location = New System.Drawing.Point(700, 35)
        Me.txtNumeroTickets.MaxCaracteres = 16
        Me.txtNumeroTickets.Name = "txtNumeroTickets"
        Me.txtNumeroTickets.Oracion = False
        Me.txtNumeroTickets.Password = False
        Me.txtNumeroTickets.Size = New System.Drawing.Size(94, 20)
        Me.txtNumeroTickets.TabIndex = 117
        Me.txtNumeroTickets.Texto = Nothing
        Me.txtNumeroTickets.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtNumeroTickets.Valor = CType(0, Double)
        '
        'tabUtilidades
        '
        Me.tabUtilidades.Controls.Add(Me.TabControl4)
        Me.tabUtilidades.Controls.Add(Me.Panel12)
        Me.tabUtilidades.Controls.Add(Me.Panel6)
        Me.tabUtilidades.Location = New System.Drawing.Point(4, 22)
        Me.tabUtilidades.Name = "tabUtilidades"
        Me.tabUtilidades.Padding = New System.Windows.Forms.Padding(3)
        Me.tabUtilidades.Size = New System.Drawing.Size(1025, 460)
        Me.tabUtilidades.TabIndex = 1
        Me.tabUtilidades.Text = "Utilidades"
        Me.tabUtilidades.UseVisualStyleBackColor = True
        '
        'TabControl4
        '
        Me.TabControl4.Controls.Add(Me.TabPage6)
        Me.TabControl4.Controls.Add(Me.TabPage7)
        Me.TabControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl4.Location = New System.Drawing.Point(3, 39)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(1019, 372)
        Me.TabControl4.TabIndex = 135
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.gridUtilidad)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(1011, 346)
        Me.TabPage6.TabIndex = 0
        Me.TabPage6.Text = "Informe"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'gridUtilidad
        '
        Me.gridUtilidad.AllowUserToAddRows = False
        Me.gridUtilidad.AllowUserToDeleteRows = False
        Me.gridUtilidad.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridUtilidad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridUtilidad.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridUtilidad.Location = New System.Drawing.Point(3, 3)
        Me.gridUtilidad.Name = "gridUtilidad"
        Me.gridUtilidad.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridUtilidad.Size = New System.Drawing.Size(1005, 340)
        Me.gridUtilidad.TabIndex = 137
        '
        'TabPage7
        '
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(1011, 346)
        Me.TabPage7.TabIndex = 1
        Me.TabPage7.Text = "Gráfica"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.btnUtilidades)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(3, 3)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1019, 36)
        Me.Panel12.TabIndex = 134
        '
        'btnUtilidades
        '
        Me.btnUtilidades.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnUtilidades.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUtilidades.Location = New System.Drawing.Point(913, 6)
        Me.btnUtilidades.Name = "btnUtilidades"
        Me.btnUtilidades.Size = New System.Drawing.Size(80, 23)
        Me.btnUtilidades.TabIndex = 118
        Me.btnUtilidades.Text = "Mostrar"
        Me.btnUtilidades.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnUtilidades.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txtUtilidad)
        Me.Panel6.Controls.Add(Me.Label12)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(3, 411)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1019, 46)
        Me.Panel6.TabIndex = 133
        '
        'txtUtilidad
        '
        Me.txtUtilidad.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUtilidad.BackColor = System.Drawing.SystemColors.Control
        Me.txtUtilidad.ButtonVisible = False
        Me.txtUtilidad.Enabled = False
        Me.txtUtilidad.Fecha = New Date(CType(0, Long))
        Me.txtUtilidad.Hora = Nothing
        Me.txtUtilidad.Location = New System.Drawing.Point(868, 9)
        Me.txtUtilidad.MaxCaracteres = 16
        Me.txtUtilidad.Name = "txtUtilidad"
        Me.txtUtilidad.Oracion = False
        Me.txtUtilidad.Password = False
        Me.txtUtilidad.Size = New System.Drawing.Size(100, 20)
        Me.txtUtilidad.TabIndex = 132
        Me.txtUtilidad.Texto = ""
        Me.txtUtilidad.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtUtilidad.Valor = CType(0, Double)
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(785, 13)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(79, 13)
        Me.Label12.TabIndex = 131
        Me.Label12.Text = "Utilidad total"
        '
        'tabTops
        '
        Me.tabTops.Controls.Add(Me.TabControl1)
        Me.tabTops.Controls.Add(Me.Panel7)
        Me.tabTops.Location = New System.Drawing.Point(4, 22)
        Me.tabTops.Name = "tabTops"
        Me.tabTops.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTops.Size = New System.Drawing.Size(1025, 460)
        Me.tabTops.TabIndex = 2
        Me.tabTops.Text = "Productos TOP"
        Me.tabTops.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Informe)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 103)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1019, 354)
        Me.TabControl1.TabIndex = 132
        '
        'Informe
        '
        Me.Informe.Controls.Add(Me.gridTop)
        Me.Informe.Location = New System.Drawing.Point(4, 22)
        Me.Informe.Name = "Informe"
        Me.Informe.Padding = New System.Windows.Forms.Padding(3)
        Me.Informe.Size = New System.Drawing.Size(1011, 328)
        Me.Informe.TabIndex = 0
        Me.Informe.Text = "Informe"
        Me.Informe.UseVisualStyleBackColor = True
        '
        'gridTop
        '
        Me.gridTop.AllowUserToAddRows = False
        Me.gridTop.AllowUserToDeleteRows = False
        Me.gridTop.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridTop.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridTop.Location = New System.Drawing.Point(3, 3)
        Me.gridTop.Margin = New System.Windows.Forms.Padding(5)
        Me.gridTop.Name = "gridTop"
        Me.gridTop.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridTop.Size = New System.Drawing.Size(1005, 322)
        Me.gridTop.TabIndex = 53
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.panelGraficaTops)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1011, 328)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Gráfica"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'panelGraficaTops
        '
        Me.panelGraficaTops.Controls.Add(Me.btnBarraHora)
        Me.panelGraficaTops.Controls.Add(Me.btnPieHora)
        Me.panelGraficaTops.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelGraficaTops.Location = New System.Drawing.Point(3, 3)
        Me.panelGraficaTops.Name = "panelGraficaTops"
        Me.panelGraficaTops.Size = New System.Drawing.Size(1005, 31)
        Me.panelGraficaTops.TabIndex = 55
        '
        'btnBarraHora
        '
        Me.btnBarraHora.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnBarraHora.Image = My.Resources.Resources._1378089661_pie_chart_graph
        Me.btnBarraHora.Location = New System.Drawing.Point(44, 0)
        Me.btnBarraHora.Name = "btnBarraHora"
        Me.btnBarraHora.Size = New System.Drawing.Size(44, 31)
        Me.btnBarraHora.TabIndex = 1
        Me.btnBarraHora.UseVisualStyleBackColor = True
        '
        'btnPieHora
        '
        Me.btnPieHora.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPieHora.Image = My.Resources.Resources._1378089700_pie_chart_diagram
        Me.btnPieHora.Location = New System.Drawing.Point(0, 0)
        Me.btnPieHora.Name = "btnPieHora"
        Me.btnPieHora.Size = New System.Drawing.Size(44, 31)
        Me.btnPieHora.TabIndex = 0
        Me.btnPieHora.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.radPiezas)
        Me.Panel7.Controls.Add(Me.txtTops)
        Me.Panel7.Controls.Add(Me.radVentas)
        Me.Panel7.Controls.Add(Me.Label11)
        Me.Panel7.Controls.Add(Me.radMargen)
        Me.Panel7.Controls.Add(Me.btnTop)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(3, 3)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1019, 100)
        Me.Panel7.TabIndex = 131
        '
        'radPiezas
        '
        Me.radPiezas.AutoSize = True
        Me.radPiezas.Checked = True
        Me.radPiezas.Location = New System.Drawing.Point(10, 13)
        Me.radPiezas.Name = "radPiezas"
        Me.radPiezas.Size = New System.Drawing.Size(169, 17)
        Me.radPiezas.TabIndex = 96
        Me.radPiezas.TabStop = True
        Me.radPiezas.Text = "Ordenado por piezas vendidas"
        Me.radPiezas.UseVisualStyleBackColor = True
        '
        'txtTops
        '
        Me.txtTops.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTops.BackColor = System.Drawing.SystemColors.Control
        Me.txtTops.ButtonVisible = False
        Me.txtTops.Fecha = New Date(CType(0, Long))
        Me.txtTops.Hora = Nothing
        Me.txtTops.Location = New System.Drawing.Point(342, 52)
        Me.txtTops.MaxCaracteres = 16
        Me.txtTops.Name = "txtTops"
        Me.txtTops.Oracion = False
        Me.txtTops.Password = False
        Me.txtTops.Size = New System.Drawing.Size(47, 20)
        Me.txtTops.TabIndex = 130
        Me.txtTops.Texto = "100"
        Me.txtTops.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtTops.Valor = CType(0, Double)
        '
        'radVentas
        '
        Me.radVentas.AutoSize = True
        Me.radVentas.Location = New System.Drawing.Point(10, 36)
        Me.radVentas.Name = "radVentas"
        Me.radVentas.Size = New System.Drawing.Size(190, 17)
        Me.radVentas.TabIndex = 97
        Me.radVentas.Text = "Ordenado por Monto de lo vendido"
        Me.radVentas.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(249, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 13)
        Me.Label11.TabIndex = 129
        Me.Label11.Text = "Mostrar Primeros"
        '
        'radMargen
        '
        Me.radMargen.AutoSize = True
        Me.radMargen.Location = New System.Drawing.Point(10, 60)
        Me.radMargen.Name = "radMargen"
        Me.radMargen.Size = New System.Drawing.Size(126, 17)
        Me.radMargen.TabIndex = 98
        Me.radMargen.Text = "Ordenada por utilidad"
        Me.radMargen.UseVisualStyleBackColor = True
        '
        'tabHoras
        '
        Me.tabHoras.Controls.Add(Me.TabControl2)
        Me.tabHoras.Controls.Add(Me.Panel8)
        Me.tabHoras.Location = New System.Drawing.Point(4, 22)
        Me.tabHoras.Name = "tabHoras"
        Me.tabHoras.Size = New System.Drawing.Size(1025, 460)
        Me.tabHoras.TabIndex = 3
        Me.tabHoras.Text = "Ventas por Hora"
        Me.tabHoras.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage1)
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 74)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(1025, 386)
        Me.TabControl2.TabIndex = 128
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel10)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1017, 360)
        Me.TabPage3.TabIndex = 1
        Me.TabPage3.Text = "Gráfica"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.radMontos)
        Me.Panel10.Controls.Add(Me.radTickets)
        Me.Panel10.Controls.Add(Me.btnBarraHoras)
        Me.Panel10.Controls.Add(Me.btnPieHoras)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(3, 3)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1011, 31)
        Me.Panel10.TabIndex = 56
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(936, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnExpExcel)
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 532)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1033, 24)
        Me.Panel1.TabIndex = 133
        '
        'btnExpExcel
        '
        Me.btnExpExcel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExpExcel.Image = My.Resources.Resources._1378088890_export_excel
        Me.btnExpExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpExcel.Location = New System.Drawing.Point(839, 0)
        Me.btnExpExcel.Name = "btnExpExcel"
        Me.btnExpExcel.Size = New System.Drawing.Size(97, 24)
        Me.btnExpExcel.TabIndex = 91
        Me.btnExpExcel.Text = "&Exp Excel"
        Me.btnExpExcel.UseVisualStyleBackColor = True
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
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton3.Name = "ToolBarButton3"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 10
        Me.ToolBarButton2.Name = "ToolBarButton2"
        '
        'chkPagados
        '
        Me.chkPagados.AutoSize = True
        Me.chkPagados.Enabled = False
        Me.chkPagados.Location = New System.Drawing.Point(482, 15)
        Me.chkPagados.Name = "chkPagados"
        Me.chkPagados.Size = New System.Drawing.Size(68, 17)
        Me.chkPagados.TabIndex = 121
        Me.chkPagados.Text = "Pagados"
        Me.chkPagados.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Controls.Add(Me.txtFechaFin)
        Me.Panel4.Controls.Add(Me.txtFechaIni)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.chkPagados)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.chkActivos)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1033, 46)
        Me.Panel4.TabIndex = 134
        '
        'txtFechaFin
        '
        Me.txtFechaFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFin.ButtonVisible = True
        Me.txtFechaFin.Fecha = New Date(CType(0, Long))
        Me.txtFechaFin.Hora = Nothing
        Me.txtFechaFin.Location = New System.Drawing.Point(184, 12)
        Me.txtFechaFin.MaxCaracteres = 16
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Oracion = False
        Me.txtFechaFin.Password = False
        Me.txtFechaFin.Size = New System.Drawing.Size(94, 20)
        Me.txtFechaFin.TabIndex = 125
        Me.txtFechaFin.Texto = Nothing
        Me.txtFechaFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFin.Valor = CType(0, Double)
        '
        'txtFechaIni
        '
        Me.txtFechaIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaIni.ButtonVisible = True
        Me.txtFechaIni.Fecha = New Date(CType(0, Long))
        Me.txtFechaIni.Hora = Nothing
        Me.txtFechaIni.Location = New System.Drawing.Point(66, 12)
        Me.txtFechaIni.MaxCaracteres = 16
        Me.txtFechaIni.Name = "txtFechaIni"
        Me.txtFechaIni.Oracion = False
        Me.txtFechaIni.Password = False
        Me.txtFechaIni.Size = New System.Drawing.Size(94, 20)
        Me.txtFechaIni.TabIndex = 124
        Me.txtFechaIni.Texto = Nothing
        Me.txtFechaIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaIni.Valor = CType(0, Double)
        '
        'chkActivos
        '
        Me.chkActivos.AutoSize = True
        Me.chkActivos.Enabled = False
        Me.chkActivos.Location = New System.Drawing.Point(415, 15)
        Me.chkActivos.Name = "chkActivos"
        Me.chkActivos.Size = New System.Drawing.Size(61, 17)
        Me.chkActivos.TabIndex = 122
        Me.chkActivos.Text = "Activos"
        Me.chkActivos.UseVisualStyleBackColor = True
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Name = "ToolBarButton1"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label13.Location = New System.Drawing.Point(644, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(237, 13)
        Me.Label13.TabIndex = 126
        Me.Label13.Text = "Los Montos se muestran con impuestos incluidos"
        '
        'frmAnalisisPOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1033, 556)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "frmAnalisisPOS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Estadisticas de Punto de Venta"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.gridRango, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.tabRangos.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        CType(Me.gridHora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.tabVentas.ResumeLayout(False)
        CType(Me.GridVentas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel11.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.tabUtilidades.ResumeLayout(False)
        Me.TabControl4.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        CType(Me.gridUtilidad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.tabTops.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.Informe.ResumeLayout(False)
        CType(Me.gridTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.panelGraficaTops.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.tabHoras.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnTop As System.Windows.Forms.Button
    Friend WithEvents btnHora As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents gridRango As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents radVentasMontos As System.Windows.Forms.RadioButton
    Friend WithEvents radVentasTickets As System.Windows.Forms.RadioButton
    Friend WithEvents btnBarraRangos As System.Windows.Forms.Button
    Friend WithEvents btnPieRangos As System.Windows.Forms.Button
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl3 As System.Windows.Forms.TabControl
    Friend WithEvents tabRangos As System.Windows.Forms.TabPage
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents txtRangoInicial As ClassLibrary1.UserControl1
    Friend WithEvents btnRango As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtIncremento As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtRangoFinal As ClassLibrary1.UserControl1
    Friend WithEvents radMontos As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents gridHora As System.Windows.Forms.DataGridView
    Friend WithEvents radTickets As System.Windows.Forms.RadioButton
    Friend WithEvents btnBarraHoras As System.Windows.Forms.Button
    Friend WithEvents txtHoraFinal As ClassLibrary1.UserControl1
    Friend WithEvents btnPieHoras As System.Windows.Forms.Button
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents txtHoraInicial As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TabControl As ExtControls.ExtendedTabControl
    Friend WithEvents tabVentas As System.Windows.Forms.TabPage
    Friend WithEvents GridVentas As System.Windows.Forms.DataGridView
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents btnVentas As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtVentaTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPromedioTicket As ClassLibrary1.UserControl1
    Friend WithEvents txtNumeroTickets As ClassLibrary1.UserControl1
    Friend WithEvents tabUtilidades As System.Windows.Forms.TabPage
    Friend WithEvents TabControl4 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents gridUtilidad As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents btnUtilidades As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents txtUtilidad As ClassLibrary1.UserControl1
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tabTops As System.Windows.Forms.TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Informe As System.Windows.Forms.TabPage
    Friend WithEvents gridTop As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents panelGraficaTops As System.Windows.Forms.Panel
    Friend WithEvents btnBarraHora As System.Windows.Forms.Button
    Friend WithEvents btnPieHora As System.Windows.Forms.Button
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents radPiezas As System.Windows.Forms.RadioButton
    Friend WithEvents txtTops As ClassLibrary1.UserControl1
    Friend WithEvents radVentas As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents radMargen As System.Windows.Forms.RadioButton
    Friend WithEvents tabHoras As System.Windows.Forms.TabPage
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExpExcel As System.Windows.Forms.Button
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents chkPagados As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chkActivos As System.Windows.Forms.CheckBox
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtFechaFin As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaIni As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label

End Class
