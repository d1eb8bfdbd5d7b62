<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFacturaRemisiones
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCFDI = New System.Windows.Forms.Button()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSerie = New ClassLibrary1.UserControl1()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFechaFactFin = New ClassLibrary1.UserControl1()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtFechaFactIni = New ClassLibrary1.UserControl1()
        Me.btnDia = New System.Windows.Forms.Button()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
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
        Me.txtSubTotal = New ClassLibrary1.UserControl1()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.cboCliente = New System.Windows.Forms.ComboBox()
        Me.Panel1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnCFDI)
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 545)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(726, 24)
        Me.Panel1.TabIndex = 145
        '
        'btnCFDI
        '
        Me.btnCFDI.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCFDI.Image = My.Resources.Resources.file_xml
        Me.btnCFDI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCFDI.Location = New System.Drawing.Point(435, 0)
        Me.btnCFDI.Name = "btnCFDI"
        Me.btnCFDI.Size = New System.Drawing.Size(97, 24)
        Me.btnCFDI.TabIndex = 30
        Me.btnCFDI.Text = "Emitir CFDI"
        Me.btnCFDI.UseVisualStyleBackColor = True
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
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(532, 0)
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
        Me.btnCerrar.Location = New System.Drawing.Point(629, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 31
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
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
        Me.txtUsuario.Location = New System.Drawing.Point(106, 516)
        Me.txtUsuario.MaxCaracteres = CType(16, Short)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(57, 20)
        Me.txtUsuario.TabIndex = 147
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtUsuario.Valor = CType(0, Double)
        Me.txtUsuario.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(57, 518)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 146
        Me.Label9.Text = "Usuario"
        Me.Label9.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(563, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 150
        Me.Label13.Text = "Serie"
        '
        'txtSerie
        '
        Me.txtSerie.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSerie.Azul = False
        Me.txtSerie.BackColor = System.Drawing.SystemColors.Control
        Me.txtSerie.Bloqueado = False
        Me.txtSerie.ButtonVisible = False
        Me.txtSerie.Enabled = False
        Me.txtSerie.Fecha = New Date(CType(0, Long))
        Me.txtSerie.Hora = Nothing
        Me.txtSerie.Location = New System.Drawing.Point(600, 12)
        Me.txtSerie.MaxCaracteres = CType(16, Short)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Password = False
        Me.txtSerie.PoderEscribir = True
        Me.txtSerie.Rojo = False
        Me.txtSerie.Size = New System.Drawing.Size(29, 20)
        Me.txtSerie.TabIndex = 151
        Me.txtSerie.Texto = ""
        Me.txtSerie.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Entero
        Me.txtSerie.Valor = CType(0, Double)
        '
        'txtFolio
        '
        Me.txtFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolio.Azul = False
        Me.txtFolio.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolio.Bloqueado = False
        Me.txtFolio.ButtonVisible = False
        Me.txtFolio.Enabled = False
        Me.txtFolio.Fecha = New Date(CType(0, Long))
        Me.txtFolio.Hora = Nothing
        Me.txtFolio.Location = New System.Drawing.Point(671, 12)
        Me.txtFolio.MaxCaracteres = CType(16, Short)
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(43, 20)
        Me.txtFolio.TabIndex = 153
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero_Entero
        Me.txtFolio.Valor = CType(0, Double)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(636, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 13)
        Me.Label7.TabIndex = 152
        Me.Label7.Text = "Folio"
        '
        'txtFechaFactFin
        '
        Me.txtFechaFactFin.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFactFin.Azul = False
        Me.txtFechaFactFin.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFactFin.Bloqueado = False
        Me.txtFechaFactFin.ButtonVisible = True
        Me.txtFechaFactFin.Fecha = New Date(CType(0, Long))
        Me.txtFechaFactFin.Hora = Nothing
        Me.txtFechaFactFin.Location = New System.Drawing.Point(120, 28)
        Me.txtFechaFactFin.MaxCaracteres = CType(16, Short)
        Me.txtFechaFactFin.Name = "txtFechaFactFin"
        Me.txtFechaFactFin.Oracion = False
        Me.txtFechaFactFin.Password = False
        Me.txtFechaFactFin.PoderEscribir = True
        Me.txtFechaFactFin.Rojo = False
        Me.txtFechaFactFin.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaFactFin.TabIndex = 156
        Me.txtFechaFactFin.Texto = Nothing
        Me.txtFechaFactFin.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFactFin.Valor = CType(0, Double)
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 154
        Me.Label16.Text = "Periodo"
        '
        'txtFechaFactIni
        '
        Me.txtFechaFactIni.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaFactIni.Azul = False
        Me.txtFechaFactIni.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaFactIni.Bloqueado = False
        Me.txtFechaFactIni.ButtonVisible = True
        Me.txtFechaFactIni.Fecha = New Date(CType(0, Long))
        Me.txtFechaFactIni.Hora = Nothing
        Me.txtFechaFactIni.Location = New System.Drawing.Point(10, 28)
        Me.txtFechaFactIni.MaxCaracteres = CType(16, Short)
        Me.txtFechaFactIni.Name = "txtFechaFactIni"
        Me.txtFechaFactIni.Oracion = False
        Me.txtFechaFactIni.Password = False
        Me.txtFechaFactIni.PoderEscribir = True
        Me.txtFechaFactIni.Rojo = False
        Me.txtFechaFactIni.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaFactIni.TabIndex = 155
        Me.txtFechaFactIni.Texto = Nothing
        Me.txtFechaFactIni.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaFactIni.Valor = CType(0, Double)
        '
        'btnDia
        '
        Me.btnDia.Image = My.Resources.Resources._1367448356_list_accept
        Me.btnDia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDia.Location = New System.Drawing.Point(396, 60)
        Me.btnDia.Name = "btnDia"
        Me.btnDia.Size = New System.Drawing.Size(75, 23)
        Me.btnDia.TabIndex = 157
        Me.btnDia.Text = "Mostrar"
        Me.btnDia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDia.UseVisualStyleBackColor = True
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(10, 410)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(704, 22)
        Me.txtObservaciones.TabIndex = 160
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 394)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 13)
        Me.Label10.TabIndex = 159
        Me.Label10.Text = "Observaciones"
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.Azul = False
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(614, 516)
        Me.txtTotal.MaxCaracteres = CType(16, Short)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = True
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtTotal.TabIndex = 174
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtTotal.Valor = CType(0, Double)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(579, 519)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 13)
        Me.Label6.TabIndex = 173
        Me.Label6.Text = "Total"
        '
        'txtIVA
        '
        Me.txtIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIVA.Azul = False
        Me.txtIVA.BackColor = System.Drawing.SystemColors.Control
        Me.txtIVA.Bloqueado = False
        Me.txtIVA.ButtonVisible = False
        Me.txtIVA.Enabled = False
        Me.txtIVA.Fecha = New Date(CType(0, Long))
        Me.txtIVA.Hora = Nothing
        Me.txtIVA.Location = New System.Drawing.Point(614, 490)
        Me.txtIVA.MaxCaracteres = CType(16, Short)
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.PoderEscribir = True
        Me.txtIVA.Rojo = False
        Me.txtIVA.Size = New System.Drawing.Size(100, 20)
        Me.txtIVA.TabIndex = 172
        Me.txtIVA.Texto = Nothing
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtIVA.Valor = CType(0, Double)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(586, 494)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 13)
        Me.Label5.TabIndex = 171
        Me.Label5.Text = "IVA"
        '
        'txtIEPS
        '
        Me.txtIEPS.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIEPS.Azul = False
        Me.txtIEPS.BackColor = System.Drawing.SystemColors.Control
        Me.txtIEPS.Bloqueado = False
        Me.txtIEPS.ButtonVisible = False
        Me.txtIEPS.Enabled = False
        Me.txtIEPS.Fecha = New Date(CType(0, Long))
        Me.txtIEPS.Hora = Nothing
        Me.txtIEPS.Location = New System.Drawing.Point(614, 464)
        Me.txtIEPS.MaxCaracteres = CType(16, Short)
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.PoderEscribir = True
        Me.txtIEPS.Rojo = False
        Me.txtIEPS.Size = New System.Drawing.Size(100, 20)
        Me.txtIEPS.TabIndex = 170
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtIEPS.Valor = CType(0, Double)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(579, 468)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 169
        Me.Label4.Text = "IEPS"
        '
        'txtDesctoT16
        '
        Me.txtDesctoT16.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesctoT16.Azul = False
        Me.txtDesctoT16.BackColor = System.Drawing.SystemColors.Control
        Me.txtDesctoT16.Bloqueado = False
        Me.txtDesctoT16.ButtonVisible = False
        Me.txtDesctoT16.Enabled = False
        Me.txtDesctoT16.Fecha = New Date(CType(0, Long))
        Me.txtDesctoT16.Hora = Nothing
        Me.txtDesctoT16.Location = New System.Drawing.Point(106, 490)
        Me.txtDesctoT16.MaxCaracteres = CType(16, Short)
        Me.txtDesctoT16.Name = "txtDesctoT16"
        Me.txtDesctoT16.Oracion = False
        Me.txtDesctoT16.Password = False
        Me.txtDesctoT16.PoderEscribir = True
        Me.txtDesctoT16.Rojo = False
        Me.txtDesctoT16.Size = New System.Drawing.Size(100, 20)
        Me.txtDesctoT16.TabIndex = 168
        Me.txtDesctoT16.Texto = Nothing
        Me.txtDesctoT16.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtDesctoT16.Valor = CType(0, Double)
        Me.txtDesctoT16.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(35, 494)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 167
        Me.Label3.Text = "Descto T16"
        Me.Label3.Visible = False
        '
        'txtDesctoT0
        '
        Me.txtDesctoT0.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesctoT0.Azul = False
        Me.txtDesctoT0.BackColor = System.Drawing.SystemColors.Control
        Me.txtDesctoT0.Bloqueado = False
        Me.txtDesctoT0.ButtonVisible = False
        Me.txtDesctoT0.Enabled = False
        Me.txtDesctoT0.Fecha = New Date(CType(0, Long))
        Me.txtDesctoT0.Hora = Nothing
        Me.txtDesctoT0.Location = New System.Drawing.Point(106, 464)
        Me.txtDesctoT0.MaxCaracteres = CType(16, Short)
        Me.txtDesctoT0.Name = "txtDesctoT0"
        Me.txtDesctoT0.Oracion = False
        Me.txtDesctoT0.Password = False
        Me.txtDesctoT0.PoderEscribir = True
        Me.txtDesctoT0.Rojo = False
        Me.txtDesctoT0.Size = New System.Drawing.Size(100, 20)
        Me.txtDesctoT0.TabIndex = 166
        Me.txtDesctoT0.Texto = Nothing
        Me.txtDesctoT0.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtDesctoT0.Valor = CType(0, Double)
        Me.txtDesctoT0.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 468)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 165
        Me.Label2.Text = "Descto T0"
        Me.Label2.Visible = False
        '
        'txtSubTotal
        '
        Me.txtSubTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubTotal.Azul = False
        Me.txtSubTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubTotal.Bloqueado = False
        Me.txtSubTotal.ButtonVisible = False
        Me.txtSubTotal.Enabled = False
        Me.txtSubTotal.Fecha = New Date(CType(0, Long))
        Me.txtSubTotal.Hora = Nothing
        Me.txtSubTotal.Location = New System.Drawing.Point(614, 438)
        Me.txtSubTotal.MaxCaracteres = CType(16, Short)
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.Oracion = False
        Me.txtSubTotal.Password = False
        Me.txtSubTotal.PoderEscribir = True
        Me.txtSubTotal.Rojo = False
        Me.txtSubTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtSubTotal.TabIndex = 162
        Me.txtSubTotal.Texto = Nothing
        Me.txtSubTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtSubTotal.Valor = CType(0, Double)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(564, 442)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 161
        Me.Label8.Text = "Subtotal"
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(10, 97)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(704, 294)
        Me.Grid.TabIndex = 158
        Me.Grid.TabStop = False
        '
        'cboCliente
        '
        Me.cboCliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCliente.FormattingEnabled = True
        Me.cboCliente.Location = New System.Drawing.Point(10, 62)
        Me.cboCliente.Name = "cboCliente"
        Me.cboCliente.Size = New System.Drawing.Size(349, 21)
        Me.cboCliente.TabIndex = 175
        '
        'frmFacturaRemisiones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(726, 569)
        Me.Controls.Add(Me.cboCliente)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.Label10)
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
        Me.Controls.Add(Me.txtSubTotal)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtSerie)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtFechaFactFin)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtFechaFactIni)
        Me.Controls.Add(Me.btnDia)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmFacturaRemisiones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Facturar remisiones"
        Me.Panel1.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCFDI As System.Windows.Forms.Button
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSerie As ClassLibrary1.UserControl1
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFechaFactFin As ClassLibrary1.UserControl1
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtFechaFactIni As ClassLibrary1.UserControl1
    Friend WithEvents btnDia As System.Windows.Forms.Button
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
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
    Friend WithEvents txtSubTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents cboCliente As System.Windows.Forms.ComboBox
End Class
