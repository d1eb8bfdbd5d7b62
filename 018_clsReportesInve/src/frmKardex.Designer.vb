<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKardex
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKardex))
        Me.txtTotalVtas = New ClassLibrary1.UserControl1()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtExistenciaKardex = New ClassLibrary1.UserControl1()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtSalidas = New ClassLibrary1.UserControl1()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtEntradas = New ClassLibrary1.UserControl1()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtTotalComp = New ClassLibrary1.UserControl1()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Detalle = New System.Windows.Forms.TabPage()
        Me.gridKardex = New System.Windows.Forms.DataGridView()
        Me.Gráfica = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtFechaF = New ClassLibrary1.UserControl1()
        Me.txtFechaI = New ClassLibrary1.UserControl1()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnExpExcel = New System.Windows.Forms.Button()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.Detalle.SuspendLayout()
        CType(Me.gridKardex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Gráfica.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTotalVtas
        '
        Me.txtTotalVtas.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotalVtas.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotalVtas.ButtonVisible = False
        Me.txtTotalVtas.Enabled = False
        Me.txtTotalVtas.Fecha = New Date(CType(0, Long))
        Me.txtTotalVtas.Hora = Nothing
        Me.txtTotalVtas.Location = New System.Drawing.Point(92, 33)
        Me.txtTotalVtas.MaxCaracteres = 16
        Me.txtTotalVtas.Name = "txtTotalVtas"
        Me.txtTotalVtas.Oracion = False
        Me.txtTotalVtas.Password = False
        Me.txtTotalVtas.Size = New System.Drawing.Size(76, 20)
        Me.txtTotalVtas.TabIndex = 29
        Me.txtTotalVtas.Texto = Nothing
        Me.txtTotalVtas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtTotalVtas.Valor = 0.0R
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(20, 33)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(67, 13)
        Me.Label25.TabIndex = 28
        Me.Label25.Text = "Total Ventas"
        '
        'txtExistenciaKardex
        '
        Me.txtExistenciaKardex.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtExistenciaKardex.BackColor = System.Drawing.SystemColors.Control
        Me.txtExistenciaKardex.ButtonVisible = False
        Me.txtExistenciaKardex.Enabled = False
        Me.txtExistenciaKardex.Fecha = New Date(CType(0, Long))
        Me.txtExistenciaKardex.Hora = Nothing
        Me.txtExistenciaKardex.Location = New System.Drawing.Point(589, 26)
        Me.txtExistenciaKardex.MaxCaracteres = 16
        Me.txtExistenciaKardex.Name = "txtExistenciaKardex"
        Me.txtExistenciaKardex.Oracion = False
        Me.txtExistenciaKardex.Password = False
        Me.txtExistenciaKardex.Size = New System.Drawing.Size(76, 20)
        Me.txtExistenciaKardex.TabIndex = 26
        Me.txtExistenciaKardex.Texto = ""
        Me.txtExistenciaKardex.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtExistenciaKardex.Valor = 0.0R
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(528, 26)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(55, 13)
        Me.Label34.TabIndex = 20
        Me.Label34.Text = "Existencia"
        '
        'txtSalidas
        '
        Me.txtSalidas.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSalidas.BackColor = System.Drawing.SystemColors.Control
        Me.txtSalidas.ButtonVisible = False
        Me.txtSalidas.Enabled = False
        Me.txtSalidas.Fecha = New Date(CType(0, Long))
        Me.txtSalidas.Hora = Nothing
        Me.txtSalidas.Location = New System.Drawing.Point(420, 26)
        Me.txtSalidas.MaxCaracteres = 16
        Me.txtSalidas.Name = "txtSalidas"
        Me.txtSalidas.Oracion = False
        Me.txtSalidas.Password = False
        Me.txtSalidas.Size = New System.Drawing.Size(76, 20)
        Me.txtSalidas.TabIndex = 27
        Me.txtSalidas.Texto = Nothing
        Me.txtSalidas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtSalidas.Valor = 0.0R
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(373, 26)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(41, 13)
        Me.Label32.TabIndex = 21
        Me.Label32.Text = "Salidas"
        '
        'txtEntradas
        '
        Me.txtEntradas.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEntradas.BackColor = System.Drawing.SystemColors.Control
        Me.txtEntradas.ButtonVisible = False
        Me.txtEntradas.Enabled = False
        Me.txtEntradas.Fecha = New Date(CType(0, Long))
        Me.txtEntradas.Hora = Nothing
        Me.txtEntradas.Location = New System.Drawing.Point(271, 26)
        Me.txtEntradas.MaxCaracteres = 16
        Me.txtEntradas.Name = "txtEntradas"
        Me.txtEntradas.Oracion = False
        Me.txtEntradas.Password = False
        Me.txtEntradas.Size = New System.Drawing.Size(76, 20)
        Me.txtEntradas.TabIndex = 25
        Me.txtEntradas.Texto = Nothing
        Me.txtEntradas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtEntradas.Valor = 0.0R
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(216, 26)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(49, 13)
        Me.Label31.TabIndex = 22
        Me.Label31.Text = "Entradas"
        '
        'txtTotalComp
        '
        Me.txtTotalComp.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotalComp.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotalComp.ButtonVisible = False
        Me.txtTotalComp.Enabled = False
        Me.txtTotalComp.Fecha = New Date(CType(0, Long))
        Me.txtTotalComp.Hora = Nothing
        Me.txtTotalComp.Location = New System.Drawing.Point(92, 8)
        Me.txtTotalComp.MaxCaracteres = 16
        Me.txtTotalComp.Name = "txtTotalComp"
        Me.txtTotalComp.Oracion = False
        Me.txtTotalComp.Password = False
        Me.txtTotalComp.Size = New System.Drawing.Size(76, 20)
        Me.txtTotalComp.TabIndex = 24
        Me.txtTotalComp.Texto = Nothing
        Me.txtTotalComp.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtTotalComp.Valor = 0.0R
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Detalle)
        Me.TabControl1.Controls.Add(Me.Gráfica)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 35)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1022, 479)
        Me.TabControl1.TabIndex = 72
        '
        'Detalle
        '
        Me.Detalle.Controls.Add(Me.gridKardex)
        Me.Detalle.Location = New System.Drawing.Point(4, 22)
        Me.Detalle.Name = "Detalle"
        Me.Detalle.Padding = New System.Windows.Forms.Padding(3)
        Me.Detalle.Size = New System.Drawing.Size(1014, 453)
        Me.Detalle.TabIndex = 0
        Me.Detalle.Text = "Kardex"
        Me.Detalle.UseVisualStyleBackColor = True
        '
        'gridKardex
        '
        Me.gridKardex.AllowUserToAddRows = False
        Me.gridKardex.AllowUserToDeleteRows = False
        Me.gridKardex.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridKardex.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridKardex.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridKardex.Location = New System.Drawing.Point(3, 3)
        Me.gridKardex.Name = "gridKardex"
        Me.gridKardex.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridKardex.Size = New System.Drawing.Size(1008, 447)
        Me.gridKardex.TabIndex = 21
        '
        'Gráfica
        '
        Me.Gráfica.Controls.Add(Me.Panel4)
        Me.Gráfica.Location = New System.Drawing.Point(4, 22)
        Me.Gráfica.Name = "Gráfica"
        Me.Gráfica.Padding = New System.Windows.Forms.Padding(3)
        Me.Gráfica.Size = New System.Drawing.Size(1014, 453)
        Me.Gráfica.TabIndex = 1
        Me.Gráfica.Text = "Detalle"
        Me.Gráfica.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Button2)
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(966, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(45, 447)
        Me.Panel4.TabIndex = 2
        '
        'Button2
        '
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Button2.Location = New System.Drawing.Point(0, 33)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(45, 33)
        Me.Button2.TabIndex = 1
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Button1.Location = New System.Drawing.Point(0, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 33)
        Me.Button1.TabIndex = 0
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(20, 8)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 13)
        Me.Label23.TabIndex = 23
        Me.Label23.Text = "Total Cmpas"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtTotalVtas)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.txtExistenciaKardex)
        Me.Panel2.Controls.Add(Me.Label34)
        Me.Panel2.Controls.Add(Me.txtSalidas)
        Me.Panel2.Controls.Add(Me.Label32)
        Me.Panel2.Controls.Add(Me.txtEntradas)
        Me.Panel2.Controls.Add(Me.Label31)
        Me.Panel2.Controls.Add(Me.txtTotalComp)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 514)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1022, 58)
        Me.Panel2.TabIndex = 71
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(731, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 92
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ToolBar1)
        Me.Panel1.Controls.Add(Me.txtFechaF)
        Me.Panel1.Controls.Add(Me.txtFechaI)
        Me.Panel1.Controls.Add(Me.Label44)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1022, 35)
        Me.Panel1.TabIndex = 69
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton3, Me.ToolBarButton5, Me.ToolBarButton6, Me.ToolBarButton4, Me.ToolBarButton1, Me.ToolBarButton2})
        Me.ToolBar1.Divider = False
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(355, 3)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(392, 34)
        Me.ToolBar1.TabIndex = 27
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 3
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Tag = "0"
        Me.ToolBarButton3.ToolTipText = "Todos Movs"
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.ImageIndex = 0
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Tag = "1"
        Me.ToolBarButton5.ToolTipText = "Solo ver compras"
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.ImageIndex = 2
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Tag = "2"
        Me.ToolBarButton6.ToolTipText = "Solo ver Ventas"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.ToolBarButton4.Tag = "3"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 4
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Tag = "4"
        Me.ToolBarButton1.ToolTipText = "Entradas/Salidas"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 5
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Tag = "5"
        Me.ToolBarButton2.ToolTipText = "Traspasos"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "1358653587_shipping.png")
        Me.ImageList1.Images.SetKeyName(1, "1358653705_shopping_cart_webshop.png")
        Me.ImageList1.Images.SetKeyName(2, "1358653772_shopping_cart_delete.png")
        Me.ImageList1.Images.SetKeyName(3, "1358654333_chart_stock.png")
        Me.ImageList1.Images.SetKeyName(4, "1358654486_stock_opensave-32.png")
        Me.ImageList1.Images.SetKeyName(5, "1358654679_copy-document.png")
        '
        'txtFechaF
        '
        Me.txtFechaF.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaF.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaF.ButtonVisible = True
        Me.txtFechaF.Fecha = New Date(CType(0, Long))
        Me.txtFechaF.Hora = Nothing
        Me.txtFechaF.Location = New System.Drawing.Point(223, 9)
        Me.txtFechaF.MaxCaracteres = 16
        Me.txtFechaF.Name = "txtFechaF"
        Me.txtFechaF.Oracion = False
        Me.txtFechaF.Password = False
        Me.txtFechaF.Size = New System.Drawing.Size(96, 20)
        Me.txtFechaF.TabIndex = 25
        Me.txtFechaF.Texto = Nothing
        Me.txtFechaF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.cFecha
        Me.txtFechaF.Valor = 0.0R
        '
        'txtFechaI
        '
        Me.txtFechaI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaI.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaI.ButtonVisible = True
        Me.txtFechaI.Fecha = New Date(CType(0, Long))
        Me.txtFechaI.Hora = Nothing
        Me.txtFechaI.Location = New System.Drawing.Point(92, 7)
        Me.txtFechaI.MaxCaracteres = 16
        Me.txtFechaI.Name = "txtFechaI"
        Me.txtFechaI.Oracion = False
        Me.txtFechaI.Password = False
        Me.txtFechaI.Size = New System.Drawing.Size(96, 20)
        Me.txtFechaI.TabIndex = 26
        Me.txtFechaI.Texto = Nothing
        Me.txtFechaI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.cFecha
        Me.txtFechaI.Valor = 0.0R
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Location = New System.Drawing.Point(43, 9)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(43, 13)
        Me.Label44.TabIndex = 24
        Me.Label44.Text = "Periodo"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel3.Controls.Add(Me.btnImprimir)
        Me.Panel3.Controls.Add(Me.btnExpExcel)
        Me.Panel3.Controls.Add(Me.btnAyuda)
        Me.Panel3.Controls.Add(Me.btnCerrar)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 572)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1022, 24)
        Me.Panel3.TabIndex = 70
        '
        'btnExpExcel
        '
        Me.btnExpExcel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExpExcel.Image = My.Resources.Resources._1378088890_export_excel
        Me.btnExpExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpExcel.Location = New System.Drawing.Point(828, 0)
        Me.btnExpExcel.Name = "btnExpExcel"
        Me.btnExpExcel.Size = New System.Drawing.Size(97, 24)
        Me.btnExpExcel.TabIndex = 91
        Me.btnExpExcel.Text = "&Exp Excel"
        Me.btnExpExcel.UseVisualStyleBackColor = True
        '
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAyuda.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAyuda.Image = My.Resources.Resources._1369507967_info_rhombus
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(0, 0)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(61, 24)
        Me.btnAyuda.TabIndex = 72
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(925, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmKardex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(1022, 596)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Name = "frmKardex"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kardex del Producto"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabControl1.ResumeLayout(False)
        Me.Detalle.ResumeLayout(False)
        CType(Me.gridKardex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Gráfica.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtTotalVtas As ClassLibrary1.UserControl1
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtExistenciaKardex As ClassLibrary1.UserControl1
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtSalidas As ClassLibrary1.UserControl1
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtEntradas As ClassLibrary1.UserControl1
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtTotalComp As ClassLibrary1.UserControl1
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Detalle As System.Windows.Forms.TabPage
    Friend WithEvents gridKardex As System.Windows.Forms.DataGridView
    Friend WithEvents Gráfica As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtFechaF As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaI As ClassLibrary1.UserControl1
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnExpExcel As System.Windows.Forms.Button
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
