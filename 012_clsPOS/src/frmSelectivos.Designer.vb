<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectivos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectivos))
        Me.optAplicar = New System.Windows.Forms.RadioButton
        Me.optRango = New System.Windows.Forms.RadioButton
        Me.cboMarca = New System.Windows.Forms.ComboBox
        Me.cboLinea = New System.Windows.Forms.ComboBox
        Me.txtHasta = New ClassLibrary1.UserControl1
        Me.lblHasta = New System.Windows.Forms.Label
        Me.txtDesde = New ClassLibrary1.UserControl1
        Me.lblDesde = New System.Windows.Forms.Label
        Me.txtProveedor = New ClassLibrary1.UserControl1
        Me.lblProveedor = New System.Windows.Forms.Label
        Me.lblMarca = New System.Windows.Forms.Label
        Me.lblLinea = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.cboUbicacion = New System.Windows.Forms.ComboBox
        Me.lblUbicacion = New System.Windows.Forms.Label
        Me.cboOrdenado = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnRefreschUbicacion = New System.Windows.Forms.Button
        Me.btnRefreshMarca = New System.Windows.Forms.Button
        Me.btnRefreshLinea = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'optAplicar
        '
        Me.optAplicar.AutoSize = True
        Me.optAplicar.Checked = True
        Me.optAplicar.Location = New System.Drawing.Point(12, 12)
        Me.optAplicar.Name = "optAplicar"
        Me.optAplicar.Size = New System.Drawing.Size(136, 17)
        Me.optAplicar.TabIndex = 0
        Me.optAplicar.Text = "Aplicar por clasificación"
        Me.optAplicar.UseVisualStyleBackColor = True
        '
        'optRango
        '
        Me.optRango.AutoSize = True
        Me.optRango.Location = New System.Drawing.Point(12, 158)
        Me.optRango.Name = "optRango"
        Me.optRango.Size = New System.Drawing.Size(112, 17)
        Me.optRango.TabIndex = 12
        Me.optRango.TabStop = True
        Me.optRango.Text = "Rango de códigos"
        Me.optRango.UseVisualStyleBackColor = True
        '
        'cboMarca
        '
        Me.cboMarca.FormattingEnabled = True
        Me.cboMarca.Location = New System.Drawing.Point(212, 67)
        Me.cboMarca.Name = "cboMarca"
        Me.cboMarca.Size = New System.Drawing.Size(77, 21)
        Me.cboMarca.TabIndex = 5
        '
        'cboLinea
        '
        Me.cboLinea.FormattingEnabled = True
        Me.cboLinea.Location = New System.Drawing.Point(212, 40)
        Me.cboLinea.Name = "cboLinea"
        Me.cboLinea.Size = New System.Drawing.Size(77, 21)
        Me.cboLinea.TabIndex = 2
        '
        'txtHasta
        '
        Me.txtHasta.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtHasta.BackColor = System.Drawing.SystemColors.Control
        Me.txtHasta.Bloqueado = False
        Me.txtHasta.ButtonVisible = True
        Me.txtHasta.Fecha = New Date(CType(0, Long))
        Me.txtHasta.Hora = Nothing
        Me.txtHasta.Location = New System.Drawing.Point(214, 209)
        Me.txtHasta.MaxCaracteres = 10
        Me.txtHasta.Name = "txtHasta"
        Me.txtHasta.Oracion = False
        Me.txtHasta.Password = False
        Me.txtHasta.PoderEscribir = True
        Me.txtHasta.Size = New System.Drawing.Size(99, 20)
        Me.txtHasta.TabIndex = 16
        Me.txtHasta.Texto = ""
        Me.txtHasta.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtHasta.Valor = 0
        '
        'lblHasta
        '
        Me.lblHasta.AutoSize = True
        Me.lblHasta.Location = New System.Drawing.Point(171, 212)
        Me.lblHasta.Name = "lblHasta"
        Me.lblHasta.Size = New System.Drawing.Size(35, 13)
        Me.lblHasta.TabIndex = 15
        Me.lblHasta.Text = "Hasta"
        '
        'txtDesde
        '
        Me.txtDesde.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesde.BackColor = System.Drawing.SystemColors.Control
        Me.txtDesde.Bloqueado = False
        Me.txtDesde.ButtonVisible = True
        Me.txtDesde.Fecha = New Date(CType(0, Long))
        Me.txtDesde.Hora = Nothing
        Me.txtDesde.Location = New System.Drawing.Point(214, 180)
        Me.txtDesde.MaxCaracteres = 10
        Me.txtDesde.Name = "txtDesde"
        Me.txtDesde.Oracion = False
        Me.txtDesde.Password = False
        Me.txtDesde.PoderEscribir = True
        Me.txtDesde.Size = New System.Drawing.Size(100, 20)
        Me.txtDesde.TabIndex = 14
        Me.txtDesde.Texto = ""
        Me.txtDesde.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtDesde.Valor = 0
        '
        'lblDesde
        '
        Me.lblDesde.AutoSize = True
        Me.lblDesde.Location = New System.Drawing.Point(168, 183)
        Me.lblDesde.Name = "lblDesde"
        Me.lblDesde.Size = New System.Drawing.Size(38, 13)
        Me.lblDesde.TabIndex = 13
        Me.lblDesde.Text = "Desde"
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.Bloqueado = False
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(212, 134)
        Me.txtProveedor.MaxCaracteres = 10
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.PoderEscribir = True
        Me.txtProveedor.Size = New System.Drawing.Size(90, 20)
        Me.txtProveedor.TabIndex = 11
        Me.txtProveedor.Texto = ""
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.TEXTO
        Me.txtProveedor.Valor = 0
        '
        'lblProveedor
        '
        Me.lblProveedor.AutoSize = True
        Me.lblProveedor.Location = New System.Drawing.Point(150, 137)
        Me.lblProveedor.Name = "lblProveedor"
        Me.lblProveedor.Size = New System.Drawing.Size(56, 13)
        Me.lblProveedor.TabIndex = 10
        Me.lblProveedor.Text = "Proveedor"
        '
        'lblMarca
        '
        Me.lblMarca.AutoSize = True
        Me.lblMarca.Location = New System.Drawing.Point(169, 70)
        Me.lblMarca.Name = "lblMarca"
        Me.lblMarca.Size = New System.Drawing.Size(37, 13)
        Me.lblMarca.TabIndex = 4
        Me.lblMarca.Text = "Marca"
        '
        'lblLinea
        '
        Me.lblLinea.AutoSize = True
        Me.lblLinea.Location = New System.Drawing.Point(173, 42)
        Me.lblLinea.Name = "lblLinea"
        Me.lblLinea.Size = New System.Drawing.Size(33, 13)
        Me.lblLinea.TabIndex = 1
        Me.lblLinea.Text = "Linea"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 299)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(386, 24)
        Me.Panel1.TabIndex = 111
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = Global.clsPOS.My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(192, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 20
        Me.btnAceptar.Text = "&Imprimir"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = Global.clsPOS.My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(289, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 21
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'cboUbicacion
        '
        Me.cboUbicacion.FormattingEnabled = True
        Me.cboUbicacion.Location = New System.Drawing.Point(212, 102)
        Me.cboUbicacion.Name = "cboUbicacion"
        Me.cboUbicacion.Size = New System.Drawing.Size(77, 21)
        Me.cboUbicacion.TabIndex = 8
        '
        'lblUbicacion
        '
        Me.lblUbicacion.AutoSize = True
        Me.lblUbicacion.Location = New System.Drawing.Point(151, 106)
        Me.lblUbicacion.Name = "lblUbicacion"
        Me.lblUbicacion.Size = New System.Drawing.Size(55, 13)
        Me.lblUbicacion.TabIndex = 7
        Me.lblUbicacion.Text = "Ubicación" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cboOrdenado
        '
        Me.cboOrdenado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrdenado.FormattingEnabled = True
        Me.cboOrdenado.Location = New System.Drawing.Point(212, 250)
        Me.cboOrdenado.Name = "cboOrdenado"
        Me.cboOrdenado.Size = New System.Drawing.Size(97, 21)
        Me.cboOrdenado.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(134, 253)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Ordenado por"
        '
        'btnRefreschUbicacion
        '
        Me.btnRefreschUbicacion.Image = CType(resources.GetObject("btnRefreschUbicacion.Image"), System.Drawing.Image)
        Me.btnRefreschUbicacion.Location = New System.Drawing.Point(294, 100)
        Me.btnRefreschUbicacion.Name = "btnRefreschUbicacion"
        Me.btnRefreschUbicacion.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreschUbicacion.TabIndex = 9
        Me.btnRefreschUbicacion.TabStop = False
        Me.btnRefreschUbicacion.UseVisualStyleBackColor = True
        '
        'btnRefreshMarca
        '
        Me.btnRefreshMarca.Image = CType(resources.GetObject("btnRefreshMarca.Image"), System.Drawing.Image)
        Me.btnRefreshMarca.Location = New System.Drawing.Point(294, 67)
        Me.btnRefreshMarca.Name = "btnRefreshMarca"
        Me.btnRefreshMarca.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshMarca.TabIndex = 6
        Me.btnRefreshMarca.TabStop = False
        Me.btnRefreshMarca.UseVisualStyleBackColor = True
        '
        'btnRefreshLinea
        '
        Me.btnRefreshLinea.Image = CType(resources.GetObject("btnRefreshLinea.Image"), System.Drawing.Image)
        Me.btnRefreshLinea.Location = New System.Drawing.Point(294, 38)
        Me.btnRefreshLinea.Name = "btnRefreshLinea"
        Me.btnRefreshLinea.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshLinea.TabIndex = 3
        Me.btnRefreshLinea.TabStop = False
        Me.btnRefreshLinea.UseVisualStyleBackColor = True
        '
        'frmSelectivos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(386, 323)
        Me.ControlBox = False
        Me.Controls.Add(Me.cboOrdenado)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblUbicacion)
        Me.Controls.Add(Me.btnRefreschUbicacion)
        Me.Controls.Add(Me.cboUbicacion)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.optAplicar)
        Me.Controls.Add(Me.optRango)
        Me.Controls.Add(Me.btnRefreshMarca)
        Me.Controls.Add(Me.btnRefreshLinea)
        Me.Controls.Add(Me.cboMarca)
        Me.Controls.Add(Me.cboLinea)
        Me.Controls.Add(Me.txtHasta)
        Me.Controls.Add(Me.lblHasta)
        Me.Controls.Add(Me.txtDesde)
        Me.Controls.Add(Me.lblDesde)
        Me.Controls.Add(Me.txtProveedor)
        Me.Controls.Add(Me.lblProveedor)
        Me.Controls.Add(Me.lblMarca)
        Me.Controls.Add(Me.lblLinea)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmSelectivos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Impresión de selectivo"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optAplicar As System.Windows.Forms.RadioButton
    Friend WithEvents optRango As System.Windows.Forms.RadioButton
    Friend WithEvents btnRefreshMarca As System.Windows.Forms.Button
    Friend WithEvents btnRefreshLinea As System.Windows.Forms.Button
    Friend WithEvents cboMarca As System.Windows.Forms.ComboBox
    Friend WithEvents cboLinea As System.Windows.Forms.ComboBox
    Friend WithEvents txtHasta As ClassLibrary1.UserControl1
    Friend WithEvents lblHasta As System.Windows.Forms.Label
    Friend WithEvents txtDesde As ClassLibrary1.UserControl1
    Friend WithEvents lblDesde As System.Windows.Forms.Label
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents lblProveedor As System.Windows.Forms.Label
    Friend WithEvents lblMarca As System.Windows.Forms.Label
    Friend WithEvents lblLinea As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents cboUbicacion As System.Windows.Forms.ComboBox
    Friend WithEvents btnRefreschUbicacion As System.Windows.Forms.Button
    Friend WithEvents lblUbicacion As System.Windows.Forms.Label
    Friend WithEvents cboOrdenado As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
