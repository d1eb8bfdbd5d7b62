<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPromedio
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPromedio))
        Me.cboOrdenado = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cboMarca = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radMedio = New System.Windows.Forms.RadioButton()
        Me.radAbajo = New System.Windows.Forms.RadioButton()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblDias = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFechaFin = New ClassLibrary1.UserControl1()
        Me.txtFechaIni = New ClassLibrary1.UserControl1()
        Me.btnRefreshMarca = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.txtCodigoI = New ClassLibrary1.UserControl1()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCodigoF = New ClassLibrary1.UserControl1()
        Me.lstLineas = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnExpExcel = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboOrdenado
        '
        Me.cboOrdenado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrdenado.FormattingEnabled = True
        Me.cboOrdenado.Location = New System.Drawing.Point(740, 44)
        Me.cboOrdenado.Name = "cboOrdenado"
        Me.cboOrdenado.Size = New System.Drawing.Size(97, 21)
        Me.cboOrdenado.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(662, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Ordenado por"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'cboMarca
        '
        Me.cboMarca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMarca.FormattingEnabled = True
        Me.cboMarca.Location = New System.Drawing.Point(452, 17)
        Me.cboMarca.Name = "cboMarca"
        Me.cboMarca.Size = New System.Drawing.Size(77, 21)
        Me.cboMarca.TabIndex = 10
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(390, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Proveedor"
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(451, 46)
        Me.txtProveedor.MaxCaracteres = 10
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.Size = New System.Drawing.Size(98, 20)
        Me.txtProveedor.TabIndex = 13
        Me.txtProveedor.Texto = Nothing
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtProveedor.Valor = 0.0R
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(409, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "Marca"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grid)
        Me.SplitContainer1.Size = New System.Drawing.Size(1186, 580)
        Me.SplitContainer1.SplitterDistance = 112
        Me.SplitContainer1.TabIndex = 114
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.radMedio)
        Me.Panel3.Controls.Add(Me.radAbajo)
        Me.Panel3.Controls.Add(Me.pBar)
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.lblDias)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.txtFechaFin)
        Me.Panel3.Controls.Add(Me.txtFechaIni)
        Me.Panel3.Controls.Add(Me.btnRefreshMarca)
        Me.Panel3.Controls.Add(Me.btnRefresh)
        Me.Panel3.Controls.Add(Me.cboOrdenado)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.cboMarca)
        Me.Panel3.Controls.Add(Me.txtProveedor)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.txtCodigoI)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.txtCodigoF)
        Me.Panel3.Controls.Add(Me.lstLineas)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1186, 109)
        Me.Panel3.TabIndex = 114
        '
        'radMedio
        '
        Me.radMedio.AutoSize = True
        Me.radMedio.Location = New System.Drawing.Point(975, 37)
        Me.radMedio.Name = "radMedio"
        Me.radMedio.Size = New System.Drawing.Size(123, 17)
        Me.radMedio.TabIndex = 21
        Me.radMedio.Text = "Solicitar punto medio"
        Me.radMedio.UseVisualStyleBackColor = True
        '
        'radAbajo
        '
        Me.radAbajo.AutoSize = True
        Me.radAbajo.Checked = True
        Me.radAbajo.Location = New System.Drawing.Point(975, 14)
        Me.radAbajo.Name = "radAbajo"
        Me.radAbajo.Size = New System.Drawing.Size(143, 17)
        Me.radAbajo.TabIndex = 20
        Me.radAbajo.TabStop = True
        Me.radAbajo.Text = "Solicitar abajo del minimo"
        Me.radAbajo.UseVisualStyleBackColor = True
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(665, 79)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(304, 23)
        Me.pBar.TabIndex = 102
        Me.pBar.Visible = False
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources._1369507967_info_rhombus
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(740, 10)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(101, 23)
        Me.Button1.TabIndex = 16
        Me.Button1.TabStop = False
        Me.Button1.Text = "Calc Max/Min"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblDias
        '
        Me.lblDias.AutoSize = True
        Me.lblDias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDias.Location = New System.Drawing.Point(176, 90)
        Me.lblDias.Name = "lblDias"
        Me.lblDias.Size = New System.Drawing.Size(14, 13)
        Me.lblDias.TabIndex = 100
        Me.lblDias.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(78, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "Dias Transcurridos"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Hasta"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Desde"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Periodo de ventas"
        '
        'txtFechaFin
        '
        Me.txtFechaFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFin.BackColor = System.Drawing.Color.DarkGray
        Me.txtFechaFin.ButtonVisible = True
        Me.txtFechaFin.Fecha = New Date(CType(0, Long))
        Me.txtFechaFin.Hora = Nothing
        Me.txtFechaFin.Location = New System.Drawing.Point(81, 66)
        Me.txtFechaFin.MaxCaracteres = 0
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Oracion = False
        Me.txtFechaFin.Password = False
        Me.txtFechaFin.Size = New System.Drawing.Size(89, 20)
        Me.txtFechaFin.TabIndex = 4
        Me.txtFechaFin.Texto = Nothing
        Me.txtFechaFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFin.Valor = 0.0R
        '
        'txtFechaIni
        '
        Me.txtFechaIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaIni.BackColor = System.Drawing.Color.DarkGray
        Me.txtFechaIni.ButtonVisible = True
        Me.txtFechaIni.Fecha = New Date(CType(0, Long))
        Me.txtFechaIni.Hora = Nothing
        Me.txtFechaIni.Location = New System.Drawing.Point(81, 38)
        Me.txtFechaIni.MaxCaracteres = 0
        Me.txtFechaIni.Name = "txtFechaIni"
        Me.txtFechaIni.Oracion = False
        Me.txtFechaIni.Password = False
        Me.txtFechaIni.Size = New System.Drawing.Size(89, 20)
        Me.txtFechaIni.TabIndex = 2
        Me.txtFechaIni.Texto = Nothing
        Me.txtFechaIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaIni.Valor = 0.0R
        '
        'btnRefreshMarca
        '
        Me.btnRefreshMarca.Image = CType(resources.GetObject("btnRefreshMarca.Image"), System.Drawing.Image)
        Me.btnRefreshMarca.Location = New System.Drawing.Point(531, 17)
        Me.btnRefreshMarca.Name = "btnRefreshMarca"
        Me.btnRefreshMarca.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshMarca.TabIndex = 11
        Me.btnRefreshMarca.TabStop = False
        Me.btnRefreshMarca.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(844, 43)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(67, 24)
        Me.btnRefresh.TabIndex = 19
        Me.btnRefresh.Text = "&Mostrar"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'txtCodigoI
        '
        Me.txtCodigoI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoI.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoI.ButtonVisible = True
        Me.txtCodigoI.Fecha = New Date(CType(0, Long))
        Me.txtCodigoI.Hora = Nothing
        Me.txtCodigoI.Location = New System.Drawing.Point(270, 21)
        Me.txtCodigoI.MaxCaracteres = 16
        Me.txtCodigoI.Name = "txtCodigoI"
        Me.txtCodigoI.Oracion = False
        Me.txtCodigoI.Password = False
        Me.txtCodigoI.Size = New System.Drawing.Size(112, 20)
        Me.txtCodigoI.TabIndex = 6
        Me.txtCodigoI.Texto = ""
        Me.txtCodigoI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtCodigoI.Valor = 0.0R
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(200, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Código Final"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(195, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Código Inicial"
        '
        'txtCodigoF
        '
        Me.txtCodigoF.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoF.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoF.ButtonVisible = True
        Me.txtCodigoF.Fecha = New Date(CType(0, Long))
        Me.txtCodigoF.Hora = Nothing
        Me.txtCodigoF.Location = New System.Drawing.Point(270, 47)
        Me.txtCodigoF.MaxCaracteres = 16
        Me.txtCodigoF.Name = "txtCodigoF"
        Me.txtCodigoF.Oracion = False
        Me.txtCodigoF.Password = False
        Me.txtCodigoF.Size = New System.Drawing.Size(112, 20)
        Me.txtCodigoF.TabIndex = 8
        Me.txtCodigoF.Texto = ""
        Me.txtCodigoF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtCodigoF.Valor = 0.0R
        '
        'lstLineas
        '
        Me.lstLineas.FormattingEnabled = True
        Me.lstLineas.Location = New System.Drawing.Point(565, 23)
        Me.lstLineas.Name = "lstLineas"
        Me.lstLineas.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstLineas.Size = New System.Drawing.Size(85, 82)
        Me.lstLineas.TabIndex = 64
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(562, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Mostrar solo las lineas"
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grid.Location = New System.Drawing.Point(0, 0)
        Me.grid.Name = "grid"
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(1186, 464)
        Me.grid.TabIndex = 117
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnExpExcel)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 580)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1186, 24)
        Me.Panel1.TabIndex = 113
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Enabled = False
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(895, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 92
        Me.btnAceptar.Text = "&Act Prom"
        Me.btnAceptar.UseVisualStyleBackColor = True
        Me.btnAceptar.Visible = False
        '
        'btnExpExcel
        '
        Me.btnExpExcel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExpExcel.Enabled = False
        Me.btnExpExcel.Image = My.Resources.Resources._1378088890_export_excel
        Me.btnExpExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpExcel.Location = New System.Drawing.Point(992, 0)
        Me.btnExpExcel.Name = "btnExpExcel"
        Me.btnExpExcel.Size = New System.Drawing.Size(97, 24)
        Me.btnExpExcel.TabIndex = 22
        Me.btnExpExcel.Text = "&Exp Excel"
        Me.btnExpExcel.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(1089, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 23
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmPromedio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1186, 604)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmPromedio"
        Me.Text = "Pedido Sugerido"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboOrdenado As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cboMarca As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnRefreshMarca As System.Windows.Forms.Button
    Friend WithEvents btnExpExcel As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtCodigoI As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoF As ClassLibrary1.UserControl1
    Friend WithEvents lstLineas As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtFechaFin As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaIni As ClassLibrary1.UserControl1
    Friend WithEvents lblDias As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
    Friend WithEvents radMedio As System.Windows.Forms.RadioButton
    Friend WithEvents radAbajo As System.Windows.Forms.RadioButton
End Class
