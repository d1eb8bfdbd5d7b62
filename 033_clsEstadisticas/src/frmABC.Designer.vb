<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmABC
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmABC))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnExpExcel = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radParticipacion = New System.Windows.Forms.RadioButton()
        Me.radAcumulado = New System.Windows.Forms.RadioButton()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnRefreshMarca = New System.Windows.Forms.Button()
        Me.btnRefreshLinea = New System.Windows.Forms.Button()
        Me.cboMarca = New System.Windows.Forms.ComboBox()
        Me.cboLinea = New System.Windows.Forms.ComboBox()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.radCosto = New System.Windows.Forms.RadioButton()
        Me.radPrecio = New System.Windows.Forms.RadioButton()
        Me.radCantidad = New System.Windows.Forms.RadioButton()
        Me.txtFechaIni = New ClassLibrary1.UserControl1()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFechaFin = New ClassLibrary1.UserControl1()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkPos = New System.Windows.Forms.CheckBox()
        Me.chkRemisiones = New System.Windows.Forms.CheckBox()
        Me.chkFacturas = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnExpExcel)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 522)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(997, 24)
        Me.Panel1.TabIndex = 119
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(706, 0)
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
        Me.btnExpExcel.Location = New System.Drawing.Point(803, 0)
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
        Me.btnCerrar.Location = New System.Drawing.Point(900, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 34
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.btnRefresh)
        Me.Panel3.Controls.Add(Me.btnRefreshMarca)
        Me.Panel3.Controls.Add(Me.btnRefreshLinea)
        Me.Panel3.Controls.Add(Me.cboMarca)
        Me.Panel3.Controls.Add(Me.cboLinea)
        Me.Panel3.Controls.Add(Me.txtProveedor)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.txtFechaIni)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.txtFechaFin)
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(997, 116)
        Me.Panel3.TabIndex = 122
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.radParticipacion)
        Me.Panel5.Controls.Add(Me.radAcumulado)
        Me.Panel5.Location = New System.Drawing.Point(565, 12)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(177, 80)
        Me.Panel5.TabIndex = 109
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Mostrar"
        '
        'radParticipacion
        '
        Me.radParticipacion.AutoSize = True
        Me.radParticipacion.Location = New System.Drawing.Point(10, 51)
        Me.radParticipacion.Name = "radParticipacion"
        Me.radParticipacion.Size = New System.Drawing.Size(94, 17)
        Me.radParticipacion.TabIndex = 3
        Me.radParticipacion.Text = "%Participacion"
        Me.radParticipacion.UseVisualStyleBackColor = True
        '
        'radAcumulado
        '
        Me.radAcumulado.AutoSize = True
        Me.radAcumulado.Checked = True
        Me.radAcumulado.Location = New System.Drawing.Point(10, 28)
        Me.radAcumulado.Name = "radAcumulado"
        Me.radAcumulado.Size = New System.Drawing.Size(86, 17)
        Me.radAcumulado.TabIndex = 2
        Me.radAcumulado.TabStop = True
        Me.radAcumulado.Text = "%Acumulado"
        Me.radAcumulado.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(946, 19)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(68, 24)
        Me.btnRefresh.TabIndex = 108
        Me.btnRefresh.Text = "&Mostrar"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnRefreshMarca
        '
        Me.btnRefreshMarca.Image = CType(resources.GetObject("btnRefreshMarca.Image"), System.Drawing.Image)
        Me.btnRefreshMarca.Location = New System.Drawing.Point(343, 39)
        Me.btnRefreshMarca.Name = "btnRefreshMarca"
        Me.btnRefreshMarca.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshMarca.TabIndex = 105
        Me.btnRefreshMarca.TabStop = False
        Me.btnRefreshMarca.UseVisualStyleBackColor = True
        '
        'btnRefreshLinea
        '
        Me.btnRefreshLinea.Image = CType(resources.GetObject("btnRefreshLinea.Image"), System.Drawing.Image)
        Me.btnRefreshLinea.Location = New System.Drawing.Point(343, 10)
        Me.btnRefreshLinea.Name = "btnRefreshLinea"
        Me.btnRefreshLinea.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshLinea.TabIndex = 102
        Me.btnRefreshLinea.TabStop = False
        Me.btnRefreshLinea.UseVisualStyleBackColor = True
        '
        'cboMarca
        '
        Me.cboMarca.FormattingEnabled = True
        Me.cboMarca.Location = New System.Drawing.Point(261, 39)
        Me.cboMarca.Name = "cboMarca"
        Me.cboMarca.Size = New System.Drawing.Size(77, 21)
        Me.cboMarca.TabIndex = 104
        '
        'cboLinea
        '
        Me.cboLinea.FormattingEnabled = True
        Me.cboLinea.Location = New System.Drawing.Point(260, 12)
        Me.cboLinea.Name = "cboLinea"
        Me.cboLinea.Size = New System.Drawing.Size(77, 21)
        Me.cboLinea.TabIndex = 101
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(262, 71)
        Me.txtProveedor.MaxCaracteres = 10
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.Size = New System.Drawing.Size(76, 20)
        Me.txtProveedor.TabIndex = 107
        Me.txtProveedor.Texto = Nothing
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.OnlyNumericsInt
        Me.txtProveedor.Valor = 0.0R
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(198, 74)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 106
        Me.Label13.Text = "Proveedor"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(217, 43)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 103
        Me.Label14.Text = "Marca"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(221, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(33, 13)
        Me.Label15.TabIndex = 100
        Me.Label15.Text = "Linea"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.radCosto)
        Me.Panel4.Controls.Add(Me.radPrecio)
        Me.Panel4.Controls.Add(Me.radCantidad)
        Me.Panel4.Location = New System.Drawing.Point(748, 12)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(179, 104)
        Me.Panel4.TabIndex = 99
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Ordenado por"
        '
        'radCosto
        '
        Me.radCosto.AutoSize = True
        Me.radCosto.Location = New System.Drawing.Point(14, 50)
        Me.radCosto.Name = "radCosto"
        Me.radCosto.Size = New System.Drawing.Size(52, 17)
        Me.radCosto.TabIndex = 0
        Me.radCosto.Text = "Costo"
        Me.radCosto.UseVisualStyleBackColor = True
        '
        'radPrecio
        '
        Me.radPrecio.AutoSize = True
        Me.radPrecio.Location = New System.Drawing.Point(14, 73)
        Me.radPrecio.Name = "radPrecio"
        Me.radPrecio.Size = New System.Drawing.Size(55, 17)
        Me.radPrecio.TabIndex = 0
        Me.radPrecio.Text = "Precio"
        Me.radPrecio.UseVisualStyleBackColor = True
        '
        'radCantidad
        '
        Me.radCantidad.AutoSize = True
        Me.radCantidad.Checked = True
        Me.radCantidad.Location = New System.Drawing.Point(14, 27)
        Me.radCantidad.Name = "radCantidad"
        Me.radCantidad.Size = New System.Drawing.Size(67, 17)
        Me.radCantidad.TabIndex = 0
        Me.radCantidad.TabStop = True
        Me.radCantidad.Text = "Cantidad"
        Me.radCantidad.UseVisualStyleBackColor = True
        '
        'txtFechaIni
        '
        Me.txtFechaIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaIni.ButtonVisible = True
        Me.txtFechaIni.Fecha = New Date(CType(0, Long))
        Me.txtFechaIni.Hora = Nothing
        Me.txtFechaIni.Location = New System.Drawing.Point(84, 12)
        Me.txtFechaIni.MaxCaracteres = 10
        Me.txtFechaIni.Name = "txtFechaIni"
        Me.txtFechaIni.Oracion = False
        Me.txtFechaIni.Password = False
        Me.txtFechaIni.Size = New System.Drawing.Size(98, 20)
        Me.txtFechaIni.TabIndex = 97
        Me.txtFechaIni.Texto = Nothing
        Me.txtFechaIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaIni.Valor = 0.0R
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 96
        Me.Label4.Text = "Periodo"
        '
        'txtFechaFin
        '
        Me.txtFechaFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFin.ButtonVisible = True
        Me.txtFechaFin.Fecha = New Date(CType(0, Long))
        Me.txtFechaFin.Hora = Nothing
        Me.txtFechaFin.Location = New System.Drawing.Point(84, 38)
        Me.txtFechaFin.MaxCaracteres = 10
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Oracion = False
        Me.txtFechaFin.Password = False
        Me.txtFechaFin.Size = New System.Drawing.Size(98, 20)
        Me.txtFechaFin.TabIndex = 97
        Me.txtFechaFin.Texto = Nothing
        Me.txtFechaFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFin.Valor = 0.0R
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.chkPos)
        Me.Panel2.Controls.Add(Me.chkRemisiones)
        Me.Panel2.Controls.Add(Me.chkFacturas)
        Me.Panel2.Location = New System.Drawing.Point(380, 12)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(179, 104)
        Me.Panel2.TabIndex = 93
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Considerar"
        '
        'chkPos
        '
        Me.chkPos.AutoSize = True
        Me.chkPos.Location = New System.Drawing.Point(14, 78)
        Me.chkPos.Name = "chkPos"
        Me.chkPos.Size = New System.Drawing.Size(99, 17)
        Me.chkPos.TabIndex = 2
        Me.chkPos.Text = "Punto de venta"
        Me.chkPos.UseVisualStyleBackColor = True
        '
        'chkRemisiones
        '
        Me.chkRemisiones.AutoSize = True
        Me.chkRemisiones.Location = New System.Drawing.Point(14, 55)
        Me.chkRemisiones.Name = "chkRemisiones"
        Me.chkRemisiones.Size = New System.Drawing.Size(80, 17)
        Me.chkRemisiones.TabIndex = 1
        Me.chkRemisiones.Text = "Remisiones"
        Me.chkRemisiones.UseVisualStyleBackColor = True
        '
        'chkFacturas
        '
        Me.chkFacturas.AutoSize = True
        Me.chkFacturas.Location = New System.Drawing.Point(14, 32)
        Me.chkFacturas.Name = "chkFacturas"
        Me.chkFacturas.Size = New System.Drawing.Size(67, 17)
        Me.chkFacturas.TabIndex = 0
        Me.chkFacturas.Text = "Facturas"
        Me.chkFacturas.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 116)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(997, 406)
        Me.TabControl1.TabIndex = 124
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.grid)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(989, 380)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Detalle"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grid.Location = New System.Drawing.Point(3, 3)
        Me.grid.Name = "grid"
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(983, 374)
        Me.grid.TabIndex = 23
        '
        'frmABC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(997, 546)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmABC"
        Me.Text = "Clasificación de productos"
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnExpExcel As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents radPrecio As System.Windows.Forms.RadioButton
    Friend WithEvents radCantidad As System.Windows.Forms.RadioButton
    Friend WithEvents txtFechaIni As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFechaFin As ClassLibrary1.UserControl1
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkPos As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemisiones As System.Windows.Forms.CheckBox
    Friend WithEvents chkFacturas As System.Windows.Forms.CheckBox
    Friend WithEvents btnRefreshMarca As System.Windows.Forms.Button
    Friend WithEvents btnRefreshLinea As System.Windows.Forms.Button
    Friend WithEvents cboMarca As System.Windows.Forms.ComboBox
    Friend WithEvents cboLinea As System.Windows.Forms.ComboBox
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radParticipacion As System.Windows.Forms.RadioButton
    Friend WithEvents radAcumulado As System.Windows.Forms.RadioButton
    Friend WithEvents radCosto As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents grid As System.Windows.Forms.DataGridView
End Class
