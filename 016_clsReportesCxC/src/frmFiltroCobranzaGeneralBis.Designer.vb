<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFiltroCobranzaGeneralBis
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
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTitulo = New ClassLibrary1.UserControl1()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtFormato = New ClassLibrary1.UserControl1()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboEmpresa = New System.Windows.Forms.ComboBox()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtClienteFin = New ClassLibrary1.UserControl1()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtClienteIni = New ClassLibrary1.UserControl1()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.tmrClose = New System.Windows.Forms.Timer(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtVendedor = New ClassLibrary1.UserControl1()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtZona = New ClassLibrary1.UserControl1()
        Me.radFechaElabora = New System.Windows.Forms.RadioButton()
        Me.radFechaVenc = New System.Windows.Forms.RadioButton()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 302)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Titulo del Reporte"
        '
        'txtTitulo
        '
        Me.txtTitulo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTitulo.BackColor = System.Drawing.SystemColors.Control
        Me.txtTitulo.Bloqueado = False
        Me.txtTitulo.ButtonVisible = False
        Me.txtTitulo.Fecha = New Date(CType(0, Long))
        Me.txtTitulo.Hora = Nothing
        Me.txtTitulo.Location = New System.Drawing.Point(11, 318)
        Me.txtTitulo.MaxCaracteres = 100
        Me.txtTitulo.Name = "txtTitulo"
        Me.txtTitulo.Oracion = True
        Me.txtTitulo.Password = False
        Me.txtTitulo.PoderEscribir = True
        Me.txtTitulo.Size = New System.Drawing.Size(314, 20)
        Me.txtTitulo.TabIndex = 14
        Me.txtTitulo.Texto = "REPORTE GENERAL DE COBRANZA"
        Me.txtTitulo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto_Libre
        Me.txtTitulo.Valor = 0.0R
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 406)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(330, 24)
        Me.Panel1.TabIndex = 100
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(136, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 17
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(233, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 18
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtFormato
        '
        Me.txtFormato.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato.Bloqueado = False
        Me.txtFormato.ButtonVisible = True
        Me.txtFormato.Fecha = New Date(CType(0, Long))
        Me.txtFormato.Hora = Nothing
        Me.txtFormato.Location = New System.Drawing.Point(11, 373)
        Me.txtFormato.MaxCaracteres = 16
        Me.txtFormato.Name = "txtFormato"
        Me.txtFormato.Oracion = True
        Me.txtFormato.Password = False
        Me.txtFormato.PoderEscribir = True
        Me.txtFormato.Size = New System.Drawing.Size(314, 20)
        Me.txtFormato.TabIndex = 16
        Me.txtFormato.Texto = Nothing
        Me.txtFormato.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto_Libre
        Me.txtFormato.Valor = 0.0R
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 357)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Formato de Impresión"
        '
        'cboEmpresa
        '
        Me.cboEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEmpresa.FormattingEnabled = True
        Me.cboEmpresa.Items.AddRange(New Object() {"", "ANA", "GPO", "TERE"})
        Me.cboEmpresa.Location = New System.Drawing.Point(233, 165)
        Me.cboEmpresa.Name = "cboEmpresa"
        Me.cboEmpresa.Size = New System.Drawing.Size(56, 21)
        Me.cboEmpresa.TabIndex = 13
        Me.cboEmpresa.Visible = False
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblEmpresa.Location = New System.Drawing.Point(185, 169)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(48, 13)
        Me.lblEmpresa.TabIndex = 12
        Me.lblEmpresa.Text = "Empresa"
        Me.lblEmpresa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblEmpresa.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(27, 199)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Fecha de Corte"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(27, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Rango de Clientes"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(51, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Hasta"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtClienteFin
        '
        Me.txtClienteFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClienteFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtClienteFin.Bloqueado = False
        Me.txtClienteFin.ButtonVisible = True
        Me.txtClienteFin.Fecha = New Date(CType(0, Long))
        Me.txtClienteFin.Hora = Nothing
        Me.txtClienteFin.Location = New System.Drawing.Point(93, 74)
        Me.txtClienteFin.MaxCaracteres = 16
        Me.txtClienteFin.Name = "txtClienteFin"
        Me.txtClienteFin.Oracion = False
        Me.txtClienteFin.Password = False
        Me.txtClienteFin.PoderEscribir = True
        Me.txtClienteFin.Size = New System.Drawing.Size(95, 20)
        Me.txtClienteFin.TabIndex = 4
        Me.txtClienteFin.Texto = Nothing
        Me.txtClienteFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto_Libre
        Me.txtClienteFin.Valor = 0.0R
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(48, 51)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Desde"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtClienteIni
        '
        Me.txtClienteIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClienteIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtClienteIni.Bloqueado = False
        Me.txtClienteIni.ButtonVisible = True
        Me.txtClienteIni.Fecha = New Date(CType(0, Long))
        Me.txtClienteIni.Hora = Nothing
        Me.txtClienteIni.Location = New System.Drawing.Point(93, 48)
        Me.txtClienteIni.MaxCaracteres = 16
        Me.txtClienteIni.Name = "txtClienteIni"
        Me.txtClienteIni.Oracion = False
        Me.txtClienteIni.Password = False
        Me.txtClienteIni.PoderEscribir = True
        Me.txtClienteIni.Size = New System.Drawing.Size(95, 20)
        Me.txtClienteIni.TabIndex = 2
        Me.txtClienteIni.Texto = Nothing
        Me.txtClienteIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto_Libre
        Me.txtClienteIni.Valor = 0.0R
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(138, 231)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 12
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0.0R
        '
        'tmrClose
        '
        Me.tmrClose.Interval = 50
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(33, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Vendedor"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtVendedor
        '
        Me.txtVendedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtVendedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtVendedor.Bloqueado = False
        Me.txtVendedor.ButtonVisible = True
        Me.txtVendedor.Fecha = New Date(CType(0, Long))
        Me.txtVendedor.Hora = Nothing
        Me.txtVendedor.Location = New System.Drawing.Point(93, 123)
        Me.txtVendedor.MaxCaracteres = 16
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Oracion = False
        Me.txtVendedor.Password = False
        Me.txtVendedor.PoderEscribir = True
        Me.txtVendedor.Size = New System.Drawing.Size(95, 20)
        Me.txtVendedor.TabIndex = 6
        Me.txtVendedor.Texto = Nothing
        Me.txtVendedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto_Libre
        Me.txtVendedor.Valor = 0.0R
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.OrangeRed
        Me.Label6.Location = New System.Drawing.Point(54, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 7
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
        Me.txtZona.Location = New System.Drawing.Point(93, 149)
        Me.txtZona.MaxCaracteres = 16
        Me.txtZona.Name = "txtZona"
        Me.txtZona.Oracion = False
        Me.txtZona.Password = False
        Me.txtZona.PoderEscribir = True
        Me.txtZona.Size = New System.Drawing.Size(71, 20)
        Me.txtZona.TabIndex = 8
        Me.txtZona.Texto = Nothing
        Me.txtZona.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto_Libre
        Me.txtZona.Valor = 0.0R
        '
        'radFechaElabora
        '
        Me.radFechaElabora.AutoSize = True
        Me.radFechaElabora.Location = New System.Drawing.Point(15, 231)
        Me.radFechaElabora.Name = "radFechaElabora"
        Me.radFechaElabora.Size = New System.Drawing.Size(114, 17)
        Me.radFechaElabora.TabIndex = 10
        Me.radFechaElabora.Text = "Fecha Elaboración"
        Me.radFechaElabora.UseVisualStyleBackColor = True
        '
        'radFechaVenc
        '
        Me.radFechaVenc.AutoSize = True
        Me.radFechaVenc.Location = New System.Drawing.Point(15, 258)
        Me.radFechaVenc.Name = "radFechaVenc"
        Me.radFechaVenc.Size = New System.Drawing.Size(116, 17)
        Me.radFechaVenc.TabIndex = 11
        Me.radFechaVenc.Text = "Fecha Vencimiento"
        Me.radFechaVenc.UseVisualStyleBackColor = True
        '
        'frmFiltroCobranzaGeneralBis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(330, 430)
        Me.ControlBox = False
        Me.Controls.Add(Me.radFechaVenc)
        Me.Controls.Add(Me.radFechaElabora)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtZona)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtVendedor)
        Me.Controls.Add(Me.cboEmpresa)
        Me.Controls.Add(Me.lblEmpresa)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtClienteFin)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtClienteIni)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.txtFormato)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtTitulo)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmFiltroCobranzaGeneralBis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reporte general de cobranza"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTitulo As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtFormato As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtClienteFin As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtClienteIni As ClassLibrary1.UserControl1
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents tmrClose As System.Windows.Forms.Timer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtVendedor As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtZona As ClassLibrary1.UserControl1
    Friend WithEvents radFechaElabora As System.Windows.Forms.RadioButton
    Friend WithEvents radFechaVenc As System.Windows.Forms.RadioButton
End Class
