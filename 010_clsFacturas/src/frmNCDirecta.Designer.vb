<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNCDirecta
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
        Me.cboSerie = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtMontoIVA = New ClassLibrary1.UserControl1()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.txtReferencia = New ClassLibrary1.UserControl1()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblDTotal = New System.Windows.Forms.Label()
        Me.txtDTotal = New ClassLibrary1.UserControl1()
        Me.btnCliente = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.txtNombreCliente = New ClassLibrary1.UserControl1()
        Me.txtSubTotal = New ClassLibrary1.UserControl1()
        Me.txtDescuento = New ClassLibrary1.UserControl1()
        Me.txtIVA = New ClassLibrary1.UserControl1()
        Me.txtIEPS = New ClassLibrary1.UserControl1()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtObservaciones = New ClassLibrary1.UserControl1()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnCFDI = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMonto = New ClassLibrary1.UserControl1()
        Me.optMonto = New System.Windows.Forms.RadioButton()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.optPDescto = New System.Windows.Forms.RadioButton()
        Me.txtDescto = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboSerie
        '
        Me.cboSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSerie.FormattingEnabled = True
        Me.cboSerie.Location = New System.Drawing.Point(403, 21)
        Me.cboSerie.Name = "cboSerie"
        Me.cboSerie.Size = New System.Drawing.Size(61, 21)
        Me.cboSerie.TabIndex = 160
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(364, 302)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(74, 13)
        Me.Label14.TabIndex = 146
        Me.Label14.Text = "Monto del IVA"
        '
        'txtMontoIVA
        '
        Me.txtMontoIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMontoIVA.BackColor = System.Drawing.Color.DarkGray
        Me.txtMontoIVA.ButtonVisible = False
        Me.txtMontoIVA.Enabled = False
        Me.txtMontoIVA.Fecha = New Date(CType(0, Long))
        Me.txtMontoIVA.Hora = Nothing
        Me.txtMontoIVA.Location = New System.Drawing.Point(444, 299)
        Me.txtMontoIVA.MaxCaracteres = 0
        Me.txtMontoIVA.Name = "txtMontoIVA"
        Me.txtMontoIVA.Oracion = False
        Me.txtMontoIVA.Password = False
        Me.txtMontoIVA.Size = New System.Drawing.Size(87, 20)
        Me.txtMontoIVA.TabIndex = 147
        Me.txtMontoIVA.Texto = Nothing
        Me.txtMontoIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtMontoIVA.Valor = 0.0R
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(366, 25)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 128
        Me.Label13.Text = "Serie"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(480, 26)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 13)
        Me.Label12.TabIndex = 129
        Me.Label12.Text = "Folio"
        '
        'txtFolio
        '
        Me.txtFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolio.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolio.ButtonVisible = False
        Me.txtFolio.Enabled = False
        Me.txtFolio.Fecha = New Date(CType(0, Long))
        Me.txtFolio.Hora = Nothing
        Me.txtFolio.Location = New System.Drawing.Point(515, 23)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.Size = New System.Drawing.Size(43, 20)
        Me.txtFolio.TabIndex = 130
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtFolio.Valor = 0.0R
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(50, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 126
        Me.Label10.Text = "Fecha"
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(90, 23)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 127
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0.0R
        '
        'txtReferencia
        '
        Me.txtReferencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferencia.BackColor = System.Drawing.SystemColors.Control
        Me.txtReferencia.ButtonVisible = False
        Me.txtReferencia.Fecha = New Date(CType(0, Long))
        Me.txtReferencia.Hora = Nothing
        Me.txtReferencia.Location = New System.Drawing.Point(90, 104)
        Me.txtReferencia.MaxCaracteres = 40
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Oracion = False
        Me.txtReferencia.Password = False
        Me.txtReferencia.Size = New System.Drawing.Size(136, 20)
        Me.txtReferencia.TabIndex = 136
        Me.txtReferencia.Texto = Nothing
        Me.txtReferencia.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtReferencia.Valor = 0.0R
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(25, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 13)
        Me.Label7.TabIndex = 135
        Me.Label7.Text = "Referencia"
        '
        'lblDTotal
        '
        Me.lblDTotal.AutoSize = True
        Me.lblDTotal.Location = New System.Drawing.Point(63, 306)
        Me.lblDTotal.Name = "lblDTotal"
        Me.lblDTotal.Size = New System.Drawing.Size(89, 13)
        Me.lblDTotal.TabIndex = 140
        Me.lblDTotal.Text = "Monto del descto"
        '
        'txtDTotal
        '
        Me.txtDTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDTotal.BackColor = System.Drawing.Color.DarkGray
        Me.txtDTotal.ButtonVisible = False
        Me.txtDTotal.Enabled = False
        Me.txtDTotal.Fecha = New Date(CType(0, Long))
        Me.txtDTotal.Hora = Nothing
        Me.txtDTotal.Location = New System.Drawing.Point(158, 303)
        Me.txtDTotal.MaxCaracteres = 0
        Me.txtDTotal.Name = "txtDTotal"
        Me.txtDTotal.Oracion = False
        Me.txtDTotal.Password = False
        Me.txtDTotal.Size = New System.Drawing.Size(87, 20)
        Me.txtDTotal.TabIndex = 141
        Me.txtDTotal.Texto = Nothing
        Me.txtDTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtDTotal.Valor = 0.0R
        '
        'btnCliente
        '
        Me.btnCliente.Enabled = False
        Me.btnCliente.Image = My.Resources.Resources._1368223923_User_Card
        Me.btnCliente.Location = New System.Drawing.Point(562, 61)
        Me.btnCliente.Name = "btnCliente"
        Me.btnCliente.Size = New System.Drawing.Size(29, 23)
        Me.btnCliente.TabIndex = 134
        Me.btnCliente.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(45, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 131
        Me.Label11.Text = "Cliente"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(90, 61)
        Me.txtCliente.MaxCaracteres = 16
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.Size = New System.Drawing.Size(95, 20)
        Me.txtCliente.TabIndex = 132
        Me.txtCliente.Texto = Nothing
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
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
        Me.txtNombreCliente.Location = New System.Drawing.Point(191, 61)
        Me.txtNombreCliente.MaxCaracteres = 16
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.Size = New System.Drawing.Size(367, 20)
        Me.txtNombreCliente.TabIndex = 133
        Me.txtNombreCliente.Texto = Nothing
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtNombreCliente.Valor = 0.0R
        '
        'txtSubTotal
        '
        Me.txtSubTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubTotal.ButtonVisible = False
        Me.txtSubTotal.Enabled = False
        Me.txtSubTotal.Fecha = New Date(CType(0, Long))
        Me.txtSubTotal.Hora = Nothing
        Me.txtSubTotal.Location = New System.Drawing.Point(458, 97)
        Me.txtSubTotal.MaxCaracteres = 16
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.Oracion = False
        Me.txtSubTotal.Password = False
        Me.txtSubTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtSubTotal.TabIndex = 155
        Me.txtSubTotal.Texto = Nothing
        Me.txtSubTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtSubTotal.Valor = 0.0R
        '
        'txtDescuento
        '
        Me.txtDescuento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescuento.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescuento.ButtonVisible = False
        Me.txtDescuento.Enabled = False
        Me.txtDescuento.Fecha = New Date(CType(0, Long))
        Me.txtDescuento.Hora = Nothing
        Me.txtDescuento.Location = New System.Drawing.Point(458, 123)
        Me.txtDescuento.MaxCaracteres = 16
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Oracion = False
        Me.txtDescuento.Password = False
        Me.txtDescuento.Size = New System.Drawing.Size(100, 20)
        Me.txtDescuento.TabIndex = 157
        Me.txtDescuento.Texto = Nothing
        Me.txtDescuento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtDescuento.Valor = 0.0R
        '
        'txtIVA
        '
        Me.txtIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIVA.BackColor = System.Drawing.SystemColors.Control
        Me.txtIVA.ButtonVisible = False
        Me.txtIVA.Enabled = False
        Me.txtIVA.Fecha = New Date(CType(0, Long))
        Me.txtIVA.Hora = Nothing
        Me.txtIVA.Location = New System.Drawing.Point(458, 149)
        Me.txtIVA.MaxCaracteres = 16
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.Size = New System.Drawing.Size(100, 20)
        Me.txtIVA.TabIndex = 156
        Me.txtIVA.Texto = Nothing
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtIVA.Valor = 0.0R
        '
        'txtIEPS
        '
        Me.txtIEPS.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIEPS.BackColor = System.Drawing.SystemColors.Control
        Me.txtIEPS.ButtonVisible = False
        Me.txtIEPS.Enabled = False
        Me.txtIEPS.Fecha = New Date(CType(0, Long))
        Me.txtIEPS.Hora = Nothing
        Me.txtIEPS.Location = New System.Drawing.Point(458, 175)
        Me.txtIEPS.MaxCaracteres = 16
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.Size = New System.Drawing.Size(100, 20)
        Me.txtIEPS.TabIndex = 159
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtIEPS.Valor = 0.0R
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(458, 201)
        Me.txtTotal.MaxCaracteres = 16
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtTotal.TabIndex = 158
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtTotal.Valor = 0.0R
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(421, 201)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 152
        Me.Label3.Text = "Total"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(421, 175)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 151
        Me.Label4.Text = "IEPS"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(428, 149)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 13)
        Me.Label5.TabIndex = 150
        Me.Label5.Text = "IVA"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(393, 127)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 154
        Me.Label9.Text = "Descuento"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(406, 97)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 153
        Me.Label8.Text = "Subtotal"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(74, 361)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 145
        Me.Label6.Text = "Observaciones"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtObservaciones
        '
        Me.txtObservaciones.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtObservaciones.BackColor = System.Drawing.SystemColors.Control
        Me.txtObservaciones.ButtonVisible = False
        Me.txtObservaciones.Fecha = New Date(CType(0, Long))
        Me.txtObservaciones.Hora = Nothing
        Me.txtObservaciones.Location = New System.Drawing.Point(158, 358)
        Me.txtObservaciones.MaxCaracteres = 200
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Oracion = False
        Me.txtObservaciones.Password = False
        Me.txtObservaciones.Size = New System.Drawing.Size(410, 23)
        Me.txtObservaciones.TabIndex = 148
        Me.txtObservaciones.Texto = Nothing
        Me.txtObservaciones.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtObservaciones.Valor = 0.0R
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnCFDI)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 401)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(604, 24)
        Me.Panel1.TabIndex = 149
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(216, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 26
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnCFDI
        '
        Me.btnCFDI.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCFDI.Enabled = False
        Me.btnCFDI.Image = My.Resources.Resources.file_xml
        Me.btnCFDI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCFDI.Location = New System.Drawing.Point(313, 0)
        Me.btnCFDI.Name = "btnCFDI"
        Me.btnCFDI.Size = New System.Drawing.Size(97, 24)
        Me.btnCFDI.TabIndex = 25
        Me.btnCFDI.Text = "Emitir CFDI"
        Me.btnCFDI.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(410, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 23
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(507, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 24
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(320, 269)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 143
        Me.Label2.Text = "Monto Total del Descto"
        '
        'txtMonto
        '
        Me.txtMonto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMonto.BackColor = System.Drawing.Color.DarkGray
        Me.txtMonto.ButtonVisible = False
        Me.txtMonto.Enabled = False
        Me.txtMonto.Fecha = New Date(CType(0, Long))
        Me.txtMonto.Hora = Nothing
        Me.txtMonto.Location = New System.Drawing.Point(444, 266)
        Me.txtMonto.MaxCaracteres = 0
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Oracion = False
        Me.txtMonto.Password = False
        Me.txtMonto.Size = New System.Drawing.Size(87, 20)
        Me.txtMonto.TabIndex = 144
        Me.txtMonto.Texto = Nothing
        Me.txtMonto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtMonto.Valor = 0.0R
        '
        'optMonto
        '
        Me.optMonto.AutoSize = True
        Me.optMonto.Location = New System.Drawing.Point(306, 238)
        Me.optMonto.Name = "optMonto"
        Me.optMonto.Size = New System.Drawing.Size(125, 17)
        Me.optMonto.TabIndex = 142
        Me.optMonto.Text = "Descuento en Monto"
        Me.optMonto.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'optPDescto
        '
        Me.optPDescto.AutoSize = True
        Me.optPDescto.Checked = True
        Me.optPDescto.Location = New System.Drawing.Point(20, 238)
        Me.optPDescto.Name = "optPDescto"
        Me.optPDescto.Size = New System.Drawing.Size(103, 17)
        Me.optPDescto.TabIndex = 137
        Me.optPDescto.TabStop = True
        Me.optPDescto.Text = "Descuento en %"
        Me.optPDescto.UseVisualStyleBackColor = True
        '
        'txtDescto
        '
        Me.txtDescto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescto.BackColor = System.Drawing.Color.DarkGray
        Me.txtDescto.ButtonVisible = False
        Me.txtDescto.Fecha = New Date(CType(0, Long))
        Me.txtDescto.Hora = Nothing
        Me.txtDescto.Location = New System.Drawing.Point(158, 276)
        Me.txtDescto.MaxCaracteres = 0
        Me.txtDescto.Name = "txtDescto"
        Me.txtDescto.Oracion = False
        Me.txtDescto.Password = False
        Me.txtDescto.Size = New System.Drawing.Size(87, 20)
        Me.txtDescto.TabIndex = 139
        Me.txtDescto.Texto = Nothing
        Me.txtDescto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtDescto.Valor = 0.0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(66, 279)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 138
        Me.Label1.Text = "% de Descuento"
        '
        'frmNCDirecta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(604, 425)
        Me.ControlBox = False
        Me.Controls.Add(Me.cboSerie)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtMontoIVA)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.txtReferencia)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblDTotal)
        Me.Controls.Add(Me.txtDTotal)
        Me.Controls.Add(Me.btnCliente)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.txtNombreCliente)
        Me.Controls.Add(Me.txtSubTotal)
        Me.Controls.Add(Me.txtDescuento)
        Me.Controls.Add(Me.txtIVA)
        Me.Controls.Add(Me.txtIEPS)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtMonto)
        Me.Controls.Add(Me.optMonto)
        Me.Controls.Add(Me.optPDescto)
        Me.Controls.Add(Me.txtDescto)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmNCDirecta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nota de crédito Directa"
        Me.Panel1.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboSerie As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtMontoIVA As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents txtReferencia As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblDTotal As System.Windows.Forms.Label
    Friend WithEvents txtDTotal As ClassLibrary1.UserControl1
    Friend WithEvents btnCliente As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtSubTotal As ClassLibrary1.UserControl1
    Friend WithEvents txtDescuento As ClassLibrary1.UserControl1
    Friend WithEvents txtIVA As ClassLibrary1.UserControl1
    Friend WithEvents txtIEPS As ClassLibrary1.UserControl1
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As ClassLibrary1.UserControl1
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnCFDI As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMonto As ClassLibrary1.UserControl1
    Friend WithEvents optMonto As System.Windows.Forms.RadioButton
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents optPDescto As System.Windows.Forms.RadioButton
    Friend WithEvents txtDescto As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
