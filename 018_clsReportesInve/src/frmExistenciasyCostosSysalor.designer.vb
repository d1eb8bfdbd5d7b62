<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExistenciasyCostosSysalor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExistenciasyCostosSysalor))
        Me.lblValor = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCapturado = New System.Windows.Forms.Label()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnExpExcel = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.cboOrdenado = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboMarca = New System.Windows.Forms.ComboBox()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnRefreshMarca = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCodigoI = New ClassLibrary1.UserControl1()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCodigoF = New ClassLibrary1.UserControl1()
        Me.lstLineas = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFechaIni = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFechafin = New ClassLibrary1.UserControl1()
        Me.Pbar = New System.Windows.Forms.ProgressBar()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblValor
        '
        Me.lblValor.AutoSize = True
        Me.lblValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValor.Location = New System.Drawing.Point(957, 41)
        Me.lblValor.Name = "lblValor"
        Me.lblValor.Size = New System.Drawing.Size(62, 29)
        Me.lblValor.TabIndex = 91
        Me.lblValor.Text = "0.00"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(952, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 90
        Me.Label1.Text = "Valor Inventario"
        '
        'lblCapturado
        '
        Me.lblCapturado.AutoSize = True
        Me.lblCapturado.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblCapturado.Location = New System.Drawing.Point(959, 70)
        Me.lblCapturado.Name = "lblCapturado"
        Me.lblCapturado.Size = New System.Drawing.Size(216, 13)
        Me.lblCapturado.TabIndex = 92
        Me.lblCapturado.Text = "Todos los montos se muestran sin impuestos"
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
        Me.grid.Size = New System.Drawing.Size(1206, 450)
        Me.grid.TabIndex = 24
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnExpExcel)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 537)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1206, 24)
        Me.Panel1.TabIndex = 129
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(915, 0)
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
        Me.btnExpExcel.Location = New System.Drawing.Point(1012, 0)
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
        Me.btnCerrar.Location = New System.Drawing.Point(1109, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 34
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'cboOrdenado
        '
        Me.cboOrdenado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrdenado.FormattingEnabled = True
        Me.cboOrdenado.Location = New System.Drawing.Point(780, 16)
        Me.cboOrdenado.Name = "cboOrdenado"
        Me.cboOrdenado.Size = New System.Drawing.Size(97, 21)
        Me.cboOrdenado.TabIndex = 74
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(702, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 73
        Me.Label9.Text = "Ordenado por"
        '
        'cboMarca
        '
        Me.cboMarca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMarca.FormattingEnabled = True
        Me.cboMarca.Location = New System.Drawing.Point(272, 18)
        Me.cboMarca.Name = "cboMarca"
        Me.cboMarca.Size = New System.Drawing.Size(77, 21)
        Me.cboMarca.TabIndex = 5
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.Bloqueado = False
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(271, 47)
        Me.txtProveedor.MaxCaracteres = 10
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.Size = New System.Drawing.Size(98, 20)
        Me.txtProveedor.TabIndex = 8
        Me.txtProveedor.Texto = Nothing
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtProveedor.Valor = 0.0R
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(210, 49)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Proveedor"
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
        Me.SplitContainer1.Size = New System.Drawing.Size(1206, 561)
        Me.SplitContainer1.SplitterDistance = 107
        Me.SplitContainer1.TabIndex = 130
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Pbar)
        Me.Panel3.Controls.Add(Me.txtFechaIni)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.txtFechafin)
        Me.Panel3.Controls.Add(Me.lblCapturado)
        Me.Panel3.Controls.Add(Me.lblValor)
        Me.Panel3.Controls.Add(Me.Label1)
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
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1206, 107)
        Me.Panel3.TabIndex = 110
        '
        'btnRefreshMarca
        '
        Me.btnRefreshMarca.Image = CType(resources.GetObject("btnRefreshMarca.Image"), System.Drawing.Image)
        Me.btnRefreshMarca.Location = New System.Drawing.Point(350, 17)
        Me.btnRefreshMarca.Name = "btnRefreshMarca"
        Me.btnRefreshMarca.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshMarca.TabIndex = 6
        Me.btnRefreshMarca.TabStop = False
        Me.btnRefreshMarca.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(780, 54)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(85, 24)
        Me.btnRefresh.TabIndex = 89
        Me.btnRefresh.Text = "&Mostrar"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(229, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Marca"
        '
        'txtCodigoI
        '
        Me.txtCodigoI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoI.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoI.Bloqueado = False
        Me.txtCodigoI.ButtonVisible = True
        Me.txtCodigoI.Fecha = New Date(CType(0, Long))
        Me.txtCodigoI.Hora = Nothing
        Me.txtCodigoI.Location = New System.Drawing.Point(94, 20)
        Me.txtCodigoI.MaxCaracteres = 16
        Me.txtCodigoI.Name = "txtCodigoI"
        Me.txtCodigoI.Oracion = False
        Me.txtCodigoI.Password = False
        Me.txtCodigoI.Size = New System.Drawing.Size(112, 20)
        Me.txtCodigoI.TabIndex = 1
        Me.txtCodigoI.Texto = ""
        Me.txtCodigoI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtCodigoI.Valor = 0.0R
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(24, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Código Final"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(19, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Código Inicial"
        '
        'txtCodigoF
        '
        Me.txtCodigoF.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoF.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoF.Bloqueado = False
        Me.txtCodigoF.ButtonVisible = True
        Me.txtCodigoF.Fecha = New Date(CType(0, Long))
        Me.txtCodigoF.Hora = Nothing
        Me.txtCodigoF.Location = New System.Drawing.Point(94, 48)
        Me.txtCodigoF.MaxCaracteres = 16
        Me.txtCodigoF.Name = "txtCodigoF"
        Me.txtCodigoF.Oracion = False
        Me.txtCodigoF.Password = False
        Me.txtCodigoF.Size = New System.Drawing.Size(112, 20)
        Me.txtCodigoF.TabIndex = 3
        Me.txtCodigoF.Texto = ""
        Me.txtCodigoF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtCodigoF.Valor = 0.0R
        '
        'lstLineas
        '
        Me.lstLineas.FormattingEnabled = True
        Me.lstLineas.Location = New System.Drawing.Point(389, 23)
        Me.lstLineas.Name = "lstLineas"
        Me.lstLineas.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstLineas.Size = New System.Drawing.Size(118, 56)
        Me.lstLineas.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(386, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Mostrar solo las lineas"
        '
        'txtFechaIni
        '
        Me.txtFechaIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaIni.Bloqueado = False
        Me.txtFechaIni.ButtonVisible = True
        Me.txtFechaIni.Fecha = New Date(CType(0, Long))
        Me.txtFechaIni.Hora = Nothing
        Me.txtFechaIni.Location = New System.Drawing.Point(589, 21)
        Me.txtFechaIni.MaxCaracteres = 16
        Me.txtFechaIni.Name = "txtFechaIni"
        Me.txtFechaIni.Oracion = False
        Me.txtFechaIni.Password = False
        Me.txtFechaIni.Size = New System.Drawing.Size(93, 20)
        Me.txtFechaIni.TabIndex = 94
        Me.txtFechaIni.Texto = ""
        Me.txtFechaIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaIni.Valor = 0.0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(528, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 95
        Me.Label3.Text = "Fecha Fin"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(531, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 93
        Me.Label4.Text = "Fecha Ini"
        '
        'txtFechafin
        '
        Me.txtFechafin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechafin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechafin.Bloqueado = False
        Me.txtFechafin.ButtonVisible = True
        Me.txtFechafin.Fecha = New Date(CType(0, Long))
        Me.txtFechafin.Hora = Nothing
        Me.txtFechafin.Location = New System.Drawing.Point(589, 49)
        Me.txtFechafin.MaxCaracteres = 16
        Me.txtFechafin.Name = "txtFechafin"
        Me.txtFechafin.Oracion = False
        Me.txtFechafin.Password = False
        Me.txtFechafin.Size = New System.Drawing.Size(93, 20)
        Me.txtFechafin.TabIndex = 96
        Me.txtFechafin.Texto = ""
        Me.txtFechafin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechafin.Valor = 0.0R
        '
        'Pbar
        '
        Me.Pbar.Location = New System.Drawing.Point(531, 84)
        Me.Pbar.Name = "Pbar"
        Me.Pbar.Size = New System.Drawing.Size(243, 17)
        Me.Pbar.TabIndex = 97
        '
        'frmExistenciasyCostosSysalor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1206, 561)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmExistenciasyCostosSysalor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Existencias y costos TORTAVIK"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblValor As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCapturado As System.Windows.Forms.Label
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnExpExcel As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnRefreshMarca As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents cboOrdenado As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboMarca As System.Windows.Forms.ComboBox
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoI As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoF As ClassLibrary1.UserControl1
    Friend WithEvents lstLineas As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFechaIni As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFechafin As ClassLibrary1.UserControl1
    Friend WithEvents Pbar As System.Windows.Forms.ProgressBar
End Class
