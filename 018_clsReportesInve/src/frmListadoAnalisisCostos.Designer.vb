<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoAnalisisCostos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoAnalisisCostos))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnExpExcel = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkExistencias = New System.Windows.Forms.CheckBox()
        Me.UserControl12 = New ClassLibrary1.UserControl1()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UserControl11 = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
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
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnExpExcel)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 633)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1370, 24)
        Me.Panel1.TabIndex = 121
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(1079, 0)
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
        Me.btnExpExcel.Location = New System.Drawing.Point(1176, 0)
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
        Me.btnCerrar.Location = New System.Drawing.Point(1273, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 34
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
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
        Me.SplitContainer1.Size = New System.Drawing.Size(1370, 633)
        Me.SplitContainer1.SplitterDistance = 121
        Me.SplitContainer1.TabIndex = 122
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkExistencias)
        Me.Panel3.Controls.Add(Me.UserControl12)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.UserControl11)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.ComboBox1)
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
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1370, 121)
        Me.Panel3.TabIndex = 122
        '
        'chkExistencias
        '
        Me.chkExistencias.AutoSize = True
        Me.chkExistencias.Location = New System.Drawing.Point(797, 59)
        Me.chkExistencias.Name = "chkExistencias"
        Me.chkExistencias.Size = New System.Drawing.Size(168, 17)
        Me.chkExistencias.TabIndex = 98
        Me.chkExistencias.Text = "Solo productos con existencia"
        Me.chkExistencias.UseVisualStyleBackColor = True
        '
        'UserControl12
        '
        Me.UserControl12.AccessibleDescription = "Caja de Texto Personalizada"
        Me.UserControl12.BackColor = System.Drawing.SystemColors.Control
        Me.UserControl12.ButtonVisible = True
        Me.UserControl12.Fecha = New Date(CType(0, Long))
        Me.UserControl12.Hora = Nothing
        Me.UserControl12.Location = New System.Drawing.Point(84, 28)
        Me.UserControl12.MaxCaracteres = 10
        Me.UserControl12.Name = "UserControl12"
        Me.UserControl12.Oracion = False
        Me.UserControl12.Password = False
        Me.UserControl12.Size = New System.Drawing.Size(98, 20)
        Me.UserControl12.TabIndex = 97
        Me.UserControl12.Texto = Nothing
        Me.UserControl12.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.UserControl12.Valor = 0.0R
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 96
        Me.Label4.Text = "Proveedor"
        '
        'UserControl11
        '
        Me.UserControl11.AccessibleDescription = "Caja de Texto Personalizada"
        Me.UserControl11.BackColor = System.Drawing.SystemColors.Control
        Me.UserControl11.ButtonVisible = True
        Me.UserControl11.Fecha = New Date(CType(0, Long))
        Me.UserControl11.Hora = Nothing
        Me.UserControl11.Location = New System.Drawing.Point(84, 54)
        Me.UserControl11.MaxCaracteres = 10
        Me.UserControl11.Name = "UserControl11"
        Me.UserControl11.Oracion = False
        Me.UserControl11.Password = False
        Me.UserControl11.Size = New System.Drawing.Size(98, 20)
        Me.UserControl11.TabIndex = 97
        Me.UserControl11.Texto = Nothing
        Me.UserControl11.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.UserControl11.Valor = 0.0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 96
        Me.Label3.Text = "Proveedor"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(872, 24)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(97, 21)
        Me.ComboBox1.TabIndex = 95
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(794, 27)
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
        Me.Panel2.Location = New System.Drawing.Point(574, 22)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(192, 72)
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
        Me.btnRefreshMarca.Location = New System.Drawing.Point(519, 17)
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
        Me.btnRefresh.Location = New System.Drawing.Point(1003, 30)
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
        Me.cboOrdenado.Location = New System.Drawing.Point(447, 73)
        Me.cboOrdenado.Name = "cboOrdenado"
        Me.cboOrdenado.Size = New System.Drawing.Size(97, 21)
        Me.cboOrdenado.TabIndex = 74
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(369, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 73
        Me.Label9.Text = "Ordenado por"
        '
        'cboMarca
        '
        Me.cboMarca.FormattingEnabled = True
        Me.cboMarca.Location = New System.Drawing.Point(445, 18)
        Me.cboMarca.Name = "cboMarca"
        Me.cboMarca.Size = New System.Drawing.Size(77, 21)
        Me.cboMarca.TabIndex = 70
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(444, 47)
        Me.txtProveedor.MaxCaracteres = 10
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.Size = New System.Drawing.Size(98, 20)
        Me.txtProveedor.TabIndex = 72
        Me.txtProveedor.Texto = Nothing
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtProveedor.Valor = 0.0R
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(383, 49)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 71
        Me.Label13.Text = "Proveedor"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(402, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 69
        Me.Label14.Text = "Marca"
        '
        'lstLineas
        '
        Me.lstLineas.FormattingEnabled = True
        Me.lstLineas.Location = New System.Drawing.Point(224, 28)
        Me.lstLineas.Name = "lstLineas"
        Me.lstLineas.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstLineas.Size = New System.Drawing.Size(118, 69)
        Me.lstLineas.TabIndex = 64
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(221, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Mostrar las lineas"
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
        Me.grid.Size = New System.Drawing.Size(1370, 508)
        Me.grid.TabIndex = 24
        '
        'frmListadoAnalisisCostos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1370, 657)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmListadoAnalisisCostos"
        Me.Text = "frmListadoAnalisisCostos"
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnExpExcel As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkExistencias As System.Windows.Forms.CheckBox
    Friend WithEvents UserControl12 As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UserControl11 As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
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
    Friend WithEvents grid As System.Windows.Forms.DataGridView
End Class
