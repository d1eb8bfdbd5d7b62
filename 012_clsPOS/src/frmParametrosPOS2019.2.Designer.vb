Partial Class frmParametrosPOS2019
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.radConsecutivo = New System.Windows.Forms.RadioButton()
        Me.optPreguntar = New System.Windows.Forms.RadioButton()
        Me.chkCascada = New System.Windows.Forms.CheckBox()
        Me.radReiniciar = New System.Windows.Forms.RadioButton()
        Me.chkFormatoCXC = New System.Windows.Forms.CheckBox()
        Me.chkBarraPOS = New System.Windows.Forms.CheckBox()
        Me.optSiempre = New System.Windows.Forms.RadioButton()
        Me.txtFormatoCxC = New ClassLibrary1.UserControl1()
        Me.chkCxCPOS = New System.Windows.Forms.CheckBox()
        Me.chkDiaPrevio = New System.Windows.Forms.CheckBox()
        Me.chkSinCorte = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkMantenerAbiertas = New System.Windows.Forms.CheckBox()
        Me.chkAdicionales = New System.Windows.Forms.CheckBox()
        Me.chkComision = New System.Windows.Forms.CheckBox()
        Me.chkApertura = New System.Windows.Forms.CheckBox()
        Me.chkCerrarVenta = New System.Windows.Forms.CheckBox()
        Me.chkCliente = New System.Windows.Forms.CheckBox()
        Me.btnClock = New System.Windows.Forms.Button()
        Me.txtEditar = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkAgrupar = New System.Windows.Forms.CheckBox()
        Me.btnEtiquetaBascula = New System.Windows.Forms.Button()
        Me.chkEtiquetas = New System.Windows.Forms.CheckBox()
        Me.chkPrecio = New System.Windows.Forms.CheckBox()
        Me.chkAbajo = New System.Windows.Forms.CheckBox()
        Me.chkMultiples = New System.Windows.Forms.CheckBox()
        Me.btnMontos = New System.Windows.Forms.Button()
        Me.txtMonto = New ClassLibrary1.UserControl1()
        Me.chkAutoretiros = New System.Windows.Forms.CheckBox()
        Me.chkTallasColores = New System.Windows.Forms.CheckBox()
        Me.txtEliminar = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkAutoConversiones = New System.Windows.Forms.CheckBox()
        Me.lblPuerto = New System.Windows.Forms.Label()
        Me.ComboPorts = New System.Windows.Forms.ComboBox()
        Me.chkBascula = New System.Windows.Forms.CheckBox()
        Me.chkCredito = New System.Windows.Forms.CheckBox()
        Me.chkGrande = New System.Windows.Forms.CheckBox()
        Me.chkAbiertas = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.chkPromociones = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtFormato8 = New ClassLibrary1.UserControl1()
        Me.txtCaracteres = New ClassLibrary1.UserControl1()
        Me.lblNota7 = New System.Windows.Forms.Label()
        Me.lblCaracteres = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkCloud = New System.Windows.Forms.CheckBox()
        Me.btnConfTicket = New System.Windows.Forms.Button()
        Me.cboImpresora = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.optActivos = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.radTermica = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radGenerica = New System.Windows.Forms.RadioButton()
        Me.optPagados = New System.Windows.Forms.RadioButton()
        Me.chkCorteCiego = New System.Windows.Forms.CheckBox()
        Me.chkFormasPago = New System.Windows.Forms.CheckBox()
        Me.txtCaja = New ClassLibrary1.UserControl1()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.txtFormato1 = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblNota1 = New System.Windows.Forms.Label()
        Me.lblNota8 = New System.Windows.Forms.Label()
        Me.txtFormato7 = New ClassLibrary1.UserControl1()
        Me.txtFormato6 = New ClassLibrary1.UserControl1()
        Me.lblNota6 = New System.Windows.Forms.Label()
        Me.txtFormato5 = New ClassLibrary1.UserControl1()
        Me.lblNota5 = New System.Windows.Forms.Label()
        Me.txtFormato4 = New ClassLibrary1.UserControl1()
        Me.lblNota4 = New System.Windows.Forms.Label()
        Me.txtFormato3 = New ClassLibrary1.UserControl1()
        Me.lblNota3 = New System.Windows.Forms.Label()
        Me.txtFormato2 = New ClassLibrary1.UserControl1()
        Me.lblNota2 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.optCobro = New System.Windows.Forms.RadioButton()
        Me.optVentaCobro = New System.Windows.Forms.RadioButton()
        Me.optVentas = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.optCajero = New System.Windows.Forms.RadioButton()
        Me.optDia = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnTA = New System.Windows.Forms.Button()
        Me.chkTA = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkCorteZ = New System.Windows.Forms.CheckBox()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'radConsecutivo
        '
        Me.radConsecutivo.AutoSize = True
        Me.radConsecutivo.Location = New System.Drawing.Point(2, 5)
        Me.radConsecutivo.Name = "radConsecutivo"
        Me.radConsecutivo.Size = New System.Drawing.Size(163, 17)
        Me.radConsecutivo.TabIndex = 25
        Me.radConsecutivo.Text = "Mantener folios consecutivos"
        Me.radConsecutivo.UseVisualStyleBackColor = True
        '
        'optPreguntar
        '
        Me.optPreguntar.AutoSize = True
        Me.optPreguntar.Location = New System.Drawing.Point(119, 7)
        Me.optPreguntar.Name = "optPreguntar"
        Me.optPreguntar.Size = New System.Drawing.Size(133, 17)
        Me.optPreguntar.TabIndex = 29
        Me.optPreguntar.Text = "Preguntar si se imprime"
        Me.optPreguntar.UseVisualStyleBackColor = True
        '
        'chkCascada
        '
        Me.chkCascada.AutoSize = True
        Me.chkCascada.Location = New System.Drawing.Point(224, 122)
        Me.chkCascada.Name = "chkCascada"
        Me.chkCascada.Size = New System.Drawing.Size(355, 17)
        Me.chkCascada.TabIndex = 197
        Me.chkCascada.Text = "En inventario mostrar botón para actualización de precios en cascada"
        Me.chkCascada.UseVisualStyleBackColor = True
        '
        'radReiniciar
        '
        Me.radReiniciar.AutoSize = True
        Me.radReiniciar.Location = New System.Drawing.Point(168, 6)
        Me.radReiniciar.Name = "radReiniciar"
        Me.radReiniciar.Size = New System.Drawing.Size(139, 17)
        Me.radReiniciar.TabIndex = 26
        Me.radReiniciar.Text = "Reiniciar folios cada día"
        Me.radReiniciar.UseVisualStyleBackColor = True
        '
        'chkFormatoCXC
        '
        Me.chkFormatoCXC.AutoSize = True
        Me.chkFormatoCXC.Location = New System.Drawing.Point(715, 143)
        Me.chkFormatoCXC.Name = "chkFormatoCXC"
        Me.chkFormatoCXC.Size = New System.Drawing.Size(226, 17)
        Me.chkFormatoCXC.TabIndex = 195
        Me.chkFormatoCXC.Text = "La venta a crédito se imprime con Formato"
        Me.chkFormatoCXC.UseVisualStyleBackColor = True
        Me.chkFormatoCXC.Visible = False
        '
        'chkBarraPOS
        '
        Me.chkBarraPOS.AutoSize = True
        Me.chkBarraPOS.Location = New System.Drawing.Point(225, 100)
        Me.chkBarraPOS.Name = "chkBarraPOS"
        Me.chkBarraPOS.Size = New System.Drawing.Size(176, 17)
        Me.chkBarraPOS.TabIndex = 194
        Me.chkBarraPOS.Text = "Barra de acceso rápido en POS"
        Me.chkBarraPOS.UseVisualStyleBackColor = True
        '
        'optSiempre
        '
        Me.optSiempre.AutoSize = True
        Me.optSiempre.Checked = True
        Me.optSiempre.Location = New System.Drawing.Point(3, 7)
        Me.optSiempre.Name = "optSiempre"
        Me.optSiempre.Size = New System.Drawing.Size(99, 17)
        Me.optSiempre.TabIndex = 28
        Me.optSiempre.TabStop = True
        Me.optSiempre.Text = "Imprimir siempre"
        Me.optSiempre.UseVisualStyleBackColor = True
        '
        'txtFormatoCxC
        '
        Me.txtFormatoCxC.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormatoCxC.Azul = False
        Me.txtFormatoCxC.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormatoCxC.Bloqueado = False
        Me.txtFormatoCxC.ButtonVisible = True
        Me.txtFormatoCxC.Fecha = New Date(CType(0, Long))
        Me.txtFormatoCxC.Hora = Nothing
        Me.txtFormatoCxC.Location = New System.Drawing.Point(715, 164)
        Me.txtFormatoCxC.MaxCaracteres = 0
        Me.txtFormatoCxC.Name = "txtFormatoCxC"
        Me.txtFormatoCxC.Oracion = True
        Me.txtFormatoCxC.Password = False
        Me.txtFormatoCxC.PoderEscribir = True
        Me.txtFormatoCxC.Rojo = False
        Me.txtFormatoCxC.Size = New System.Drawing.Size(286, 20)
        Me.txtFormatoCxC.TabIndex = 196
        Me.txtFormatoCxC.Texto = ""
        Me.txtFormatoCxC.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFormatoCxC.Valor = 0.0R
        Me.txtFormatoCxC.Visible = False
        '
        'chkCxCPOS
        '
        Me.chkCxCPOS.AutoSize = True
        Me.chkCxCPOS.Location = New System.Drawing.Point(715, 113)
        Me.chkCxCPOS.Name = "chkCxCPOS"
        Me.chkCxCPOS.Size = New System.Drawing.Size(210, 17)
        Me.chkCxCPOS.TabIndex = 193
        Me.chkCxCPOS.Text = "Manejo de Cuentas por Cobrar en POS"
        Me.chkCxCPOS.UseVisualStyleBackColor = True
        Me.chkCxCPOS.Visible = False
        '
        'chkDiaPrevio
        '
        Me.chkDiaPrevio.AutoSize = True
        Me.chkDiaPrevio.Location = New System.Drawing.Point(715, 70)
        Me.chkDiaPrevio.Name = "chkDiaPrevio"
        Me.chkDiaPrevio.Size = New System.Drawing.Size(214, 17)
        Me.chkDiaPrevio.TabIndex = 192
        Me.chkDiaPrevio.Text = "No permitir inicio del día sin corte previo"
        Me.chkDiaPrevio.UseVisualStyleBackColor = True
        Me.chkDiaPrevio.Visible = False
        '
        'chkSinCorte
        '
        Me.chkSinCorte.AutoSize = True
        Me.chkSinCorte.Location = New System.Drawing.Point(715, 41)
        Me.chkSinCorte.Name = "chkSinCorte"
        Me.chkSinCorte.Size = New System.Drawing.Size(253, 17)
        Me.chkSinCorte.TabIndex = 191
        Me.chkSinCorte.Text = "No permitir apertura sin corte del usuario anterior"
        Me.chkSinCorte.UseVisualStyleBackColor = True
        Me.chkSinCorte.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Red
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(169, 614)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(373, 13)
        Me.Label10.TabIndex = 190
        Me.Label10.Text = "Algunos cambios no surtiran efecto hasta que se reinicie totalmente el sistema"
        '
        'chkMantenerAbiertas
        '
        Me.chkMantenerAbiertas.AutoSize = True
        Me.chkMantenerAbiertas.Location = New System.Drawing.Point(495, 221)
        Me.chkMantenerAbiertas.Name = "chkMantenerAbiertas"
        Me.chkMantenerAbiertas.Size = New System.Drawing.Size(140, 17)
        Me.chkMantenerAbiertas.TabIndex = 151
        Me.chkMantenerAbiertas.Text = "Mantener notas abiertas"
        Me.chkMantenerAbiertas.UseVisualStyleBackColor = True
        '
        'chkAdicionales
        '
        Me.chkAdicionales.AutoSize = True
        Me.chkAdicionales.Location = New System.Drawing.Point(24, 203)
        Me.chkAdicionales.Name = "chkAdicionales"
        Me.chkAdicionales.Size = New System.Drawing.Size(192, 17)
        Me.chkAdicionales.TabIndex = 136
        Me.chkAdicionales.Text = "Capturar datos Adicionales en POS"
        Me.chkAdicionales.UseVisualStyleBackColor = True
        '
        'chkComision
        '
        Me.chkComision.AutoSize = True
        Me.chkComision.Location = New System.Drawing.Point(495, 203)
        Me.chkComision.Name = "chkComision"
        Me.chkComision.Size = New System.Drawing.Size(205, 17)
        Me.chkComision.TabIndex = 149
        Me.chkComision.Text = "Activar comisiones en formas de pago"
        Me.chkComision.UseVisualStyleBackColor = True
        '
        'chkApertura
        '
        Me.chkApertura.AutoSize = True
        Me.chkApertura.Location = New System.Drawing.Point(225, 203)
        Me.chkApertura.Name = "chkApertura"
        Me.chkApertura.Size = New System.Drawing.Size(212, 17)
        Me.chkApertura.TabIndex = 143
        Me.chkApertura.Text = "El siguiente cajero inicia con Apertura $"
        Me.chkApertura.UseVisualStyleBackColor = True
        Me.chkApertura.Visible = False
        '
        'chkCerrarVenta
        '
        Me.chkCerrarVenta.AutoSize = True
        Me.chkCerrarVenta.Location = New System.Drawing.Point(225, 185)
        Me.chkCerrarVenta.Name = "chkCerrarVenta"
        Me.chkCerrarVenta.Size = New System.Drawing.Size(181, 17)
        Me.chkCerrarVenta.TabIndex = 142
        Me.chkCerrarVenta.Text = "No cerrar la venta si hay partidas"
        Me.chkCerrarVenta.UseVisualStyleBackColor = True
        '
        'chkCliente
        '
        Me.chkCliente.AutoSize = True
        Me.chkCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCliente.Location = New System.Drawing.Point(225, 239)
        Me.chkCliente.Name = "chkCliente"
        Me.chkCliente.Size = New System.Drawing.Size(266, 17)
        Me.chkCliente.TabIndex = 146
        Me.chkCliente.Text = "Obligar captura de cliente si el documento lo indica"
        Me.chkCliente.UseVisualStyleBackColor = True
        '
        'btnClock
        '
        Me.btnClock.Location = New System.Drawing.Point(2, 96)
        Me.btnClock.Name = "btnClock"
        Me.btnClock.Size = New System.Drawing.Size(15, 15)
        Me.btnClock.TabIndex = 189
        Me.btnClock.UseVisualStyleBackColor = True
        Me.btnClock.Visible = False
        '
        'txtEditar
        '
        Me.txtEditar.Location = New System.Drawing.Point(584, 284)
        Me.txtEditar.MaxLength = 8
        Me.txtEditar.Name = "txtEditar"
        Me.txtEditar.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtEditar.Size = New System.Drawing.Size(69, 20)
        Me.txtEditar.TabIndex = 167
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(438, 287)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(141, 13)
        Me.Label9.TabIndex = 166
        Me.Label9.Text = "Clave Maestra Editar Partida"
        '
        'chkAgrupar
        '
        Me.chkAgrupar.AutoSize = True
        Me.chkAgrupar.Location = New System.Drawing.Point(225, 167)
        Me.chkAgrupar.Name = "chkAgrupar"
        Me.chkAgrupar.Size = New System.Drawing.Size(104, 17)
        Me.chkAgrupar.TabIndex = 141
        Me.chkAgrupar.Text = "Agrupar Partidas"
        Me.chkAgrupar.UseVisualStyleBackColor = True
        '
        'btnEtiquetaBascula
        '
        Me.btnEtiquetaBascula.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnEtiquetaBascula.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEtiquetaBascula.Location = New System.Drawing.Point(619, 177)
        Me.btnEtiquetaBascula.Name = "btnEtiquetaBascula"
        Me.btnEtiquetaBascula.Size = New System.Drawing.Size(82, 24)
        Me.btnEtiquetaBascula.TabIndex = 148
        Me.btnEtiquetaBascula.TabStop = False
        Me.btnEtiquetaBascula.Text = "Conf Etiqueta"
        Me.btnEtiquetaBascula.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEtiquetaBascula.UseVisualStyleBackColor = True
        Me.btnEtiquetaBascula.Visible = False
        '
        'chkEtiquetas
        '
        Me.chkEtiquetas.AutoSize = True
        Me.chkEtiquetas.Location = New System.Drawing.Point(495, 182)
        Me.chkEtiquetas.Name = "chkEtiquetas"
        Me.chkEtiquetas.Size = New System.Drawing.Size(125, 17)
        Me.chkEtiquetas.TabIndex = 147
        Me.chkEtiquetas.Text = "Etiquetas de bascula"
        Me.chkEtiquetas.UseVisualStyleBackColor = True
        '
        'chkPrecio
        '
        Me.chkPrecio.AutoSize = True
        Me.chkPrecio.ForeColor = System.Drawing.Color.Red
        Me.chkPrecio.Location = New System.Drawing.Point(225, 221)
        Me.chkPrecio.Name = "chkPrecio"
        Me.chkPrecio.Size = New System.Drawing.Size(265, 17)
        Me.chkPrecio.TabIndex = 145
        Me.chkPrecio.Text = "Permitir captura de precio si el documento lo indica"
        Me.chkPrecio.UseVisualStyleBackColor = True
        '
        'chkAbajo
        '
        Me.chkAbajo.AutoSize = True
        Me.chkAbajo.Location = New System.Drawing.Point(24, 239)
        Me.chkAbajo.Name = "chkAbajo"
        Me.chkAbajo.Size = New System.Drawing.Size(188, 17)
        Me.chkAbajo.TabIndex = 138
        Me.chkAbajo.Text = "No permitir ventas Abajo del Costo"
        Me.chkAbajo.UseVisualStyleBackColor = True
        '
        'chkMultiples
        '
        Me.chkMultiples.AutoSize = True
        Me.chkMultiples.Location = New System.Drawing.Point(24, 221)
        Me.chkMultiples.Name = "chkMultiples"
        Me.chkMultiples.Size = New System.Drawing.Size(151, 17)
        Me.chkMultiples.TabIndex = 137
        Me.chkMultiples.Text = "Permitir abrir múltiples POS"
        Me.chkMultiples.UseVisualStyleBackColor = True
        '
        'btnMontos
        '
        Me.btnMontos.Location = New System.Drawing.Point(508, 146)
        Me.btnMontos.Name = "btnMontos"
        Me.btnMontos.Size = New System.Drawing.Size(54, 23)
        Me.btnMontos.TabIndex = 152
        Me.btnMontos.Text = "Montos"
        Me.btnMontos.UseVisualStyleBackColor = True
        Me.btnMontos.Visible = False
        '
        'txtMonto
        '
        Me.txtMonto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMonto.Azul = False
        Me.txtMonto.BackColor = System.Drawing.SystemColors.Control
        Me.txtMonto.Bloqueado = False
        Me.txtMonto.ButtonVisible = False
        Me.txtMonto.Fecha = New Date(CType(0, Long))
        Me.txtMonto.Hora = Nothing
        Me.txtMonto.Location = New System.Drawing.Point(429, 147)
        Me.txtMonto.MaxCaracteres = 16
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Oracion = False
        Me.txtMonto.Password = False
        Me.txtMonto.PoderEscribir = True
        Me.txtMonto.Rojo = False
        Me.txtMonto.Size = New System.Drawing.Size(76, 20)
        Me.txtMonto.TabIndex = 150
        Me.txtMonto.Texto = Nothing
        Me.txtMonto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtMonto.Valor = 0.0R
        Me.txtMonto.Visible = False
        '
        'chkAutoretiros
        '
        Me.chkAutoretiros.AutoSize = True
        Me.chkAutoretiros.Location = New System.Drawing.Point(225, 149)
        Me.chkAutoretiros.Name = "chkAutoretiros"
        Me.chkAutoretiros.Size = New System.Drawing.Size(198, 17)
        Me.chkAutoretiros.TabIndex = 139
        Me.chkAutoretiros.Text = "Mensaje de retiro en Punto de venta"
        Me.chkAutoretiros.UseVisualStyleBackColor = True
        '
        'chkTallasColores
        '
        Me.chkTallasColores.AutoSize = True
        Me.chkTallasColores.Location = New System.Drawing.Point(24, 185)
        Me.chkTallasColores.Name = "chkTallasColores"
        Me.chkTallasColores.Size = New System.Drawing.Size(148, 17)
        Me.chkTallasColores.TabIndex = 135
        Me.chkTallasColores.Text = "Manejo de tallas y colores"
        Me.chkTallasColores.UseVisualStyleBackColor = True
        '
        'txtEliminar
        '
        Me.txtEliminar.Location = New System.Drawing.Point(583, 260)
        Me.txtEliminar.MaxLength = 8
        Me.txtEliminar.Name = "txtEliminar"
        Me.txtEliminar.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtEliminar.Size = New System.Drawing.Size(69, 20)
        Me.txtEliminar.TabIndex = 165
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(429, 263)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(150, 13)
        Me.Label8.TabIndex = 164
        Me.Label8.Text = "Clave Maestra Eliminar Partida"
        '
        'chkAutoConversiones
        '
        Me.chkAutoConversiones.AutoSize = True
        Me.chkAutoConversiones.Location = New System.Drawing.Point(24, 131)
        Me.chkAutoConversiones.Name = "chkAutoConversiones"
        Me.chkAutoConversiones.Size = New System.Drawing.Size(151, 17)
        Me.chkAutoConversiones.TabIndex = 132
        Me.chkAutoConversiones.Text = "Autoconversiones en POS"
        Me.chkAutoConversiones.UseVisualStyleBackColor = True
        Me.chkAutoConversiones.Visible = False
        '
        'lblPuerto
        '
        Me.lblPuerto.AutoSize = True
        Me.lblPuerto.Location = New System.Drawing.Point(549, 90)
        Me.lblPuerto.Name = "lblPuerto"
        Me.lblPuerto.Size = New System.Drawing.Size(38, 13)
        Me.lblPuerto.TabIndex = 161
        Me.lblPuerto.Text = "Puerto"
        Me.lblPuerto.Visible = False
        '
        'ComboPorts
        '
        Me.ComboPorts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboPorts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboPorts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPorts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboPorts.ForeColor = System.Drawing.Color.Black
        Me.ComboPorts.FormattingEnabled = True
        Me.ComboPorts.Location = New System.Drawing.Point(590, 87)
        Me.ComboPorts.Name = "ComboPorts"
        Me.ComboPorts.Size = New System.Drawing.Size(62, 21)
        Me.ComboPorts.TabIndex = 163
        Me.ComboPorts.Visible = False
        '
        'chkBascula
        '
        Me.chkBascula.AutoSize = True
        Me.chkBascula.Location = New System.Drawing.Point(552, 66)
        Me.chkBascula.Name = "chkBascula"
        Me.chkBascula.Size = New System.Drawing.Size(100, 17)
        Me.chkBascula.TabIndex = 159
        Me.chkBascula.TabStop = False
        Me.chkBascula.Text = "Activar Bascula"
        Me.chkBascula.UseVisualStyleBackColor = True
        '
        'chkCredito
        '
        Me.chkCredito.AutoSize = True
        Me.chkCredito.Location = New System.Drawing.Point(24, 167)
        Me.chkCredito.Name = "chkCredito"
        Me.chkCredito.Size = New System.Drawing.Size(151, 17)
        Me.chkCredito.TabIndex = 134
        Me.chkCredito.Text = "Manejo de crédito en POS"
        Me.chkCredito.UseVisualStyleBackColor = True
        '
        'chkGrande
        '
        Me.chkGrande.AutoSize = True
        Me.chkGrande.Location = New System.Drawing.Point(24, 149)
        Me.chkGrande.Name = "chkGrande"
        Me.chkGrande.Size = New System.Drawing.Size(147, 17)
        Me.chkGrande.TabIndex = 133
        Me.chkGrande.Text = "Usar letra grande en POS"
        Me.chkGrande.UseVisualStyleBackColor = True
        '
        'chkAbiertas
        '
        Me.chkAbiertas.AutoSize = True
        Me.chkAbiertas.Location = New System.Drawing.Point(24, 113)
        Me.chkAbiertas.Name = "chkAbiertas"
        Me.chkAbiertas.Size = New System.Drawing.Size(129, 17)
        Me.chkAbiertas.TabIndex = 131
        Me.chkAbiertas.Text = "Permitir notas abiertas"
        Me.chkAbiertas.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(24, 301)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(115, 13)
        Me.Label7.TabIndex = 157
        Me.Label7.Text = "Impresión de ticket"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.optPreguntar)
        Me.Panel6.Controls.Add(Me.optSiempre)
        Me.Panel6.Location = New System.Drawing.Point(24, 317)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(297, 25)
        Me.Panel6.TabIndex = 188
        '
        'chkPromociones
        '
        Me.chkPromociones.AutoSize = True
        Me.chkPromociones.Location = New System.Drawing.Point(24, 95)
        Me.chkPromociones.Name = "chkPromociones"
        Me.chkPromociones.Size = New System.Drawing.Size(180, 17)
        Me.chkPromociones.TabIndex = 130
        Me.chkPromociones.Text = "Activar Politicas de Promociones"
        Me.chkPromociones.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(777, 427)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(103, 13)
        Me.Label6.TabIndex = 140
        Me.Label6.Text = "Manejo de Folios"
        Me.Label6.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.radConsecutivo)
        Me.Panel5.Controls.Add(Me.radReiniciar)
        Me.Panel5.Location = New System.Drawing.Point(780, 442)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(311, 23)
        Me.Panel5.TabIndex = 187
        Me.Panel5.Visible = False
        '
        'txtFormato8
        '
        Me.txtFormato8.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato8.Azul = False
        Me.txtFormato8.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato8.Bloqueado = False
        Me.txtFormato8.ButtonVisible = True
        Me.txtFormato8.Fecha = New Date(CType(0, Long))
        Me.txtFormato8.Hora = Nothing
        Me.txtFormato8.Location = New System.Drawing.Point(221, 583)
        Me.txtFormato8.MaxCaracteres = 0
        Me.txtFormato8.Name = "txtFormato8"
        Me.txtFormato8.Oracion = True
        Me.txtFormato8.Password = False
        Me.txtFormato8.PoderEscribir = True
        Me.txtFormato8.Rojo = False
        Me.txtFormato8.Size = New System.Drawing.Size(431, 20)
        Me.txtFormato8.TabIndex = 184
        Me.txtFormato8.Texto = ""
        Me.txtFormato8.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFormato8.Valor = 0.0R
        Me.txtFormato8.Visible = False
        '
        'txtCaracteres
        '
        Me.txtCaracteres.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCaracteres.Azul = False
        Me.txtCaracteres.BackColor = System.Drawing.SystemColors.Control
        Me.txtCaracteres.Bloqueado = False
        Me.txtCaracteres.ButtonVisible = False
        Me.txtCaracteres.Fecha = New Date(CType(0, Long))
        Me.txtCaracteres.Hora = Nothing
        Me.txtCaracteres.Location = New System.Drawing.Point(131, 65)
        Me.txtCaracteres.MaxCaracteres = 16
        Me.txtCaracteres.Name = "txtCaracteres"
        Me.txtCaracteres.Oracion = False
        Me.txtCaracteres.Password = False
        Me.txtCaracteres.PoderEscribir = True
        Me.txtCaracteres.Rojo = False
        Me.txtCaracteres.Size = New System.Drawing.Size(26, 20)
        Me.txtCaracteres.TabIndex = 40
        Me.txtCaracteres.Texto = ""
        Me.txtCaracteres.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCaracteres.Valor = 0.0R
        '
        'lblNota7
        '
        Me.lblNota7.AutoSize = True
        Me.lblNota7.Location = New System.Drawing.Point(33, 561)
        Me.lblNota7.Name = "lblNota7"
        Me.lblNota7.Size = New System.Drawing.Size(104, 13)
        Me.lblNota7.TabIndex = 181
        Me.lblNota7.Text = "Ruta Formato Ticket"
        Me.lblNota7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNota7.Visible = False
        '
        'lblCaracteres
        '
        Me.lblCaracteres.AutoSize = True
        Me.lblCaracteres.Location = New System.Drawing.Point(11, 67)
        Me.lblCaracteres.Name = "lblCaracteres"
        Me.lblCaracteres.Size = New System.Drawing.Size(114, 13)
        Me.lblCaracteres.TabIndex = 39
        Me.lblCaracteres.Text = "Carácteres por renglon"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(9, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(201, 13)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "Tipo de Impresora Punto de Venta"
        '
        'chkCloud
        '
        Me.chkCloud.AutoSize = True
        Me.chkCloud.Location = New System.Drawing.Point(198, 5)
        Me.chkCloud.Name = "chkCloud"
        Me.chkCloud.Size = New System.Drawing.Size(307, 17)
        Me.chkCloud.TabIndex = 61
        Me.chkCloud.TabStop = False
        Me.chkCloud.Text = "Sincronizar existencias con la nube despues de cada venta"
        Me.chkCloud.UseVisualStyleBackColor = True
        Me.chkCloud.Visible = False
        '
        'btnConfTicket
        '
        Me.btnConfTicket.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnConfTicket.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnConfTicket.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnConfTicket.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfTicket.Location = New System.Drawing.Point(61, 0)
        Me.btnConfTicket.Name = "btnConfTicket"
        Me.btnConfTicket.Size = New System.Drawing.Size(87, 24)
        Me.btnConfTicket.TabIndex = 60
        Me.btnConfTicket.TabStop = False
        Me.btnConfTicket.Text = "Conf &Ticket"
        Me.btnConfTicket.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnConfTicket.UseVisualStyleBackColor = True
        '
        'cboImpresora
        '
        Me.cboImpresora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboImpresora.FormattingEnabled = True
        Me.cboImpresora.Location = New System.Drawing.Point(25, 365)
        Me.cboImpresora.Name = "cboImpresora"
        Me.cboImpresora.Size = New System.Drawing.Size(278, 21)
        Me.cboImpresora.TabIndex = 162
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 348)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 13)
        Me.Label3.TabIndex = 160
        Me.Label3.Text = "Impresora para punto de venta"
        '
        'optActivos
        '
        Me.optActivos.AutoSize = True
        Me.optActivos.Checked = True
        Me.optActivos.Location = New System.Drawing.Point(27, 277)
        Me.optActivos.Name = "optActivos"
        Me.optActivos.Size = New System.Drawing.Size(60, 17)
        Me.optActivos.TabIndex = 154
        Me.optActivos.TabStop = True
        Me.optActivos.Text = "Activos"
        Me.optActivos.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 259)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(313, 13)
        Me.Label2.TabIndex = 153
        Me.Label2.Text = "Al realizar el Corte Z y Facturación considerar Tickets"
        '
        'btnAyuda
        '
        Me.btnAyuda.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnAyuda.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAyuda.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAyuda.Image = My.Resources.Resources._1369507967_info_rhombus
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(0, 0)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(61, 24)
        Me.btnAyuda.TabIndex = 59
        Me.btnAyuda.TabStop = False
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(942, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 58
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'radTermica
        '
        Me.radTermica.AutoSize = True
        Me.radTermica.Location = New System.Drawing.Point(12, 45)
        Me.radTermica.Name = "radTermica"
        Me.radTermica.Size = New System.Drawing.Size(281, 17)
        Me.radTermica.TabIndex = 38
        Me.radTermica.Text = "Impresora Termica con capacidad de Imprimir Gráficos"
        Me.radTermica.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtCaracteres)
        Me.Panel2.Controls.Add(Me.lblCaracteres)
        Me.Panel2.Controls.Add(Me.radTermica)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.radGenerica)
        Me.Panel2.Location = New System.Drawing.Point(329, 308)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(323, 88)
        Me.Panel2.TabIndex = 168
        '
        'radGenerica
        '
        Me.radGenerica.AutoSize = True
        Me.radGenerica.Checked = True
        Me.radGenerica.Location = New System.Drawing.Point(12, 28)
        Me.radGenerica.Name = "radGenerica"
        Me.radGenerica.Size = New System.Drawing.Size(193, 17)
        Me.radGenerica.TabIndex = 37
        Me.radGenerica.TabStop = True
        Me.radGenerica.Text = "Impresora Genérica o de solo Texto"
        Me.radGenerica.UseVisualStyleBackColor = True
        '
        'optPagados
        '
        Me.optPagados.AutoSize = True
        Me.optPagados.Location = New System.Drawing.Point(91, 278)
        Me.optPagados.Name = "optPagados"
        Me.optPagados.Size = New System.Drawing.Size(67, 17)
        Me.optPagados.TabIndex = 155
        Me.optPagados.Text = "Pagados"
        Me.optPagados.UseVisualStyleBackColor = True
        '
        'chkCorteCiego
        '
        Me.chkCorteCiego.AutoSize = True
        Me.chkCorteCiego.Location = New System.Drawing.Point(24, 59)
        Me.chkCorteCiego.Name = "chkCorteCiego"
        Me.chkCorteCiego.Size = New System.Drawing.Size(116, 17)
        Me.chkCorteCiego.TabIndex = 128
        Me.chkCorteCiego.Text = "Aplicar Corte Ciego"
        Me.chkCorteCiego.UseVisualStyleBackColor = True
        '
        'chkFormasPago
        '
        Me.chkFormasPago.AutoSize = True
        Me.chkFormasPago.Location = New System.Drawing.Point(24, 41)
        Me.chkFormasPago.Name = "chkFormasPago"
        Me.chkFormasPago.Size = New System.Drawing.Size(174, 17)
        Me.chkFormasPago.TabIndex = 127
        Me.chkFormasPago.Text = "Obligar captura formas de pago"
        Me.chkFormasPago.UseVisualStyleBackColor = True
        '
        'txtCaja
        '
        Me.txtCaja.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCaja.Azul = False
        Me.txtCaja.BackColor = System.Drawing.SystemColors.Control
        Me.txtCaja.Bloqueado = False
        Me.txtCaja.ButtonVisible = False
        Me.txtCaja.Fecha = New Date(CType(0, Long))
        Me.txtCaja.Hora = Nothing
        Me.txtCaja.Location = New System.Drawing.Point(94, 13)
        Me.txtCaja.MaxCaracteres = 16
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.Oracion = False
        Me.txtCaja.Password = False
        Me.txtCaja.PoderEscribir = True
        Me.txtCaja.Rojo = False
        Me.txtCaja.Size = New System.Drawing.Size(32, 20)
        Me.txtCaja.TabIndex = 125
        Me.txtCaja.Texto = ""
        Me.txtCaja.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCaja.Valor = 0.0R
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(845, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 57
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'txtFormato1
        '
        Me.txtFormato1.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato1.Azul = False
        Me.txtFormato1.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato1.Bloqueado = False
        Me.txtFormato1.ButtonVisible = True
        Me.txtFormato1.Fecha = New Date(CType(0, Long))
        Me.txtFormato1.Hora = Nothing
        Me.txtFormato1.Location = New System.Drawing.Point(221, 401)
        Me.txtFormato1.MaxCaracteres = 0
        Me.txtFormato1.Name = "txtFormato1"
        Me.txtFormato1.Oracion = True
        Me.txtFormato1.Password = False
        Me.txtFormato1.PoderEscribir = True
        Me.txtFormato1.Rojo = False
        Me.txtFormato1.Size = New System.Drawing.Size(431, 20)
        Me.txtFormato1.TabIndex = 170
        Me.txtFormato1.Texto = ""
        Me.txtFormato1.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFormato1.Valor = 0.0R
        Me.txtFormato1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 124
        Me.Label1.Text = "Caja número"
        '
        'lblNota1
        '
        Me.lblNota1.AutoSize = True
        Me.lblNota1.Location = New System.Drawing.Point(33, 405)
        Me.lblNota1.Name = "lblNota1"
        Me.lblNota1.Size = New System.Drawing.Size(104, 13)
        Me.lblNota1.TabIndex = 169
        Me.lblNota1.Text = "Ruta Formato Ticket"
        Me.lblNota1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNota1.Visible = False
        '
        'lblNota8
        '
        Me.lblNota8.AutoSize = True
        Me.lblNota8.Location = New System.Drawing.Point(33, 587)
        Me.lblNota8.Name = "lblNota8"
        Me.lblNota8.Size = New System.Drawing.Size(104, 13)
        Me.lblNota8.TabIndex = 183
        Me.lblNota8.Text = "Ruta Formato Ticket"
        Me.lblNota8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNota8.Visible = False
        '
        'txtFormato7
        '
        Me.txtFormato7.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato7.Azul = False
        Me.txtFormato7.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato7.Bloqueado = False
        Me.txtFormato7.ButtonVisible = True
        Me.txtFormato7.Fecha = New Date(CType(0, Long))
        Me.txtFormato7.Hora = Nothing
        Me.txtFormato7.Location = New System.Drawing.Point(221, 557)
        Me.txtFormato7.MaxCaracteres = 0
        Me.txtFormato7.Name = "txtFormato7"
        Me.txtFormato7.Oracion = True
        Me.txtFormato7.Password = False
        Me.txtFormato7.PoderEscribir = True
        Me.txtFormato7.Rojo = False
        Me.txtFormato7.Size = New System.Drawing.Size(431, 20)
        Me.txtFormato7.TabIndex = 182
        Me.txtFormato7.Texto = ""
        Me.txtFormato7.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFormato7.Valor = 0.0R
        Me.txtFormato7.Visible = False
        '
        'txtFormato6
        '
        Me.txtFormato6.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato6.Azul = False
        Me.txtFormato6.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato6.Bloqueado = False
        Me.txtFormato6.ButtonVisible = True
        Me.txtFormato6.Fecha = New Date(CType(0, Long))
        Me.txtFormato6.Hora = Nothing
        Me.txtFormato6.Location = New System.Drawing.Point(221, 531)
        Me.txtFormato6.MaxCaracteres = 0
        Me.txtFormato6.Name = "txtFormato6"
        Me.txtFormato6.Oracion = True
        Me.txtFormato6.Password = False
        Me.txtFormato6.PoderEscribir = True
        Me.txtFormato6.Rojo = False
        Me.txtFormato6.Size = New System.Drawing.Size(431, 20)
        Me.txtFormato6.TabIndex = 180
        Me.txtFormato6.Texto = ""
        Me.txtFormato6.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFormato6.Valor = 0.0R
        Me.txtFormato6.Visible = False
        '
        'lblNota6
        '
        Me.lblNota6.AutoSize = True
        Me.lblNota6.Location = New System.Drawing.Point(33, 535)
        Me.lblNota6.Name = "lblNota6"
        Me.lblNota6.Size = New System.Drawing.Size(104, 13)
        Me.lblNota6.TabIndex = 179
        Me.lblNota6.Text = "Ruta Formato Ticket"
        Me.lblNota6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNota6.Visible = False
        '
        'txtFormato5
        '
        Me.txtFormato5.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato5.Azul = False
        Me.txtFormato5.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato5.Bloqueado = False
        Me.txtFormato5.ButtonVisible = True
        Me.txtFormato5.Fecha = New Date(CType(0, Long))
        Me.txtFormato5.Hora = Nothing
        Me.txtFormato5.Location = New System.Drawing.Point(221, 505)
        Me.txtFormato5.MaxCaracteres = 0
        Me.txtFormato5.Name = "txtFormato5"
        Me.txtFormato5.Oracion = True
        Me.txtFormato5.Password = False
        Me.txtFormato5.PoderEscribir = True
        Me.txtFormato5.Rojo = False
        Me.txtFormato5.Size = New System.Drawing.Size(431, 20)
        Me.txtFormato5.TabIndex = 178
        Me.txtFormato5.Texto = ""
        Me.txtFormato5.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFormato5.Valor = 0.0R
        Me.txtFormato5.Visible = False
        '
        'lblNota5
        '
        Me.lblNota5.AutoSize = True
        Me.lblNota5.Location = New System.Drawing.Point(33, 509)
        Me.lblNota5.Name = "lblNota5"
        Me.lblNota5.Size = New System.Drawing.Size(104, 13)
        Me.lblNota5.TabIndex = 177
        Me.lblNota5.Text = "Ruta Formato Ticket"
        Me.lblNota5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNota5.Visible = False
        '
        'txtFormato4
        '
        Me.txtFormato4.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato4.Azul = False
        Me.txtFormato4.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato4.Bloqueado = False
        Me.txtFormato4.ButtonVisible = True
        Me.txtFormato4.Fecha = New Date(CType(0, Long))
        Me.txtFormato4.Hora = Nothing
        Me.txtFormato4.Location = New System.Drawing.Point(221, 479)
        Me.txtFormato4.MaxCaracteres = 0
        Me.txtFormato4.Name = "txtFormato4"
        Me.txtFormato4.Oracion = True
        Me.txtFormato4.Password = False
        Me.txtFormato4.PoderEscribir = True
        Me.txtFormato4.Rojo = False
        Me.txtFormato4.Size = New System.Drawing.Size(431, 20)
        Me.txtFormato4.TabIndex = 176
        Me.txtFormato4.Texto = ""
        Me.txtFormato4.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFormato4.Valor = 0.0R
        Me.txtFormato4.Visible = False
        '
        'lblNota4
        '
        Me.lblNota4.AutoSize = True
        Me.lblNota4.Location = New System.Drawing.Point(33, 483)
        Me.lblNota4.Name = "lblNota4"
        Me.lblNota4.Size = New System.Drawing.Size(104, 13)
        Me.lblNota4.TabIndex = 175
        Me.lblNota4.Text = "Ruta Formato Ticket"
        Me.lblNota4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNota4.Visible = False
        '
        'txtFormato3
        '
        Me.txtFormato3.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato3.Azul = False
        Me.txtFormato3.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato3.Bloqueado = False
        Me.txtFormato3.ButtonVisible = True
        Me.txtFormato3.Fecha = New Date(CType(0, Long))
        Me.txtFormato3.Hora = Nothing
        Me.txtFormato3.Location = New System.Drawing.Point(221, 453)
        Me.txtFormato3.MaxCaracteres = 0
        Me.txtFormato3.Name = "txtFormato3"
        Me.txtFormato3.Oracion = True
        Me.txtFormato3.Password = False
        Me.txtFormato3.PoderEscribir = True
        Me.txtFormato3.Rojo = False
        Me.txtFormato3.Size = New System.Drawing.Size(431, 20)
        Me.txtFormato3.TabIndex = 174
        Me.txtFormato3.Texto = ""
        Me.txtFormato3.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFormato3.Valor = 0.0R
        Me.txtFormato3.Visible = False
        '
        'lblNota3
        '
        Me.lblNota3.AutoSize = True
        Me.lblNota3.Location = New System.Drawing.Point(33, 457)
        Me.lblNota3.Name = "lblNota3"
        Me.lblNota3.Size = New System.Drawing.Size(104, 13)
        Me.lblNota3.TabIndex = 173
        Me.lblNota3.Text = "Ruta Formato Ticket"
        Me.lblNota3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNota3.Visible = False
        '
        'txtFormato2
        '
        Me.txtFormato2.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFormato2.Azul = False
        Me.txtFormato2.BackColor = System.Drawing.SystemColors.Control
        Me.txtFormato2.Bloqueado = False
        Me.txtFormato2.ButtonVisible = True
        Me.txtFormato2.Fecha = New Date(CType(0, Long))
        Me.txtFormato2.Hora = Nothing
        Me.txtFormato2.Location = New System.Drawing.Point(221, 427)
        Me.txtFormato2.MaxCaracteres = 0
        Me.txtFormato2.Name = "txtFormato2"
        Me.txtFormato2.Oracion = True
        Me.txtFormato2.Password = False
        Me.txtFormato2.PoderEscribir = True
        Me.txtFormato2.Rojo = False
        Me.txtFormato2.Size = New System.Drawing.Size(431, 20)
        Me.txtFormato2.TabIndex = 172
        Me.txtFormato2.Texto = ""
        Me.txtFormato2.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFormato2.Valor = 0.0R
        Me.txtFormato2.Visible = False
        '
        'lblNota2
        '
        Me.lblNota2.AutoSize = True
        Me.lblNota2.Location = New System.Drawing.Point(33, 431)
        Me.lblNota2.Name = "lblNota2"
        Me.lblNota2.Size = New System.Drawing.Size(104, 13)
        Me.lblNota2.TabIndex = 171
        Me.lblNota2.Text = "Ruta Formato Ticket"
        Me.lblNota2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNota2.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.optCobro)
        Me.Panel4.Controls.Add(Me.optVentaCobro)
        Me.Panel4.Controls.Add(Me.optVentas)
        Me.Panel4.Location = New System.Drawing.Point(167, 7)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(352, 30)
        Me.Panel4.TabIndex = 126
        '
        'optCobro
        '
        Me.optCobro.AutoSize = True
        Me.optCobro.Location = New System.Drawing.Point(243, 7)
        Me.optCobro.Name = "optCobro"
        Me.optCobro.Size = New System.Drawing.Size(99, 17)
        Me.optCobro.TabIndex = 5
        Me.optCobro.Text = "Caja solo Cobro"
        Me.optCobro.UseVisualStyleBackColor = True
        '
        'optVentaCobro
        '
        Me.optVentaCobro.AutoSize = True
        Me.optVentaCobro.Checked = True
        Me.optVentaCobro.Location = New System.Drawing.Point(5, 7)
        Me.optVentaCobro.Name = "optVentaCobro"
        Me.optVentaCobro.Size = New System.Drawing.Size(121, 17)
        Me.optVentaCobro.TabIndex = 3
        Me.optVentaCobro.TabStop = True
        Me.optVentaCobro.Text = "Caja Ventas y Cobro"
        Me.optVentaCobro.UseVisualStyleBackColor = True
        '
        'optVentas
        '
        Me.optVentas.AutoSize = True
        Me.optVentas.Location = New System.Drawing.Point(132, 7)
        Me.optVentas.Name = "optVentas"
        Me.optVentas.Size = New System.Drawing.Size(104, 17)
        Me.optVentas.TabIndex = 4
        Me.optVentas.TabStop = True
        Me.optVentas.Text = "Caja solo Ventas"
        Me.optVentas.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.optCajero)
        Me.Panel3.Controls.Add(Me.optDia)
        Me.Panel3.Location = New System.Drawing.Point(221, 61)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(241, 24)
        Me.Panel3.TabIndex = 186
        '
        'optCajero
        '
        Me.optCajero.AutoSize = True
        Me.optCajero.Location = New System.Drawing.Point(71, 5)
        Me.optCajero.Name = "optCajero"
        Me.optCajero.Size = New System.Drawing.Size(157, 17)
        Me.optCajero.TabIndex = 24
        Me.optCajero.Text = "Por Cajero (Múltiples Cortes)"
        Me.optCajero.UseVisualStyleBackColor = True
        '
        'optDia
        '
        Me.optDia.AutoSize = True
        Me.optDia.Checked = True
        Me.optDia.Location = New System.Drawing.Point(3, 5)
        Me.optDia.Name = "optDia"
        Me.optDia.Size = New System.Drawing.Size(60, 17)
        Me.optDia.TabIndex = 19
        Me.optDia.TabStop = True
        Me.optDia.Text = "Por día"
        Me.optDia.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(218, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 13)
        Me.Label5.TabIndex = 144
        Me.Label5.Text = "Realizar Corte"
        '
        'btnTA
        '
        Me.btnTA.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnTA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTA.Location = New System.Drawing.Point(551, 32)
        Me.btnTA.Name = "btnTA"
        Me.btnTA.Size = New System.Drawing.Size(81, 24)
        Me.btnTA.TabIndex = 158
        Me.btnTA.Text = "Conf TA"
        Me.btnTA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTA.UseVisualStyleBackColor = True
        Me.btnTA.Visible = False
        '
        'chkTA
        '
        Me.chkTA.AutoSize = True
        Me.chkTA.Location = New System.Drawing.Point(551, 11)
        Me.chkTA.Name = "chkTA"
        Me.chkTA.Size = New System.Drawing.Size(123, 17)
        Me.chkTA.TabIndex = 156
        Me.chkTA.TabStop = False
        Me.chkTA.Text = "Venta de tiempo aire"
        Me.chkTA.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnConfTicket)
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Controls.Add(Me.chkCloud)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 642)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1039, 24)
        Me.Panel1.TabIndex = 185
        '
        'chkCorteZ
        '
        Me.chkCorteZ.AutoSize = True
        Me.chkCorteZ.Location = New System.Drawing.Point(24, 77)
        Me.chkCorteZ.Name = "chkCorteZ"
        Me.chkCorteZ.Size = New System.Drawing.Size(201, 17)
        Me.chkCorteZ.TabIndex = 129
        Me.chkCorteZ.Text = "Realizar Corte Z de TODAS las cajas"
        Me.chkCorteZ.UseVisualStyleBackColor = True
        '
        'frmParametrosPOS2019
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1039, 666)
        Me.Controls.Add(Me.chkCascada)
        Me.Controls.Add(Me.chkFormatoCXC)
        Me.Controls.Add(Me.chkBarraPOS)
        Me.Controls.Add(Me.txtFormatoCxC)
        Me.Controls.Add(Me.chkCxCPOS)
        Me.Controls.Add(Me.chkDiaPrevio)
        Me.Controls.Add(Me.chkSinCorte)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.chkMantenerAbiertas)
        Me.Controls.Add(Me.chkAdicionales)
        Me.Controls.Add(Me.chkComision)
        Me.Controls.Add(Me.chkApertura)
        Me.Controls.Add(Me.chkCerrarVenta)
        Me.Controls.Add(Me.chkCliente)
        Me.Controls.Add(Me.btnClock)
        Me.Controls.Add(Me.txtEditar)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.chkAgrupar)
        Me.Controls.Add(Me.btnEtiquetaBascula)
        Me.Controls.Add(Me.chkEtiquetas)
        Me.Controls.Add(Me.chkPrecio)
        Me.Controls.Add(Me.chkAbajo)
        Me.Controls.Add(Me.chkMultiples)
        Me.Controls.Add(Me.btnMontos)
        Me.Controls.Add(Me.txtMonto)
        Me.Controls.Add(Me.chkAutoretiros)
        Me.Controls.Add(Me.chkTallasColores)
        Me.Controls.Add(Me.txtEliminar)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.chkAutoConversiones)
        Me.Controls.Add(Me.lblPuerto)
        Me.Controls.Add(Me.ComboPorts)
        Me.Controls.Add(Me.chkBascula)
        Me.Controls.Add(Me.chkCredito)
        Me.Controls.Add(Me.chkGrande)
        Me.Controls.Add(Me.chkAbiertas)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.chkPromociones)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.txtFormato8)
        Me.Controls.Add(Me.lblNota7)
        Me.Controls.Add(Me.cboImpresora)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.optActivos)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkCorteZ)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.optPagados)
        Me.Controls.Add(Me.chkCorteCiego)
        Me.Controls.Add(Me.chkFormasPago)
        Me.Controls.Add(Me.txtCaja)
        Me.Controls.Add(Me.txtFormato1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblNota1)
        Me.Controls.Add(Me.lblNota8)
        Me.Controls.Add(Me.txtFormato7)
        Me.Controls.Add(Me.txtFormato6)
        Me.Controls.Add(Me.lblNota6)
        Me.Controls.Add(Me.txtFormato5)
        Me.Controls.Add(Me.lblNota5)
        Me.Controls.Add(Me.txtFormato4)
        Me.Controls.Add(Me.lblNota4)
        Me.Controls.Add(Me.txtFormato3)
        Me.Controls.Add(Me.lblNota3)
        Me.Controls.Add(Me.txtFormato2)
        Me.Controls.Add(Me.lblNota2)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnTA)
        Me.Controls.Add(Me.chkTA)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmParametrosPOS2019"
        Me.Text = "frmParametrosPOS2019"
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
