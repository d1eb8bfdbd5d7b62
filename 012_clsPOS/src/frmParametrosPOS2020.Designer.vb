<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParametrosPOS2020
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnImpresoras = New System.Windows.Forms.Button()
        Me.btnConfCorreo = New System.Windows.Forms.Button()
        Me.btnConfTicket = New System.Windows.Forms.Button()
        Me.btnAyuda = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.chkCloud = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCaja = New ClassLibrary1.UserControl1()
        Me.chkFormasPago = New System.Windows.Forms.CheckBox()
        Me.chkCorteCiego = New System.Windows.Forms.CheckBox()
        Me.chkCorteZ = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.optActivos = New System.Windows.Forms.RadioButton()
        Me.optPagados = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboImpresora = New System.Windows.Forms.ComboBox()
        Me.chkTA = New System.Windows.Forms.CheckBox()
        Me.btnTA = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.optCajero = New System.Windows.Forms.RadioButton()
        Me.optDia = New System.Windows.Forms.RadioButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.optCobro = New System.Windows.Forms.RadioButton()
        Me.optVentaCobro = New System.Windows.Forms.RadioButton()
        Me.optVentas = New System.Windows.Forms.RadioButton()
        Me.radConsecutivo = New System.Windows.Forms.RadioButton()
        Me.radReiniciar = New System.Windows.Forms.RadioButton()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkPromociones = New System.Windows.Forms.CheckBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.optNoImprimir = New System.Windows.Forms.RadioButton()
        Me.optPreguntar = New System.Windows.Forms.RadioButton()
        Me.optSiempre = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkAbiertas = New System.Windows.Forms.CheckBox()
        Me.chkGrande = New System.Windows.Forms.CheckBox()
        Me.chkCredito = New System.Windows.Forms.CheckBox()
        Me.chkBascula = New System.Windows.Forms.CheckBox()
        Me.ComboPorts = New System.Windows.Forms.ComboBox()
        Me.lblPuerto = New System.Windows.Forms.Label()
        Me.chkAutoConversiones = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtEliminar = New System.Windows.Forms.TextBox()
        Me.chkTallasColores = New System.Windows.Forms.CheckBox()
        Me.chkAutoretiros = New System.Windows.Forms.CheckBox()
        Me.txtMonto = New ClassLibrary1.UserControl1()
        Me.btnMontos = New System.Windows.Forms.Button()
        Me.chkMultiples = New System.Windows.Forms.CheckBox()
        Me.chkAbajo = New System.Windows.Forms.CheckBox()
        Me.chkPrecio = New System.Windows.Forms.CheckBox()
        Me.btnEtiquetaBascula = New System.Windows.Forms.Button()
        Me.chkEtiquetas = New System.Windows.Forms.CheckBox()
        Me.chkAgrupar = New System.Windows.Forms.CheckBox()
        Me.txtEditar = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnClock = New System.Windows.Forms.Button()
        Me.chkCliente = New System.Windows.Forms.CheckBox()
        Me.chkCerrarVenta = New System.Windows.Forms.CheckBox()
        Me.chkApertura = New System.Windows.Forms.CheckBox()
        Me.chkComision = New System.Windows.Forms.CheckBox()
        Me.chkAdicionales = New System.Windows.Forms.CheckBox()
        Me.chkMantenerAbiertas = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkSinCorte = New System.Windows.Forms.CheckBox()
        Me.chkDiaPrevio = New System.Windows.Forms.CheckBox()
        Me.chkCxCPOS = New System.Windows.Forms.CheckBox()
        Me.chkBarraPOS = New System.Windows.Forms.CheckBox()
        Me.chkFormatoCXC = New System.Windows.Forms.CheckBox()
        Me.txtFormatoCxC = New ClassLibrary1.UserControl1()
        Me.chkCascada = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkCanceladas = New System.Windows.Forms.CheckBox()
        Me.chkAgruparNota = New System.Windows.Forms.CheckBox()
        Me.chkFacturas = New System.Windows.Forms.CheckBox()
        Me.chkTotalesLinea = New System.Windows.Forms.CheckBox()
        Me.chkCobrador = New System.Windows.Forms.CheckBox()
        Me.txtCancelar = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkCorreos = New System.Windows.Forms.CheckBox()
        Me.txtEnviarA = New ClassLibrary1.UserControl1()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtDevoluciones = New System.Windows.Forms.TextBox()
        Me.txtCaracteres = New ClassLibrary1.UserControl1()
        Me.lblCaracteres = New System.Windows.Forms.Label()
        Me.cboTipoImpresora = New System.Windows.Forms.ComboBox()
        Me.chkBloqMas = New System.Windows.Forms.CheckBox()
        Me.chkBloqF4 = New System.Windows.Forms.CheckBox()
        Me.chk50 = New System.Windows.Forms.CheckBox()
        Me.PanelTouch = New System.Windows.Forms.Panel()
        Me.txtColumnas = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtRenglones = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.PanelTouch.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnImpresoras)
        Me.Panel1.Controls.Add(Me.btnConfCorreo)
        Me.Panel1.Controls.Add(Me.btnConfTicket)
        Me.Panel1.Controls.Add(Me.btnAyuda)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 415)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(850, 24)
        Me.Panel1.TabIndex = 0
        '
        'btnImpresoras
        '
        Me.btnImpresoras.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnImpresoras.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnImpresoras.Image = My.Resources.Resources.print3
        Me.btnImpresoras.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImpresoras.Location = New System.Drawing.Point(235, 0)
        Me.btnImpresoras.Name = "btnImpresoras"
        Me.btnImpresoras.Size = New System.Drawing.Size(87, 24)
        Me.btnImpresoras.TabIndex = 32
        Me.btnImpresoras.TabStop = False
        Me.btnImpresoras.Text = "Conf lineas"
        Me.btnImpresoras.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImpresoras.UseVisualStyleBackColor = True
        Me.btnImpresoras.Visible = False
        '
        'btnConfCorreo
        '
        Me.btnConfCorreo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnConfCorreo.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnConfCorreo.Image = My.Resources.Resources._1374731133_email
        Me.btnConfCorreo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfCorreo.Location = New System.Drawing.Point(148, 0)
        Me.btnConfCorreo.Name = "btnConfCorreo"
        Me.btnConfCorreo.Size = New System.Drawing.Size(87, 24)
        Me.btnConfCorreo.TabIndex = 33
        Me.btnConfCorreo.TabStop = False
        Me.btnConfCorreo.Text = "Conf correo"
        Me.btnConfCorreo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnConfCorreo.UseVisualStyleBackColor = True
        Me.btnConfCorreo.Visible = False
        '
        'btnConfTicket
        '
        Me.btnConfTicket.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnConfTicket.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnConfTicket.Image = My.Resources.Resources.gear
        Me.btnConfTicket.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfTicket.Location = New System.Drawing.Point(61, 0)
        Me.btnConfTicket.Name = "btnConfTicket"
        Me.btnConfTicket.Size = New System.Drawing.Size(87, 24)
        Me.btnConfTicket.TabIndex = 34
        Me.btnConfTicket.TabStop = False
        Me.btnConfTicket.Text = "Conf ticket"
        Me.btnConfTicket.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnConfTicket.UseVisualStyleBackColor = True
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
        Me.btnAyuda.TabIndex = 63
        Me.btnAyuda.TabStop = False
        Me.btnAyuda.Text = "A&yuda"
        Me.btnAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(656, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(753, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'chkCloud
        '
        Me.chkCloud.AutoSize = True
        Me.chkCloud.Location = New System.Drawing.Point(50, 401)
        Me.chkCloud.Name = "chkCloud"
        Me.chkCloud.Size = New System.Drawing.Size(307, 17)
        Me.chkCloud.TabIndex = 61
        Me.chkCloud.TabStop = False
        Me.chkCloud.Text = "Sincronizar existencias con la nube despues de cada venta"
        Me.chkCloud.UseVisualStyleBackColor = True
        Me.chkCloud.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(44, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Caja número"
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
        Me.txtCaja.Location = New System.Drawing.Point(116, 10)
        Me.txtCaja.MaxCaracteres = 16
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.Oracion = False
        Me.txtCaja.Password = False
        Me.txtCaja.PoderEscribir = True
        Me.txtCaja.Rojo = False
        Me.txtCaja.Size = New System.Drawing.Size(32, 20)
        Me.txtCaja.TabIndex = 4
        Me.txtCaja.Texto = ""
        Me.txtCaja.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtCaja.Valor = 0R
        '
        'chkFormasPago
        '
        Me.chkFormasPago.AutoSize = True
        Me.chkFormasPago.Location = New System.Drawing.Point(984, 190)
        Me.chkFormasPago.Name = "chkFormasPago"
        Me.chkFormasPago.Size = New System.Drawing.Size(174, 17)
        Me.chkFormasPago.TabIndex = 2
        Me.chkFormasPago.Text = "Obligar captura formas de pago"
        Me.chkFormasPago.UseVisualStyleBackColor = True
        Me.chkFormasPago.Visible = False
        '
        'chkCorteCiego
        '
        Me.chkCorteCiego.AutoSize = True
        Me.chkCorteCiego.Location = New System.Drawing.Point(46, 51)
        Me.chkCorteCiego.Name = "chkCorteCiego"
        Me.chkCorteCiego.Size = New System.Drawing.Size(114, 17)
        Me.chkCorteCiego.TabIndex = 8
        Me.chkCorteCiego.Text = "Aplicar corte ciego"
        Me.chkCorteCiego.UseVisualStyleBackColor = True
        '
        'chkCorteZ
        '
        Me.chkCorteZ.AutoSize = True
        Me.chkCorteZ.Location = New System.Drawing.Point(982, 17)
        Me.chkCorteZ.Name = "chkCorteZ"
        Me.chkCorteZ.Size = New System.Drawing.Size(201, 17)
        Me.chkCorteZ.TabIndex = 4
        Me.chkCorteZ.Text = "Realizar Corte Z de TODAS las cajas"
        Me.chkCorteZ.UseVisualStyleBackColor = True
        Me.chkCorteZ.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(46, 244)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(306, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Al realizar el Corte Z y facturación considerar tickets"
        '
        'optActivos
        '
        Me.optActivos.AutoSize = True
        Me.optActivos.Checked = True
        Me.optActivos.Location = New System.Drawing.Point(367, 242)
        Me.optActivos.Name = "optActivos"
        Me.optActivos.Size = New System.Drawing.Size(60, 17)
        Me.optActivos.TabIndex = 22
        Me.optActivos.TabStop = True
        Me.optActivos.Text = "Activos"
        Me.optActivos.UseVisualStyleBackColor = True
        '
        'optPagados
        '
        Me.optPagados.AutoSize = True
        Me.optPagados.Location = New System.Drawing.Point(444, 242)
        Me.optPagados.Name = "optPagados"
        Me.optPagados.Size = New System.Drawing.Size(67, 17)
        Me.optPagados.TabIndex = 23
        Me.optPagados.Text = "Pagados"
        Me.optPagados.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(50, 317)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Impresora para punto de venta"
        '
        'cboImpresora
        '
        Me.cboImpresora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboImpresora.FormattingEnabled = True
        Me.cboImpresora.Location = New System.Drawing.Point(47, 334)
        Me.cboImpresora.Name = "cboImpresora"
        Me.cboImpresora.Size = New System.Drawing.Size(278, 21)
        Me.cboImpresora.TabIndex = 27
        '
        'chkTA
        '
        Me.chkTA.AutoSize = True
        Me.chkTA.Location = New System.Drawing.Point(982, 41)
        Me.chkTA.Name = "chkTA"
        Me.chkTA.Size = New System.Drawing.Size(123, 17)
        Me.chkTA.TabIndex = 27
        Me.chkTA.TabStop = False
        Me.chkTA.Text = "Venta de tiempo aire"
        Me.chkTA.UseVisualStyleBackColor = True
        Me.chkTA.Visible = False
        '
        'btnTA
        '
        Me.btnTA.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnTA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTA.Location = New System.Drawing.Point(982, 62)
        Me.btnTA.Name = "btnTA"
        Me.btnTA.Size = New System.Drawing.Size(81, 24)
        Me.btnTA.TabIndex = 28
        Me.btnTA.Text = "Conf TA"
        Me.btnTA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTA.UseVisualStyleBackColor = True
        Me.btnTA.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(240, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Realizar Corte"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.optCajero)
        Me.Panel3.Controls.Add(Me.optDia)
        Me.Panel3.Location = New System.Drawing.Point(243, 58)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(241, 24)
        Me.Panel3.TabIndex = 91
        '
        'optCajero
        '
        Me.optCajero.AutoSize = True
        Me.optCajero.Location = New System.Drawing.Point(71, 5)
        Me.optCajero.Name = "optCajero"
        Me.optCajero.Size = New System.Drawing.Size(154, 17)
        Me.optCajero.TabIndex = 21
        Me.optCajero.Text = "Por cajero (múltiples cortes)"
        Me.optCajero.UseVisualStyleBackColor = True
        '
        'optDia
        '
        Me.optDia.AutoSize = True
        Me.optDia.Checked = True
        Me.optDia.Location = New System.Drawing.Point(3, 5)
        Me.optDia.Name = "optDia"
        Me.optDia.Size = New System.Drawing.Size(60, 17)
        Me.optDia.TabIndex = 20
        Me.optDia.TabStop = True
        Me.optDia.Text = "Por día"
        Me.optDia.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.optCobro)
        Me.Panel4.Controls.Add(Me.optVentaCobro)
        Me.Panel4.Controls.Add(Me.optVentas)
        Me.Panel4.Location = New System.Drawing.Point(189, 4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(352, 30)
        Me.Panel4.TabIndex = 2
        '
        'optCobro
        '
        Me.optCobro.AutoSize = True
        Me.optCobro.Location = New System.Drawing.Point(243, 7)
        Me.optCobro.Name = "optCobro"
        Me.optCobro.Size = New System.Drawing.Size(76, 17)
        Me.optCobro.TabIndex = 7
        Me.optCobro.Text = "Caja cobro"
        Me.optCobro.UseVisualStyleBackColor = True
        '
        'optVentaCobro
        '
        Me.optVentaCobro.AutoSize = True
        Me.optVentaCobro.Checked = True
        Me.optVentaCobro.Location = New System.Drawing.Point(5, 7)
        Me.optVentaCobro.Name = "optVentaCobro"
        Me.optVentaCobro.Size = New System.Drawing.Size(119, 17)
        Me.optVentaCobro.TabIndex = 5
        Me.optVentaCobro.TabStop = True
        Me.optVentaCobro.Text = "Caja ventas y cobro"
        Me.optVentaCobro.UseVisualStyleBackColor = True
        '
        'optVentas
        '
        Me.optVentas.AutoSize = True
        Me.optVentas.Location = New System.Drawing.Point(132, 7)
        Me.optVentas.Name = "optVentas"
        Me.optVentas.Size = New System.Drawing.Size(103, 17)
        Me.optVentas.TabIndex = 6
        Me.optVentas.TabStop = True
        Me.optVentas.Text = "Caja solo ventas"
        Me.optVentas.UseVisualStyleBackColor = True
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
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.radConsecutivo)
        Me.Panel5.Controls.Add(Me.radReiniciar)
        Me.Panel5.Location = New System.Drawing.Point(909, 446)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(311, 23)
        Me.Panel5.TabIndex = 109
        Me.Panel5.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(906, 431)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(103, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Manejo de Folios"
        Me.Label6.Visible = False
        '
        'chkPromociones
        '
        Me.chkPromociones.AutoSize = True
        Me.chkPromociones.Location = New System.Drawing.Point(46, 76)
        Me.chkPromociones.Name = "chkPromociones"
        Me.chkPromociones.Size = New System.Drawing.Size(178, 17)
        Me.chkPromociones.TabIndex = 9
        Me.chkPromociones.Text = "Activar politicas de promociones"
        Me.chkPromociones.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.optNoImprimir)
        Me.Panel6.Controls.Add(Me.optPreguntar)
        Me.Panel6.Controls.Add(Me.optSiempre)
        Me.Panel6.Location = New System.Drawing.Point(46, 281)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(297, 25)
        Me.Panel6.TabIndex = 112
        '
        'optNoImprimir
        '
        Me.optNoImprimir.AutoSize = True
        Me.optNoImprimir.Checked = True
        Me.optNoImprimir.Location = New System.Drawing.Point(7, 7)
        Me.optNoImprimir.Name = "optNoImprimir"
        Me.optNoImprimir.Size = New System.Drawing.Size(76, 17)
        Me.optNoImprimir.TabIndex = 24
        Me.optNoImprimir.TabStop = True
        Me.optNoImprimir.Text = "No imprimir"
        Me.optNoImprimir.UseVisualStyleBackColor = True
        '
        'optPreguntar
        '
        Me.optPreguntar.AutoSize = True
        Me.optPreguntar.Location = New System.Drawing.Point(94, 7)
        Me.optPreguntar.Name = "optPreguntar"
        Me.optPreguntar.Size = New System.Drawing.Size(71, 17)
        Me.optPreguntar.TabIndex = 25
        Me.optPreguntar.Text = "Preguntar"
        Me.optPreguntar.UseVisualStyleBackColor = True
        '
        'optSiempre
        '
        Me.optSiempre.AutoSize = True
        Me.optSiempre.Location = New System.Drawing.Point(173, 7)
        Me.optSiempre.Name = "optSiempre"
        Me.optSiempre.Size = New System.Drawing.Size(63, 17)
        Me.optSiempre.TabIndex = 26
        Me.optSiempre.Text = "Siempre"
        Me.optSiempre.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(46, 265)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(115, 13)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Impresión de ticket"
        '
        'chkAbiertas
        '
        Me.chkAbiertas.AutoSize = True
        Me.chkAbiertas.Location = New System.Drawing.Point(46, 99)
        Me.chkAbiertas.Name = "chkAbiertas"
        Me.chkAbiertas.Size = New System.Drawing.Size(129, 17)
        Me.chkAbiertas.TabIndex = 10
        Me.chkAbiertas.Text = "Permitir notas abiertas"
        Me.chkAbiertas.UseVisualStyleBackColor = True
        '
        'chkGrande
        '
        Me.chkGrande.AutoSize = True
        Me.chkGrande.Location = New System.Drawing.Point(984, 144)
        Me.chkGrande.Name = "chkGrande"
        Me.chkGrande.Size = New System.Drawing.Size(147, 17)
        Me.chkGrande.TabIndex = 8
        Me.chkGrande.Text = "Usar letra grande en POS"
        Me.chkGrande.UseVisualStyleBackColor = True
        Me.chkGrande.Visible = False
        '
        'chkCredito
        '
        Me.chkCredito.AutoSize = True
        Me.chkCredito.Location = New System.Drawing.Point(46, 122)
        Me.chkCredito.Name = "chkCredito"
        Me.chkCredito.Size = New System.Drawing.Size(151, 17)
        Me.chkCredito.TabIndex = 11
        Me.chkCredito.Text = "Manejo de crédito en POS"
        Me.chkCredito.UseVisualStyleBackColor = True
        '
        'chkBascula
        '
        Me.chkBascula.AutoSize = True
        Me.chkBascula.Location = New System.Drawing.Point(246, 151)
        Me.chkBascula.Name = "chkBascula"
        Me.chkBascula.Size = New System.Drawing.Size(99, 17)
        Me.chkBascula.TabIndex = 17
        Me.chkBascula.TabStop = False
        Me.chkBascula.Text = "Activar bascula"
        Me.chkBascula.UseVisualStyleBackColor = True
        '
        'ComboPorts
        '
        Me.ComboPorts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboPorts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboPorts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPorts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboPorts.ForeColor = System.Drawing.Color.Black
        Me.ComboPorts.FormattingEnabled = True
        Me.ComboPorts.Location = New System.Drawing.Point(387, 149)
        Me.ComboPorts.Name = "ComboPorts"
        Me.ComboPorts.Size = New System.Drawing.Size(62, 21)
        Me.ComboPorts.TabIndex = 23
        Me.ComboPorts.Visible = False
        '
        'lblPuerto
        '
        Me.lblPuerto.AutoSize = True
        Me.lblPuerto.Location = New System.Drawing.Point(346, 152)
        Me.lblPuerto.Name = "lblPuerto"
        Me.lblPuerto.Size = New System.Drawing.Size(38, 13)
        Me.lblPuerto.TabIndex = 22
        Me.lblPuerto.Text = "Puerto"
        Me.lblPuerto.Visible = False
        '
        'chkAutoConversiones
        '
        Me.chkAutoConversiones.AutoSize = True
        Me.chkAutoConversiones.Location = New System.Drawing.Point(984, 167)
        Me.chkAutoConversiones.Name = "chkAutoConversiones"
        Me.chkAutoConversiones.Size = New System.Drawing.Size(151, 17)
        Me.chkAutoConversiones.TabIndex = 7
        Me.chkAutoConversiones.Text = "Autoconversiones en POS"
        Me.chkAutoConversiones.UseVisualStyleBackColor = True
        Me.chkAutoConversiones.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(604, 136)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(147, 13)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "Clave maestra eliminar partida"
        '
        'txtEliminar
        '
        Me.txtEliminar.Location = New System.Drawing.Point(757, 133)
        Me.txtEliminar.MaxLength = 8
        Me.txtEliminar.Name = "txtEliminar"
        Me.txtEliminar.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtEliminar.Size = New System.Drawing.Size(69, 20)
        Me.txtEliminar.TabIndex = 52
        '
        'chkTallasColores
        '
        Me.chkTallasColores.AutoSize = True
        Me.chkTallasColores.Location = New System.Drawing.Point(904, 492)
        Me.chkTallasColores.Name = "chkTallasColores"
        Me.chkTallasColores.Size = New System.Drawing.Size(148, 17)
        Me.chkTallasColores.TabIndex = 10
        Me.chkTallasColores.Text = "Manejo de tallas y colores"
        Me.chkTallasColores.UseVisualStyleBackColor = True
        Me.chkTallasColores.Visible = False
        '
        'chkAutoretiros
        '
        Me.chkAutoretiros.AutoSize = True
        Me.chkAutoretiros.Location = New System.Drawing.Point(246, 93)
        Me.chkAutoretiros.Name = "chkAutoretiros"
        Me.chkAutoretiros.Size = New System.Drawing.Size(197, 17)
        Me.chkAutoretiros.TabIndex = 15
        Me.chkAutoretiros.Text = "Mensaje de retiro en punto de venta"
        Me.chkAutoretiros.UseVisualStyleBackColor = True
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
        Me.txtMonto.Location = New System.Drawing.Point(447, 91)
        Me.txtMonto.MaxCaracteres = 16
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Oracion = False
        Me.txtMonto.Password = False
        Me.txtMonto.PoderEscribir = True
        Me.txtMonto.Rojo = False
        Me.txtMonto.Size = New System.Drawing.Size(76, 20)
        Me.txtMonto.TabIndex = 17
        Me.txtMonto.Texto = Nothing
        Me.txtMonto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Numero
        Me.txtMonto.Valor = 0R
        Me.txtMonto.Visible = False
        '
        'btnMontos
        '
        Me.btnMontos.Location = New System.Drawing.Point(526, 90)
        Me.btnMontos.Name = "btnMontos"
        Me.btnMontos.Size = New System.Drawing.Size(54, 23)
        Me.btnMontos.TabIndex = 18
        Me.btnMontos.TabStop = False
        Me.btnMontos.Text = "Montos"
        Me.btnMontos.UseVisualStyleBackColor = True
        Me.btnMontos.Visible = False
        '
        'chkMultiples
        '
        Me.chkMultiples.AutoSize = True
        Me.chkMultiples.Location = New System.Drawing.Point(984, 120)
        Me.chkMultiples.Name = "chkMultiples"
        Me.chkMultiples.Size = New System.Drawing.Size(151, 17)
        Me.chkMultiples.TabIndex = 12
        Me.chkMultiples.Text = "Permitir abrir múltiples POS"
        Me.chkMultiples.UseVisualStyleBackColor = True
        Me.chkMultiples.Visible = False
        '
        'chkAbajo
        '
        Me.chkAbajo.AutoSize = True
        Me.chkAbajo.Location = New System.Drawing.Point(46, 172)
        Me.chkAbajo.Name = "chkAbajo"
        Me.chkAbajo.Size = New System.Drawing.Size(186, 17)
        Me.chkAbajo.TabIndex = 12
        Me.chkAbajo.Text = "No permitir ventas abajo del costo"
        Me.chkAbajo.UseVisualStyleBackColor = True
        '
        'chkPrecio
        '
        Me.chkPrecio.AutoSize = True
        Me.chkPrecio.ForeColor = System.Drawing.Color.Red
        Me.chkPrecio.Location = New System.Drawing.Point(246, 180)
        Me.chkPrecio.Name = "chkPrecio"
        Me.chkPrecio.Size = New System.Drawing.Size(265, 17)
        Me.chkPrecio.TabIndex = 18
        Me.chkPrecio.Text = "Permitir captura de precio si el documento lo indica"
        Me.chkPrecio.UseVisualStyleBackColor = True
        '
        'btnEtiquetaBascula
        '
        Me.btnEtiquetaBascula.Cursor = System.Windows.Forms.Cursors.Help
        Me.btnEtiquetaBascula.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEtiquetaBascula.Location = New System.Drawing.Point(367, 117)
        Me.btnEtiquetaBascula.Name = "btnEtiquetaBascula"
        Me.btnEtiquetaBascula.Size = New System.Drawing.Size(82, 24)
        Me.btnEtiquetaBascula.TabIndex = 20
        Me.btnEtiquetaBascula.TabStop = False
        Me.btnEtiquetaBascula.Text = "Conf Etiqueta"
        Me.btnEtiquetaBascula.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEtiquetaBascula.UseVisualStyleBackColor = True
        Me.btnEtiquetaBascula.Visible = False
        '
        'chkEtiquetas
        '
        Me.chkEtiquetas.AutoSize = True
        Me.chkEtiquetas.Location = New System.Drawing.Point(246, 122)
        Me.chkEtiquetas.Name = "chkEtiquetas"
        Me.chkEtiquetas.Size = New System.Drawing.Size(125, 17)
        Me.chkEtiquetas.TabIndex = 16
        Me.chkEtiquetas.Text = "Etiquetas de bascula"
        Me.chkEtiquetas.UseVisualStyleBackColor = True
        '
        'chkAgrupar
        '
        Me.chkAgrupar.AutoSize = True
        Me.chkAgrupar.Location = New System.Drawing.Point(46, 195)
        Me.chkAgrupar.Name = "chkAgrupar"
        Me.chkAgrupar.Size = New System.Drawing.Size(103, 17)
        Me.chkAgrupar.TabIndex = 13
        Me.chkAgrupar.Text = "Agrupar partidas"
        Me.chkAgrupar.UseVisualStyleBackColor = True
        '
        'txtEditar
        '
        Me.txtEditar.Location = New System.Drawing.Point(769, 375)
        Me.txtEditar.MaxLength = 8
        Me.txtEditar.Name = "txtEditar"
        Me.txtEditar.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtEditar.Size = New System.Drawing.Size(69, 20)
        Me.txtEditar.TabIndex = 54
        Me.txtEditar.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(625, 378)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(138, 13)
        Me.Label9.TabIndex = 53
        Me.Label9.Text = "Clave maestra editar partida"
        Me.Label9.Visible = False
        '
        'btnClock
        '
        Me.btnClock.Location = New System.Drawing.Point(24, 77)
        Me.btnClock.Name = "btnClock"
        Me.btnClock.Size = New System.Drawing.Size(15, 15)
        Me.btnClock.TabIndex = 115
        Me.btnClock.TabStop = False
        Me.btnClock.UseVisualStyleBackColor = True
        Me.btnClock.Visible = False
        '
        'chkCliente
        '
        Me.chkCliente.AutoSize = True
        Me.chkCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCliente.Location = New System.Drawing.Point(246, 207)
        Me.chkCliente.Name = "chkCliente"
        Me.chkCliente.Size = New System.Drawing.Size(266, 17)
        Me.chkCliente.TabIndex = 19
        Me.chkCliente.Text = "Obligar captura de cliente si el documento lo indica"
        Me.chkCliente.UseVisualStyleBackColor = True
        '
        'chkCerrarVenta
        '
        Me.chkCerrarVenta.AutoSize = True
        Me.chkCerrarVenta.Location = New System.Drawing.Point(46, 218)
        Me.chkCerrarVenta.Name = "chkCerrarVenta"
        Me.chkCerrarVenta.Size = New System.Drawing.Size(181, 17)
        Me.chkCerrarVenta.TabIndex = 14
        Me.chkCerrarVenta.Text = "No cerrar la venta si hay partidas"
        Me.chkCerrarVenta.UseVisualStyleBackColor = True
        '
        'chkApertura
        '
        Me.chkApertura.AutoSize = True
        Me.chkApertura.Location = New System.Drawing.Point(982, 97)
        Me.chkApertura.Name = "chkApertura"
        Me.chkApertura.Size = New System.Drawing.Size(212, 17)
        Me.chkApertura.TabIndex = 17
        Me.chkApertura.Text = "El siguiente cajero inicia con Apertura $"
        Me.chkApertura.UseVisualStyleBackColor = True
        Me.chkApertura.Visible = False
        '
        'chkComision
        '
        Me.chkComision.AutoSize = True
        Me.chkComision.Location = New System.Drawing.Point(807, 476)
        Me.chkComision.Name = "chkComision"
        Me.chkComision.Size = New System.Drawing.Size(205, 17)
        Me.chkComision.TabIndex = 22
        Me.chkComision.Text = "Activar comisiones en formas de pago"
        Me.chkComision.UseVisualStyleBackColor = True
        Me.chkComision.Visible = False
        '
        'chkAdicionales
        '
        Me.chkAdicionales.AutoSize = True
        Me.chkAdicionales.Location = New System.Drawing.Point(50, 355)
        Me.chkAdicionales.Name = "chkAdicionales"
        Me.chkAdicionales.Size = New System.Drawing.Size(191, 17)
        Me.chkAdicionales.TabIndex = 10
        Me.chkAdicionales.Text = "Capturar datos adicionales en POS"
        Me.chkAdicionales.UseVisualStyleBackColor = True
        Me.chkAdicionales.Visible = False
        '
        'chkMantenerAbiertas
        '
        Me.chkMantenerAbiertas.AutoSize = True
        Me.chkMantenerAbiertas.Location = New System.Drawing.Point(904, 241)
        Me.chkMantenerAbiertas.Name = "chkMantenerAbiertas"
        Me.chkMantenerAbiertas.Size = New System.Drawing.Size(140, 17)
        Me.chkMantenerAbiertas.TabIndex = 23
        Me.chkMantenerAbiertas.Text = "Mantener notas abiertas"
        Me.chkMantenerAbiertas.UseVisualStyleBackColor = True
        Me.chkMantenerAbiertas.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Red
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(460, 611)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(373, 13)
        Me.Label10.TabIndex = 116
        Me.Label10.Text = "Algunos cambios no surtiran efecto hasta que se reinicie totalmente el sistema"
        '
        'chkSinCorte
        '
        Me.chkSinCorte.AutoSize = True
        Me.chkSinCorte.Location = New System.Drawing.Point(909, 274)
        Me.chkSinCorte.Name = "chkSinCorte"
        Me.chkSinCorte.Size = New System.Drawing.Size(253, 17)
        Me.chkSinCorte.TabIndex = 117
        Me.chkSinCorte.Text = "No permitir apertura sin corte del usuario anterior"
        Me.chkSinCorte.UseVisualStyleBackColor = True
        Me.chkSinCorte.Visible = False
        '
        'chkDiaPrevio
        '
        Me.chkDiaPrevio.AutoSize = True
        Me.chkDiaPrevio.Location = New System.Drawing.Point(909, 303)
        Me.chkDiaPrevio.Name = "chkDiaPrevio"
        Me.chkDiaPrevio.Size = New System.Drawing.Size(214, 17)
        Me.chkDiaPrevio.TabIndex = 118
        Me.chkDiaPrevio.Text = "No permitir inicio del día sin corte previo"
        Me.chkDiaPrevio.UseVisualStyleBackColor = True
        Me.chkDiaPrevio.Visible = False
        '
        'chkCxCPOS
        '
        Me.chkCxCPOS.AutoSize = True
        Me.chkCxCPOS.Location = New System.Drawing.Point(909, 346)
        Me.chkCxCPOS.Name = "chkCxCPOS"
        Me.chkCxCPOS.Size = New System.Drawing.Size(210, 17)
        Me.chkCxCPOS.TabIndex = 119
        Me.chkCxCPOS.Text = "Manejo de Cuentas por Cobrar en POS"
        Me.chkCxCPOS.UseVisualStyleBackColor = True
        Me.chkCxCPOS.Visible = False
        '
        'chkBarraPOS
        '
        Me.chkBarraPOS.AutoSize = True
        Me.chkBarraPOS.Location = New System.Drawing.Point(904, 528)
        Me.chkBarraPOS.Name = "chkBarraPOS"
        Me.chkBarraPOS.Size = New System.Drawing.Size(176, 17)
        Me.chkBarraPOS.TabIndex = 120
        Me.chkBarraPOS.Text = "Barra de acceso rápido en POS"
        Me.chkBarraPOS.UseVisualStyleBackColor = True
        Me.chkBarraPOS.Visible = False
        '
        'chkFormatoCXC
        '
        Me.chkFormatoCXC.AutoSize = True
        Me.chkFormatoCXC.Location = New System.Drawing.Point(909, 376)
        Me.chkFormatoCXC.Name = "chkFormatoCXC"
        Me.chkFormatoCXC.Size = New System.Drawing.Size(226, 17)
        Me.chkFormatoCXC.TabIndex = 121
        Me.chkFormatoCXC.Text = "La venta a crédito se imprime con Formato"
        Me.chkFormatoCXC.UseVisualStyleBackColor = True
        Me.chkFormatoCXC.Visible = False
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
        Me.txtFormatoCxC.Location = New System.Drawing.Point(909, 397)
        Me.txtFormatoCxC.MaxCaracteres = 0
        Me.txtFormatoCxC.Name = "txtFormatoCxC"
        Me.txtFormatoCxC.Oracion = True
        Me.txtFormatoCxC.Password = False
        Me.txtFormatoCxC.PoderEscribir = True
        Me.txtFormatoCxC.Rojo = False
        Me.txtFormatoCxC.Size = New System.Drawing.Size(286, 20)
        Me.txtFormatoCxC.TabIndex = 122
        Me.txtFormatoCxC.Texto = ""
        Me.txtFormatoCxC.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtFormatoCxC.Valor = 0R
        Me.txtFormatoCxC.Visible = False
        '
        'chkCascada
        '
        Me.chkCascada.AutoSize = True
        Me.chkCascada.Location = New System.Drawing.Point(807, 558)
        Me.chkCascada.Name = "chkCascada"
        Me.chkCascada.Size = New System.Drawing.Size(355, 17)
        Me.chkCascada.TabIndex = 123
        Me.chkCascada.Text = "En inventario mostrar botón para actualización de precios en cascada"
        Me.chkCascada.UseVisualStyleBackColor = True
        Me.chkCascada.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkCanceladas)
        Me.GroupBox1.Controls.Add(Me.chkAgruparNota)
        Me.GroupBox1.Controls.Add(Me.chkFacturas)
        Me.GroupBox1.Controls.Add(Me.chkTotalesLinea)
        Me.GroupBox1.Location = New System.Drawing.Point(609, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(217, 116)
        Me.GroupBox1.TabIndex = 124
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Al momento de realizar el corte"
        '
        'chkCanceladas
        '
        Me.chkCanceladas.AutoSize = True
        Me.chkCanceladas.Location = New System.Drawing.Point(26, 43)
        Me.chkCanceladas.Name = "chkCanceladas"
        Me.chkCanceladas.Size = New System.Drawing.Size(148, 17)
        Me.chkCanceladas.TabIndex = 101
        Me.chkCanceladas.TabStop = False
        Me.chkCanceladas.Text = "Mostrar notas canceladas"
        Me.chkCanceladas.UseVisualStyleBackColor = True
        '
        'chkAgruparNota
        '
        Me.chkAgruparNota.AutoSize = True
        Me.chkAgruparNota.Location = New System.Drawing.Point(26, 64)
        Me.chkAgruparNota.Name = "chkAgruparNota"
        Me.chkAgruparNota.Size = New System.Drawing.Size(140, 17)
        Me.chkAgruparNota.TabIndex = 102
        Me.chkAgruparNota.TabStop = False
        Me.chkAgruparNota.Text = "Agrupar por tipo de nota"
        Me.chkAgruparNota.UseVisualStyleBackColor = True
        '
        'chkFacturas
        '
        Me.chkFacturas.AutoSize = True
        Me.chkFacturas.Location = New System.Drawing.Point(26, 87)
        Me.chkFacturas.Name = "chkFacturas"
        Me.chkFacturas.Size = New System.Drawing.Size(171, 17)
        Me.chkFacturas.TabIndex = 103
        Me.chkFacturas.TabStop = False
        Me.chkFacturas.Text = "Mostrar facturados/pendientes"
        Me.chkFacturas.UseVisualStyleBackColor = True
        '
        'chkTotalesLinea
        '
        Me.chkTotalesLinea.AutoSize = True
        Me.chkTotalesLinea.Location = New System.Drawing.Point(26, 22)
        Me.chkTotalesLinea.Name = "chkTotalesLinea"
        Me.chkTotalesLinea.Size = New System.Drawing.Size(138, 17)
        Me.chkTotalesLinea.TabIndex = 100
        Me.chkTotalesLinea.TabStop = False
        Me.chkTotalesLinea.Text = "Mostrar totales por linea"
        Me.chkTotalesLinea.UseVisualStyleBackColor = True
        '
        'chkCobrador
        '
        Me.chkCobrador.AutoSize = True
        Me.chkCobrador.Location = New System.Drawing.Point(904, 218)
        Me.chkCobrador.Name = "chkCobrador"
        Me.chkCobrador.Size = New System.Drawing.Size(219, 17)
        Me.chkCobrador.TabIndex = 125
        Me.chkCobrador.Text = "Si es cobrador permitir edición de precios"
        Me.chkCobrador.UseVisualStyleBackColor = True
        Me.chkCobrador.Visible = False
        '
        'txtCancelar
        '
        Me.txtCancelar.Location = New System.Drawing.Point(757, 156)
        Me.txtCancelar.MaxLength = 8
        Me.txtCancelar.Name = "txtCancelar"
        Me.txtCancelar.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtCancelar.Size = New System.Drawing.Size(69, 20)
        Me.txtCancelar.TabIndex = 127
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(609, 159)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(142, 13)
        Me.Label11.TabIndex = 126
        Me.Label11.Text = "Clave maestra cancelar nota"
        '
        'chkCorreos
        '
        Me.chkCorreos.AutoSize = True
        Me.chkCorreos.Location = New System.Drawing.Point(50, 378)
        Me.chkCorreos.Name = "chkCorreos"
        Me.chkCorreos.Size = New System.Drawing.Size(136, 17)
        Me.chkCorreos.TabIndex = 30
        Me.chkCorreos.Text = "Enviar correo de cortes"
        Me.chkCorreos.UseVisualStyleBackColor = True
        '
        'txtEnviarA
        '
        Me.txtEnviarA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtEnviarA.Azul = False
        Me.txtEnviarA.BackColor = System.Drawing.SystemColors.Control
        Me.txtEnviarA.Bloqueado = False
        Me.txtEnviarA.ButtonVisible = False
        Me.txtEnviarA.Fecha = New Date(CType(0, Long))
        Me.txtEnviarA.Hora = Nothing
        Me.txtEnviarA.Location = New System.Drawing.Point(194, 376)
        Me.txtEnviarA.MaxCaracteres = 80
        Me.txtEnviarA.Name = "txtEnviarA"
        Me.txtEnviarA.Oracion = True
        Me.txtEnviarA.Password = False
        Me.txtEnviarA.PoderEscribir = True
        Me.txtEnviarA.Rojo = False
        Me.txtEnviarA.Size = New System.Drawing.Size(431, 20)
        Me.txtEnviarA.TabIndex = 31
        Me.txtEnviarA.Texto = ""
        Me.txtEnviarA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtEnviarA.Valor = 0R
        Me.txtEnviarA.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(575, 183)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(176, 13)
        Me.Label12.TabIndex = 131
        Me.Label12.Text = "Clave maestra permitir devoluciones"
        '
        'txtDevoluciones
        '
        Me.txtDevoluciones.Location = New System.Drawing.Point(757, 180)
        Me.txtDevoluciones.MaxLength = 8
        Me.txtDevoluciones.Name = "txtDevoluciones"
        Me.txtDevoluciones.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtDevoluciones.Size = New System.Drawing.Size(69, 20)
        Me.txtDevoluciones.TabIndex = 132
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
        Me.txtCaracteres.Location = New System.Drawing.Point(432, 288)
        Me.txtCaracteres.MaxCaracteres = 16
        Me.txtCaracteres.Name = "txtCaracteres"
        Me.txtCaracteres.Oracion = False
        Me.txtCaracteres.Password = False
        Me.txtCaracteres.PoderEscribir = True
        Me.txtCaracteres.Rojo = False
        Me.txtCaracteres.Size = New System.Drawing.Size(26, 20)
        Me.txtCaracteres.TabIndex = 134
        Me.txtCaracteres.Texto = ""
        Me.txtCaracteres.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Caracteres
        Me.txtCaracteres.Valor = 0R
        Me.txtCaracteres.Visible = False
        '
        'lblCaracteres
        '
        Me.lblCaracteres.AutoSize = True
        Me.lblCaracteres.Location = New System.Drawing.Point(352, 338)
        Me.lblCaracteres.Name = "lblCaracteres"
        Me.lblCaracteres.Size = New System.Drawing.Size(77, 13)
        Me.lblCaracteres.TabIndex = 28
        Me.lblCaracteres.Text = "Ancho del rollo"
        '
        'cboTipoImpresora
        '
        Me.cboTipoImpresora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoImpresora.FormattingEnabled = True
        Me.cboTipoImpresora.Items.AddRange(New Object() {"80 mm", "58 mm"})
        Me.cboTipoImpresora.Location = New System.Drawing.Point(432, 334)
        Me.cboTipoImpresora.Name = "cboTipoImpresora"
        Me.cboTipoImpresora.Size = New System.Drawing.Size(75, 21)
        Me.cboTipoImpresora.TabIndex = 29
        '
        'chkBloqMas
        '
        Me.chkBloqMas.AutoSize = True
        Me.chkBloqMas.Location = New System.Drawing.Point(607, 219)
        Me.chkBloqMas.Name = "chkBloqMas"
        Me.chkBloqMas.Size = New System.Drawing.Size(144, 17)
        Me.chkBloqMas.TabIndex = 135
        Me.chkBloqMas.Text = "Bloquear botones [+] y [-]"
        Me.chkBloqMas.UseVisualStyleBackColor = True
        '
        'chkBloqF4
        '
        Me.chkBloqF4.AutoSize = True
        Me.chkBloqF4.Location = New System.Drawing.Point(607, 243)
        Me.chkBloqF4.Name = "chkBloqF4"
        Me.chkBloqF4.Size = New System.Drawing.Size(89, 17)
        Me.chkBloqF4.TabIndex = 136
        Me.chkBloqF4.Text = "Bloquear [F4]"
        Me.chkBloqF4.UseVisualStyleBackColor = True
        '
        'chk50
        '
        Me.chk50.AutoSize = True
        Me.chk50.Location = New System.Drawing.Point(607, 266)
        Me.chk50.Name = "chk50"
        Me.chk50.Size = New System.Drawing.Size(150, 17)
        Me.chk50.TabIndex = 137
        Me.chk50.Text = "Redondear a 50 centavos"
        Me.chk50.UseVisualStyleBackColor = True
        '
        'PanelTouch
        '
        Me.PanelTouch.Controls.Add(Me.txtColumnas)
        Me.PanelTouch.Controls.Add(Me.Label13)
        Me.PanelTouch.Controls.Add(Me.txtRenglones)
        Me.PanelTouch.Controls.Add(Me.Label4)
        Me.PanelTouch.Location = New System.Drawing.Point(574, 292)
        Me.PanelTouch.Name = "PanelTouch"
        Me.PanelTouch.Size = New System.Drawing.Size(233, 63)
        Me.PanelTouch.TabIndex = 138
        Me.PanelTouch.Visible = False
        '
        'txtColumnas
        '
        Me.txtColumnas.Location = New System.Drawing.Point(89, 35)
        Me.txtColumnas.MaxLength = 2
        Me.txtColumnas.Name = "txtColumnas"
        Me.txtColumnas.Size = New System.Drawing.Size(43, 20)
        Me.txtColumnas.TabIndex = 56
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(31, 38)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 13)
        Me.Label13.TabIndex = 55
        Me.Label13.Text = "Columnas"
        '
        'txtRenglones
        '
        Me.txtRenglones.Location = New System.Drawing.Point(89, 9)
        Me.txtRenglones.MaxLength = 2
        Me.txtRenglones.Name = "txtRenglones"
        Me.txtRenglones.Size = New System.Drawing.Size(43, 20)
        Me.txtRenglones.TabIndex = 54
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(26, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "Renglones"
        '
        'frmParametrosPOS2020
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(850, 439)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelTouch)
        Me.Controls.Add(Me.chk50)
        Me.Controls.Add(Me.chkBloqF4)
        Me.Controls.Add(Me.chkBloqMas)
        Me.Controls.Add(Me.cboTipoImpresora)
        Me.Controls.Add(Me.txtCaracteres)
        Me.Controls.Add(Me.lblCaracteres)
        Me.Controls.Add(Me.txtDevoluciones)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtEnviarA)
        Me.Controls.Add(Me.chkCloud)
        Me.Controls.Add(Me.chkCorreos)
        Me.Controls.Add(Me.txtCancelar)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.chkCobrador)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkCascada)
        Me.Controls.Add(Me.txtFormatoCxC)
        Me.Controls.Add(Me.chkFormatoCXC)
        Me.Controls.Add(Me.chkBarraPOS)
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
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnTA)
        Me.Controls.Add(Me.chkTA)
        Me.Controls.Add(Me.cboImpresora)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.optPagados)
        Me.Controls.Add(Me.optActivos)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkCorteZ)
        Me.Controls.Add(Me.chkCorteCiego)
        Me.Controls.Add(Me.chkFormasPago)
        Me.Controls.Add(Me.txtCaja)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmParametrosPOS2020"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Parámetros POS (Punto de venta)"
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PanelTouch.ResumeLayout(False)
        Me.PanelTouch.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCaja As ClassLibrary1.UserControl1
    Friend WithEvents chkFormasPago As System.Windows.Forms.CheckBox
    Friend WithEvents chkCorteCiego As System.Windows.Forms.CheckBox
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents chkCorteZ As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optActivos As System.Windows.Forms.RadioButton
    Friend WithEvents optPagados As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboImpresora As System.Windows.Forms.ComboBox
    Friend WithEvents chkTA As System.Windows.Forms.CheckBox
    Friend WithEvents btnTA As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents optCajero As System.Windows.Forms.RadioButton
    Friend WithEvents optDia As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents optCobro As System.Windows.Forms.RadioButton
    Friend WithEvents optVentaCobro As System.Windows.Forms.RadioButton
    Friend WithEvents optVentas As System.Windows.Forms.RadioButton
    Friend WithEvents radConsecutivo As System.Windows.Forms.RadioButton
    Friend WithEvents radReiniciar As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkPromociones As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents optPreguntar As System.Windows.Forms.RadioButton
    Friend WithEvents optSiempre As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkAbiertas As System.Windows.Forms.CheckBox
    Friend WithEvents chkGrande As System.Windows.Forms.CheckBox
    Friend WithEvents chkCredito As System.Windows.Forms.CheckBox
    Friend WithEvents chkBascula As System.Windows.Forms.CheckBox
    Friend WithEvents ComboPorts As System.Windows.Forms.ComboBox
    Friend WithEvents lblPuerto As System.Windows.Forms.Label
    Friend WithEvents chkAutoConversiones As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEliminar As System.Windows.Forms.TextBox
    Friend WithEvents chkTallasColores As System.Windows.Forms.CheckBox
    Friend WithEvents chkCloud As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoretiros As System.Windows.Forms.CheckBox
    Friend WithEvents txtMonto As ClassLibrary1.UserControl1
    Friend WithEvents btnMontos As System.Windows.Forms.Button
    Friend WithEvents chkMultiples As System.Windows.Forms.CheckBox
    Friend WithEvents chkAbajo As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrecio As System.Windows.Forms.CheckBox
    Friend WithEvents btnEtiquetaBascula As System.Windows.Forms.Button
    Friend WithEvents chkEtiquetas As System.Windows.Forms.CheckBox
    Friend WithEvents chkAgrupar As System.Windows.Forms.CheckBox
    Friend WithEvents txtEditar As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnClock As System.Windows.Forms.Button
    Friend WithEvents chkCliente As System.Windows.Forms.CheckBox
    Friend WithEvents btnConfTicket As System.Windows.Forms.Button
    Friend WithEvents chkCerrarVenta As System.Windows.Forms.CheckBox
    Friend WithEvents chkApertura As System.Windows.Forms.CheckBox
    Friend WithEvents chkComision As System.Windows.Forms.CheckBox
    Friend WithEvents chkAdicionales As System.Windows.Forms.CheckBox
    Friend WithEvents chkMantenerAbiertas As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkSinCorte As System.Windows.Forms.CheckBox
    Friend WithEvents chkDiaPrevio As System.Windows.Forms.CheckBox
    Friend WithEvents chkCxCPOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkBarraPOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkFormatoCXC As System.Windows.Forms.CheckBox
    Friend WithEvents txtFormatoCxC As ClassLibrary1.UserControl1
    Friend WithEvents chkCascada As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCanceladas As System.Windows.Forms.CheckBox
    Friend WithEvents chkAgruparNota As System.Windows.Forms.CheckBox
    Friend WithEvents chkFacturas As System.Windows.Forms.CheckBox
    Friend WithEvents chkTotalesLinea As System.Windows.Forms.CheckBox
    Friend WithEvents optNoImprimir As System.Windows.Forms.RadioButton
    Friend WithEvents btnConfCorreo As System.Windows.Forms.Button
    Friend WithEvents chkCobrador As System.Windows.Forms.CheckBox
    Friend WithEvents txtCancelar As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkCorreos As System.Windows.Forms.CheckBox
    Friend WithEvents txtEnviarA As ClassLibrary1.UserControl1
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtDevoluciones As System.Windows.Forms.TextBox
    Friend WithEvents txtCaracteres As ClassLibrary1.UserControl1
    Friend WithEvents lblCaracteres As System.Windows.Forms.Label
    Friend WithEvents btnImpresoras As System.Windows.Forms.Button
    Friend WithEvents cboTipoImpresora As System.Windows.Forms.ComboBox
    Friend WithEvents chkBloqMas As System.Windows.Forms.CheckBox
    Friend WithEvents chkBloqF4 As System.Windows.Forms.CheckBox
    Friend WithEvents chk50 As System.Windows.Forms.CheckBox
    Friend WithEvents PanelTouch As System.Windows.Forms.Panel
    Friend WithEvents txtColumnas As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtRenglones As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
