<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUtilidades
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

    'NOTA: el siguiente procedimiento es necesario para el Diseñador de Windows Forms
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUtilidades))
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblCapturado = New System.Windows.Forms.Label()
        Me.lblUtil = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.picEntre = New System.Windows.Forms.PictureBox()
        Me.picMayor = New System.Windows.Forms.PictureBox()
        Me.picMenor = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMayor = New ClassLibrary1.UserControl1()
        Me.txtEntreMax = New ClassLibrary1.UserControl1()
        Me.txtEntreMin = New ClassLibrary1.UserControl1()
        Me.txtMenor = New ClassLibrary1.UserControl1()
        Me.chkExistencias = New System.Windows.Forms.CheckBox()
        Me.cboPrecio = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radPivote = New System.Windows.Forms.RadioButton()
        Me.radUltimo = New System.Windows.Forms.RadioButton()
        Me.radPromedio = New System.Windows.Forms.RadioButton()
        Me.btnRefreshMarca = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.cboOrdenado = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboMarca = New System.Windows.Forms.ComboBox()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lstLineas = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnExpExcel = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.Panel3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.picEntre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMayor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMenor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblCapturado)
        Me.Panel3.Controls.Add(Me.lblUtil)
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Controls.Add(Me.chkExistencias)
        Me.Panel3.Controls.Add(Me.cboPrecio)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Controls.Add(Me.btnRefreshMarca)
        Me.Panel3.Controls.Add(Me.btnRefresh)
        Me.Panel3.Controls.Add(Me.cboOrdenado)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.cboMarca)
        Me.Panel3.Controls.Add(Me.txtProveedor)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.lstLineas)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1260, 121)
        Me.Panel3.TabIndex = 123
        '
        'lblCapturado
        '
        Me.lblCapturado.AutoSize = True
        Me.lblCapturado.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblCapturado.Location = New System.Drawing.Point(323, 95)
        Me.lblCapturado.Name = "lblCapturado"
        Me.lblCapturado.Size = New System.Drawing.Size(211, 13)
        Me.lblCapturado.TabIndex = 101
        Me.lblCapturado.Text = "El costo mostrado tiene impuestos incluidos"
        '
        'lblUtil
        '
        Me.lblUtil.AutoSize = True
        Me.lblUtil.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUtil.Location = New System.Drawing.Point(895, 38)
        Me.lblUtil.Name = "lblUtil"
        Me.lblUtil.Size = New System.Drawing.Size(71, 31)
        Me.lblUtil.TabIndex = 100
        Me.lblUtil.Text = "0.00"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.picEntre)
        Me.GroupBox1.Controls.Add(Me.picMayor)
        Me.GroupBox1.Controls.Add(Me.picMenor)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtMayor)
        Me.GroupBox1.Controls.Add(Me.txtEntreMax)
        Me.GroupBox1.Controls.Add(Me.txtEntreMin)
        Me.GroupBox1.Controls.Add(Me.txtMenor)
        Me.GroupBox1.Location = New System.Drawing.Point(640, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(247, 106)
        Me.GroupBox1.TabIndex = 99
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Margenes"
        '
        'picEntre
        '
        Me.picEntre.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.picEntre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picEntre.Location = New System.Drawing.Point(11, 47)
        Me.picEntre.Name = "picEntre"
        Me.picEntre.Size = New System.Drawing.Size(24, 16)
        Me.picEntre.TabIndex = 84
        Me.picEntre.TabStop = False
        '
        'picMayor
        '
        Me.picMayor.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picMayor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picMayor.Location = New System.Drawing.Point(11, 77)
        Me.picMayor.Name = "picMayor"
        Me.picMayor.Size = New System.Drawing.Size(24, 16)
        Me.picMayor.TabIndex = 83
        Me.picMayor.TabStop = False
        '
        'picMenor
        '
        Me.picMenor.BackColor = System.Drawing.Color.Red
        Me.picMenor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picMenor.Location = New System.Drawing.Point(11, 18)
        Me.picMenor.Name = "picMenor"
        Me.picMenor.Size = New System.Drawing.Size(24, 16)
        Me.picMenor.TabIndex = 82
        Me.picMenor.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(156, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 13)
        Me.Label6.TabIndex = 81
        Me.Label6.Text = "y"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(37, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 80
        Me.Label5.Text = "Mayor a"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(41, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 79
        Me.Label4.Text = "Entre"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(36, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 78
        Me.Label3.Text = "Menor a"
        '
        'txtMayor
        '
        Me.txtMayor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMayor.Azul = False
        Me.txtMayor.BackColor = System.Drawing.SystemColors.Control
        Me.txtMayor.Bloqueado = False
        Me.txtMayor.ButtonVisible = False
        Me.txtMayor.Fecha = New Date(CType(0, Long))
        Me.txtMayor.Hora = Nothing
        Me.txtMayor.Location = New System.Drawing.Point(88, 74)
        Me.txtMayor.MaxCaracteres = 10
        Me.txtMayor.Name = "txtMayor"
        Me.txtMayor.Oracion = False
        Me.txtMayor.Password = False
        Me.txtMayor.PoderEscribir = True
        Me.txtMayor.Rojo = False
        Me.txtMayor.Size = New System.Drawing.Size(63, 20)
        Me.txtMayor.TabIndex = 77
        Me.txtMayor.Texto = Nothing
        Me.txtMayor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.NumeroDosD
        Me.txtMayor.Valor = 20.0R
        '
        'txtEntreMax
        '
        Me.txtEntreMax.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEntreMax.Azul = False
        Me.txtEntreMax.BackColor = System.Drawing.SystemColors.Control
        Me.txtEntreMax.Bloqueado = False
        Me.txtEntreMax.ButtonVisible = False
        Me.txtEntreMax.Fecha = New Date(CType(0, Long))
        Me.txtEntreMax.Hora = Nothing
        Me.txtEntreMax.Location = New System.Drawing.Point(171, 46)
        Me.txtEntreMax.MaxCaracteres = 10
        Me.txtEntreMax.Name = "txtEntreMax"
        Me.txtEntreMax.Oracion = False
        Me.txtEntreMax.Password = False
        Me.txtEntreMax.PoderEscribir = True
        Me.txtEntreMax.Rojo = False
        Me.txtEntreMax.Size = New System.Drawing.Size(63, 20)
        Me.txtEntreMax.TabIndex = 76
        Me.txtEntreMax.Texto = Nothing
        Me.txtEntreMax.TipoCaja = ClassLibrary1.UserControl1.TipoDato.NumeroDosD
        Me.txtEntreMax.Valor = 20.0R
        '
        'txtEntreMin
        '
        Me.txtEntreMin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEntreMin.Azul = False
        Me.txtEntreMin.BackColor = System.Drawing.SystemColors.Control
        Me.txtEntreMin.Bloqueado = False
        Me.txtEntreMin.ButtonVisible = False
        Me.txtEntreMin.Fecha = New Date(CType(0, Long))
        Me.txtEntreMin.Hora = Nothing
        Me.txtEntreMin.Location = New System.Drawing.Point(88, 46)
        Me.txtEntreMin.MaxCaracteres = 10
        Me.txtEntreMin.Name = "txtEntreMin"
        Me.txtEntreMin.Oracion = False
        Me.txtEntreMin.Password = False
        Me.txtEntreMin.PoderEscribir = True
        Me.txtEntreMin.Rojo = False
        Me.txtEntreMin.Size = New System.Drawing.Size(63, 20)
        Me.txtEntreMin.TabIndex = 75
        Me.txtEntreMin.Texto = Nothing
        Me.txtEntreMin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.NumeroDosD
        Me.txtEntreMin.Valor = 10.0R
        '
        'txtMenor
        '
        Me.txtMenor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMenor.Azul = False
        Me.txtMenor.BackColor = System.Drawing.SystemColors.Control
        Me.txtMenor.Bloqueado = False
        Me.txtMenor.ButtonVisible = False
        Me.txtMenor.Fecha = New Date(CType(0, Long))
        Me.txtMenor.Hora = Nothing
        Me.txtMenor.Location = New System.Drawing.Point(88, 17)
        Me.txtMenor.MaxCaracteres = 10
        Me.txtMenor.Name = "txtMenor"
        Me.txtMenor.Oracion = False
        Me.txtMenor.Password = False
        Me.txtMenor.PoderEscribir = True
        Me.txtMenor.Rojo = False
        Me.txtMenor.Size = New System.Drawing.Size(63, 20)
        Me.txtMenor.TabIndex = 74
        Me.txtMenor.Texto = Nothing
        Me.txtMenor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.NumeroDosD
        Me.txtMenor.Valor = 10.0R
        '
        'chkExistencias
        '
        Me.chkExistencias.Location = New System.Drawing.Point(479, 53)
        Me.chkExistencias.Name = "chkExistencias"
        Me.chkExistencias.Size = New System.Drawing.Size(144, 31)
        Me.chkExistencias.TabIndex = 98
        Me.chkExistencias.Text = "Solo productos con existencia"
        Me.chkExistencias.UseVisualStyleBackColor = True
        '
        'cboPrecio
        '
        Me.cboPrecio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrecio.FormattingEnabled = True
        Me.cboPrecio.Location = New System.Drawing.Point(555, 18)
        Me.cboPrecio.Name = "cboPrecio"
        Me.cboPrecio.Size = New System.Drawing.Size(68, 21)
        Me.cboPrecio.TabIndex = 95
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(476, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 94
        Me.Label1.Text = "Precio a utilizar"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radPivote)
        Me.Panel2.Controls.Add(Me.radUltimo)
        Me.Panel2.Controls.Add(Me.radPromedio)
        Me.Panel2.Location = New System.Drawing.Point(321, 17)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(148, 72)
        Me.Panel2.TabIndex = 93
        '
        'radPivote
        '
        Me.radPivote.AutoSize = True
        Me.radPivote.Location = New System.Drawing.Point(8, 50)
        Me.radPivote.Name = "radPivote"
        Me.radPivote.Size = New System.Drawing.Size(119, 17)
        Me.radPivote.TabIndex = 0
        Me.radPivote.Text = "Utilizar Costo Pivote"
        Me.radPivote.UseVisualStyleBackColor = True
        '
        'radUltimo
        '
        Me.radUltimo.AutoSize = True
        Me.radUltimo.Location = New System.Drawing.Point(9, 27)
        Me.radUltimo.Name = "radUltimo"
        Me.radUltimo.Size = New System.Drawing.Size(118, 17)
        Me.radUltimo.TabIndex = 0
        Me.radUltimo.Text = "Utilizar Ultimo Costo"
        Me.radUltimo.UseVisualStyleBackColor = True
        '
        'radPromedio
        '
        Me.radPromedio.AutoSize = True
        Me.radPromedio.Checked = True
        Me.radPromedio.Location = New System.Drawing.Point(9, 4)
        Me.radPromedio.Name = "radPromedio"
        Me.radPromedio.Size = New System.Drawing.Size(133, 17)
        Me.radPromedio.TabIndex = 0
        Me.radPromedio.TabStop = True
        Me.radPromedio.Text = "Utilizar Costo Promedio"
        Me.radPromedio.UseVisualStyleBackColor = True
        '
        'btnRefreshMarca
        '
        Me.btnRefreshMarca.Image = CType(resources.GetObject("btnRefreshMarca.Image"), System.Drawing.Image)
        Me.btnRefreshMarca.Location = New System.Drawing.Point(279, 28)
        Me.btnRefreshMarca.Name = "btnRefreshMarca"
        Me.btnRefreshMarca.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshMarca.TabIndex = 90
        Me.btnRefreshMarca.TabStop = False
        Me.btnRefreshMarca.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(895, 85)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(85, 24)
        Me.btnRefresh.TabIndex = 89
        Me.btnRefresh.Text = "&Mostrar"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'cboOrdenado
        '
        Me.cboOrdenado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrdenado.FormattingEnabled = True
        Me.cboOrdenado.Location = New System.Drawing.Point(202, 84)
        Me.cboOrdenado.Name = "cboOrdenado"
        Me.cboOrdenado.Size = New System.Drawing.Size(97, 21)
        Me.cboOrdenado.TabIndex = 74
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(124, 87)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 73
        Me.Label9.Text = "Ordenado por"
        '
        'cboMarca
        '
        Me.cboMarca.FormattingEnabled = True
        Me.cboMarca.Location = New System.Drawing.Point(200, 29)
        Me.cboMarca.Name = "cboMarca"
        Me.cboMarca.Size = New System.Drawing.Size(77, 21)
        Me.cboMarca.TabIndex = 70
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
        Me.txtProveedor.Location = New System.Drawing.Point(199, 58)
        Me.txtProveedor.MaxCaracteres = 10
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.PoderEscribir = True
        Me.txtProveedor.Rojo = False
        Me.txtProveedor.Size = New System.Drawing.Size(98, 20)
        Me.txtProveedor.TabIndex = 72
        Me.txtProveedor.Texto = ""
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtProveedor.Valor = 0.0R
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(138, 60)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 71
        Me.Label13.Text = "Proveedor"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(157, 32)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 69
        Me.Label14.Text = "Marca"
        '
        'lstLineas
        '
        Me.lstLineas.FormattingEnabled = True
        Me.lstLineas.Location = New System.Drawing.Point(12, 27)
        Me.lstLineas.Name = "lstLineas"
        Me.lstLineas.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstLineas.Size = New System.Drawing.Size(107, 82)
        Me.lstLineas.TabIndex = 64
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 13)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Mostrar solo las lineas"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnExpExcel)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 574)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1260, 24)
        Me.Panel1.TabIndex = 124
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(969, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 92
        Me.btnImprimir.Text = "&Imp Reporte"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnExpExcel
        '
        Me.btnExpExcel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExpExcel.Enabled = False
        Me.btnExpExcel.Image = My.Resources.Resources._1378088890_export_excel
        Me.btnExpExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpExcel.Location = New System.Drawing.Point(1066, 0)
        Me.btnExpExcel.Name = "btnExpExcel"
        Me.btnExpExcel.Size = New System.Drawing.Size(97, 24)
        Me.btnExpExcel.TabIndex = 90
        Me.btnExpExcel.Text = "&Exp Excel"
        Me.btnExpExcel.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(1163, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 34
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grid.Location = New System.Drawing.Point(0, 121)
        Me.grid.Name = "grid"
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(1260, 453)
        Me.grid.TabIndex = 125
        '
        'frmUtilidades
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1260, 598)
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUtilidades"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reporte de utilidad del almácen (Costo vs Precio)"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picEntre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMayor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMenor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkExistencias As System.Windows.Forms.CheckBox
    Friend WithEvents cboPrecio As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radPivote As System.Windows.Forms.RadioButton
    Friend WithEvents radUltimo As System.Windows.Forms.RadioButton
    Friend WithEvents radPromedio As System.Windows.Forms.RadioButton
    Friend WithEvents btnRefreshMarca As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents cboOrdenado As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboMarca As System.Windows.Forms.ComboBox
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lstLineas As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnExpExcel As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMayor As ClassLibrary1.UserControl1
    Friend WithEvents txtEntreMax As ClassLibrary1.UserControl1
    Friend WithEvents txtEntreMin As ClassLibrary1.UserControl1
    Friend WithEvents txtMenor As ClassLibrary1.UserControl1
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents picEntre As System.Windows.Forms.PictureBox
    Friend WithEvents picMayor As System.Windows.Forms.PictureBox
    Friend WithEvents picMenor As System.Windows.Forms.PictureBox
    Friend WithEvents lblUtil As System.Windows.Forms.Label
    Friend WithEvents lblCapturado As System.Windows.Forms.Label
End Class
