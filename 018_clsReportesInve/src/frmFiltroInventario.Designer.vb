<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFiltroInventario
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFiltroInventario))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnRefreschUbicacion = New System.Windows.Forms.Button()
        Me.cboUbicacion = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnRefreshClasificacion = New System.Windows.Forms.Button()
        Me.cboClasificacion = New System.Windows.Forms.ComboBox()
        Me.txtCodigoI = New ClassLibrary1.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigoF = New ClassLibrary1.UserControl1()
        Me.txtResponsable = New ClassLibrary1.UserControl1()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.btnRefreshMarca = New System.Windows.Forms.Button()
        Me.btnRefreshLinea = New System.Windows.Forms.Button()
        Me.cboMarca = New System.Windows.Forms.ComboBox()
        Me.cboLinea = New System.Windows.Forms.ComboBox()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTitulo = New ClassLibrary1.UserControl1()
        Me.chkExistencias = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtFormato = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnAcepar = New System.Windows.Forms.Button()
        Me.btnExpExcel = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.gridAux = New System.Windows.Forms.DataGridView()
        Me.GroupBox3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.gridAux, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnRefreschUbicacion)
        Me.GroupBox3.Controls.Add(Me.cboUbicacion)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.btnRefreshClasificacion)
        Me.GroupBox3.Controls.Add(Me.cboClasificacion)
        Me.GroupBox3.Controls.Add(Me.txtCodigoI)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txtCodigoF)
        Me.GroupBox3.Controls.Add(Me.txtResponsable)
        Me.GroupBox3.Controls.Add(Me.Label45)
        Me.GroupBox3.Controls.Add(Me.btnRefreshMarca)
        Me.GroupBox3.Controls.Add(Me.btnRefreshLinea)
        Me.GroupBox3.Controls.Add(Me.cboMarca)
        Me.GroupBox3.Controls.Add(Me.cboLinea)
        Me.GroupBox3.Controls.Add(Me.txtProveedor)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(286, 263)
        Me.GroupBox3.TabIndex = 53
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Filtrado por"
        '
        'btnRefreschUbicacion
        '
        Me.btnRefreschUbicacion.Image = CType(resources.GetObject("btnRefreschUbicacion.Image"), System.Drawing.Image)
        Me.btnRefreschUbicacion.Location = New System.Drawing.Point(171, 152)
        Me.btnRefreschUbicacion.Name = "btnRefreschUbicacion"
        Me.btnRefreschUbicacion.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreschUbicacion.TabIndex = 16
        Me.btnRefreschUbicacion.TabStop = False
        Me.btnRefreschUbicacion.UseVisualStyleBackColor = True
        '
        'cboUbicacion
        '
        Me.cboUbicacion.FormattingEnabled = True
        Me.cboUbicacion.Location = New System.Drawing.Point(88, 154)
        Me.cboUbicacion.Name = "cboUbicacion"
        Me.cboUbicacion.Size = New System.Drawing.Size(77, 21)
        Me.cboUbicacion.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 157)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Ubicación"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 132)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Clasificación"
        '
        'btnRefreshClasificacion
        '
        Me.btnRefreshClasificacion.Image = CType(resources.GetObject("btnRefreshClasificacion.Image"), System.Drawing.Image)
        Me.btnRefreshClasificacion.Location = New System.Drawing.Point(171, 127)
        Me.btnRefreshClasificacion.Name = "btnRefreshClasificacion"
        Me.btnRefreshClasificacion.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshClasificacion.TabIndex = 13
        Me.btnRefreshClasificacion.TabStop = False
        Me.btnRefreshClasificacion.UseVisualStyleBackColor = True
        '
        'cboClasificacion
        '
        Me.cboClasificacion.FormattingEnabled = True
        Me.cboClasificacion.Location = New System.Drawing.Point(88, 129)
        Me.cboClasificacion.Name = "cboClasificacion"
        Me.cboClasificacion.Size = New System.Drawing.Size(77, 21)
        Me.cboClasificacion.TabIndex = 12
        '
        'txtCodigoI
        '
        Me.txtCodigoI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoI.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoI.ButtonVisible = True
        Me.txtCodigoI.Fecha = New Date(CType(0, Long))
        Me.txtCodigoI.Hora = Nothing
        Me.txtCodigoI.Location = New System.Drawing.Point(31, 37)
        Me.txtCodigoI.MaxCaracteres = 16
        Me.txtCodigoI.Name = "txtCodigoI"
        Me.txtCodigoI.Oracion = False
        Me.txtCodigoI.Password = False
        Me.txtCodigoI.Size = New System.Drawing.Size(112, 20)
        Me.txtCodigoI.TabIndex = 2
        Me.txtCodigoI.Texto = ""
        Me.txtCodigoI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCodigoI.Valor = 0.0R
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(160, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Código Final"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(28, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Código Inicial"
        '
        'txtCodigoF
        '
        Me.txtCodigoF.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigoF.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigoF.ButtonVisible = True
        Me.txtCodigoF.Fecha = New Date(CType(0, Long))
        Me.txtCodigoF.Hora = Nothing
        Me.txtCodigoF.Location = New System.Drawing.Point(163, 37)
        Me.txtCodigoF.MaxCaracteres = 16
        Me.txtCodigoF.Name = "txtCodigoF"
        Me.txtCodigoF.Oracion = False
        Me.txtCodigoF.Password = False
        Me.txtCodigoF.Size = New System.Drawing.Size(106, 20)
        Me.txtCodigoF.TabIndex = 4
        Me.txtCodigoF.Texto = ""
        Me.txtCodigoF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCodigoF.Valor = 0.0R
        '
        'txtResponsable
        '
        Me.txtResponsable.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtResponsable.BackColor = System.Drawing.SystemColors.Control
        Me.txtResponsable.ButtonVisible = True
        Me.txtResponsable.Fecha = New Date(CType(0, Long))
        Me.txtResponsable.Hora = Nothing
        Me.txtResponsable.Location = New System.Drawing.Point(90, 225)
        Me.txtResponsable.MaxCaracteres = 16
        Me.txtResponsable.Name = "txtResponsable"
        Me.txtResponsable.Oracion = False
        Me.txtResponsable.Password = False
        Me.txtResponsable.Size = New System.Drawing.Size(98, 20)
        Me.txtResponsable.TabIndex = 20
        Me.txtResponsable.Texto = ""
        Me.txtResponsable.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtResponsable.Valor = 0.0R
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(13, 228)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(69, 13)
        Me.Label45.TabIndex = 19
        Me.Label45.Text = "Responsable"
        '
        'btnRefreshMarca
        '
        Me.btnRefreshMarca.Image = CType(resources.GetObject("btnRefreshMarca.Image"), System.Drawing.Image)
        Me.btnRefreshMarca.Location = New System.Drawing.Point(171, 102)
        Me.btnRefreshMarca.Name = "btnRefreshMarca"
        Me.btnRefreshMarca.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshMarca.TabIndex = 10
        Me.btnRefreshMarca.TabStop = False
        Me.btnRefreshMarca.UseVisualStyleBackColor = True
        '
        'btnRefreshLinea
        '
        Me.btnRefreshLinea.Image = CType(resources.GetObject("btnRefreshLinea.Image"), System.Drawing.Image)
        Me.btnRefreshLinea.Location = New System.Drawing.Point(171, 73)
        Me.btnRefreshLinea.Name = "btnRefreshLinea"
        Me.btnRefreshLinea.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshLinea.TabIndex = 7
        Me.btnRefreshLinea.TabStop = False
        Me.btnRefreshLinea.UseVisualStyleBackColor = True
        '
        'cboMarca
        '
        Me.cboMarca.FormattingEnabled = True
        Me.cboMarca.Location = New System.Drawing.Point(89, 102)
        Me.cboMarca.Name = "cboMarca"
        Me.cboMarca.Size = New System.Drawing.Size(77, 21)
        Me.cboMarca.TabIndex = 9
        '
        'cboLinea
        '
        Me.cboLinea.FormattingEnabled = True
        Me.cboLinea.Location = New System.Drawing.Point(88, 75)
        Me.cboLinea.Name = "cboLinea"
        Me.cboLinea.Size = New System.Drawing.Size(77, 21)
        Me.cboLinea.TabIndex = 6
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(90, 195)
        Me.txtProveedor.MaxCaracteres = 10
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.Size = New System.Drawing.Size(98, 20)
        Me.txtProveedor.TabIndex = 18
        Me.txtProveedor.Texto = Nothing
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtProveedor.Valor = 0.0R
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(25, 197)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Proveedor"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(43, 105)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Marca"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(47, 77)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(33, 13)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Linea"
        '
        'txtTitulo
        '
        Me.txtTitulo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTitulo.BackColor = System.Drawing.SystemColors.Control
        Me.txtTitulo.ButtonVisible = False
        Me.txtTitulo.Fecha = New Date(CType(0, Long))
        Me.txtTitulo.Hora = Nothing
        Me.txtTitulo.Location = New System.Drawing.Point(13, 396)
        Me.txtTitulo.MaxCaracteres = 100
        Me.txtTitulo.Name = "txtTitulo"
        Me.txtTitulo.Oracion = True
        Me.txtTitulo.Password = False
        Me.txtTitulo.Size = New System.Drawing.Size(313, 20)
        Me.txtTitulo.TabIndex = 58
        Me.txtTitulo.Texto = "EXISTENCIAS Y COSTOS"
        Me.txtTitulo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtTitulo.Valor = 0.0R
        '
        'chkExistencias
        '
        Me.chkExistencias.AutoSize = True
        Me.chkExistencias.Location = New System.Drawing.Point(14, 283)
        Me.chkExistencias.Name = "chkExistencias"
        Me.chkExistencias.Size = New System.Drawing.Size(142, 17)
        Me.chkExistencias.TabIndex = 54
        Me.chkExistencias.Text = "Existencia diferente de 0"
        Me.chkExistencias.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(10, 380)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 13)
        Me.Label8.TabIndex = 57
        Me.Label8.Text = "Titulo del Reporte"
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(246, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(82, 24)
        Me.btnCerrar.TabIndex = 27
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtFormato
        '
        Me.txtFormato.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato.ButtonVisible = True
        Me.txtFormato.Fecha = New Date(CType(0, Long))
        Me.txtFormato.Hora = Nothing
        Me.txtFormato.Location = New System.Drawing.Point(14, 338)
        Me.txtFormato.MaxCaracteres = 16
        Me.txtFormato.Name = "txtFormato"
        Me.txtFormato.Oracion = True
        Me.txtFormato.Password = False
        Me.txtFormato.Size = New System.Drawing.Size(312, 20)
        Me.txtFormato.TabIndex = 56
        Me.txtFormato.Texto = Nothing
        Me.txtFormato.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFormato.Valor = 0.0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 322)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 13)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "Formato de Impresión"
        '
        'btnAcepar
        '
        Me.btnAcepar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAcepar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAcepar.Image = My.Resources.Resources.preview
        Me.btnAcepar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAcepar.Location = New System.Drawing.Point(164, 0)
        Me.btnAcepar.Name = "btnAcepar"
        Me.btnAcepar.Size = New System.Drawing.Size(82, 24)
        Me.btnAcepar.TabIndex = 26
        Me.btnAcepar.Text = "&Aceptar"
        Me.btnAcepar.UseVisualStyleBackColor = True
        '
        'btnExpExcel
        '
        Me.btnExpExcel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExpExcel.Image = My.Resources.Resources._1378088890_export_excel
        Me.btnExpExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpExcel.Location = New System.Drawing.Point(82, 0)
        Me.btnExpExcel.Name = "btnExpExcel"
        Me.btnExpExcel.Size = New System.Drawing.Size(82, 24)
        Me.btnExpExcel.TabIndex = 28
        Me.btnExpExcel.Text = "&Exp Excel"
        Me.btnExpExcel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExpExcel.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.Controls.Add(Me.btnExpExcel)
        Me.Panel2.Controls.Add(Me.btnAcepar)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 443)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(328, 24)
        Me.Panel2.TabIndex = 59
        '
        'gridAux
        '
        Me.gridAux.AllowUserToAddRows = False
        Me.gridAux.AllowUserToDeleteRows = False
        Me.gridAux.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAux.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridAux.Location = New System.Drawing.Point(307, 179)
        Me.gridAux.Margin = New System.Windows.Forms.Padding(5)
        Me.gridAux.Name = "gridAux"
        Me.gridAux.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridAux.Size = New System.Drawing.Size(127, 121)
        Me.gridAux.TabIndex = 60
        Me.gridAux.Visible = False
        '
        'frmFiltroInventario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(328, 467)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.txtTitulo)
        Me.Controls.Add(Me.chkExistencias)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtFormato)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.gridAux)
        Me.KeyPreview = True
        Me.Name = "frmFiltroInventario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Filtro Inventario"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.gridAux, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRefreschUbicacion As System.Windows.Forms.Button
    Friend WithEvents cboUbicacion As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnRefreshClasificacion As System.Windows.Forms.Button
    Friend WithEvents cboClasificacion As System.Windows.Forms.ComboBox
    Friend WithEvents txtCodigoI As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoF As ClassLibrary1.UserControl1
    Friend WithEvents txtResponsable As ClassLibrary1.UserControl1
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents btnRefreshMarca As System.Windows.Forms.Button
    Friend WithEvents btnRefreshLinea As System.Windows.Forms.Button
    Friend WithEvents cboMarca As System.Windows.Forms.ComboBox
    Friend WithEvents cboLinea As System.Windows.Forms.ComboBox
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtTitulo As ClassLibrary1.UserControl1
    Friend WithEvents chkExistencias As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtFormato As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnAcepar As System.Windows.Forms.Button
    Friend WithEvents btnExpExcel As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents gridAux As System.Windows.Forms.DataGridView
End Class
