<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFacturaPeriodosDetallada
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
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSerie = New ClassLibrary1.UserControl1()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtIVA = New ClassLibrary1.UserControl1()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtIEPS = New ClassLibrary1.UserControl1()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDesctoT16 = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDesctoT0 = New ClassLibrary1.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCFDI = New System.Windows.Forms.Button()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtFechaFactIni = New ClassLibrary1.UserControl1()
        Me.btnDia = New System.Windows.Forms.Button()
        Me.txtSubTotalT16 = New ClassLibrary1.UserControl1()
        Me.txtSubTotalT0 = New ClassLibrary1.UserControl1()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkPagadas = New System.Windows.Forms.CheckBox()
        Me.chkActivas = New System.Windows.Forms.CheckBox()
        Me.txtFechaFactFin = New ClassLibrary1.UserControl1()
        Me.Panel1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(102, 361)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(494, 22)
        Me.txtObservaciones.TabIndex = 159
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(11, 364)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 13)
        Me.Label10.TabIndex = 158
        Me.Label10.Text = "Observaciones"
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(539, 35)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.Size = New System.Drawing.Size(57, 20)
        Me.txtUsuario.TabIndex = 146
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtUsuario.Valor = 0R
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(490, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 145
        Me.Label9.Text = "Usuario"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(445, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 149
        Me.Label13.Text = "Serie"
        '
        'txtSerie
        '
        Me.txtSerie.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSerie.BackColor = System.Drawing.SystemColors.Control
        Me.txtSerie.Bloqueado = False
        Me.txtSerie.ButtonVisible = False
        Me.txtSerie.Enabled = False
        Me.txtSerie.Fecha = New Date(CType(0, Long))
        Me.txtSerie.Hora = Nothing
        Me.txtSerie.Location = New System.Drawing.Point(482, 7)
        Me.txtSerie.MaxCaracteres = 16
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Password = False
        Me.txtSerie.Size = New System.Drawing.Size(29, 20)
        Me.txtSerie.TabIndex = 150
        Me.txtSerie.Texto = ""
        Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtSerie.Valor = 0R
        '
        'txtFolio
        '
        Me.txtFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolio.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolio.Bloqueado = False
        Me.txtFolio.ButtonVisible = False
        Me.txtFolio.Enabled = False
        Me.txtFolio.Fecha = New Date(CType(0, Long))
        Me.txtFolio.Hora = Nothing
        Me.txtFolio.Location = New System.Drawing.Point(553, 7)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.Size = New System.Drawing.Size(43, 20)
        Me.txtFolio.TabIndex = 152
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtFolio.Valor = 0R
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(518, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 13)
        Me.Label7.TabIndex = 151
        Me.Label7.Text = "Folio"
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(494, 545)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtTotal.TabIndex = 173
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Flotante
        Me.txtTotal.Valor = 0R
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(455, 549)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 172
        Me.Label6.Text = "Total"
        '
        'txtIVA
        '
        Me.txtIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIVA.BackColor = System.Drawing.SystemColors.Control
        Me.txtIVA.Bloqueado = False
        Me.txtIVA.ButtonVisible = False
        Me.txtIVA.Enabled = False
        Me.txtIVA.Fecha = New Date(CType(0, Long))
        Me.txtIVA.Hora = Nothing
        Me.txtIVA.Location = New System.Drawing.Point(494, 519)
        Me.txtIVA.MaxCaracteres = 16
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.Size = New System.Drawing.Size(100, 20)
        Me.txtIVA.TabIndex = 171
        Me.txtIVA.Texto = Nothing
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Flotante
        Me.txtIVA.Valor = 0R
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(467, 523)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 13)
        Me.Label5.TabIndex = 170
        Me.Label5.Text = "IVA"
        '
        'txtIEPS
        '
        Me.txtIEPS.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIEPS.BackColor = System.Drawing.SystemColors.Control
        Me.txtIEPS.Bloqueado = False
        Me.txtIEPS.ButtonVisible = False
        Me.txtIEPS.Enabled = False
        Me.txtIEPS.Fecha = New Date(CType(0, Long))
        Me.txtIEPS.Hora = Nothing
        Me.txtIEPS.Location = New System.Drawing.Point(494, 493)
        Me.txtIEPS.MaxCaracteres = 16
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.Size = New System.Drawing.Size(100, 20)
        Me.txtIEPS.TabIndex = 169
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Flotante
        Me.txtIEPS.Valor = 0R
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(460, 497)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 168
        Me.Label4.Text = "IEPS"
        '
        'txtDesctoT16
        '
        Me.txtDesctoT16.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesctoT16.BackColor = System.Drawing.SystemColors.Control
        Me.txtDesctoT16.Bloqueado = False
        Me.txtDesctoT16.ButtonVisible = False
        Me.txtDesctoT16.Enabled = False
        Me.txtDesctoT16.Fecha = New Date(CType(0, Long))
        Me.txtDesctoT16.Hora = Nothing
        Me.txtDesctoT16.Location = New System.Drawing.Point(494, 467)
        Me.txtDesctoT16.MaxCaracteres = 16
        Me.txtDesctoT16.Name = "txtDesctoT16"
        Me.txtDesctoT16.Oracion = False
        Me.txtDesctoT16.Password = False
        Me.txtDesctoT16.Size = New System.Drawing.Size(100, 20)
        Me.txtDesctoT16.TabIndex = 167
        Me.txtDesctoT16.Texto = Nothing
        Me.txtDesctoT16.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Flotante
        Me.txtDesctoT16.Valor = 0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(428, 471)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 166
        Me.Label3.Text = "Descto T16"
        '
        'txtDesctoT0
        '
        Me.txtDesctoT0.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesctoT0.BackColor = System.Drawing.SystemColors.Control
        Me.txtDesctoT0.Bloqueado = False
        Me.txtDesctoT0.ButtonVisible = False
        Me.txtDesctoT0.Enabled = False
        Me.txtDesctoT0.Fecha = New Date(CType(0, Long))
        Me.txtDesctoT0.Hora = Nothing
        Me.txtDesctoT0.Location = New System.Drawing.Point(494, 441)
        Me.txtDesctoT0.MaxCaracteres = 16
        Me.txtDesctoT0.Name = "txtDesctoT0"
        Me.txtDesctoT0.Oracion = False
        Me.txtDesctoT0.Password = False
        Me.txtDesctoT0.Size = New System.Drawing.Size(100, 20)
        Me.txtDesctoT0.TabIndex = 165
        Me.txtDesctoT0.Texto = Nothing
        Me.txtDesctoT0.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Flotante
        Me.txtDesctoT0.Valor = 0R
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(434, 445)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 164
        Me.Label2.Text = "Descto T0"
        '
        'btnCFDI
        '
        Me.btnCFDI.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCFDI.Enabled = False
        Me.btnCFDI.Image = My.Resources.Resources.file_xml
        Me.btnCFDI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCFDI.Location = New System.Drawing.Point(317, 0)
        Me.btnCFDI.Name = "btnCFDI"
        Me.btnCFDI.Size = New System.Drawing.Size(97, 24)
        Me.btnCFDI.TabIndex = 30
        Me.btnCFDI.Text = "Emitir CFDI"
        Me.btnCFDI.UseVisualStyleBackColor = True
        Me.btnCFDI.Visible = False
        '
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAyuda.Image = My.Resources.Resources._1369507967_info_rhombus2
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(0, 0)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(61, 24)
        Me.btnAyuda.TabIndex = 74
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnCFDI)
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 573)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(608, 24)
        Me.Panel1.TabIndex = 174
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(414, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 29
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(511, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 31
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(12, 61)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(584, 294)
        Me.Grid.TabIndex = 157
        Me.Grid.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(18, 39)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 153
        Me.Label16.Text = "Periodo"
        '
        'txtFechaFactIni
        '
        Me.txtFechaFactIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFactIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFactIni.Bloqueado = False
        Me.txtFechaFactIni.ButtonVisible = True
        Me.txtFechaFactIni.Fecha = New Date(CType(0, Long))
        Me.txtFechaFactIni.Hora = Nothing
        Me.txtFechaFactIni.Location = New System.Drawing.Point(67, 35)
        Me.txtFechaFactIni.MaxCaracteres = 16
        Me.txtFechaFactIni.Name = "txtFechaFactIni"
        Me.txtFechaFactIni.Oracion = False
        Me.txtFechaFactIni.Password = False
        Me.txtFechaFactIni.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaFactIni.TabIndex = 154
        Me.txtFechaFactIni.Texto = Nothing
        Me.txtFechaFactIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFactIni.Valor = 0R
        '
        'btnDia
        '
        Me.btnDia.Image = My.Resources.Resources._1367448356_list_accept
        Me.btnDia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDia.Location = New System.Drawing.Point(294, 32)
        Me.btnDia.Name = "btnDia"
        Me.btnDia.Size = New System.Drawing.Size(75, 23)
        Me.btnDia.TabIndex = 156
        Me.btnDia.Text = "Mostrar"
        Me.btnDia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDia.UseVisualStyleBackColor = True
        '
        'txtSubTotalT16
        '
        Me.txtSubTotalT16.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubTotalT16.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubTotalT16.Bloqueado = False
        Me.txtSubTotalT16.ButtonVisible = False
        Me.txtSubTotalT16.Enabled = False
        Me.txtSubTotalT16.Fecha = New Date(CType(0, Long))
        Me.txtSubTotalT16.Hora = Nothing
        Me.txtSubTotalT16.Location = New System.Drawing.Point(494, 415)
        Me.txtSubTotalT16.MaxCaracteres = 16
        Me.txtSubTotalT16.Name = "txtSubTotalT16"
        Me.txtSubTotalT16.Oracion = False
        Me.txtSubTotalT16.Password = False
        Me.txtSubTotalT16.Size = New System.Drawing.Size(100, 20)
        Me.txtSubTotalT16.TabIndex = 163
        Me.txtSubTotalT16.Texto = Nothing
        Me.txtSubTotalT16.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Flotante
        Me.txtSubTotalT16.Valor = 0R
        '
        'txtSubTotalT0
        '
        Me.txtSubTotalT0.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubTotalT0.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubTotalT0.Bloqueado = False
        Me.txtSubTotalT0.ButtonVisible = False
        Me.txtSubTotalT0.Enabled = False
        Me.txtSubTotalT0.Fecha = New Date(CType(0, Long))
        Me.txtSubTotalT0.Hora = Nothing
        Me.txtSubTotalT0.Location = New System.Drawing.Point(494, 389)
        Me.txtSubTotalT0.MaxCaracteres = 16
        Me.txtSubTotalT0.Name = "txtSubTotalT0"
        Me.txtSubTotalT0.Oracion = False
        Me.txtSubTotalT0.Password = False
        Me.txtSubTotalT0.Size = New System.Drawing.Size(100, 20)
        Me.txtSubTotalT0.TabIndex = 161
        Me.txtSubTotalT0.Texto = Nothing
        Me.txtSubTotalT0.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Flotante
        Me.txtSubTotalT0.Valor = 0R
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(432, 393)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 160
        Me.Label8.Text = "SubtotalT0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(426, 419)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 162
        Me.Label1.Text = "SubtotalT16"
        '
        'chkPagadas
        '
        Me.chkPagadas.AutoSize = True
        Me.chkPagadas.Enabled = False
        Me.chkPagadas.Location = New System.Drawing.Point(145, 10)
        Me.chkPagadas.Name = "chkPagadas"
        Me.chkPagadas.Size = New System.Drawing.Size(68, 17)
        Me.chkPagadas.TabIndex = 148
        Me.chkPagadas.Text = "Pagadas"
        Me.chkPagadas.UseVisualStyleBackColor = True
        '
        'chkActivas
        '
        Me.chkActivas.AutoSize = True
        Me.chkActivas.Enabled = False
        Me.chkActivas.Location = New System.Drawing.Point(67, 10)
        Me.chkActivas.Name = "chkActivas"
        Me.chkActivas.Size = New System.Drawing.Size(61, 17)
        Me.chkActivas.TabIndex = 147
        Me.chkActivas.Text = "Activas"
        Me.chkActivas.UseVisualStyleBackColor = True
        '
        'txtFechaFactFin
        '
        Me.txtFechaFactFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFactFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFactFin.Bloqueado = False
        Me.txtFechaFactFin.ButtonVisible = True
        Me.txtFechaFactFin.Fecha = New Date(CType(0, Long))
        Me.txtFechaFactFin.Hora = Nothing
        Me.txtFechaFactFin.Location = New System.Drawing.Point(177, 35)
        Me.txtFechaFactFin.MaxCaracteres = 16
        Me.txtFechaFactFin.Name = "txtFechaFactFin"
        Me.txtFechaFactFin.Oracion = False
        Me.txtFechaFactFin.Password = False
        Me.txtFechaFactFin.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaFactFin.TabIndex = 155
        Me.txtFechaFactFin.Texto = Nothing
        Me.txtFechaFactFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFactFin.Valor = 0R
        '
        'frmFacturaPeriodosDetallada
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(608, 597)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtSerie)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtIVA)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtIEPS)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDesctoT16)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDesctoT0)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtFechaFactIni)
        Me.Controls.Add(Me.btnDia)
        Me.Controls.Add(Me.txtSubTotalT16)
        Me.Controls.Add(Me.txtSubTotalT0)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkPagadas)
        Me.Controls.Add(Me.chkActivas)
        Me.Controls.Add(Me.txtFechaFactFin)
        Me.Name = "frmFacturaPeriodosDetallada"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmFacturaPeriodosDetallada"
        Me.Panel1.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSerie As ClassLibrary1.UserControl1
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDesctoT16 As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDesctoT0 As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCFDI As System.Windows.Forms.Button
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtFechaFactIni As ClassLibrary1.UserControl1
    Friend WithEvents btnDia As System.Windows.Forms.Button
    Friend WithEvents txtSubTotalT16 As ClassLibrary1.UserControl1
    Friend WithEvents txtSubTotalT0 As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkPagadas As System.Windows.Forms.CheckBox
    Friend WithEvents chkActivas As System.Windows.Forms.CheckBox
    Friend WithEvents txtFechaFactFin As ClassLibrary1.UserControl1
End Class
