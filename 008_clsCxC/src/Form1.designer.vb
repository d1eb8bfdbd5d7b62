<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.lblCliente2 = New System.Windows.Forms.Label()
        Me.txtFecha2 = New ClassLibrary1.UserControl1()
        Me.lblFechaV2 = New System.Windows.Forms.Label()
        Me.lblConcepto2 = New System.Windows.Forms.Label()
        Me.txtFechaV2 = New ClassLibrary1.UserControl1()
        Me.txtNombreCliente = New ClassLibrary1.UserControl1()
        Me.lblAviso = New System.Windows.Forms.Label()
        Me.lblFecha2 = New System.Windows.Forms.Label()
        Me.txtCliente2 = New ClassLibrary1.UserControl1()
        Me.optSIN2 = New System.Windows.Forms.RadioButton()
        Me.txtConcepto2 = New ClassLibrary1.UserControl1()
        Me.optCon2 = New System.Windows.Forms.RadioButton()
        Me.txtReferencia2 = New ClassLibrary1.UserControl1()
        Me.lblNombreConcepto = New System.Windows.Forms.Label()
        Me.lblReferencia2 = New System.Windows.Forms.Label()
        Me.Label162 = New System.Windows.Forms.Label()
        Me.txtFechaCargo2 = New ClassLibrary1.UserControl1()
        Me.txtAbono2 = New ClassLibrary1.UserControl1()
        Me.lblFechaDocto2 = New System.Windows.Forms.Label()
        Me.lblObservaciones = New System.Windows.Forms.Label()
        Me.txtCargo2 = New ClassLibrary1.UserControl1()
        Me.txtObservaciones = New ClassLibrary1.UserControl1()
        Me.txtSaldo2 = New ClassLibrary1.UserControl1()
        Me.lblDocumento2 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.btnAñadir2 = New System.Windows.Forms.Button()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.txtDocumento2 = New ClassLibrary1.UserControl1()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.lblMonto2 = New System.Windows.Forms.Label()
        Me.btnDelete2 = New System.Windows.Forms.Button()
        Me.txtMonto2 = New ClassLibrary1.UserControl1()
        Me.grid2 = New System.Windows.Forms.DataGridView()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtMontoTotal = New ClassLibrary1.UserControl1()
        CType(Me.grid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCliente2
        '
        Me.lblCliente2.AutoSize = True
        Me.lblCliente2.Location = New System.Drawing.Point(51, 15)
        Me.lblCliente2.Name = "lblCliente2"
        Me.lblCliente2.Size = New System.Drawing.Size(39, 13)
        Me.lblCliente2.TabIndex = 134
        Me.lblCliente2.Text = "Cliente"
        Me.lblCliente2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtFecha2
        '
        Me.txtFecha2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha2.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha2.ButtonVisible = True
        Me.txtFecha2.Fecha = New Date(CType(0, Long))
        Me.txtFecha2.Hora = Nothing
        Me.txtFecha2.Location = New System.Drawing.Point(762, 12)
        Me.txtFecha2.MaxCaracteres = 16
        Me.txtFecha2.Name = "txtFecha2"
        Me.txtFecha2.Oracion = False
        Me.txtFecha2.Password = False
        Me.txtFecha2.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha2.TabIndex = 154
        Me.txtFecha2.Texto = Nothing
        Me.txtFecha2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.fecha
        Me.txtFecha2.Valor = 0.0R
        '
        'lblFechaV2
        '
        Me.lblFechaV2.AutoSize = True
        Me.lblFechaV2.Location = New System.Drawing.Point(654, 123)
        Me.lblFechaV2.Name = "lblFechaV2"
        Me.lblFechaV2.Size = New System.Drawing.Size(65, 13)
        Me.lblFechaV2.TabIndex = 155
        Me.lblFechaV2.Text = "Fecha Venc"
        Me.lblFechaV2.Visible = False
        '
        'lblConcepto2
        '
        Me.lblConcepto2.AutoSize = True
        Me.lblConcepto2.Location = New System.Drawing.Point(37, 43)
        Me.lblConcepto2.Name = "lblConcepto2"
        Me.lblConcepto2.Size = New System.Drawing.Size(53, 13)
        Me.lblConcepto2.TabIndex = 149
        Me.lblConcepto2.Text = "Concepto"
        '
        'txtFechaV2
        '
        Me.txtFechaV2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaV2.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaV2.ButtonVisible = True
        Me.txtFechaV2.Fecha = New Date(CType(0, Long))
        Me.txtFechaV2.Hora = Nothing
        Me.txtFechaV2.Location = New System.Drawing.Point(723, 119)
        Me.txtFechaV2.MaxCaracteres = 16
        Me.txtFechaV2.Name = "txtFechaV2"
        Me.txtFechaV2.Oracion = False
        Me.txtFechaV2.Password = False
        Me.txtFechaV2.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaV2.TabIndex = 156
        Me.txtFechaV2.Texto = Nothing
        Me.txtFechaV2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.fecha
        Me.txtFechaV2.Valor = 0.0R
        Me.txtFechaV2.Visible = False
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreCliente.ButtonVisible = False
        Me.txtNombreCliente.Enabled = False
        Me.txtNombreCliente.Fecha = New Date(CType(0, Long))
        Me.txtNombreCliente.Hora = Nothing
        Me.txtNombreCliente.Location = New System.Drawing.Point(194, 12)
        Me.txtNombreCliente.MaxCaracteres = 16
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.Size = New System.Drawing.Size(434, 20)
        Me.txtNombreCliente.TabIndex = 136
        Me.txtNombreCliente.Texto = Nothing
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.texto
        Me.txtNombreCliente.Valor = 0.0R
        '
        'lblAviso
        '
        Me.lblAviso.ForeColor = System.Drawing.Color.Blue
        Me.lblAviso.Location = New System.Drawing.Point(31, 567)
        Me.lblAviso.Name = "lblAviso"
        Me.lblAviso.Size = New System.Drawing.Size(192, 29)
        Me.lblAviso.TabIndex = 169
        Me.lblAviso.Text = "Si el concepto es SIN Referencia, el documento será la referencia."
        Me.lblAviso.Visible = False
        '
        'lblFecha2
        '
        Me.lblFecha2.AutoSize = True
        Me.lblFecha2.Location = New System.Drawing.Point(718, 15)
        Me.lblFecha2.Name = "lblFecha2"
        Me.lblFecha2.Size = New System.Drawing.Size(37, 13)
        Me.lblFecha2.TabIndex = 153
        Me.lblFecha2.Text = "Fecha"
        '
        'txtCliente2
        '
        Me.txtCliente2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente2.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente2.ButtonVisible = True
        Me.txtCliente2.Fecha = New Date(CType(0, Long))
        Me.txtCliente2.Hora = Nothing
        Me.txtCliente2.Location = New System.Drawing.Point(97, 12)
        Me.txtCliente2.MaxCaracteres = 16
        Me.txtCliente2.Name = "txtCliente2"
        Me.txtCliente2.Oracion = False
        Me.txtCliente2.Password = False
        Me.txtCliente2.Size = New System.Drawing.Size(95, 20)
        Me.txtCliente2.TabIndex = 135
        Me.txtCliente2.Texto = ""
        Me.txtCliente2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.texto
        Me.txtCliente2.Valor = 0.0R
        '
        'optSIN2
        '
        Me.optSIN2.AutoSize = True
        Me.optSIN2.Enabled = False
        Me.optSIN2.Location = New System.Drawing.Point(201, 88)
        Me.optSIN2.Name = "optSIN2"
        Me.optSIN2.Size = New System.Drawing.Size(155, 17)
        Me.optSIN2.TabIndex = 138
        Me.optSIN2.Text = "Movimiento SIN Referencia"
        Me.optSIN2.UseVisualStyleBackColor = True
        '
        'txtConcepto2
        '
        Me.txtConcepto2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtConcepto2.BackColor = System.Drawing.SystemColors.Control
        Me.txtConcepto2.ButtonVisible = True
        Me.txtConcepto2.Fecha = New Date(CType(0, Long))
        Me.txtConcepto2.Hora = Nothing
        Me.txtConcepto2.Location = New System.Drawing.Point(97, 41)
        Me.txtConcepto2.MaxCaracteres = 16
        Me.txtConcepto2.Name = "txtConcepto2"
        Me.txtConcepto2.Oracion = False
        Me.txtConcepto2.Password = False
        Me.txtConcepto2.Size = New System.Drawing.Size(95, 20)
        Me.txtConcepto2.TabIndex = 150
        Me.txtConcepto2.Texto = Nothing
        Me.txtConcepto2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.texto
        Me.txtConcepto2.Valor = 0.0R
        '
        'optCon2
        '
        Me.optCon2.AutoSize = True
        Me.optCon2.Checked = True
        Me.optCon2.Enabled = False
        Me.optCon2.Location = New System.Drawing.Point(34, 88)
        Me.optCon2.Name = "optCon2"
        Me.optCon2.Size = New System.Drawing.Size(160, 17)
        Me.optCon2.TabIndex = 137
        Me.optCon2.TabStop = True
        Me.optCon2.Text = "Movimiento CON Referencia"
        Me.optCon2.UseVisualStyleBackColor = True
        '
        'txtReferencia2
        '
        Me.txtReferencia2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferencia2.BackColor = System.Drawing.SystemColors.Control
        Me.txtReferencia2.ButtonVisible = True
        Me.txtReferencia2.Fecha = New Date(CType(0, Long))
        Me.txtReferencia2.Hora = Nothing
        Me.txtReferencia2.Location = New System.Drawing.Point(97, 119)
        Me.txtReferencia2.MaxCaracteres = 20
        Me.txtReferencia2.Name = "txtReferencia2"
        Me.txtReferencia2.Oracion = False
        Me.txtReferencia2.Password = False
        Me.txtReferencia2.Size = New System.Drawing.Size(152, 20)
        Me.txtReferencia2.TabIndex = 140
        Me.txtReferencia2.Texto = ""
        Me.txtReferencia2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.texto
        Me.txtReferencia2.Valor = 0.0R
        '
        'lblNombreConcepto
        '
        Me.lblNombreConcepto.AutoSize = True
        Me.lblNombreConcepto.Enabled = False
        Me.lblNombreConcepto.Location = New System.Drawing.Point(198, 44)
        Me.lblNombreConcepto.Name = "lblNombreConcepto"
        Me.lblNombreConcepto.Size = New System.Drawing.Size(53, 13)
        Me.lblNombreConcepto.TabIndex = 151
        Me.lblNombreConcepto.Text = "Concepto"
        '
        'lblReferencia2
        '
        Me.lblReferencia2.AutoSize = True
        Me.lblReferencia2.Location = New System.Drawing.Point(31, 122)
        Me.lblReferencia2.Name = "lblReferencia2"
        Me.lblReferencia2.Size = New System.Drawing.Size(59, 13)
        Me.lblReferencia2.TabIndex = 139
        Me.lblReferencia2.Text = "Referencia"
        Me.lblReferencia2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Enabled = False
        Me.Label162.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label162.Location = New System.Drawing.Point(248, 153)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(43, 13)
        Me.Label162.TabIndex = 145
        Me.Label162.Text = "Abonos"
        '
        'txtFechaCargo2
        '
        Me.txtFechaCargo2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaCargo2.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaCargo2.ButtonVisible = True
        Me.txtFechaCargo2.Enabled = False
        Me.txtFechaCargo2.Fecha = New Date(CType(0, Long))
        Me.txtFechaCargo2.Hora = Nothing
        Me.txtFechaCargo2.Location = New System.Drawing.Point(510, 119)
        Me.txtFechaCargo2.MaxCaracteres = 16
        Me.txtFechaCargo2.Name = "txtFechaCargo2"
        Me.txtFechaCargo2.Oracion = False
        Me.txtFechaCargo2.Password = False
        Me.txtFechaCargo2.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaCargo2.TabIndex = 142
        Me.txtFechaCargo2.Texto = Nothing
        Me.txtFechaCargo2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.fecha
        Me.txtFechaCargo2.Valor = 0.0R
        '
        'txtAbono2
        '
        Me.txtAbono2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAbono2.BackColor = System.Drawing.SystemColors.Control
        Me.txtAbono2.ButtonVisible = False
        Me.txtAbono2.Enabled = False
        Me.txtAbono2.Fecha = New Date(CType(0, Long))
        Me.txtAbono2.Hora = Nothing
        Me.txtAbono2.Location = New System.Drawing.Point(297, 150)
        Me.txtAbono2.MaxCaracteres = 16
        Me.txtAbono2.Name = "txtAbono2"
        Me.txtAbono2.Oracion = False
        Me.txtAbono2.Password = False
        Me.txtAbono2.Size = New System.Drawing.Size(95, 20)
        Me.txtAbono2.TabIndex = 146
        Me.txtAbono2.Texto = Nothing
        Me.txtAbono2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.numero
        Me.txtAbono2.Valor = 0.0R
        '
        'lblFechaDocto2
        '
        Me.lblFechaDocto2.AutoSize = True
        Me.lblFechaDocto2.Location = New System.Drawing.Point(470, 121)
        Me.lblFechaDocto2.Name = "lblFechaDocto2"
        Me.lblFechaDocto2.Size = New System.Drawing.Size(37, 13)
        Me.lblFechaDocto2.TabIndex = 141
        Me.lblFechaDocto2.Text = "Fecha"
        '
        'lblObservaciones
        '
        Me.lblObservaciones.AutoSize = True
        Me.lblObservaciones.Enabled = False
        Me.lblObservaciones.Location = New System.Drawing.Point(40, 405)
        Me.lblObservaciones.Name = "lblObservaciones"
        Me.lblObservaciones.Size = New System.Drawing.Size(78, 13)
        Me.lblObservaciones.TabIndex = 161
        Me.lblObservaciones.Text = "Observaciones"
        Me.lblObservaciones.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtCargo2
        '
        Me.txtCargo2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCargo2.BackColor = System.Drawing.SystemColors.Control
        Me.txtCargo2.ButtonVisible = False
        Me.txtCargo2.Enabled = False
        Me.txtCargo2.Fecha = New Date(CType(0, Long))
        Me.txtCargo2.Hora = Nothing
        Me.txtCargo2.Location = New System.Drawing.Point(97, 150)
        Me.txtCargo2.MaxCaracteres = 16
        Me.txtCargo2.Name = "txtCargo2"
        Me.txtCargo2.Oracion = False
        Me.txtCargo2.Password = False
        Me.txtCargo2.Size = New System.Drawing.Size(95, 20)
        Me.txtCargo2.TabIndex = 144
        Me.txtCargo2.Texto = Nothing
        Me.txtCargo2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.numero
        Me.txtCargo2.Valor = 0.0R
        '
        'txtObservaciones
        '
        Me.txtObservaciones.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtObservaciones.BackColor = System.Drawing.SystemColors.Control
        Me.txtObservaciones.ButtonVisible = False
        Me.txtObservaciones.Enabled = False
        Me.txtObservaciones.Fecha = New Date(CType(0, Long))
        Me.txtObservaciones.Hora = Nothing
        Me.txtObservaciones.Location = New System.Drawing.Point(124, 402)
        Me.txtObservaciones.MaxCaracteres = 40
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Oracion = False
        Me.txtObservaciones.Password = False
        Me.txtObservaciones.Size = New System.Drawing.Size(717, 20)
        Me.txtObservaciones.TabIndex = 162
        Me.txtObservaciones.Texto = Nothing
        Me.txtObservaciones.TipoCaja = ClassLibrary1.UserControl1.TipoDato.texto
        Me.txtObservaciones.Valor = 0.0R
        '
        'txtSaldo2
        '
        Me.txtSaldo2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSaldo2.BackColor = System.Drawing.SystemColors.Control
        Me.txtSaldo2.ButtonVisible = False
        Me.txtSaldo2.Enabled = False
        Me.txtSaldo2.Fecha = New Date(CType(0, Long))
        Me.txtSaldo2.Hora = Nothing
        Me.txtSaldo2.Location = New System.Drawing.Point(510, 150)
        Me.txtSaldo2.MaxCaracteres = 16
        Me.txtSaldo2.Name = "txtSaldo2"
        Me.txtSaldo2.Oracion = False
        Me.txtSaldo2.Password = False
        Me.txtSaldo2.Size = New System.Drawing.Size(95, 20)
        Me.txtSaldo2.TabIndex = 148
        Me.txtSaldo2.Texto = Nothing
        Me.txtSaldo2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.numero
        Me.txtSaldo2.Valor = 0.0R
        '
        'lblDocumento2
        '
        Me.lblDocumento2.AutoSize = True
        Me.lblDocumento2.Enabled = False
        Me.lblDocumento2.Location = New System.Drawing.Point(55, 374)
        Me.lblDocumento2.Name = "lblDocumento2"
        Me.lblDocumento2.Size = New System.Drawing.Size(62, 13)
        Me.lblDocumento2.TabIndex = 157
        Me.lblDocumento2.Text = "Documento"
        Me.lblDocumento2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Enabled = False
        Me.Label52.Location = New System.Drawing.Point(55, 153)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(35, 13)
        Me.Label52.TabIndex = 143
        Me.Label52.Text = "Cargo"
        '
        'btnAñadir2
        '
        Me.btnAñadir2.Enabled = False
        Me.btnAñadir2.Image = Global.clsCxC.My.Resources.Resources._1362448289_add
        Me.btnAñadir2.Location = New System.Drawing.Point(239, 183)
        Me.btnAñadir2.Name = "btnAñadir2"
        Me.btnAñadir2.Size = New System.Drawing.Size(37, 23)
        Me.btnAñadir2.TabIndex = 164
        Me.btnAñadir2.UseVisualStyleBackColor = True
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(36, 224)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(114, 13)
        Me.Label92.TabIndex = 163
        Me.Label92.Text = "Movimientos a generar"
        '
        'txtDocumento2
        '
        Me.txtDocumento2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDocumento2.BackColor = System.Drawing.SystemColors.Control
        Me.txtDocumento2.ButtonVisible = False
        Me.txtDocumento2.Enabled = False
        Me.txtDocumento2.Fecha = New Date(CType(0, Long))
        Me.txtDocumento2.Hora = Nothing
        Me.txtDocumento2.Location = New System.Drawing.Point(124, 371)
        Me.txtDocumento2.MaxCaracteres = 20
        Me.txtDocumento2.Name = "txtDocumento2"
        Me.txtDocumento2.Oracion = False
        Me.txtDocumento2.Password = False
        Me.txtDocumento2.Size = New System.Drawing.Size(152, 20)
        Me.txtDocumento2.TabIndex = 158
        Me.txtDocumento2.Texto = Nothing
        Me.txtDocumento2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.texto
        Me.txtDocumento2.Valor = 0.0R
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Enabled = False
        Me.Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.Location = New System.Drawing.Point(470, 153)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(34, 13)
        Me.Label82.TabIndex = 147
        Me.Label82.Text = "Saldo"
        '
        'lblMonto2
        '
        Me.lblMonto2.AutoSize = True
        Me.lblMonto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMonto2.Location = New System.Drawing.Point(51, 188)
        Me.lblMonto2.Name = "lblMonto2"
        Me.lblMonto2.Size = New System.Drawing.Size(43, 13)
        Me.lblMonto2.TabIndex = 159
        Me.lblMonto2.Text = "Abono"
        '
        'btnDelete2
        '
        Me.btnDelete2.Image = Global.clsCxC.My.Resources.Resources._1362453404_remove
        Me.btnDelete2.Location = New System.Drawing.Point(847, 240)
        Me.btnDelete2.Name = "btnDelete2"
        Me.btnDelete2.Size = New System.Drawing.Size(22, 23)
        Me.btnDelete2.TabIndex = 168
        Me.btnDelete2.TabStop = False
        Me.btnDelete2.UseVisualStyleBackColor = True
        '
        'txtMonto2
        '
        Me.txtMonto2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMonto2.BackColor = System.Drawing.SystemColors.Control
        Me.txtMonto2.ButtonVisible = True
        Me.txtMonto2.Fecha = New Date(CType(0, Long))
        Me.txtMonto2.Hora = Nothing
        Me.txtMonto2.Location = New System.Drawing.Point(97, 185)
        Me.txtMonto2.MaxCaracteres = 16
        Me.txtMonto2.Name = "txtMonto2"
        Me.txtMonto2.Oracion = False
        Me.txtMonto2.Password = False
        Me.txtMonto2.Size = New System.Drawing.Size(119, 20)
        Me.txtMonto2.TabIndex = 160
        Me.txtMonto2.Texto = Nothing
        Me.txtMonto2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.numero
        Me.txtMonto2.Valor = 0.0R
        '
        'grid2
        '
        Me.grid2.AllowUserToAddRows = False
        Me.grid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid2.Location = New System.Drawing.Point(41, 240)
        Me.grid2.Name = "grid2"
        Me.grid2.Size = New System.Drawing.Size(800, 119)
        Me.grid2.TabIndex = 165
        Me.grid2.TabStop = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(675, 375)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(64, 13)
        Me.Label32.TabIndex = 166
        Me.Label32.Text = "Monto Total"
        '
        'txtMontoTotal
        '
        Me.txtMontoTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMontoTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtMontoTotal.ButtonVisible = False
        Me.txtMontoTotal.Enabled = False
        Me.txtMontoTotal.Fecha = New Date(CType(0, Long))
        Me.txtMontoTotal.Hora = Nothing
        Me.txtMontoTotal.Location = New System.Drawing.Point(746, 371)
        Me.txtMontoTotal.MaxCaracteres = 16
        Me.txtMontoTotal.Name = "txtMontoTotal"
        Me.txtMontoTotal.Oracion = False
        Me.txtMontoTotal.Password = False
        Me.txtMontoTotal.Size = New System.Drawing.Size(95, 20)
        Me.txtMontoTotal.TabIndex = 167
        Me.txtMontoTotal.Texto = Nothing
        Me.txtMontoTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.numero
        Me.txtMontoTotal.Valor = 0.0R
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(878, 643)
        Me.Controls.Add(Me.lblCliente2)
        Me.Controls.Add(Me.txtFecha2)
        Me.Controls.Add(Me.lblFechaV2)
        Me.Controls.Add(Me.lblConcepto2)
        Me.Controls.Add(Me.txtFechaV2)
        Me.Controls.Add(Me.txtNombreCliente)
        Me.Controls.Add(Me.lblAviso)
        Me.Controls.Add(Me.lblFecha2)
        Me.Controls.Add(Me.txtCliente2)
        Me.Controls.Add(Me.optSIN2)
        Me.Controls.Add(Me.txtConcepto2)
        Me.Controls.Add(Me.optCon2)
        Me.Controls.Add(Me.txtReferencia2)
        Me.Controls.Add(Me.lblNombreConcepto)
        Me.Controls.Add(Me.lblReferencia2)
        Me.Controls.Add(Me.Label162)
        Me.Controls.Add(Me.txtFechaCargo2)
        Me.Controls.Add(Me.txtAbono2)
        Me.Controls.Add(Me.lblFechaDocto2)
        Me.Controls.Add(Me.lblObservaciones)
        Me.Controls.Add(Me.txtCargo2)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.txtSaldo2)
        Me.Controls.Add(Me.lblDocumento2)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.btnAñadir2)
        Me.Controls.Add(Me.Label92)
        Me.Controls.Add(Me.txtDocumento2)
        Me.Controls.Add(Me.Label82)
        Me.Controls.Add(Me.lblMonto2)
        Me.Controls.Add(Me.btnDelete2)
        Me.Controls.Add(Me.txtMonto2)
        Me.Controls.Add(Me.grid2)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.txtMontoTotal)
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.grid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCliente2 As System.Windows.Forms.Label
    Friend WithEvents txtFecha2 As ClassLibrary1.UserControl1
    Friend WithEvents lblFechaV2 As System.Windows.Forms.Label
    Friend WithEvents lblConcepto2 As System.Windows.Forms.Label
    Friend WithEvents txtFechaV2 As ClassLibrary1.UserControl1
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents lblAviso As System.Windows.Forms.Label
    Friend WithEvents lblFecha2 As System.Windows.Forms.Label
    Friend WithEvents txtCliente2 As ClassLibrary1.UserControl1
    Friend WithEvents optSIN2 As System.Windows.Forms.RadioButton
    Friend WithEvents txtConcepto2 As ClassLibrary1.UserControl1
    Friend WithEvents optCon2 As System.Windows.Forms.RadioButton
    Friend WithEvents txtReferencia2 As ClassLibrary1.UserControl1
    Friend WithEvents lblNombreConcepto As System.Windows.Forms.Label
    Friend WithEvents lblReferencia2 As System.Windows.Forms.Label
    Friend WithEvents Label162 As System.Windows.Forms.Label
    Friend WithEvents txtFechaCargo2 As ClassLibrary1.UserControl1
    Friend WithEvents txtAbono2 As ClassLibrary1.UserControl1
    Friend WithEvents lblFechaDocto2 As System.Windows.Forms.Label
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents txtCargo2 As ClassLibrary1.UserControl1
    Friend WithEvents txtObservaciones As ClassLibrary1.UserControl1
    Friend WithEvents txtSaldo2 As ClassLibrary1.UserControl1
    Friend WithEvents lblDocumento2 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents btnAñadir2 As System.Windows.Forms.Button
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents txtDocumento2 As ClassLibrary1.UserControl1
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents lblMonto2 As System.Windows.Forms.Label
    Friend WithEvents btnDelete2 As System.Windows.Forms.Button
    Friend WithEvents txtMonto2 As ClassLibrary1.UserControl1
    Friend WithEvents grid2 As System.Windows.Forms.DataGridView
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtMontoTotal As ClassLibrary1.UserControl1

End Class
