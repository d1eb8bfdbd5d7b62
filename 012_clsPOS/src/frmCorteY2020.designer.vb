Partial Class frmCorteY2020
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblObservaciones = New System.Windows.Forms.Label
        Me.chkPagados = New System.Windows.Forms.CheckBox
        Me.tabControl = New ExtControls.ExtendedTabControl
        Me.tabRetiroFinal = New System.Windows.Forms.TabPage
        Me.txtObservaciones = New ClassLibrary1.UserControl1
        Me.txtMorralla = New ClassLibrary1.UserControl1
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblConcepto = New System.Windows.Forms.Label
        Me.GridMontos = New System.Windows.Forms.DataGridView
        Me.txtRetiroFinal = New ClassLibrary1.UserControl1
        Me.cboConcepto = New System.Windows.Forms.ComboBox
        Me.btnAplicar = New System.Windows.Forms.Button
        Me.tabImpresión = New System.Windows.Forms.TabPage
        Me.lstImprimir = New System.Windows.Forms.ListBox
        Me.txtFolioCorte = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnMostrar = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.txtFecha = New ClassLibrary1.UserControl1
        Me.chkCanceladas = New System.Windows.Forms.CheckBox
        Me.lblCaja = New System.Windows.Forms.Label
        Me.chkAgrupar = New System.Windows.Forms.CheckBox
        Me.btnRetFinal = New System.Windows.Forms.Button
        Me.txtCaja = New System.Windows.Forms.TextBox
        Me.chkFacturas = New System.Windows.Forms.CheckBox
        Me.chkActivos = New System.Windows.Forms.CheckBox
        Me.chkTotalesLinea = New System.Windows.Forms.CheckBox
        Me.lblUsuario = New System.Windows.Forms.Label
        Me.txtUsuario = New ClassLibrary1.UserControl1
        Me.btnAyuda = New System.Windows.Forms.Button
        Me.btnImprimir = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnMail = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.tabControl.SuspendLayout()
        Me.tabRetiroFinal.SuspendLayout()
        CType(Me.GridMontos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabImpresión.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(205, 341)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Total"
        '
        'lblObservaciones
        '
        Me.lblObservaciones.AutoSize = True
        Me.lblObservaciones.Location = New System.Drawing.Point(35, 381)
        Me.lblObservaciones.Name = "lblObservaciones"
        Me.lblObservaciones.Size = New System.Drawing.Size(78, 13)
        Me.lblObservaciones.TabIndex = 15
        Me.lblObservaciones.Text = "Observaciones"
        '
        'chkPagados
        '
        Me.chkPagados.AutoSize = True
        Me.chkPagados.Enabled = False
        Me.chkPagados.Location = New System.Drawing.Point(310, 38)
        Me.chkPagados.Name = "chkPagados"
        Me.chkPagados.Size = New System.Drawing.Size(68, 17)
        Me.chkPagados.TabIndex = 8
        Me.chkPagados.Text = "Pagados"
        Me.chkPagados.UseVisualStyleBackColor = True
        '
        'tabControl
        '
        Me.tabControl.Controls.Add(Me.tabRetiroFinal)
        Me.tabControl.Controls.Add(Me.tabImpresión)
        Me.tabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabControl.Location = New System.Drawing.Point(0, 0)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(383, 494)
        Me.tabControl.TabIndex = 7
        Me.tabControl.TabStop = False
        '
        'tabRetiroFinal
        '
        Me.tabRetiroFinal.Controls.Add(Me.lblObservaciones)
        Me.tabRetiroFinal.Controls.Add(Me.txtObservaciones)
        Me.tabRetiroFinal.Controls.Add(Me.Label3)
        Me.tabRetiroFinal.Controls.Add(Me.txtMorralla)
        Me.tabRetiroFinal.Controls.Add(Me.Label2)
        Me.tabRetiroFinal.Controls.Add(Me.lblConcepto)
        Me.tabRetiroFinal.Controls.Add(Me.GridMontos)
        Me.tabRetiroFinal.Controls.Add(Me.txtRetiroFinal)
        Me.tabRetiroFinal.Controls.Add(Me.cboConcepto)
        Me.tabRetiroFinal.Controls.Add(Me.btnAplicar)
        Me.tabRetiroFinal.Location = New System.Drawing.Point(4, 22)
        Me.tabRetiroFinal.Name = "tabRetiroFinal"
        Me.tabRetiroFinal.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRetiroFinal.Size = New System.Drawing.Size(375, 468)
        Me.tabRetiroFinal.TabIndex = 0
        Me.tabRetiroFinal.Text = "Retiro Final"
        Me.tabRetiroFinal.UseVisualStyleBackColor = True
        '
        'txtObservaciones
        '
        Me.txtObservaciones.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtObservaciones.Azul = False
        Me.txtObservaciones.BackColor = System.Drawing.SystemColors.Control
        Me.txtObservaciones.Bloqueado = False
        Me.txtObservaciones.ButtonVisible = False
        Me.txtObservaciones.Fecha = New Date(CType(0, Long))
        Me.txtObservaciones.Hora = Nothing
        Me.txtObservaciones.Location = New System.Drawing.Point(36, 397)
        Me.txtObservaciones.MaxCaracteres = 16
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Oracion = False
        Me.txtObservaciones.Password = False
        Me.txtObservaciones.PoderEscribir = True
        Me.txtObservaciones.Rojo = False
        Me.txtObservaciones.Size = New System.Drawing.Size(312, 20)
        Me.txtObservaciones.TabIndex = 16
        Me.txtObservaciones.Texto = ""
        Me.txtObservaciones.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtObservaciones.Valor = 0
        '
        'txtMorralla
        '
        Me.txtMorralla.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMorralla.Azul = False
        Me.txtMorralla.BackColor = System.Drawing.Color.DarkGray
        Me.txtMorralla.Bloqueado = False
        Me.txtMorralla.ButtonVisible = True
        Me.txtMorralla.Fecha = New Date(CType(0, Long))
        Me.txtMorralla.Hora = Nothing
        Me.txtMorralla.Location = New System.Drawing.Point(250, 280)
        Me.txtMorralla.MaxCaracteres = 0
        Me.txtMorralla.Name = "txtMorralla"
        Me.txtMorralla.Oracion = False
        Me.txtMorralla.Password = False
        Me.txtMorralla.PoderEscribir = True
        Me.txtMorralla.Rojo = False
        Me.txtMorralla.Size = New System.Drawing.Size(88, 20)
        Me.txtMorralla.TabIndex = 10
        Me.txtMorralla.Texto = Nothing
        Me.txtMorralla.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtMorralla.Valor = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(206, 283)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Morralla"
        '
        'lblConcepto
        '
        Me.lblConcepto.AutoSize = True
        Me.lblConcepto.Location = New System.Drawing.Point(33, 322)
        Me.lblConcepto.Name = "lblConcepto"
        Me.lblConcepto.Size = New System.Drawing.Size(101, 13)
        Me.lblConcepto.TabIndex = 11
        Me.lblConcepto.Text = "Concepto retiro final"
        '
        'GridMontos
        '
        Me.GridMontos.AllowUserToAddRows = False
        Me.GridMontos.AllowUserToDeleteRows = False
        Me.GridMontos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridMontos.Location = New System.Drawing.Point(26, 18)
        Me.GridMontos.Name = "GridMontos"
        Me.GridMontos.Size = New System.Drawing.Size(312, 248)
        Me.GridMontos.TabIndex = 8
        '
        'txtRetiroFinal
        '
        Me.txtRetiroFinal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRetiroFinal.Azul = False
        Me.txtRetiroFinal.BackColor = System.Drawing.SystemColors.Control
        Me.txtRetiroFinal.Bloqueado = False
        Me.txtRetiroFinal.ButtonVisible = False
        Me.txtRetiroFinal.Enabled = False
        Me.txtRetiroFinal.Fecha = New Date(CType(0, Long))
        Me.txtRetiroFinal.Hora = Nothing
        Me.txtRetiroFinal.Location = New System.Drawing.Point(244, 338)
        Me.txtRetiroFinal.MaxCaracteres = 16
        Me.txtRetiroFinal.Name = "txtRetiroFinal"
        Me.txtRetiroFinal.Oracion = False
        Me.txtRetiroFinal.Password = False
        Me.txtRetiroFinal.PoderEscribir = True
        Me.txtRetiroFinal.Rojo = False
        Me.txtRetiroFinal.Size = New System.Drawing.Size(94, 20)
        Me.txtRetiroFinal.TabIndex = 14
        Me.txtRetiroFinal.Texto = Nothing
        Me.txtRetiroFinal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtRetiroFinal.Valor = 0
        '
        'cboConcepto
        '
        Me.cboConcepto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConcepto.FormattingEnabled = True
        Me.cboConcepto.Location = New System.Drawing.Point(35, 338)
        Me.cboConcepto.Name = "cboConcepto"
        Me.cboConcepto.Size = New System.Drawing.Size(133, 21)
        Me.cboConcepto.TabIndex = 12
        '
        'btnAplicar
        '
        Me.btnAplicar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAplicar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAplicar.Location = New System.Drawing.Point(278, 427)
        Me.btnAplicar.Name = "btnAplicar"
        Me.btnAplicar.Size = New System.Drawing.Size(70, 23)
        Me.btnAplicar.TabIndex = 17
        Me.btnAplicar.Text = "Aplicar"
        Me.btnAplicar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAplicar.UseVisualStyleBackColor = True
        '
        'tabImpresión
        '
        Me.tabImpresión.Controls.Add(Me.lstImprimir)
        Me.tabImpresión.Location = New System.Drawing.Point(4, 22)
        Me.tabImpresión.Name = "tabImpresión"
        Me.tabImpresión.Padding = New System.Windows.Forms.Padding(3)
        Me.tabImpresión.Size = New System.Drawing.Size(375, 468)
        Me.tabImpresión.TabIndex = 1
        Me.tabImpresión.Text = "Reporte Impreso"
        Me.tabImpresión.UseVisualStyleBackColor = True
        '
        'lstImprimir
        '
        Me.lstImprimir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstImprimir.Font = New System.Drawing.Font("OCR A Extended", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstImprimir.FormattingEnabled = True
        Me.lstImprimir.Location = New System.Drawing.Point(3, 3)
        Me.lstImprimir.Name = "lstImprimir"
        Me.lstImprimir.Size = New System.Drawing.Size(369, 462)
        Me.lstImprimir.TabIndex = 14
        '
        'txtFolioCorte
        '
        Me.txtFolioCorte.Enabled = False
        Me.txtFolioCorte.Location = New System.Drawing.Point(630, 40)
        Me.txtFolioCorte.Name = "txtFolioCorte"
        Me.txtFolioCorte.Size = New System.Drawing.Size(50, 20)
        Me.txtFolioCorte.TabIndex = 144
        Me.txtFolioCorte.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.tabControl)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 106)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(383, 494)
        Me.Panel2.TabIndex = 156
        '
        'btnMostrar
        '
        Me.btnMostrar.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnMostrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMostrar.Location = New System.Drawing.Point(234, 27)
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(64, 23)
        Me.btnMostrar.TabIndex = 6
        Me.btnMostrar.Text = "Mostrar"
        Me.btnMostrar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMostrar.UseVisualStyleBackColor = True
        Me.btnMostrar.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Fecha de corte"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Enabled = False
        Me.Label7.Location = New System.Drawing.Point(627, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 139
        Me.Label7.Text = "Folio Corte"
        Me.Label7.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtFecha)
        Me.Panel3.Controls.Add(Me.chkPagados)
        Me.Panel3.Controls.Add(Me.txtFolioCorte)
        Me.Panel3.Controls.Add(Me.btnMostrar)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.chkCanceladas)
        Me.Panel3.Controls.Add(Me.lblCaja)
        Me.Panel3.Controls.Add(Me.chkAgrupar)
        Me.Panel3.Controls.Add(Me.btnRetFinal)
        Me.Panel3.Controls.Add(Me.txtCaja)
        Me.Panel3.Controls.Add(Me.chkFacturas)
        Me.Panel3.Controls.Add(Me.chkActivos)
        Me.Panel3.Controls.Add(Me.chkTotalesLinea)
        Me.Panel3.Controls.Add(Me.lblUsuario)
        Me.Panel3.Controls.Add(Me.txtUsuario)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(383, 106)
        Me.Panel3.TabIndex = 155
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.Azul = False
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(22, 29)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(94, 20)
        Me.txtFecha.TabIndex = 1
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0
        '
        'chkCanceladas
        '
        Me.chkCanceladas.AutoSize = True
        Me.chkCanceladas.Enabled = False
        Me.chkCanceladas.Location = New System.Drawing.Point(22, 85)
        Me.chkCanceladas.Name = "chkCanceladas"
        Me.chkCanceladas.Size = New System.Drawing.Size(148, 17)
        Me.chkCanceladas.TabIndex = 10
        Me.chkCanceladas.Text = "Mostrar notas canceladas"
        Me.chkCanceladas.UseVisualStyleBackColor = True
        '
        'lblCaja
        '
        Me.lblCaja.AutoSize = True
        Me.lblCaja.Location = New System.Drawing.Point(200, 12)
        Me.lblCaja.Name = "lblCaja"
        Me.lblCaja.Size = New System.Drawing.Size(28, 13)
        Me.lblCaja.TabIndex = 4
        Me.lblCaja.Text = "Caja"
        '
        'chkAgrupar
        '
        Me.chkAgrupar.AutoSize = True
        Me.chkAgrupar.Enabled = False
        Me.chkAgrupar.Location = New System.Drawing.Point(194, 64)
        Me.chkAgrupar.Name = "chkAgrupar"
        Me.chkAgrupar.Size = New System.Drawing.Size(140, 17)
        Me.chkAgrupar.TabIndex = 11
        Me.chkAgrupar.Text = "Agrupar por tipo de nota"
        Me.chkAgrupar.UseVisualStyleBackColor = True
        '
        'btnRetFinal
        '
        Me.btnRetFinal.Enabled = False
        Me.btnRetFinal.Image = My.Resources.Resources._1369507967_info_rhombus1
        Me.btnRetFinal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRetFinal.Location = New System.Drawing.Point(710, 18)
        Me.btnRetFinal.Name = "btnRetFinal"
        Me.btnRetFinal.Size = New System.Drawing.Size(80, 23)
        Me.btnRetFinal.TabIndex = 150
        Me.btnRetFinal.Text = "Ret Final"
        Me.btnRetFinal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRetFinal.UseVisualStyleBackColor = True
        Me.btnRetFinal.Visible = False
        '
        'txtCaja
        '
        Me.txtCaja.Enabled = False
        Me.txtCaja.Location = New System.Drawing.Point(200, 29)
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.Size = New System.Drawing.Size(25, 20)
        Me.txtCaja.TabIndex = 5
        '
        'chkFacturas
        '
        Me.chkFacturas.AutoSize = True
        Me.chkFacturas.Enabled = False
        Me.chkFacturas.Location = New System.Drawing.Point(194, 87)
        Me.chkFacturas.Name = "chkFacturas"
        Me.chkFacturas.Size = New System.Drawing.Size(171, 17)
        Me.chkFacturas.TabIndex = 12
        Me.chkFacturas.Text = "Mostrar facturados/pendientes"
        Me.chkFacturas.UseVisualStyleBackColor = True
        '
        'chkActivos
        '
        Me.chkActivos.AutoSize = True
        Me.chkActivos.Enabled = False
        Me.chkActivos.Location = New System.Drawing.Point(310, 18)
        Me.chkActivos.Name = "chkActivos"
        Me.chkActivos.Size = New System.Drawing.Size(61, 17)
        Me.chkActivos.TabIndex = 7
        Me.chkActivos.Text = "Activos"
        Me.chkActivos.UseVisualStyleBackColor = True
        '
        'chkTotalesLinea
        '
        Me.chkTotalesLinea.AutoSize = True
        Me.chkTotalesLinea.Enabled = False
        Me.chkTotalesLinea.Location = New System.Drawing.Point(22, 64)
        Me.chkTotalesLinea.Name = "chkTotalesLinea"
        Me.chkTotalesLinea.Size = New System.Drawing.Size(138, 17)
        Me.chkTotalesLinea.TabIndex = 9
        Me.chkTotalesLinea.Text = "Mostrar totales por linea"
        Me.chkTotalesLinea.UseVisualStyleBackColor = True
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.Location = New System.Drawing.Point(121, 12)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(43, 13)
        Me.lblUsuario.TabIndex = 2
        Me.lblUsuario.Text = "Usuario"
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.Azul = False
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(124, 29)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(68, 20)
        Me.txtUsuario.TabIndex = 3
        Me.txtUsuario.Texto = ""
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtUsuario.Valor = 0
        '
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAyuda.Image = My.Resources.Resources._1369507967_info_rhombus
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(0, 0)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(61, 24)
        Me.btnAyuda.TabIndex = 25
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        Me.btnAyuda.Visible = False
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(189, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 23
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnMail)
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 600)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(383, 24)
        Me.Panel1.TabIndex = 154
        '
        'btnMail
        '
        Me.btnMail.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMail.Enabled = False
        Me.btnMail.Image = My.Resources.Resources._1374731133_email
        Me.btnMail.Location = New System.Drawing.Point(144, 0)
        Me.btnMail.Name = "btnMail"
        Me.btnMail.Size = New System.Drawing.Size(45, 24)
        Me.btnMail.TabIndex = 22
        Me.btnMail.UseVisualStyleBackColor = True
        Me.btnMail.Visible = False
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(286, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 24
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmCorteY2020
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(383, 624)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmCorteY2020"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consulta de corte Y"
        Me.tabControl.ResumeLayout(False)
        Me.tabRetiroFinal.ResumeLayout(False)
        Me.tabRetiroFinal.PerformLayout()
        CType(Me.GridMontos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabImpresión.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
