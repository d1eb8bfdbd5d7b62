<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnalisis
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
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnImprimir = New System.Windows.Forms.Button
        Me.btnExpExcel = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.optFechaVenc = New System.Windows.Forms.RadioButton
        Me.optFechaAplic = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtFecha = New ClassLibrary1.UserControl1
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtClienteIni = New ClassLibrary1.UserControl1
        Me.txtClienteFin = New ClassLibrary1.UserControl1
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtZona = New ClassLibrary1.UserControl1
        Me.cboEmpresa = New System.Windows.Forms.ComboBox
        Me.lblEmpresa = New System.Windows.Forms.Label
        Me.txtVendedor = New ClassLibrary1.UserControl1
        Me.lblCliente = New System.Windows.Forms.Label
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtIntervalo = New ClassLibrary1.UserControl1
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.grid = New System.Windows.Forms.DataGridView
        Me.gridTotales = New System.Windows.Forms.DataGridView
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridTotales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnExpExcel)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 592)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1141, 24)
        Me.Panel1.TabIndex = 96
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(850, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 18
        Me.btnImprimir.Text = "&Imp Reporte"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnExpExcel
        '
        Me.btnExpExcel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExpExcel.Enabled = False
        Me.btnExpExcel.Image = My.Resources.Resources._1378088890_export_excel
        Me.btnExpExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpExcel.Location = New System.Drawing.Point(947, 0)
        Me.btnExpExcel.Name = "btnExpExcel"
        Me.btnExpExcel.Size = New System.Drawing.Size(97, 24)
        Me.btnExpExcel.TabIndex = 19
        Me.btnExpExcel.Text = "&Exp Excel"
        Me.btnExpExcel.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(1044, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 20
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'optFechaVenc
        '
        Me.optFechaVenc.AutoSize = True
        Me.optFechaVenc.Checked = True
        Me.optFechaVenc.Enabled = False
        Me.optFechaVenc.Location = New System.Drawing.Point(588, 42)
        Me.optFechaVenc.Name = "optFechaVenc"
        Me.optFechaVenc.Size = New System.Drawing.Size(184, 17)
        Me.optFechaVenc.TabIndex = 14
        Me.optFechaVenc.TabStop = True
        Me.optFechaVenc.Text = "Considerar Fecha de Vencimiento"
        Me.optFechaVenc.UseVisualStyleBackColor = True
        '
        'optFechaAplic
        '
        Me.optFechaAplic.AutoSize = True
        Me.optFechaAplic.Location = New System.Drawing.Point(588, 17)
        Me.optFechaAplic.Name = "optFechaAplic"
        Me.optFechaAplic.Size = New System.Drawing.Size(175, 17)
        Me.optFechaAplic.TabIndex = 13
        Me.optFechaAplic.Text = "Considerar Fecha de Aplicación"
        Me.optFechaAplic.UseVisualStyleBackColor = True
        Me.optFechaAplic.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(289, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Días"
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(80, 11)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 1
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(186, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "al"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtClienteIni
        '
        Me.txtClienteIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClienteIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtClienteIni.Bloqueado = False
        Me.txtClienteIni.ButtonVisible = True
        Me.txtClienteIni.Fecha = New Date(CType(0, Long))
        Me.txtClienteIni.Hora = Nothing
        Me.txtClienteIni.Location = New System.Drawing.Point(80, 42)
        Me.txtClienteIni.MaxCaracteres = 16
        Me.txtClienteIni.Name = "txtClienteIni"
        Me.txtClienteIni.Oracion = False
        Me.txtClienteIni.Password = False
        Me.txtClienteIni.Size = New System.Drawing.Size(95, 20)
        Me.txtClienteIni.TabIndex = 8
        Me.txtClienteIni.Texto = Nothing
        Me.txtClienteIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtClienteIni.Valor = 0
        '
        'txtClienteFin
        '
        Me.txtClienteFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClienteFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtClienteFin.Bloqueado = False
        Me.txtClienteFin.ButtonVisible = True
        Me.txtClienteFin.Fecha = New Date(CType(0, Long))
        Me.txtClienteFin.Hora = Nothing
        Me.txtClienteFin.Location = New System.Drawing.Point(210, 42)
        Me.txtClienteFin.MaxCaracteres = 16
        Me.txtClienteFin.Name = "txtClienteFin"
        Me.txtClienteFin.Oracion = False
        Me.txtClienteFin.Password = False
        Me.txtClienteFin.Size = New System.Drawing.Size(95, 20)
        Me.txtClienteFin.TabIndex = 10
        Me.txtClienteFin.Texto = Nothing
        Me.txtClienteFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtClienteFin.Valor = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(347, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Vendedor"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.txtZona)
        Me.Panel3.Controls.Add(Me.cboEmpresa)
        Me.Panel3.Controls.Add(Me.lblEmpresa)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.optFechaVenc)
        Me.Panel3.Controls.Add(Me.optFechaAplic)
        Me.Panel3.Controls.Add(Me.txtFecha)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.txtClienteIni)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.txtClienteFin)
        Me.Panel3.Controls.Add(Me.txtVendedor)
        Me.Panel3.Controls.Add(Me.lblCliente)
        Me.Panel3.Controls.Add(Me.btnRefresh)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.txtIntervalo)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1141, 73)
        Me.Panel3.TabIndex = 97
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(944, 27)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(135, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "[Prox] Próximos a vencerse"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(944, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(147, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "[Venc] Documentos vencidos"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.OrangeRed
        Me.Label6.Location = New System.Drawing.Point(362, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Zona"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtZona
        '
        Me.txtZona.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtZona.BackColor = System.Drawing.SystemColors.Control
        Me.txtZona.Bloqueado = False
        Me.txtZona.ButtonVisible = False
        Me.txtZona.Fecha = New Date(CType(0, Long))
        Me.txtZona.Hora = Nothing
        Me.txtZona.Location = New System.Drawing.Point(401, 40)
        Me.txtZona.MaxCaracteres = 16
        Me.txtZona.Name = "txtZona"
        Me.txtZona.Oracion = False
        Me.txtZona.Password = False
        Me.txtZona.Size = New System.Drawing.Size(72, 20)
        Me.txtZona.TabIndex = 12
        Me.txtZona.Texto = Nothing
        Me.txtZona.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtZona.Valor = 0
        '
        'cboEmpresa
        '
        Me.cboEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEmpresa.FormattingEnabled = True
        Me.cboEmpresa.Items.AddRange(New Object() {"", "EVA", "GPO", "RUTH"})
        Me.cboEmpresa.Location = New System.Drawing.Point(862, 11)
        Me.cboEmpresa.Name = "cboEmpresa"
        Me.cboEmpresa.Size = New System.Drawing.Size(56, 21)
        Me.cboEmpresa.TabIndex = 16
        Me.cboEmpresa.TabStop = False
        Me.cboEmpresa.Visible = False
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblEmpresa.Location = New System.Drawing.Point(814, 15)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(48, 13)
        Me.lblEmpresa.TabIndex = 15
        Me.lblEmpresa.Text = "Empresa"
        Me.lblEmpresa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblEmpresa.Visible = False
        '
        'txtVendedor
        '
        Me.txtVendedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtVendedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtVendedor.Bloqueado = False
        Me.txtVendedor.ButtonVisible = True
        Me.txtVendedor.Fecha = New Date(CType(0, Long))
        Me.txtVendedor.Hora = Nothing
        Me.txtVendedor.Location = New System.Drawing.Point(401, 14)
        Me.txtVendedor.MaxCaracteres = 16
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Oracion = False
        Me.txtVendedor.Password = False
        Me.txtVendedor.Size = New System.Drawing.Size(95, 20)
        Me.txtVendedor.TabIndex = 6
        Me.txtVendedor.Texto = Nothing
        Me.txtVendedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtVendedor.Valor = 0
        '
        'lblCliente
        '
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Location = New System.Drawing.Point(30, 44)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(44, 13)
        Me.lblCliente.TabIndex = 7
        Me.lblCliente.Text = "Clientes"
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(816, 39)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(68, 24)
        Me.btnRefresh.TabIndex = 17
        Me.btnRefresh.Text = "&Mostrar"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(37, 14)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(37, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Fecha"
        '
        'txtIntervalo
        '
        Me.txtIntervalo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIntervalo.BackColor = System.Drawing.SystemColors.Control
        Me.txtIntervalo.Bloqueado = False
        Me.txtIntervalo.ButtonVisible = False
        Me.txtIntervalo.Fecha = New Date(CType(0, Long))
        Me.txtIntervalo.Hora = Nothing
        Me.txtIntervalo.Location = New System.Drawing.Point(246, 12)
        Me.txtIntervalo.MaxCaracteres = 16
        Me.txtIntervalo.Name = "txtIntervalo"
        Me.txtIntervalo.Oracion = False
        Me.txtIntervalo.Password = False
        Me.txtIntervalo.Size = New System.Drawing.Size(37, 20)
        Me.txtIntervalo.TabIndex = 3
        Me.txtIntervalo.Texto = "15"
        Me.txtIntervalo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtIntervalo.Valor = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(192, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Intervalo"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 73)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1141, 519)
        Me.TabControl1.TabIndex = 16
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.SplitContainer1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1133, 493)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Analisis"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.grid)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.gridTotales)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel4)
        Me.SplitContainer1.Size = New System.Drawing.Size(1127, 487)
        Me.SplitContainer1.SplitterDistance = 375
        Me.SplitContainer1.TabIndex = 0
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grid.Location = New System.Drawing.Point(0, 0)
        Me.grid.Name = "grid"
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(1127, 375)
        Me.grid.TabIndex = 17
        '
        'gridTotales
        '
        Me.gridTotales.AllowUserToAddRows = False
        Me.gridTotales.AllowUserToDeleteRows = False
        Me.gridTotales.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridTotales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridTotales.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridTotales.Location = New System.Drawing.Point(0, 33)
        Me.gridTotales.Name = "gridTotales"
        Me.gridTotales.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridTotales.Size = New System.Drawing.Size(1127, 75)
        Me.gridTotales.TabIndex = 23
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1127, 33)
        Me.Panel4.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Totales"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Chart1)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1133, 493)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Grafica"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Chart1
        '
        ChartArea2.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea2)
        Me.Chart1.Dock = System.Windows.Forms.DockStyle.Fill
        Legend2.Name = "Legend1"
        Me.Chart1.Legends.Add(Legend2)
        Me.Chart1.Location = New System.Drawing.Point(3, 3)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.Size = New System.Drawing.Size(1082, 487)
        Me.Chart1.TabIndex = 1
        Me.Chart1.Text = "Chart1"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(1085, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(45, 487)
        Me.Panel2.TabIndex = 0
        '
        'Button2
        '
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Button2.Image = My.Resources.Resources._1378089661_pie_chart_graph
        Me.Button2.Location = New System.Drawing.Point(0, 33)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(45, 33)
        Me.Button2.TabIndex = 1
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Button1.Image = My.Resources.Resources._1378089700_pie_chart_diagram
        Me.Button1.Location = New System.Drawing.Point(0, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 33)
        Me.Button1.TabIndex = 0
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmAnalisis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(1141, 616)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.KeyPreview = True
        Me.Name = "frmAnalisis"
        Me.Text = "Análisis de Cobranza"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridTotales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnExpExcel As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents optFechaVenc As System.Windows.Forms.RadioButton
    Friend WithEvents optFechaAplic As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtClienteIni As ClassLibrary1.UserControl1
    Friend WithEvents txtClienteFin As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtVendedor As ClassLibrary1.UserControl1
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtIntervalo As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents gridTotales As System.Windows.Forms.DataGridView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtZona As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
