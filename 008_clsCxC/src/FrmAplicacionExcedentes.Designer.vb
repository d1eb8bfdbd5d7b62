<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAplicacionExcedentes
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
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.txtNombreCliente = New ClassLibrary1.UserControl1()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.cboAbono = New System.Windows.Forms.ComboBox()
        Me.cboCargo = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtAplicarAbono = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtAplicarSaldo = New ClassLibrary1.UserControl1()
        Me.txtAplicarCargo = New ClassLibrary1.UserControl1()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFechaAplicar = New ClassLibrary1.UserControl1()
        Me.txtReferencia = New ClassLibrary1.UserControl1()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtAbonos = New ClassLibrary1.UserControl1()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtAbono = New ClassLibrary1.UserControl1()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSaldo = New ClassLibrary1.UserControl1()
        Me.txtCargo = New ClassLibrary1.UserControl1()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFechaCargo = New ClassLibrary1.UserControl1()
        Me.txtReferenciaExcedente = New ClassLibrary1.UserControl1()
        Me.lblExcedente = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(585, 33)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(37, 13)
        Me.Label17.TabIndex = 105
        Me.Label17.Text = "Fecha"
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(630, 30)
        Me.txtFecha.MaxCaracteres = CType(16, Short)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 106
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0.0R
        '
        'lblCliente
        '
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Location = New System.Drawing.Point(19, 30)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(39, 13)
        Me.lblCliente.TabIndex = 102
        Me.lblCliente.Text = "Cliente"
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(64, 30)
        Me.txtCliente.MaxCaracteres = CType(16, Short)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.Size = New System.Drawing.Size(95, 20)
        Me.txtCliente.TabIndex = 103
        Me.txtCliente.Texto = Nothing
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtCliente.Valor = 0.0R
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreCliente.ButtonVisible = False
        Me.txtNombreCliente.Enabled = False
        Me.txtNombreCliente.Fecha = New Date(CType(0, Long))
        Me.txtNombreCliente.Hora = Nothing
        Me.txtNombreCliente.Location = New System.Drawing.Point(165, 30)
        Me.txtNombreCliente.MaxCaracteres = CType(16, Short)
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.Size = New System.Drawing.Size(367, 20)
        Me.txtNombreCliente.TabIndex = 104
        Me.txtNombreCliente.Texto = Nothing
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtNombreCliente.Valor = 0.0R
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 371)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(741, 24)
        Me.Panel1.TabIndex = 137
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(450, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 35
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        Me.btnImprimir.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(547, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 33
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(644, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 34
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'cboAbono
        '
        Me.cboAbono.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAbono.FormattingEnabled = True
        Me.cboAbono.Location = New System.Drawing.Point(604, 238)
        Me.cboAbono.Name = "cboAbono"
        Me.cboAbono.Size = New System.Drawing.Size(121, 21)
        Me.cboAbono.TabIndex = 132
        '
        'cboCargo
        '
        Me.cboCargo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCargo.FormattingEnabled = True
        Me.cboCargo.Location = New System.Drawing.Point(604, 126)
        Me.cboCargo.Name = "cboCargo"
        Me.cboCargo.Size = New System.Drawing.Size(121, 21)
        Me.cboCargo.TabIndex = 119
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Maroon
        Me.Label15.Location = New System.Drawing.Point(601, 222)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(102, 13)
        Me.Label15.TabIndex = 131
        Me.Label15.Text = "Concepto de Abono"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Maroon
        Me.Label14.Location = New System.Drawing.Point(601, 109)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(99, 13)
        Me.Label14.TabIndex = 136
        Me.Label14.Text = "Concepto de Cargo"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Maroon
        Me.Label13.Location = New System.Drawing.Point(601, 209)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 13)
        Me.Label13.TabIndex = 135
        Me.Label13.Text = "Se genera Abono"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Maroon
        Me.Label12.Location = New System.Drawing.Point(601, 96)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(87, 13)
        Me.Label12.TabIndex = 118
        Me.Label12.Text = "Se genera Cargo"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(16, 196)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(179, 13)
        Me.Label11.TabIndex = 120
        Me.Label11.Text = "Documento a Aplicar el Abono"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(261, 259)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 127
        Me.Label1.Text = "Abonos"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(14, 85)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(414, 13)
        Me.Label10.TabIndex = 107
        Me.Label10.Text = "Documento con Excedente (todo aquel documento con Saldo Negativo)"
        '
        'txtAplicarAbono
        '
        Me.txtAplicarAbono.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAplicarAbono.BackColor = System.Drawing.SystemColors.Control
        Me.txtAplicarAbono.ButtonVisible = False
        Me.txtAplicarAbono.Enabled = False
        Me.txtAplicarAbono.Fecha = New Date(CType(0, Long))
        Me.txtAplicarAbono.Hora = Nothing
        Me.txtAplicarAbono.Location = New System.Drawing.Point(310, 256)
        Me.txtAplicarAbono.MaxCaracteres = CType(16, Short)
        Me.txtAplicarAbono.Name = "txtAplicarAbono"
        Me.txtAplicarAbono.Oracion = False
        Me.txtAplicarAbono.Password = False
        Me.txtAplicarAbono.Size = New System.Drawing.Size(95, 20)
        Me.txtAplicarAbono.TabIndex = 128
        Me.txtAplicarAbono.Texto = Nothing
        Me.txtAplicarAbono.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtAplicarAbono.Valor = 0.0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(440, 259)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 129
        Me.Label3.Text = "Saldo"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(74, 259)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 125
        Me.Label4.Text = "Cargo"
        '
        'txtAplicarSaldo
        '
        Me.txtAplicarSaldo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAplicarSaldo.BackColor = System.Drawing.SystemColors.Control
        Me.txtAplicarSaldo.ButtonVisible = False
        Me.txtAplicarSaldo.Enabled = False
        Me.txtAplicarSaldo.Fecha = New Date(CType(0, Long))
        Me.txtAplicarSaldo.Hora = Nothing
        Me.txtAplicarSaldo.Location = New System.Drawing.Point(480, 256)
        Me.txtAplicarSaldo.MaxCaracteres = CType(16, Short)
        Me.txtAplicarSaldo.Name = "txtAplicarSaldo"
        Me.txtAplicarSaldo.Oracion = False
        Me.txtAplicarSaldo.Password = False
        Me.txtAplicarSaldo.Size = New System.Drawing.Size(95, 20)
        Me.txtAplicarSaldo.TabIndex = 130
        Me.txtAplicarSaldo.Texto = Nothing
        Me.txtAplicarSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtAplicarSaldo.Valor = 0.0R
        '
        'txtAplicarCargo
        '
        Me.txtAplicarCargo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAplicarCargo.BackColor = System.Drawing.SystemColors.Control
        Me.txtAplicarCargo.ButtonVisible = False
        Me.txtAplicarCargo.Enabled = False
        Me.txtAplicarCargo.Fecha = New Date(CType(0, Long))
        Me.txtAplicarCargo.Hora = Nothing
        Me.txtAplicarCargo.Location = New System.Drawing.Point(115, 256)
        Me.txtAplicarCargo.MaxCaracteres = CType(16, Short)
        Me.txtAplicarCargo.Name = "txtAplicarCargo"
        Me.txtAplicarCargo.Oracion = False
        Me.txtAplicarCargo.Password = False
        Me.txtAplicarCargo.Size = New System.Drawing.Size(95, 20)
        Me.txtAplicarCargo.TabIndex = 126
        Me.txtAplicarCargo.Texto = Nothing
        Me.txtAplicarCargo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtAplicarCargo.Valor = 0.0R
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(440, 224)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 123
        Me.Label6.Text = "Fecha"
        '
        'txtFechaAplicar
        '
        Me.txtFechaAplicar.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaAplicar.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaAplicar.ButtonVisible = True
        Me.txtFechaAplicar.Enabled = False
        Me.txtFechaAplicar.Fecha = New Date(CType(0, Long))
        Me.txtFechaAplicar.Hora = Nothing
        Me.txtFechaAplicar.Location = New System.Drawing.Point(480, 222)
        Me.txtFechaAplicar.MaxCaracteres = CType(16, Short)
        Me.txtFechaAplicar.Name = "txtFechaAplicar"
        Me.txtFechaAplicar.Oracion = False
        Me.txtFechaAplicar.Password = False
        Me.txtFechaAplicar.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaAplicar.TabIndex = 124
        Me.txtFechaAplicar.Texto = Nothing
        Me.txtFechaAplicar.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaAplicar.Valor = 0.0R
        '
        'txtReferencia
        '
        Me.txtReferencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferencia.BackColor = System.Drawing.SystemColors.Control
        Me.txtReferencia.ButtonVisible = True
        Me.txtReferencia.Fecha = New Date(CType(0, Long))
        Me.txtReferencia.Hora = Nothing
        Me.txtReferencia.Location = New System.Drawing.Point(115, 222)
        Me.txtReferencia.MaxCaracteres = CType(20, Short)
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Oracion = False
        Me.txtReferencia.Password = False
        Me.txtReferencia.Size = New System.Drawing.Size(152, 20)
        Me.txtReferencia.TabIndex = 122
        Me.txtReferencia.Texto = ""
        Me.txtReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtReferencia.Valor = 0.0R
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(51, 222)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 121
        Me.Label9.Text = "Excedente"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(14, 322)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 13)
        Me.Label7.TabIndex = 133
        Me.Label7.Text = "Monto a aplicar"
        '
        'txtAbonos
        '
        Me.txtAbonos.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAbonos.BackColor = System.Drawing.SystemColors.Control
        Me.txtAbonos.ButtonVisible = True
        Me.txtAbonos.Fecha = New Date(CType(0, Long))
        Me.txtAbonos.Hora = Nothing
        Me.txtAbonos.Location = New System.Drawing.Point(115, 322)
        Me.txtAbonos.MaxCaracteres = CType(16, Short)
        Me.txtAbonos.Name = "txtAbonos"
        Me.txtAbonos.Oracion = False
        Me.txtAbonos.Password = False
        Me.txtAbonos.Size = New System.Drawing.Size(119, 20)
        Me.txtAbonos.TabIndex = 134
        Me.txtAbonos.Texto = Nothing
        Me.txtAbonos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtAbonos.Valor = 0.0R
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(261, 146)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 114
        Me.Label16.Text = "Abonos"
        '
        'txtAbono
        '
        Me.txtAbono.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAbono.BackColor = System.Drawing.SystemColors.Control
        Me.txtAbono.ButtonVisible = False
        Me.txtAbono.Enabled = False
        Me.txtAbono.Fecha = New Date(CType(0, Long))
        Me.txtAbono.Hora = Nothing
        Me.txtAbono.Location = New System.Drawing.Point(310, 143)
        Me.txtAbono.MaxCaracteres = CType(16, Short)
        Me.txtAbono.Name = "txtAbono"
        Me.txtAbono.Oracion = False
        Me.txtAbono.Password = False
        Me.txtAbono.Size = New System.Drawing.Size(95, 20)
        Me.txtAbono.TabIndex = 115
        Me.txtAbono.Texto = Nothing
        Me.txtAbono.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtAbono.Valor = 0.0R
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(440, 146)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 116
        Me.Label8.Text = "Saldo"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(74, 146)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 112
        Me.Label5.Text = "Cargo"
        '
        'txtSaldo
        '
        Me.txtSaldo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSaldo.BackColor = System.Drawing.SystemColors.Control
        Me.txtSaldo.ButtonVisible = False
        Me.txtSaldo.Enabled = False
        Me.txtSaldo.Fecha = New Date(CType(0, Long))
        Me.txtSaldo.Hora = Nothing
        Me.txtSaldo.Location = New System.Drawing.Point(480, 143)
        Me.txtSaldo.MaxCaracteres = CType(16, Short)
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Oracion = False
        Me.txtSaldo.Password = False
        Me.txtSaldo.Size = New System.Drawing.Size(95, 20)
        Me.txtSaldo.TabIndex = 117
        Me.txtSaldo.Texto = Nothing
        Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtSaldo.Valor = 0.0R
        '
        'txtCargo
        '
        Me.txtCargo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCargo.BackColor = System.Drawing.SystemColors.Control
        Me.txtCargo.ButtonVisible = False
        Me.txtCargo.Enabled = False
        Me.txtCargo.Fecha = New Date(CType(0, Long))
        Me.txtCargo.Hora = Nothing
        Me.txtCargo.Location = New System.Drawing.Point(115, 143)
        Me.txtCargo.MaxCaracteres = CType(16, Short)
        Me.txtCargo.Name = "txtCargo"
        Me.txtCargo.Oracion = False
        Me.txtCargo.Password = False
        Me.txtCargo.Size = New System.Drawing.Size(95, 20)
        Me.txtCargo.TabIndex = 113
        Me.txtCargo.Texto = Nothing
        Me.txtCargo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Dinero
        Me.txtCargo.Valor = 0.0R
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(440, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 110
        Me.Label2.Text = "Fecha"
        '
        'txtFechaCargo
        '
        Me.txtFechaCargo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaCargo.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaCargo.ButtonVisible = True
        Me.txtFechaCargo.Enabled = False
        Me.txtFechaCargo.Fecha = New Date(CType(0, Long))
        Me.txtFechaCargo.Hora = Nothing
        Me.txtFechaCargo.Location = New System.Drawing.Point(480, 109)
        Me.txtFechaCargo.MaxCaracteres = CType(16, Short)
        Me.txtFechaCargo.Name = "txtFechaCargo"
        Me.txtFechaCargo.Oracion = False
        Me.txtFechaCargo.Password = False
        Me.txtFechaCargo.Size = New System.Drawing.Size(95, 20)
        Me.txtFechaCargo.TabIndex = 111
        Me.txtFechaCargo.Texto = Nothing
        Me.txtFechaCargo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaCargo.Valor = 0.0R
        '
        'txtReferenciaExcedente
        '
        Me.txtReferenciaExcedente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferenciaExcedente.BackColor = System.Drawing.SystemColors.Control
        Me.txtReferenciaExcedente.ButtonVisible = True
        Me.txtReferenciaExcedente.Fecha = New Date(CType(0, Long))
        Me.txtReferenciaExcedente.Hora = Nothing
        Me.txtReferenciaExcedente.Location = New System.Drawing.Point(115, 109)
        Me.txtReferenciaExcedente.MaxCaracteres = CType(20, Short)
        Me.txtReferenciaExcedente.Name = "txtReferenciaExcedente"
        Me.txtReferenciaExcedente.Oracion = False
        Me.txtReferenciaExcedente.Password = False
        Me.txtReferenciaExcedente.Size = New System.Drawing.Size(152, 20)
        Me.txtReferenciaExcedente.TabIndex = 109
        Me.txtReferenciaExcedente.Texto = ""
        Me.txtReferenciaExcedente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracter
        Me.txtReferenciaExcedente.Valor = 0.0R
        '
        'lblExcedente
        '
        Me.lblExcedente.AutoSize = True
        Me.lblExcedente.Location = New System.Drawing.Point(51, 109)
        Me.lblExcedente.Name = "lblExcedente"
        Me.lblExcedente.Size = New System.Drawing.Size(58, 13)
        Me.lblExcedente.TabIndex = 108
        Me.lblExcedente.Text = "Excedente"
        '
        'frmAplicacionExcedentes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(741, 395)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.lblCliente)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.txtNombreCliente)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cboAbono)
        Me.Controls.Add(Me.cboCargo)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtAplicarAbono)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtAplicarSaldo)
        Me.Controls.Add(Me.txtAplicarCargo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtFechaAplicar)
        Me.Controls.Add(Me.txtReferencia)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtAbonos)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtAbono)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSaldo)
        Me.Controls.Add(Me.txtCargo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFechaCargo)
        Me.Controls.Add(Me.txtReferenciaExcedente)
        Me.Controls.Add(Me.lblExcedente)
        Me.Name = "frmAplicacionExcedentes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aplicación de Excedentes"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents cboAbono As System.Windows.Forms.ComboBox
    Friend WithEvents cboCargo As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtAplicarAbono As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAplicarSaldo As ClassLibrary1.UserControl1
    Friend WithEvents txtAplicarCargo As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFechaAplicar As ClassLibrary1.UserControl1
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtAbonos As ClassLibrary1.UserControl1
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtAbono As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSaldo As ClassLibrary1.UserControl1
    Friend WithEvents txtCargo As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFechaCargo As ClassLibrary1.UserControl1
    Friend WithEvents txtReferenciaExcedente As ClassLibrary1.UserControl1
    Friend WithEvents lblExcedente As System.Windows.Forms.Label
End Class
