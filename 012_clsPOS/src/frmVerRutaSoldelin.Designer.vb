<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVerRutaSoldelin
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
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnLiberar = New System.Windows.Forms.Button()
        Me.btnImprimirCorte = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTxt1 = New System.Windows.Forms.Label()
        Me.lblSaldo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboRuta = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtHora = New ClassLibrary1.UserControl1()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.txtAbonos = New ClassLibrary1.UserControl1()
        Me.txtSaldo = New ClassLibrary1.UserControl1()
        Me.txtDevoluciones = New ClassLibrary1.UserControl1()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.txtVehiculo = New ClassLibrary1.UserControl1()
        Me.txtChofer = New ClassLibrary1.UserControl1()
        Me.tmrPosicionar = New System.Windows.Forms.Timer(Me.components)
        Me.lblRegistrado = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCredito = New ClassLibrary1.UserControl1()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtContado = New ClassLibrary1.UserControl1()
        Me.Panel1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnLiberar)
        Me.Panel1.Controls.Add(Me.btnImprimirCorte)
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 530)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(962, 24)
        Me.Panel1.TabIndex = 144
        '
        'btnLiberar
        '
        Me.btnLiberar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnLiberar.Enabled = False
        Me.btnLiberar.Image = My.Resources.Resources.arrow_skip_right
        Me.btnLiberar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLiberar.Location = New System.Drawing.Point(602, 0)
        Me.btnLiberar.Name = "btnLiberar"
        Me.btnLiberar.Size = New System.Drawing.Size(90, 24)
        Me.btnLiberar.TabIndex = 334
        Me.btnLiberar.Text = "&Finalizar"
        Me.btnLiberar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLiberar.UseVisualStyleBackColor = True
        Me.btnLiberar.Visible = False
        '
        'btnImprimirCorte
        '
        Me.btnImprimirCorte.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimirCorte.Enabled = False
        Me.btnImprimirCorte.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimirCorte.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimirCorte.Location = New System.Drawing.Point(692, 0)
        Me.btnImprimirCorte.Name = "btnImprimirCorte"
        Me.btnImprimirCorte.Size = New System.Drawing.Size(90, 24)
        Me.btnImprimirCorte.TabIndex = 18
        Me.btnImprimirCorte.Text = "&Imprimir"
        Me.btnImprimirCorte.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(0, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(68, 24)
        Me.btnImprimir.TabIndex = 17
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(782, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(90, 24)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(872, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(90, 24)
        Me.btnCerrar.TabIndex = 0
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Location = New System.Drawing.Point(11, 113)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.Grid.Size = New System.Drawing.Size(939, 298)
        Me.Grid.TabIndex = 292
        Me.Grid.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 309
        Me.Label3.Text = "Vehiculo"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTxt1
        '
        Me.lblTxt1.AutoSize = True
        Me.lblTxt1.Location = New System.Drawing.Point(18, 27)
        Me.lblTxt1.Name = "lblTxt1"
        Me.lblTxt1.Size = New System.Drawing.Size(38, 13)
        Me.lblTxt1.TabIndex = 307
        Me.lblTxt1.Text = "Chofer"
        Me.lblTxt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSaldo
        '
        Me.lblSaldo.AutoSize = True
        Me.lblSaldo.Location = New System.Drawing.Point(819, 421)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(31, 13)
        Me.lblSaldo.TabIndex = 312
        Me.lblSaldo.Text = "Total"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(778, 447)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 314
        Me.Label1.Text = "Devoluciones"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(807, 472)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 316
        Me.Label2.Text = "Abonos"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(811, 499)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 318
        Me.Label4.Text = "Saldo"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(790, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 320
        Me.Label5.Text = "Ruta"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboRuta
        '
        Me.cboRuta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRuta.FormattingEnabled = True
        Me.cboRuta.Location = New System.Drawing.Point(829, 23)
        Me.cboRuta.Name = "cboRuta"
        Me.cboRuta.Size = New System.Drawing.Size(121, 21)
        Me.cboRuta.TabIndex = 319
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(830, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 322
        Me.Label6.Text = "Fecha"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(837, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 324
        Me.Label7.Text = "Hora"
        '
        'txtHora
        '
        Me.txtHora.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtHora.Azul = False
        Me.txtHora.BackColor = System.Drawing.Color.DarkGray
        Me.txtHora.Bloqueado = False
        Me.txtHora.ButtonVisible = False
        Me.txtHora.Enabled = False
        Me.txtHora.Fecha = New Date(CType(0, Long))
        Me.txtHora.Hora = Nothing
        Me.txtHora.Location = New System.Drawing.Point(871, 78)
        Me.txtHora.MaxCaracteres = 0
        Me.txtHora.Name = "txtHora"
        Me.txtHora.Oracion = False
        Me.txtHora.Password = False
        Me.txtHora.PoderEscribir = True
        Me.txtHora.Rojo = False
        Me.txtHora.Size = New System.Drawing.Size(79, 20)
        Me.txtHora.TabIndex = 323
        Me.txtHora.Texto = ""
        Me.txtHora.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtHora.Valor = 0R
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.Azul = False
        Me.txtFecha.BackColor = System.Drawing.Color.DarkGray
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = False
        Me.txtFecha.Enabled = False
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(871, 52)
        Me.txtFecha.MaxCaracteres = 0
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(79, 20)
        Me.txtFecha.TabIndex = 321
        Me.txtFecha.Texto = ""
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0R
        '
        'txtAbonos
        '
        Me.txtAbonos.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAbonos.Azul = True
        Me.txtAbonos.BackColor = System.Drawing.Color.DarkGray
        Me.txtAbonos.Bloqueado = False
        Me.txtAbonos.ButtonVisible = False
        Me.txtAbonos.Enabled = False
        Me.txtAbonos.Fecha = New Date(CType(0, Long))
        Me.txtAbonos.Hora = Nothing
        Me.txtAbonos.Location = New System.Drawing.Point(852, 469)
        Me.txtAbonos.MaxCaracteres = 0
        Me.txtAbonos.Name = "txtAbonos"
        Me.txtAbonos.Oracion = False
        Me.txtAbonos.Password = False
        Me.txtAbonos.PoderEscribir = False
        Me.txtAbonos.Rojo = False
        Me.txtAbonos.Size = New System.Drawing.Size(98, 20)
        Me.txtAbonos.TabIndex = 317
        Me.txtAbonos.Texto = ""
        Me.txtAbonos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtAbonos.Valor = 0R
        '
        'txtSaldo
        '
        Me.txtSaldo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSaldo.Azul = False
        Me.txtSaldo.BackColor = System.Drawing.Color.DarkGray
        Me.txtSaldo.Bloqueado = False
        Me.txtSaldo.ButtonVisible = False
        Me.txtSaldo.Enabled = False
        Me.txtSaldo.Fecha = New Date(CType(0, Long))
        Me.txtSaldo.Hora = Nothing
        Me.txtSaldo.Location = New System.Drawing.Point(852, 495)
        Me.txtSaldo.MaxCaracteres = 0
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Oracion = False
        Me.txtSaldo.Password = False
        Me.txtSaldo.PoderEscribir = False
        Me.txtSaldo.Rojo = False
        Me.txtSaldo.Size = New System.Drawing.Size(98, 20)
        Me.txtSaldo.TabIndex = 315
        Me.txtSaldo.Texto = ""
        Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtSaldo.Valor = 0R
        '
        'txtDevoluciones
        '
        Me.txtDevoluciones.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDevoluciones.Azul = False
        Me.txtDevoluciones.BackColor = System.Drawing.Color.DarkGray
        Me.txtDevoluciones.Bloqueado = False
        Me.txtDevoluciones.ButtonVisible = False
        Me.txtDevoluciones.Enabled = False
        Me.txtDevoluciones.Fecha = New Date(CType(0, Long))
        Me.txtDevoluciones.Hora = Nothing
        Me.txtDevoluciones.Location = New System.Drawing.Point(852, 443)
        Me.txtDevoluciones.MaxCaracteres = 0
        Me.txtDevoluciones.Name = "txtDevoluciones"
        Me.txtDevoluciones.Oracion = False
        Me.txtDevoluciones.Password = False
        Me.txtDevoluciones.PoderEscribir = False
        Me.txtDevoluciones.Rojo = True
        Me.txtDevoluciones.Size = New System.Drawing.Size(98, 20)
        Me.txtDevoluciones.TabIndex = 313
        Me.txtDevoluciones.Texto = ""
        Me.txtDevoluciones.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtDevoluciones.Valor = 0R
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.Azul = True
        Me.txtTotal.BackColor = System.Drawing.Color.DarkGray
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(852, 417)
        Me.txtTotal.MaxCaracteres = 0
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = False
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(98, 20)
        Me.txtTotal.TabIndex = 311
        Me.txtTotal.Texto = ""
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numerico
        Me.txtTotal.Valor = 0R
        '
        'txtVehiculo
        '
        Me.txtVehiculo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtVehiculo.Azul = False
        Me.txtVehiculo.BackColor = System.Drawing.Color.DarkGray
        Me.txtVehiculo.Bloqueado = False
        Me.txtVehiculo.ButtonVisible = False
        Me.txtVehiculo.Enabled = False
        Me.txtVehiculo.Fecha = New Date(CType(0, Long))
        Me.txtVehiculo.Hora = Nothing
        Me.txtVehiculo.Location = New System.Drawing.Point(59, 59)
        Me.txtVehiculo.MaxCaracteres = 0
        Me.txtVehiculo.Name = "txtVehiculo"
        Me.txtVehiculo.Oracion = False
        Me.txtVehiculo.Password = False
        Me.txtVehiculo.PoderEscribir = True
        Me.txtVehiculo.Rojo = False
        Me.txtVehiculo.Size = New System.Drawing.Size(141, 20)
        Me.txtVehiculo.TabIndex = 310
        Me.txtVehiculo.Texto = ""
        Me.txtVehiculo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtVehiculo.Valor = 0R
        '
        'txtChofer
        '
        Me.txtChofer.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtChofer.Azul = False
        Me.txtChofer.BackColor = System.Drawing.Color.DarkGray
        Me.txtChofer.Bloqueado = False
        Me.txtChofer.ButtonVisible = False
        Me.txtChofer.Enabled = False
        Me.txtChofer.Fecha = New Date(CType(0, Long))
        Me.txtChofer.Hora = Nothing
        Me.txtChofer.Location = New System.Drawing.Point(59, 24)
        Me.txtChofer.MaxCaracteres = 0
        Me.txtChofer.Name = "txtChofer"
        Me.txtChofer.Oracion = False
        Me.txtChofer.Password = False
        Me.txtChofer.PoderEscribir = True
        Me.txtChofer.Rojo = False
        Me.txtChofer.Size = New System.Drawing.Size(317, 20)
        Me.txtChofer.TabIndex = 308
        Me.txtChofer.Texto = ""
        Me.txtChofer.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtChofer.Valor = 0R
        '
        'tmrPosicionar
        '
        Me.tmrPosicionar.Interval = 50
        '
        'lblRegistrado
        '
        Me.lblRegistrado.AutoSize = True
        Me.lblRegistrado.BackColor = System.Drawing.Color.Red
        Me.lblRegistrado.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegistrado.ForeColor = System.Drawing.Color.White
        Me.lblRegistrado.Location = New System.Drawing.Point(494, 44)
        Me.lblRegistrado.Name = "lblRegistrado"
        Me.lblRegistrado.Size = New System.Drawing.Size(130, 24)
        Me.lblRegistrado.TabIndex = 325
        Me.lblRegistrado.Text = "FINALIZADO"
        Me.lblRegistrado.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 97)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(141, 13)
        Me.Label8.TabIndex = 326
        Me.Label8.Text = "[F8] No se entrego el pedido"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(258, 499)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 13)
        Me.Label9.TabIndex = 327
        Me.Label9.Text = "Total a recibir"
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(346, 469)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(118, 55)
        Me.lblTotal.TabIndex = 328
        Me.lblTotal.Text = "0.00"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(53, 446)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 13)
        Me.Label10.TabIndex = 332
        Me.Label10.Text = "Notas crédito"
        '
        'txtCredito
        '
        Me.txtCredito.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCredito.Azul = False
        Me.txtCredito.BackColor = System.Drawing.Color.DarkGray
        Me.txtCredito.Bloqueado = False
        Me.txtCredito.ButtonVisible = False
        Me.txtCredito.Enabled = False
        Me.txtCredito.Fecha = New Date(CType(0, Long))
        Me.txtCredito.Hora = Nothing
        Me.txtCredito.Location = New System.Drawing.Point(127, 443)
        Me.txtCredito.MaxCaracteres = 0
        Me.txtCredito.Name = "txtCredito"
        Me.txtCredito.Oracion = False
        Me.txtCredito.Password = False
        Me.txtCredito.PoderEscribir = False
        Me.txtCredito.Rojo = True
        Me.txtCredito.Size = New System.Drawing.Size(98, 20)
        Me.txtCredito.TabIndex = 331
        Me.txtCredito.Texto = ""
        Me.txtCredito.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtCredito.Valor = 0R
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(46, 420)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 13)
        Me.Label11.TabIndex = 330
        Me.Label11.Text = "Notas contado"
        '
        'txtContado
        '
        Me.txtContado.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtContado.Azul = True
        Me.txtContado.BackColor = System.Drawing.Color.DarkGray
        Me.txtContado.Bloqueado = False
        Me.txtContado.ButtonVisible = False
        Me.txtContado.Enabled = False
        Me.txtContado.Fecha = New Date(CType(0, Long))
        Me.txtContado.Hora = Nothing
        Me.txtContado.Location = New System.Drawing.Point(127, 417)
        Me.txtContado.MaxCaracteres = 0
        Me.txtContado.Name = "txtContado"
        Me.txtContado.Oracion = False
        Me.txtContado.Password = False
        Me.txtContado.PoderEscribir = False
        Me.txtContado.Rojo = False
        Me.txtContado.Size = New System.Drawing.Size(98, 20)
        Me.txtContado.TabIndex = 329
        Me.txtContado.Texto = ""
        Me.txtContado.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtContado.Valor = 0R
        '
        'frmVerRutaSoldelin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(962, 554)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtCredito)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtContado)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblRegistrado)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtHora)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboRuta)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtAbonos)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtSaldo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDevoluciones)
        Me.Controls.Add(Me.lblSaldo)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtVehiculo)
        Me.Controls.Add(Me.lblTxt1)
        Me.Controls.Add(Me.txtChofer)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmVerRutaSoldelin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Control de ruta SOLDELIN"
        Me.Panel1.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtVehiculo As ClassLibrary1.UserControl1
    Friend WithEvents lblTxt1 As System.Windows.Forms.Label
    Friend WithEvents txtChofer As ClassLibrary1.UserControl1
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents txtTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDevoluciones As ClassLibrary1.UserControl1
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSaldo As ClassLibrary1.UserControl1
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAbonos As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboRuta As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtHora As ClassLibrary1.UserControl1
    Friend WithEvents btnImprimirCorte As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents tmrPosicionar As System.Windows.Forms.Timer
    Friend WithEvents lblRegistrado As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCredito As ClassLibrary1.UserControl1
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtContado As ClassLibrary1.UserControl1
    Friend WithEvents btnLiberar As System.Windows.Forms.Button
End Class
