<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReporteVentasUtilidad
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReporteVentasUtilidad))
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnExpExcel = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnRefreshMarca = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.cboOrdenado = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboMarca = New System.Windows.Forms.ComboBox()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCodigoI = New ClassLibrary1.UserControl1()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCodigoF = New ClassLibrary1.UserControl1()
        Me.lstLineas = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkRemisiones = New System.Windows.Forms.CheckBox()
        Me.chkFacturacion = New System.Windows.Forms.CheckBox()
        Me.chkPOS = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFechaFin = New ClassLibrary1.UserControl1()
        Me.txtFechaIni = New ClassLibrary1.UserControl1()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsReportesInve.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(985, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 34
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnExpExcel
        '
        Me.btnExpExcel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExpExcel.Enabled = False
        Me.btnExpExcel.Image = Global.clsReportesInve.My.Resources.Resources._1378088890_export_excel
        Me.btnExpExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpExcel.Location = New System.Drawing.Point(888, 0)
        Me.btnExpExcel.Name = "btnExpExcel"
        Me.btnExpExcel.Size = New System.Drawing.Size(97, 24)
        Me.btnExpExcel.TabIndex = 90
        Me.btnExpExcel.Text = "&Exp Excel"
        Me.btnExpExcel.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = Global.clsReportesInve.My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(791, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 92
        Me.btnImprimir.Text = "&Imp Reporte"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnExpExcel)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 569)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1082, 24)
        Me.Panel1.TabIndex = 113
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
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
        Me.SplitContainer1.Size = New System.Drawing.Size(1082, 569)
        Me.SplitContainer1.SplitterDistance = 132
        Me.SplitContainer1.TabIndex = 114
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label3)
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
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.txtFechaFin)
        Me.Panel3.Controls.Add(Me.txtFechaIni)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1082, 132)
        Me.Panel3.TabIndex = 108
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Hasta"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Desde"
        '
        'btnRefreshMarca
        '
        Me.btnRefreshMarca.Image = CType(resources.GetObject("btnRefreshMarca.Image"), System.Drawing.Image)
        Me.btnRefreshMarca.Location = New System.Drawing.Point(393, 59)
        Me.btnRefreshMarca.Name = "btnRefreshMarca"
        Me.btnRefreshMarca.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshMarca.TabIndex = 11
        Me.btnRefreshMarca.TabStop = False
        Me.btnRefreshMarca.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = Global.clsReportesInve.My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(911, 46)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(85, 24)
        Me.btnRefresh.TabIndex = 23
        Me.btnRefresh.Text = "&Mostrar"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'cboOrdenado
        '
        Me.cboOrdenado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrdenado.FormattingEnabled = True
        Me.cboOrdenado.Location = New System.Drawing.Point(899, 14)
        Me.cboOrdenado.Name = "cboOrdenado"
        Me.cboOrdenado.Size = New System.Drawing.Size(97, 21)
        Me.cboOrdenado.TabIndex = 22
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(821, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Ordenado por"
        '
        'cboMarca
        '
        Me.cboMarca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMarca.FormattingEnabled = True
        Me.cboMarca.Location = New System.Drawing.Point(313, 59)
        Me.cboMarca.Name = "cboMarca"
        Me.cboMarca.Size = New System.Drawing.Size(77, 21)
        Me.cboMarca.TabIndex = 10
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(312, 88)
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
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(251, 90)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Proveedor"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(270, 62)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "Marca"
        '
        'txtCodigoI
        '
        Me.txtCodigoI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoI.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoI.ButtonVisible = True
        Me.txtCodigoI.Fecha = New Date(CType(0, Long))
        Me.txtCodigoI.Hora = Nothing
        Me.txtCodigoI.Location = New System.Drawing.Point(312, 7)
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
        Me.Label6.Location = New System.Drawing.Point(242, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Código Final"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(237, 11)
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
        Me.txtCodigoF.Location = New System.Drawing.Point(312, 33)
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
        Me.lstLineas.Location = New System.Drawing.Point(449, 18)
        Me.lstLineas.Name = "lstLineas"
        Me.lstLineas.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstLineas.Size = New System.Drawing.Size(118, 82)
        Me.lstLineas.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(446, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Mostrar solo las lineas"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.chkRemisiones)
        Me.Panel4.Controls.Add(Me.chkFacturacion)
        Me.Panel4.Controls.Add(Me.chkPOS)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Location = New System.Drawing.Point(590, 10)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(196, 93)
        Me.Panel4.TabIndex = 16
        '
        'chkRemisiones
        '
        Me.chkRemisiones.AutoSize = True
        Me.chkRemisiones.Checked = True
        Me.chkRemisiones.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRemisiones.Location = New System.Drawing.Point(17, 73)
        Me.chkRemisiones.Name = "chkRemisiones"
        Me.chkRemisiones.Size = New System.Drawing.Size(80, 17)
        Me.chkRemisiones.TabIndex = 20
        Me.chkRemisiones.TabStop = False
        Me.chkRemisiones.Text = "Remisiones"
        Me.chkRemisiones.UseVisualStyleBackColor = True
        '
        'chkFacturacion
        '
        Me.chkFacturacion.AutoSize = True
        Me.chkFacturacion.Checked = True
        Me.chkFacturacion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFacturacion.Location = New System.Drawing.Point(17, 50)
        Me.chkFacturacion.Name = "chkFacturacion"
        Me.chkFacturacion.Size = New System.Drawing.Size(82, 17)
        Me.chkFacturacion.TabIndex = 19
        Me.chkFacturacion.TabStop = False
        Me.chkFacturacion.Text = "Facturación"
        Me.chkFacturacion.UseVisualStyleBackColor = True
        '
        'chkPOS
        '
        Me.chkPOS.AutoSize = True
        Me.chkPOS.Checked = True
        Me.chkPOS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPOS.Location = New System.Drawing.Point(19, 27)
        Me.chkPOS.Name = "chkPOS"
        Me.chkPOS.Size = New System.Drawing.Size(100, 17)
        Me.chkPOS.TabIndex = 18
        Me.chkPOS.TabStop = False
        Me.chkPOS.Text = "Punto de Venta"
        Me.chkPOS.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Mostrar movimientos del tipo"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 10)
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
        Me.txtFechaFin.Location = New System.Drawing.Point(72, 62)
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
        Me.txtFechaIni.Location = New System.Drawing.Point(72, 34)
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
        Me.grid.Size = New System.Drawing.Size(1082, 433)
        Me.grid.TabIndex = 24
        '
        'ReporteVentasUtilidad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1082, 593)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ReporteVentasUtilidad"
        Me.Text = "Reporte de Ventas/Utilidad"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnExpExcel As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnRefreshMarca As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents cboOrdenado As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboMarca As System.Windows.Forms.ComboBox
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoI As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoF As ClassLibrary1.UserControl1
    Friend WithEvents lstLineas As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chkRemisiones As System.Windows.Forms.CheckBox
    Friend WithEvents chkFacturacion As System.Windows.Forms.CheckBox
    Friend WithEvents chkPOS As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtFechaFin As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaIni As ClassLibrary1.UserControl1
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
