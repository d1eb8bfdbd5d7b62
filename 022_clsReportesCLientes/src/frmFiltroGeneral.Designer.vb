<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFiltroGeneral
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFiltroGeneral))
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtTitulo = New ClassLibrary1.UserControl1
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtClienteFin = New ClassLibrary1.UserControl1
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtClienteIni = New ClassLibrary1.UserControl1
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.cboZona = New System.Windows.Forms.ComboBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.cboClasificacion = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.optClave = New System.Windows.Forms.RadioButton
        Me.optNombre = New System.Windows.Forms.RadioButton
        Me.txtFormato = New ClassLibrary1.UserControl1
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnZona = New System.Windows.Forms.Button
        Me.btnRefreshClasif = New System.Windows.Forms.Button
        Me.lblVendedor = New System.Windows.Forms.Label
        Me.txtVendedor = New ClassLibrary1.UserControl1
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 275)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Titulo del Reporte"
        '
        'txtTitulo
        '
        Me.txtTitulo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTitulo.BackColor = System.Drawing.SystemColors.Control
        Me.txtTitulo.ButtonVisible = False
        Me.txtTitulo.Fecha = New Date(CType(0, Long))
        Me.txtTitulo.Hora = Nothing
        Me.txtTitulo.Location = New System.Drawing.Point(11, 291)
        Me.txtTitulo.MaxCaracteres = 100
        Me.txtTitulo.Name = "txtTitulo"
        Me.txtTitulo.Oracion = True
        Me.txtTitulo.Password = False
        Me.txtTitulo.Size = New System.Drawing.Size(314, 20)
        Me.txtTitulo.TabIndex = 17
        Me.txtTitulo.Texto = "REPORTE GENERAL DE CLIENTES"
        Me.txtTitulo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtTitulo.Valor = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(73, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Rango de Clientes"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(97, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Hasta"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtClienteFin
        '
        Me.txtClienteFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClienteFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtClienteFin.ButtonVisible = True
        Me.txtClienteFin.Fecha = New Date(CType(0, Long))
        Me.txtClienteFin.Hora = Nothing
        Me.txtClienteFin.Location = New System.Drawing.Point(139, 78)
        Me.txtClienteFin.MaxCaracteres = 16
        Me.txtClienteFin.Name = "txtClienteFin"
        Me.txtClienteFin.Oracion = False
        Me.txtClienteFin.Password = False
        Me.txtClienteFin.Size = New System.Drawing.Size(95, 20)
        Me.txtClienteFin.TabIndex = 4
        Me.txtClienteFin.Texto = Nothing
        Me.txtClienteFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtClienteFin.Valor = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(94, 46)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Desde"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtClienteIni
        '
        Me.txtClienteIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClienteIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtClienteIni.ButtonVisible = True
        Me.txtClienteIni.Fecha = New Date(CType(0, Long))
        Me.txtClienteIni.Hora = Nothing
        Me.txtClienteIni.Location = New System.Drawing.Point(139, 43)
        Me.txtClienteIni.MaxCaracteres = 16
        Me.txtClienteIni.Name = "txtClienteIni"
        Me.txtClienteIni.Oracion = False
        Me.txtClienteIni.Password = False
        Me.txtClienteIni.Size = New System.Drawing.Size(95, 20)
        Me.txtClienteIni.TabIndex = 2
        Me.txtClienteIni.Texto = Nothing
        Me.txtClienteIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtClienteIni.Valor = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 382)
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
        Me.btnAceptar.TabIndex = 20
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
        Me.btnCerrar.TabIndex = 21
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'cboZona
        '
        Me.cboZona.FormattingEnabled = True
        Me.cboZona.Location = New System.Drawing.Point(139, 156)
        Me.cboZona.Name = "cboZona"
        Me.cboZona.Size = New System.Drawing.Size(77, 21)
        Me.cboZona.TabIndex = 9
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(90, 159)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(32, 13)
        Me.Label26.TabIndex = 8
        Me.Label26.Text = "Zona"
        '
        'cboClasificacion
        '
        Me.cboClasificacion.FormattingEnabled = True
        Me.cboClasificacion.Location = New System.Drawing.Point(139, 125)
        Me.cboClasificacion.Name = "cboClasificacion"
        Me.cboClasificacion.Size = New System.Drawing.Size(77, 21)
        Me.cboClasificacion.TabIndex = 6
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(56, 128)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 13)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "Clasificación"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 222)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Ordenado por"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optClave
        '
        Me.optClave.AutoSize = True
        Me.optClave.Checked = True
        Me.optClave.Location = New System.Drawing.Point(102, 240)
        Me.optClave.Name = "optClave"
        Me.optClave.Size = New System.Drawing.Size(52, 17)
        Me.optClave.TabIndex = 14
        Me.optClave.TabStop = True
        Me.optClave.Text = "Cla&ve"
        Me.optClave.UseVisualStyleBackColor = True
        '
        'optNombre
        '
        Me.optNombre.AutoSize = True
        Me.optNombre.Location = New System.Drawing.Point(171, 240)
        Me.optNombre.Name = "optNombre"
        Me.optNombre.Size = New System.Drawing.Size(62, 17)
        Me.optNombre.TabIndex = 15
        Me.optNombre.Text = "Nombre"
        Me.optNombre.UseVisualStyleBackColor = True
        '
        'txtFormato
        '
        Me.txtFormato.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato.ButtonVisible = True
        Me.txtFormato.Fecha = New Date(CType(0, Long))
        Me.txtFormato.Hora = Nothing
        Me.txtFormato.Location = New System.Drawing.Point(11, 346)
        Me.txtFormato.MaxCaracteres = 16
        Me.txtFormato.Name = "txtFormato"
        Me.txtFormato.Oracion = True
        Me.txtFormato.Password = False
        Me.txtFormato.Size = New System.Drawing.Size(314, 20)
        Me.txtFormato.TabIndex = 19
        Me.txtFormato.Texto = Nothing
        Me.txtFormato.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFormato.Valor = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 330)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Formato de Impresión"
        '
        'btnZona
        '
        Me.btnZona.Image = CType(resources.GetObject("btnZona.Image"), System.Drawing.Image)
        Me.btnZona.Location = New System.Drawing.Point(222, 154)
        Me.btnZona.Name = "btnZona"
        Me.btnZona.Size = New System.Drawing.Size(17, 23)
        Me.btnZona.TabIndex = 10
        Me.btnZona.TabStop = False
        Me.btnZona.UseVisualStyleBackColor = True
        '
        'btnRefreshClasif
        '
        Me.btnRefreshClasif.Image = CType(resources.GetObject("btnRefreshClasif.Image"), System.Drawing.Image)
        Me.btnRefreshClasif.Location = New System.Drawing.Point(221, 125)
        Me.btnRefreshClasif.Name = "btnRefreshClasif"
        Me.btnRefreshClasif.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshClasif.TabIndex = 7
        Me.btnRefreshClasif.TabStop = False
        Me.btnRefreshClasif.UseVisualStyleBackColor = True
        '
        'lblVendedor
        '
        Me.lblVendedor.AutoSize = True
        Me.lblVendedor.Location = New System.Drawing.Point(85, 196)
        Me.lblVendedor.Name = "lblVendedor"
        Me.lblVendedor.Size = New System.Drawing.Size(53, 13)
        Me.lblVendedor.TabIndex = 11
        Me.lblVendedor.Text = "Vendedor"
        Me.lblVendedor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtVendedor
        '
        Me.txtVendedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtVendedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtVendedor.ButtonVisible = True
        Me.txtVendedor.Fecha = New Date(CType(0, Long))
        Me.txtVendedor.Hora = Nothing
        Me.txtVendedor.Location = New System.Drawing.Point(139, 193)
        Me.txtVendedor.MaxCaracteres = 16
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Oracion = False
        Me.txtVendedor.Password = False
        Me.txtVendedor.Size = New System.Drawing.Size(93, 20)
        Me.txtVendedor.TabIndex = 12
        Me.txtVendedor.Texto = Nothing
        Me.txtVendedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtVendedor.Valor = 0
        '
        'frmFiltroGeneral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(330, 406)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblVendedor)
        Me.Controls.Add(Me.txtVendedor)
        Me.Controls.Add(Me.txtFormato)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.optNombre)
        Me.Controls.Add(Me.optClave)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnZona)
        Me.Controls.Add(Me.cboZona)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.btnRefreshClasif)
        Me.Controls.Add(Me.cboClasificacion)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtTitulo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtClienteFin)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtClienteIni)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmFiltroGeneral"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reporte General de Clientes"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTitulo As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtClienteFin As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtClienteIni As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnZona As System.Windows.Forms.Button
    Friend WithEvents cboZona As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btnRefreshClasif As System.Windows.Forms.Button
    Friend WithEvents cboClasificacion As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents optClave As System.Windows.Forms.RadioButton
    Friend WithEvents optNombre As System.Windows.Forms.RadioButton
    Friend WithEvents txtFormato As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblVendedor As System.Windows.Forms.Label
    Friend WithEvents txtVendedor As ClassLibrary1.UserControl1
End Class
