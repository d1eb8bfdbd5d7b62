Partial Class frmPOS
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnNuevo = New System.Windows.Forms.Button
        Me.btnAdicionales = New System.Windows.Forms.Button
        Me.lblComision = New System.Windows.Forms.Label
        Me.txtComision = New ClassLibrary1.UserControl1
        Me.btnVenta8 = New System.Windows.Forms.Button
        Me.btnVenta7 = New System.Windows.Forms.Button
        Me.btnVenta6 = New System.Windows.Forms.Button
        Me.btnVenta5 = New System.Windows.Forms.Button
        Me.btnVenta4 = New System.Windows.Forms.Button
        Me.btnVenta3 = New System.Windows.Forms.Button
        Me.btnVenta2 = New System.Windows.Forms.Button
        Me.btnCambio = New System.Windows.Forms.Button
        Me.btnGrabar = New System.Windows.Forms.Button
        Me.txtCambio = New ClassLibrary1.UserControl1
        Me.txtPago = New ClassLibrary1.UserControl1
        Me.btnImprimir = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.lblCambio = New System.Windows.Forms.Label
        Me.lblPago = New System.Windows.Forms.Label
        Me.btnVenta1 = New System.Windows.Forms.Button
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.tmrPosicionar = New System.Windows.Forms.Timer(Me.components)
        Me.tmrID = New System.Windows.Forms.Timer(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.panelNotas = New System.Windows.Forms.Panel
        Me.panelMagic = New System.Windows.Forms.Panel
        Me.btnCFDI = New System.Windows.Forms.Button
        Me.btnConsultaTicket = New System.Windows.Forms.Button
        Me.btnAltaInventario = New System.Windows.Forms.Button
        Me.btnAltaCliente = New System.Windows.Forms.Button
        Me.btnCorteZ = New System.Windows.Forms.Button
        Me.btnCorteY = New System.Windows.Forms.Button
        Me.btnAbonoCxC = New System.Windows.Forms.Button
        Me.btnRetiroDetallado = New System.Windows.Forms.Button
        Me.btnRetiroSimple = New System.Windows.Forms.Button
        Me.btnDevoluciones = New System.Windows.Forms.Button
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.txtIVA = New ClassLibrary1.UserControl1
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtIEPS = New ClassLibrary1.UserControl1
        Me.txtTotal = New ClassLibrary1.UserControl1
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtSubtotalAntes = New ClassLibrary1.UserControl1
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtDescuento = New ClassLibrary1.UserControl1
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtSubtotal = New ClassLibrary1.UserControl1
        Me.Label8 = New System.Windows.Forms.Label
        Me.panelPrecios = New System.Windows.Forms.Panel
        Me.gridPrecios = New System.Windows.Forms.DataGridView
        Me.Grid = New System.Windows.Forms.DataGridView
        Me.gridDescuento = New System.Windows.Forms.DataGridView
        Me.tmrSplit = New System.Windows.Forms.Timer(Me.components)
        Me.tmrTA = New System.Windows.Forms.Timer(Me.components)
        Me.tmrRevisaPago = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.tmrBascula = New System.Windows.Forms.Timer(Me.components)
        Me.tmrRevisaPagoCredito = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPosicionarPrecios = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAñadir = New System.Windows.Forms.Timer(Me.components)
        Me.picTop = New System.Windows.Forms.PictureBox
        Me.lblCliente = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblUsuario = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lblCredi = New System.Windows.Forms.Label
        Me.lblTal = New System.Windows.Forms.Label
        Me.btnSig = New System.Windows.Forms.Button
        Me.btnAnt = New System.Windows.Forms.Button
        Me.btnFiltro = New System.Windows.Forms.Button
        Me.btnEnlazar = New System.Windows.Forms.Button
        Me.picTema = New System.Windows.Forms.PictureBox
        Me.txtCaja = New ClassLibrary1.UserControl1
        Me.Label1 = New System.Windows.Forms.Label
        Me.groupCobrador = New System.Windows.Forms.Panel
        Me.btnShow = New System.Windows.Forms.Button
        Me.txtID = New ClassLibrary1.UserControl1
        Me.lblID = New System.Windows.Forms.Label
        Me.txtPartidas = New ClassLibrary1.UserControl1
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtDescuentoGeneral = New ClassLibrary1.UserControl1
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtArticulos = New ClassLibrary1.UserControl1
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblNota = New System.Windows.Forms.Label
        Me.txtFolio = New ClassLibrary1.UserControl1
        Me.cboPrecio = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblFecha = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.btnCliente = New System.Windows.Forms.Button
        Me.lblAbierta = New System.Windows.Forms.Label
        Me.btnRetiros = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnSimilares = New System.Windows.Forms.Button
        Me.lblSaldo = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnQuanolia = New System.Windows.Forms.Button
        Me.btnObservaciones = New System.Windows.Forms.Button
        Me.txtSaldo = New ClassLibrary1.UserControl1
        Me.txtNombreCliente = New ClassLibrary1.UserControl1
        Me.txtFecha = New ClassLibrary1.UserControl1
        Me.txtUsuario = New ClassLibrary1.UserControl1
        Me.txtCliente = New ClassLibrary1.UserControl1
        Me.Panel2.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.panelNotas.SuspendLayout()
        Me.panelMagic.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelPrecios.SuspendLayout()
        CType(Me.gridPrecios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridDescuento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.picTema, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupCobrador.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GrayText
        Me.Panel2.Controls.Add(Me.btnNuevo)
        Me.Panel2.Controls.Add(Me.btnAdicionales)
        Me.Panel2.Controls.Add(Me.lblComision)
        Me.Panel2.Controls.Add(Me.txtComision)
        Me.Panel2.Controls.Add(Me.btnVenta8)
        Me.Panel2.Controls.Add(Me.btnVenta7)
        Me.Panel2.Controls.Add(Me.btnVenta6)
        Me.Panel2.Controls.Add(Me.btnVenta5)
        Me.Panel2.Controls.Add(Me.btnVenta4)
        Me.Panel2.Controls.Add(Me.btnVenta3)
        Me.Panel2.Controls.Add(Me.btnVenta2)
        Me.Panel2.Controls.Add(Me.btnCambio)
        Me.Panel2.Controls.Add(Me.btnGrabar)
        Me.Panel2.Controls.Add(Me.txtCambio)
        Me.Panel2.Controls.Add(Me.txtPago)
        Me.Panel2.Controls.Add(Me.btnImprimir)
        Me.Panel2.Controls.Add(Me.btnCancelar)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Controls.Add(Me.lblCambio)
        Me.Panel2.Controls.Add(Me.lblPago)
        Me.Panel2.Controls.Add(Me.btnVenta1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 667)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1364, 46)
        Me.Panel2.TabIndex = 17
        '
        'btnNuevo
        '
        Me.btnNuevo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Image = My.Resources.Resources._new
        Me.btnNuevo.Location = New System.Drawing.Point(895, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(67, 46)
        Me.btnNuevo.TabIndex = 106
        Me.btnNuevo.Text = "Nuevo"
        Me.btnNuevo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNuevo.UseVisualStyleBackColor = True
        Me.btnNuevo.Visible = False
        '
        'btnAdicionales
        '
        Me.btnAdicionales.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAdicionales.Image = My.Resources.Resources._32X32
        Me.btnAdicionales.Location = New System.Drawing.Point(962, 0)
        Me.btnAdicionales.Name = "btnAdicionales"
        Me.btnAdicionales.Size = New System.Drawing.Size(67, 46)
        Me.btnAdicionales.TabIndex = 105
        Me.btnAdicionales.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAdicionales.UseVisualStyleBackColor = True
        Me.btnAdicionales.Visible = False
        '
        'lblComision
        '
        Me.lblComision.AutoSize = True
        Me.lblComision.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComision.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblComision.Location = New System.Drawing.Point(824, 3)
        Me.lblComision.Name = "lblComision"
        Me.lblComision.Size = New System.Drawing.Size(57, 13)
        Me.lblComision.TabIndex = 104
        Me.lblComision.Text = "Comisión"
        '
        'txtComision
        '
        Me.txtComision.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtComision.Azul = False
        Me.txtComision.BackColor = System.Drawing.Color.DarkGray
        Me.txtComision.Bloqueado = False
        Me.txtComision.ButtonVisible = False
        Me.txtComision.Enabled = False
        Me.txtComision.Fecha = New Date(CType(0, Long))
        Me.txtComision.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComision.Hora = Nothing
        Me.txtComision.Location = New System.Drawing.Point(827, 19)
        Me.txtComision.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.txtComision.MaxCaracteres = 0
        Me.txtComision.Name = "txtComision"
        Me.txtComision.Oracion = False
        Me.txtComision.Password = False
        Me.txtComision.PoderEscribir = True
        Me.txtComision.Rojo = False
        Me.txtComision.Size = New System.Drawing.Size(75, 24)
        Me.txtComision.TabIndex = 103
        Me.txtComision.Texto = Nothing
        Me.txtComision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtComision.Valor = 0
        '
        'btnVenta8
        '
        Me.btnVenta8.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta8.Enabled = False
        Me.btnVenta8.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta8.Image = My.Resources.Resources.label_sale_blue
        Me.btnVenta8.Location = New System.Drawing.Point(567, 0)
        Me.btnVenta8.Name = "btnVenta8"
        Me.btnVenta8.Size = New System.Drawing.Size(81, 46)
        Me.btnVenta8.TabIndex = 102
        Me.btnVenta8.Tag = "8"
        Me.btnVenta8.UseVisualStyleBackColor = True
        '
        'btnVenta7
        '
        Me.btnVenta7.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta7.Enabled = False
        Me.btnVenta7.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta7.Image = My.Resources.Resources.label_sale_blue
        Me.btnVenta7.Location = New System.Drawing.Point(486, 0)
        Me.btnVenta7.Name = "btnVenta7"
        Me.btnVenta7.Size = New System.Drawing.Size(81, 46)
        Me.btnVenta7.TabIndex = 101
        Me.btnVenta7.Tag = "7"
        Me.btnVenta7.UseVisualStyleBackColor = True
        '
        'btnVenta6
        '
        Me.btnVenta6.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta6.Enabled = False
        Me.btnVenta6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta6.Image = My.Resources.Resources.label_sale_blue
        Me.btnVenta6.Location = New System.Drawing.Point(405, 0)
        Me.btnVenta6.Name = "btnVenta6"
        Me.btnVenta6.Size = New System.Drawing.Size(81, 46)
        Me.btnVenta6.TabIndex = 100
        Me.btnVenta6.Tag = "6"
        Me.btnVenta6.UseVisualStyleBackColor = True
        '
        'btnVenta5
        '
        Me.btnVenta5.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta5.Enabled = False
        Me.btnVenta5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta5.Image = My.Resources.Resources.label_sale_blue
        Me.btnVenta5.Location = New System.Drawing.Point(324, 0)
        Me.btnVenta5.Name = "btnVenta5"
        Me.btnVenta5.Size = New System.Drawing.Size(81, 46)
        Me.btnVenta5.TabIndex = 99
        Me.btnVenta5.Tag = "5"
        Me.btnVenta5.UseVisualStyleBackColor = True
        '
        'btnVenta4
        '
        Me.btnVenta4.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta4.Enabled = False
        Me.btnVenta4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta4.Image = My.Resources.Resources.label_sale_blue
        Me.btnVenta4.Location = New System.Drawing.Point(243, 0)
        Me.btnVenta4.Name = "btnVenta4"
        Me.btnVenta4.Size = New System.Drawing.Size(81, 46)
        Me.btnVenta4.TabIndex = 98
        Me.btnVenta4.Tag = "4"
        Me.btnVenta4.UseVisualStyleBackColor = True
        '
        'btnVenta3
        '
        Me.btnVenta3.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta3.Enabled = False
        Me.btnVenta3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta3.Image = My.Resources.Resources.label_sale_blue
        Me.btnVenta3.Location = New System.Drawing.Point(162, 0)
        Me.btnVenta3.Name = "btnVenta3"
        Me.btnVenta3.Size = New System.Drawing.Size(81, 46)
        Me.btnVenta3.TabIndex = 97
        Me.btnVenta3.Tag = "3"
        Me.btnVenta3.UseVisualStyleBackColor = True
        '
        'btnVenta2
        '
        Me.btnVenta2.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta2.Enabled = False
        Me.btnVenta2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta2.Image = My.Resources.Resources.label_sale_blue
        Me.btnVenta2.Location = New System.Drawing.Point(81, 0)
        Me.btnVenta2.Name = "btnVenta2"
        Me.btnVenta2.Size = New System.Drawing.Size(81, 46)
        Me.btnVenta2.TabIndex = 96
        Me.btnVenta2.Tag = "2"
        Me.btnVenta2.UseVisualStyleBackColor = True
        '
        'btnCambio
        '
        Me.btnCambio.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCambio.Image = My.Resources.Resources.gnome_system_users
        Me.btnCambio.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCambio.Location = New System.Drawing.Point(1029, 0)
        Me.btnCambio.Name = "btnCambio"
        Me.btnCambio.Size = New System.Drawing.Size(67, 46)
        Me.btnCambio.TabIndex = 67
        Me.btnCambio.Text = "Usuarios"
        Me.btnCambio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCambio.UseVisualStyleBackColor = True
        '
        'btnGrabar
        '
        Me.btnGrabar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnGrabar.Image = My.Resources.Resources.save__1_
        Me.btnGrabar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnGrabar.Location = New System.Drawing.Point(1096, 0)
        Me.btnGrabar.Name = "btnGrabar"
        Me.btnGrabar.Size = New System.Drawing.Size(67, 46)
        Me.btnGrabar.TabIndex = 66
        Me.btnGrabar.Text = "Grabar"
        Me.btnGrabar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnGrabar.UseVisualStyleBackColor = True
        '
        'txtCambio
        '
        Me.txtCambio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCambio.Azul = False
        Me.txtCambio.BackColor = System.Drawing.Color.DarkGray
        Me.txtCambio.Bloqueado = False
        Me.txtCambio.ButtonVisible = False
        Me.txtCambio.Enabled = False
        Me.txtCambio.Fecha = New Date(CType(0, Long))
        Me.txtCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCambio.Hora = Nothing
        Me.txtCambio.Location = New System.Drawing.Point(742, 19)
        Me.txtCambio.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.txtCambio.MaxCaracteres = 0
        Me.txtCambio.Name = "txtCambio"
        Me.txtCambio.Oracion = False
        Me.txtCambio.Password = False
        Me.txtCambio.PoderEscribir = True
        Me.txtCambio.Rojo = False
        Me.txtCambio.Size = New System.Drawing.Size(75, 24)
        Me.txtCambio.TabIndex = 65
        Me.txtCambio.Texto = Nothing
        Me.txtCambio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtCambio.Valor = 0
        '
        'txtPago
        '
        Me.txtPago.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPago.Azul = False
        Me.txtPago.BackColor = System.Drawing.Color.DarkGray
        Me.txtPago.Bloqueado = False
        Me.txtPago.ButtonVisible = False
        Me.txtPago.Enabled = False
        Me.txtPago.Fecha = New Date(CType(0, Long))
        Me.txtPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPago.Hora = Nothing
        Me.txtPago.Location = New System.Drawing.Point(657, 19)
        Me.txtPago.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtPago.MaxCaracteres = 0
        Me.txtPago.Name = "txtPago"
        Me.txtPago.Oracion = False
        Me.txtPago.Password = False
        Me.txtPago.PoderEscribir = True
        Me.txtPago.Rojo = False
        Me.txtPago.Size = New System.Drawing.Size(79, 24)
        Me.txtPago.TabIndex = 64
        Me.txtPago.Texto = Nothing
        Me.txtPago.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtPago.Valor = 0
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Image = My.Resources.Resources.printer
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnImprimir.Location = New System.Drawing.Point(1163, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(67, 46)
        Me.btnImprimir.TabIndex = 61
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnImprimir.UseVisualStyleBackColor = True
        Me.btnImprimir.Visible = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancelar.Image = My.Resources.Resources._1370831245_cancel
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancelar.Location = New System.Drawing.Point(1230, 0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(67, 46)
        Me.btnCancelar.TabIndex = 60
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        Me.btnCancelar.Visible = False
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1370831291_close
        Me.btnCerrar.Location = New System.Drawing.Point(1297, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(67, 46)
        Me.btnCerrar.TabIndex = 59
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblCambio
        '
        Me.lblCambio.AutoSize = True
        Me.lblCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCambio.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblCambio.Location = New System.Drawing.Point(739, 3)
        Me.lblCambio.Name = "lblCambio"
        Me.lblCambio.Size = New System.Drawing.Size(48, 13)
        Me.lblCambio.TabIndex = 5
        Me.lblCambio.Text = "Cambio"
        '
        'lblPago
        '
        Me.lblPago.AutoSize = True
        Me.lblPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPago.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblPago.Location = New System.Drawing.Point(654, 3)
        Me.lblPago.Name = "lblPago"
        Me.lblPago.Size = New System.Drawing.Size(36, 13)
        Me.lblPago.TabIndex = 5
        Me.lblPago.Text = "Pago"
        '
        'btnVenta1
        '
        Me.btnVenta1.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta1.Image = My.Resources.Resources.label_sale_blue
        Me.btnVenta1.Location = New System.Drawing.Point(0, 0)
        Me.btnVenta1.Name = "btnVenta1"
        Me.btnVenta1.Size = New System.Drawing.Size(81, 46)
        Me.btnVenta1.TabIndex = 0
        Me.btnVenta1.Tag = "1"
        Me.btnVenta1.Text = "Cred"
        Me.btnVenta1.UseVisualStyleBackColor = True
        '
        'tmrPosicionar
        '
        Me.tmrPosicionar.Interval = 10
        '
        'tmrID
        '
        Me.tmrID.Interval = 200
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 123)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.panelNotas)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.panelPrecios)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Grid)
        Me.SplitContainer1.Panel2.Controls.Add(Me.gridDescuento)
        Me.SplitContainer1.Size = New System.Drawing.Size(1364, 544)
        Me.SplitContainer1.SplitterDistance = 154
        Me.SplitContainer1.TabIndex = 100
        '
        'panelNotas
        '
        Me.panelNotas.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.panelNotas.Controls.Add(Me.panelMagic)
        Me.panelNotas.Controls.Add(Me.picLogo)
        Me.panelNotas.Controls.Add(Me.txtIVA)
        Me.panelNotas.Controls.Add(Me.Label9)
        Me.panelNotas.Controls.Add(Me.txtIEPS)
        Me.panelNotas.Controls.Add(Me.txtTotal)
        Me.panelNotas.Controls.Add(Me.Label14)
        Me.panelNotas.Controls.Add(Me.Label11)
        Me.panelNotas.Controls.Add(Me.txtSubtotalAntes)
        Me.panelNotas.Controls.Add(Me.Label5)
        Me.panelNotas.Controls.Add(Me.txtDescuento)
        Me.panelNotas.Controls.Add(Me.Label6)
        Me.panelNotas.Controls.Add(Me.txtSubtotal)
        Me.panelNotas.Controls.Add(Me.Label8)
        Me.panelNotas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelNotas.Location = New System.Drawing.Point(0, 0)
        Me.panelNotas.Name = "panelNotas"
        Me.panelNotas.Size = New System.Drawing.Size(154, 544)
        Me.panelNotas.TabIndex = 100
        '
        'panelMagic
        '
        Me.panelMagic.Controls.Add(Me.btnCFDI)
        Me.panelMagic.Controls.Add(Me.btnConsultaTicket)
        Me.panelMagic.Controls.Add(Me.btnAltaInventario)
        Me.panelMagic.Controls.Add(Me.btnAltaCliente)
        Me.panelMagic.Controls.Add(Me.btnCorteZ)
        Me.panelMagic.Controls.Add(Me.btnCorteY)
        Me.panelMagic.Controls.Add(Me.btnAbonoCxC)
        Me.panelMagic.Controls.Add(Me.btnRetiroDetallado)
        Me.panelMagic.Controls.Add(Me.btnRetiroSimple)
        Me.panelMagic.Controls.Add(Me.btnDevoluciones)
        Me.panelMagic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelMagic.Location = New System.Drawing.Point(0, 0)
        Me.panelMagic.Name = "panelMagic"
        Me.panelMagic.Size = New System.Drawing.Size(154, 544)
        Me.panelMagic.TabIndex = 5
        '
        'btnCFDI
        '
        Me.btnCFDI.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnCFDI.Enabled = False
        Me.btnCFDI.Image = My.Resources.Resources.xml1
        Me.btnCFDI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCFDI.Location = New System.Drawing.Point(0, 360)
        Me.btnCFDI.Name = "btnCFDI"
        Me.btnCFDI.Size = New System.Drawing.Size(154, 46)
        Me.btnCFDI.TabIndex = 26
        Me.btnCFDI.Text = "CFDI"
        Me.btnCFDI.UseVisualStyleBackColor = True
        '
        'btnConsultaTicket
        '
        Me.btnConsultaTicket.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnConsultaTicket.Image = My.Resources.Resources.consultar
        Me.btnConsultaTicket.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConsultaTicket.Location = New System.Drawing.Point(0, 406)
        Me.btnConsultaTicket.Name = "btnConsultaTicket"
        Me.btnConsultaTicket.Size = New System.Drawing.Size(154, 46)
        Me.btnConsultaTicket.TabIndex = 25
        Me.btnConsultaTicket.Text = "Consulta Ticket"
        Me.btnConsultaTicket.UseVisualStyleBackColor = True
        '
        'btnAltaInventario
        '
        Me.btnAltaInventario.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnAltaInventario.Image = My.Resources.Resources.diagram_v2_18
        Me.btnAltaInventario.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAltaInventario.Location = New System.Drawing.Point(0, 452)
        Me.btnAltaInventario.Name = "btnAltaInventario"
        Me.btnAltaInventario.Size = New System.Drawing.Size(154, 46)
        Me.btnAltaInventario.TabIndex = 24
        Me.btnAltaInventario.Text = "Alta Producto"
        Me.btnAltaInventario.UseVisualStyleBackColor = True
        '
        'btnAltaCliente
        '
        Me.btnAltaCliente.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnAltaCliente.Image = My.Resources.Resources.users_2
        Me.btnAltaCliente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAltaCliente.Location = New System.Drawing.Point(0, 498)
        Me.btnAltaCliente.Name = "btnAltaCliente"
        Me.btnAltaCliente.Size = New System.Drawing.Size(154, 46)
        Me.btnAltaCliente.TabIndex = 23
        Me.btnAltaCliente.Text = "Alta Cliente"
        Me.btnAltaCliente.UseVisualStyleBackColor = True
        '
        'btnCorteZ
        '
        Me.btnCorteZ.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnCorteZ.Image = My.Resources.Resources.closed_folder_light_grey
        Me.btnCorteZ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCorteZ.Location = New System.Drawing.Point(0, 230)
        Me.btnCorteZ.Name = "btnCorteZ"
        Me.btnCorteZ.Size = New System.Drawing.Size(154, 46)
        Me.btnCorteZ.TabIndex = 22
        Me.btnCorteZ.Text = "Corte Z"
        Me.btnCorteZ.UseVisualStyleBackColor = True
        '
        'btnCorteY
        '
        Me.btnCorteY.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnCorteY.Image = My.Resources.Resources.closed_folder_green
        Me.btnCorteY.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCorteY.Location = New System.Drawing.Point(0, 184)
        Me.btnCorteY.Name = "btnCorteY"
        Me.btnCorteY.Size = New System.Drawing.Size(154, 46)
        Me.btnCorteY.TabIndex = 21
        Me.btnCorteY.Text = "Corte Y"
        Me.btnCorteY.UseVisualStyleBackColor = True
        '
        'btnAbonoCxC
        '
        Me.btnAbonoCxC.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnAbonoCxC.Image = My.Resources.Resources.emblem_money
        Me.btnAbonoCxC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAbonoCxC.Location = New System.Drawing.Point(0, 138)
        Me.btnAbonoCxC.Name = "btnAbonoCxC"
        Me.btnAbonoCxC.Size = New System.Drawing.Size(154, 46)
        Me.btnAbonoCxC.TabIndex = 20
        Me.btnAbonoCxC.Text = "Abono CxC"
        Me.btnAbonoCxC.UseVisualStyleBackColor = True
        '
        'btnRetiroDetallado
        '
        Me.btnRetiroDetallado.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnRetiroDetallado.Image = My.Resources.Resources.money
        Me.btnRetiroDetallado.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRetiroDetallado.Location = New System.Drawing.Point(0, 92)
        Me.btnRetiroDetallado.Name = "btnRetiroDetallado"
        Me.btnRetiroDetallado.Size = New System.Drawing.Size(154, 46)
        Me.btnRetiroDetallado.TabIndex = 16
        Me.btnRetiroDetallado.Text = "Retiro Detallado"
        Me.btnRetiroDetallado.UseVisualStyleBackColor = True
        '
        'btnRetiroSimple
        '
        Me.btnRetiroSimple.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnRetiroSimple.Image = My.Resources.Resources.money_dollar
        Me.btnRetiroSimple.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRetiroSimple.Location = New System.Drawing.Point(0, 46)
        Me.btnRetiroSimple.Name = "btnRetiroSimple"
        Me.btnRetiroSimple.Size = New System.Drawing.Size(154, 46)
        Me.btnRetiroSimple.TabIndex = 15
        Me.btnRetiroSimple.Text = "Movimiento en caja"
        Me.btnRetiroSimple.UseVisualStyleBackColor = True
        '
        'btnDevoluciones
        '
        Me.btnDevoluciones.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnDevoluciones.Image = My.Resources.Resources.subtract_from_cart
        Me.btnDevoluciones.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDevoluciones.Location = New System.Drawing.Point(0, 0)
        Me.btnDevoluciones.Name = "btnDevoluciones"
        Me.btnDevoluciones.Size = New System.Drawing.Size(154, 46)
        Me.btnDevoluciones.TabIndex = 14
        Me.btnDevoluciones.Text = "Devoluciones"
        Me.btnDevoluciones.UseVisualStyleBackColor = True
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.Color.White
        Me.picLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picLogo.Image = My.Resources.Resources.Banner_POS2015
        Me.picLogo.Location = New System.Drawing.Point(0, 0)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(154, 544)
        Me.picLogo.TabIndex = 4
        Me.picLogo.TabStop = False
        '
        'txtIVA
        '
        Me.txtIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIVA.Azul = False
        Me.txtIVA.BackColor = System.Drawing.Color.DarkGray
        Me.txtIVA.Bloqueado = False
        Me.txtIVA.ButtonVisible = False
        Me.txtIVA.Enabled = False
        Me.txtIVA.Fecha = New Date(CType(0, Long))
        Me.txtIVA.Hora = Nothing
        Me.txtIVA.Location = New System.Drawing.Point(5, 493)
        Me.txtIVA.MaxCaracteres = 0
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.PoderEscribir = True
        Me.txtIVA.Rojo = False
        Me.txtIVA.Size = New System.Drawing.Size(66, 20)
        Me.txtIVA.TabIndex = 2
        Me.txtIVA.Texto = Nothing
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtIVA.Valor = 0
        Me.txtIVA.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 478)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "IVA"
        Me.Label9.Visible = False
        '
        'txtIEPS
        '
        Me.txtIEPS.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIEPS.Azul = False
        Me.txtIEPS.BackColor = System.Drawing.Color.DarkGray
        Me.txtIEPS.Bloqueado = False
        Me.txtIEPS.ButtonVisible = False
        Me.txtIEPS.Enabled = False
        Me.txtIEPS.Fecha = New Date(CType(0, Long))
        Me.txtIEPS.Hora = Nothing
        Me.txtIEPS.Location = New System.Drawing.Point(2, 451)
        Me.txtIEPS.MaxCaracteres = 0
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.PoderEscribir = True
        Me.txtIEPS.Rojo = False
        Me.txtIEPS.Size = New System.Drawing.Size(66, 20)
        Me.txtIEPS.TabIndex = 2
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtIEPS.Valor = 0
        Me.txtIEPS.Visible = False
        '
        'txtTotal
        '
        Me.txtTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtTotal.Azul = False
        Me.txtTotal.BackColor = System.Drawing.Color.DarkGray
        Me.txtTotal.Bloqueado = False
        Me.txtTotal.ButtonVisible = False
        Me.txtTotal.Enabled = False
        Me.txtTotal.Fecha = New Date(CType(0, Long))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(26, 519)
        Me.txtTotal.MaxCaracteres = 0
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = True
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(66, 20)
        Me.txtTotal.TabIndex = 2
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtTotal.Valor = 0
        Me.txtTotal.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(5, 435)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(31, 13)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "IEPS"
        Me.Label14.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(-16, 523)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(36, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Total"
        Me.Label11.Visible = False
        '
        'txtSubtotalAntes
        '
        Me.txtSubtotalAntes.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubtotalAntes.Azul = False
        Me.txtSubtotalAntes.BackColor = System.Drawing.Color.DarkGray
        Me.txtSubtotalAntes.Bloqueado = False
        Me.txtSubtotalAntes.ButtonVisible = False
        Me.txtSubtotalAntes.Enabled = False
        Me.txtSubtotalAntes.Fecha = New Date(CType(0, Long))
        Me.txtSubtotalAntes.Hora = Nothing
        Me.txtSubtotalAntes.Location = New System.Drawing.Point(0, 336)
        Me.txtSubtotalAntes.MaxCaracteres = 0
        Me.txtSubtotalAntes.Name = "txtSubtotalAntes"
        Me.txtSubtotalAntes.Oracion = False
        Me.txtSubtotalAntes.Password = False
        Me.txtSubtotalAntes.PoderEscribir = True
        Me.txtSubtotalAntes.Rojo = False
        Me.txtSubtotalAntes.Size = New System.Drawing.Size(66, 20)
        Me.txtSubtotalAntes.TabIndex = 2
        Me.txtSubtotalAntes.Texto = Nothing
        Me.txtSubtotalAntes.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtSubtotalAntes.Valor = 0
        Me.txtSubtotalAntes.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(2, 321)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Subtotal"
        Me.Label5.Visible = False
        '
        'txtDescuento
        '
        Me.txtDescuento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescuento.Azul = False
        Me.txtDescuento.BackColor = System.Drawing.Color.DarkGray
        Me.txtDescuento.Bloqueado = False
        Me.txtDescuento.ButtonVisible = False
        Me.txtDescuento.Enabled = False
        Me.txtDescuento.Fecha = New Date(CType(0, Long))
        Me.txtDescuento.Hora = Nothing
        Me.txtDescuento.Location = New System.Drawing.Point(0, 372)
        Me.txtDescuento.MaxCaracteres = 0
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Oracion = False
        Me.txtDescuento.Password = False
        Me.txtDescuento.PoderEscribir = True
        Me.txtDescuento.Rojo = False
        Me.txtDescuento.Size = New System.Drawing.Size(432, 20)
        Me.txtDescuento.TabIndex = 2
        Me.txtDescuento.Texto = Nothing
        Me.txtDescuento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtDescuento.Valor = 0
        Me.txtDescuento.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 357)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Descuento"
        Me.Label6.Visible = False
        '
        'txtSubtotal
        '
        Me.txtSubtotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubtotal.Azul = False
        Me.txtSubtotal.BackColor = System.Drawing.Color.DarkGray
        Me.txtSubtotal.Bloqueado = False
        Me.txtSubtotal.ButtonVisible = False
        Me.txtSubtotal.Enabled = False
        Me.txtSubtotal.Fecha = New Date(CType(0, Long))
        Me.txtSubtotal.Hora = Nothing
        Me.txtSubtotal.Location = New System.Drawing.Point(-4, 410)
        Me.txtSubtotal.MaxCaracteres = 0
        Me.txtSubtotal.Name = "txtSubtotal"
        Me.txtSubtotal.Oracion = False
        Me.txtSubtotal.Password = False
        Me.txtSubtotal.PoderEscribir = True
        Me.txtSubtotal.Rojo = False
        Me.txtSubtotal.Size = New System.Drawing.Size(66, 20)
        Me.txtSubtotal.TabIndex = 2
        Me.txtSubtotal.Texto = Nothing
        Me.txtSubtotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtSubtotal.Valor = 0
        Me.txtSubtotal.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(-1, 395)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Subtotal"
        Me.Label8.Visible = False
        '
        'panelPrecios
        '
        Me.panelPrecios.Controls.Add(Me.gridPrecios)
        Me.panelPrecios.Location = New System.Drawing.Point(582, 42)
        Me.panelPrecios.Name = "panelPrecios"
        Me.panelPrecios.Size = New System.Drawing.Size(177, 206)
        Me.panelPrecios.TabIndex = 125
        Me.panelPrecios.Visible = False
        '
        'gridPrecios
        '
        Me.gridPrecios.AllowUserToAddRows = False
        Me.gridPrecios.AllowUserToDeleteRows = False
        Me.gridPrecios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridPrecios.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridPrecios.Location = New System.Drawing.Point(7, 4)
        Me.gridPrecios.Name = "gridPrecios"
        Me.gridPrecios.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridPrecios.Size = New System.Drawing.Size(164, 199)
        Me.gridPrecios.TabIndex = 0
        '
        'Grid
        '
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.Location = New System.Drawing.Point(0, 0)
        Me.Grid.Name = "Grid"
        Me.Grid.Size = New System.Drawing.Size(1206, 451)
        Me.Grid.TabIndex = 127
        '
        'gridDescuento
        '
        Me.gridDescuento.AllowUserToAddRows = False
        Me.gridDescuento.AllowUserToDeleteRows = False
        Me.gridDescuento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDescuento.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gridDescuento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridDescuento.Location = New System.Drawing.Point(0, 451)
        Me.gridDescuento.Name = "gridDescuento"
        Me.gridDescuento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridDescuento.Size = New System.Drawing.Size(1206, 93)
        Me.gridDescuento.TabIndex = 126
        Me.gridDescuento.Visible = False
        '
        'tmrSplit
        '
        Me.tmrSplit.Interval = 500
        '
        'tmrTA
        '
        Me.tmrTA.Interval = 500
        '
        'tmrBascula
        '
        Me.tmrBascula.Interval = 500
        '
        'tmrPosicionarPrecios
        '
        Me.tmrPosicionarPrecios.Interval = 20
        '
        'tmrAñadir
        '
        Me.tmrAñadir.Interval = 200
        '
        'picTop
        '
        Me.picTop.Image = My.Resources.Resources.imagen_pos5
        Me.picTop.Location = New System.Drawing.Point(0, 0)
        Me.picTop.Name = "picTop"
        Me.picTop.Size = New System.Drawing.Size(1200, 105)
        Me.picTop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picTop.TabIndex = 124
        Me.picTop.TabStop = False
        '
        'lblCliente
        '
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Location = New System.Drawing.Point(34, 71)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(39, 13)
        Me.lblCliente.TabIndex = 83
        Me.lblCliente.Text = "Cliente"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.Color.Red
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.White
        Me.lblStatus.Location = New System.Drawing.Point(153, 37)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(234, 20)
        Me.lblStatus.TabIndex = 87
        Me.lblStatus.Text = "DOCUMENTO CANCELADO"
        Me.lblStatus.Visible = False
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.Location = New System.Drawing.Point(30, 40)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(43, 13)
        Me.lblUsuario.TabIndex = 80
        Me.lblUsuario.Text = "Usuario"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.DimGray
        Me.Panel4.Controls.Add(Me.lblCredi)
        Me.Panel4.Controls.Add(Me.lblTal)
        Me.Panel4.Controls.Add(Me.btnSig)
        Me.Panel4.Controls.Add(Me.btnAnt)
        Me.Panel4.Controls.Add(Me.btnFiltro)
        Me.Panel4.Controls.Add(Me.btnEnlazar)
        Me.Panel4.Controls.Add(Me.picTema)
        Me.Panel4.Controls.Add(Me.txtCaja)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.groupCobrador)
        Me.Panel4.Controls.Add(Me.txtPartidas)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.txtDescuentoGeneral)
        Me.Panel4.Controls.Add(Me.Label16)
        Me.Panel4.Controls.Add(Me.txtArticulos)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.lblNota)
        Me.Panel4.Controls.Add(Me.txtFolio)
        Me.Panel4.Controls.Add(Me.cboPrecio)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 95)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1364, 28)
        Me.Panel4.TabIndex = 92
        '
        'lblCredi
        '
        Me.lblCredi.AutoSize = True
        Me.lblCredi.BackColor = System.Drawing.Color.White
        Me.lblCredi.Location = New System.Drawing.Point(293, 9)
        Me.lblCredi.Name = "lblCredi"
        Me.lblCredi.Size = New System.Drawing.Size(87, 13)
        Me.lblCredi.TabIndex = 104
        Me.lblCredi.Text = "Mandar a crédito"
        Me.lblCredi.Visible = False
        '
        'lblTal
        '
        Me.lblTal.AutoSize = True
        Me.lblTal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTal.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTal.Location = New System.Drawing.Point(1126, 7)
        Me.lblTal.Name = "lblTal"
        Me.lblTal.Size = New System.Drawing.Size(45, 13)
        Me.lblTal.TabIndex = 103
        Me.lblTal.Text = "Label2"
        Me.lblTal.Visible = False
        '
        'btnSig
        '
        Me.btnSig.Enabled = False
        Me.btnSig.Image = My.Resources.Resources.forward__1_
        Me.btnSig.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSig.Location = New System.Drawing.Point(1082, 1)
        Me.btnSig.Name = "btnSig"
        Me.btnSig.Size = New System.Drawing.Size(37, 26)
        Me.btnSig.TabIndex = 102
        Me.btnSig.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSig.UseVisualStyleBackColor = True
        Me.btnSig.Visible = False
        '
        'btnAnt
        '
        Me.btnAnt.Enabled = False
        Me.btnAnt.Image = My.Resources.Resources.back
        Me.btnAnt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnt.Location = New System.Drawing.Point(1039, 1)
        Me.btnAnt.Name = "btnAnt"
        Me.btnAnt.Size = New System.Drawing.Size(37, 26)
        Me.btnAnt.TabIndex = 101
        Me.btnAnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAnt.UseVisualStyleBackColor = True
        Me.btnAnt.Visible = False
        '
        'btnFiltro
        '
        Me.btnFiltro.Image = My.Resources.Resources.filtro_inteligente
        Me.btnFiltro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFiltro.Location = New System.Drawing.Point(967, 2)
        Me.btnFiltro.Name = "btnFiltro"
        Me.btnFiltro.Size = New System.Drawing.Size(66, 23)
        Me.btnFiltro.TabIndex = 100
        Me.btnFiltro.Text = "Filtro"
        Me.btnFiltro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnFiltro.UseVisualStyleBackColor = True
        Me.btnFiltro.Visible = False
        '
        'btnEnlazar
        '
        Me.btnEnlazar.Image = My.Resources.Resources.chain
        Me.btnEnlazar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnlazar.Location = New System.Drawing.Point(888, 2)
        Me.btnEnlazar.Name = "btnEnlazar"
        Me.btnEnlazar.Size = New System.Drawing.Size(67, 23)
        Me.btnEnlazar.TabIndex = 6
        Me.btnEnlazar.Text = "Enlazar"
        Me.btnEnlazar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEnlazar.UseVisualStyleBackColor = True
        Me.btnEnlazar.Visible = False
        '
        'picTema
        '
        Me.picTema.Image = My.Resources.Resources.gnome_settings_theme
        Me.picTema.Location = New System.Drawing.Point(5, 5)
        Me.picTema.Name = "picTema"
        Me.picTema.Size = New System.Drawing.Size(20, 19)
        Me.picTema.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picTema.TabIndex = 99
        Me.picTema.TabStop = False
        '
        'txtCaja
        '
        Me.txtCaja.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCaja.Azul = False
        Me.txtCaja.BackColor = System.Drawing.Color.DarkGray
        Me.txtCaja.Bloqueado = False
        Me.txtCaja.ButtonVisible = False
        Me.txtCaja.Enabled = False
        Me.txtCaja.Fecha = New Date(CType(0, Long))
        Me.txtCaja.Hora = Nothing
        Me.txtCaja.Location = New System.Drawing.Point(57, 4)
        Me.txtCaja.MaxCaracteres = 0
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.Oracion = False
        Me.txtCaja.Password = False
        Me.txtCaja.PoderEscribir = True
        Me.txtCaja.Rojo = False
        Me.txtCaja.Size = New System.Drawing.Size(24, 20)
        Me.txtCaja.TabIndex = 98
        Me.txtCaja.Texto = ""
        Me.txtCaja.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCaja.Valor = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(28, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 97
        Me.Label1.Text = "Caja"
        '
        'groupCobrador
        '
        Me.groupCobrador.Controls.Add(Me.btnShow)
        Me.groupCobrador.Controls.Add(Me.txtID)
        Me.groupCobrador.Controls.Add(Me.lblID)
        Me.groupCobrador.Dock = System.Windows.Forms.DockStyle.Right
        Me.groupCobrador.Location = New System.Drawing.Point(1187, 0)
        Me.groupCobrador.Name = "groupCobrador"
        Me.groupCobrador.Size = New System.Drawing.Size(177, 28)
        Me.groupCobrador.TabIndex = 96
        '
        'btnShow
        '
        Me.btnShow.Location = New System.Drawing.Point(120, 3)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(54, 23)
        Me.btnShow.TabIndex = 2
        Me.btnShow.Text = "Mostrar"
        Me.btnShow.UseVisualStyleBackColor = True
        '
        'txtID
        '
        Me.txtID.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtID.Azul = False
        Me.txtID.BackColor = System.Drawing.Color.DarkGray
        Me.txtID.Bloqueado = False
        Me.txtID.ButtonVisible = False
        Me.txtID.Fecha = New Date(CType(0, Long))
        Me.txtID.Hora = Nothing
        Me.txtID.Location = New System.Drawing.Point(75, 4)
        Me.txtID.MaxCaracteres = 0
        Me.txtID.Name = "txtID"
        Me.txtID.Oracion = False
        Me.txtID.Password = False
        Me.txtID.PoderEscribir = True
        Me.txtID.Rojo = False
        Me.txtID.Size = New System.Drawing.Size(48, 20)
        Me.txtID.TabIndex = 1
        Me.txtID.Texto = ""
        Me.txtID.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtID.Valor = 0
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.ForeColor = System.Drawing.Color.White
        Me.lblID.Location = New System.Drawing.Point(3, 7)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(71, 13)
        Me.lblID.TabIndex = 0
        Me.lblID.Text = "[F11] ID Nota"
        '
        'txtPartidas
        '
        Me.txtPartidas.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPartidas.Azul = False
        Me.txtPartidas.BackColor = System.Drawing.Color.DarkGray
        Me.txtPartidas.Bloqueado = False
        Me.txtPartidas.ButtonVisible = False
        Me.txtPartidas.Enabled = False
        Me.txtPartidas.Fecha = New Date(CType(0, Long))
        Me.txtPartidas.Hora = Nothing
        Me.txtPartidas.Location = New System.Drawing.Point(840, 4)
        Me.txtPartidas.MaxCaracteres = 0
        Me.txtPartidas.Name = "txtPartidas"
        Me.txtPartidas.Oracion = False
        Me.txtPartidas.Password = False
        Me.txtPartidas.PoderEscribir = True
        Me.txtPartidas.Rojo = False
        Me.txtPartidas.Size = New System.Drawing.Size(36, 20)
        Me.txtPartidas.TabIndex = 91
        Me.txtPartidas.Texto = ""
        Me.txtPartidas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtPartidas.Valor = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(792, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 90
        Me.Label7.Text = "Partidas"
        '
        'txtDescuentoGeneral
        '
        Me.txtDescuentoGeneral.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescuentoGeneral.Azul = False
        Me.txtDescuentoGeneral.BackColor = System.Drawing.Color.DarkGray
        Me.txtDescuentoGeneral.Bloqueado = False
        Me.txtDescuentoGeneral.ButtonVisible = False
        Me.txtDescuentoGeneral.Enabled = False
        Me.txtDescuentoGeneral.Fecha = New Date(CType(0, Long))
        Me.txtDescuentoGeneral.Hora = Nothing
        Me.txtDescuentoGeneral.Location = New System.Drawing.Point(527, 5)
        Me.txtDescuentoGeneral.MaxCaracteres = 0
        Me.txtDescuentoGeneral.Name = "txtDescuentoGeneral"
        Me.txtDescuentoGeneral.Oracion = False
        Me.txtDescuentoGeneral.Password = False
        Me.txtDescuentoGeneral.PoderEscribir = True
        Me.txtDescuentoGeneral.Rojo = False
        Me.txtDescuentoGeneral.Size = New System.Drawing.Size(31, 20)
        Me.txtDescuentoGeneral.TabIndex = 91
        Me.txtDescuentoGeneral.Texto = Nothing
        Me.txtDescuentoGeneral.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtDescuentoGeneral.Valor = 0
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(474, 9)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 13)
        Me.Label16.TabIndex = 90
        Me.Label16.Text = "% Descto"
        '
        'txtArticulos
        '
        Me.txtArticulos.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtArticulos.Azul = False
        Me.txtArticulos.BackColor = System.Drawing.Color.DarkGray
        Me.txtArticulos.Bloqueado = False
        Me.txtArticulos.ButtonVisible = False
        Me.txtArticulos.Enabled = False
        Me.txtArticulos.Fecha = New Date(CType(0, Long))
        Me.txtArticulos.Hora = Nothing
        Me.txtArticulos.Location = New System.Drawing.Point(751, 4)
        Me.txtArticulos.MaxCaracteres = 0
        Me.txtArticulos.Name = "txtArticulos"
        Me.txtArticulos.Oracion = False
        Me.txtArticulos.Password = False
        Me.txtArticulos.PoderEscribir = True
        Me.txtArticulos.Rojo = False
        Me.txtArticulos.Size = New System.Drawing.Size(36, 20)
        Me.txtArticulos.TabIndex = 89
        Me.txtArticulos.Texto = ""
        Me.txtArticulos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtArticulos.Valor = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(702, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 13)
        Me.Label10.TabIndex = 88
        Me.Label10.Text = "Articulos"
        '
        'lblNota
        '
        Me.lblNota.AutoSize = True
        Me.lblNota.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNota.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblNota.Location = New System.Drawing.Point(85, 2)
        Me.lblNota.Name = "lblNota"
        Me.lblNota.Size = New System.Drawing.Size(171, 25)
        Me.lblNota.TabIndex = 86
        Me.lblNota.Text = "TIPO DE NOTA"
        '
        'txtFolio
        '
        Me.txtFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolio.Azul = False
        Me.txtFolio.BackColor = System.Drawing.Color.DarkGray
        Me.txtFolio.Bloqueado = False
        Me.txtFolio.ButtonVisible = False
        Me.txtFolio.Enabled = False
        Me.txtFolio.Fecha = New Date(CType(0, Long))
        Me.txtFolio.Hora = Nothing
        Me.txtFolio.Location = New System.Drawing.Point(424, 5)
        Me.txtFolio.MaxCaracteres = 0
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(37, 20)
        Me.txtFolio.TabIndex = 82
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtFolio.Valor = 0
        '
        'cboPrecio
        '
        Me.cboPrecio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrecio.Enabled = False
        Me.cboPrecio.FormattingEnabled = True
        Me.cboPrecio.Location = New System.Drawing.Point(614, 4)
        Me.cboPrecio.Name = "cboPrecio"
        Me.cboPrecio.Size = New System.Drawing.Size(79, 21)
        Me.cboPrecio.TabIndex = 85
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(571, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 13)
        Me.Label12.TabIndex = 84
        Me.Label12.Text = "Precio"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(392, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 79
        Me.Label3.Text = "Folio"
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(36, 11)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(37, 13)
        Me.lblFecha.TabIndex = 83
        Me.lblFecha.Text = "Fecha"
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblTotal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.lblTotal.Location = New System.Drawing.Point(1202, 0)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(162, 73)
        Me.lblTotal.TabIndex = 95
        Me.lblTotal.Text = "0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCliente
        '
        Me.btnCliente.Enabled = False
        Me.btnCliente.Image = My.Resources.Resources._1368223923_User_Card
        Me.btnCliente.Location = New System.Drawing.Point(399, 67)
        Me.btnCliente.Name = "btnCliente"
        Me.btnCliente.Size = New System.Drawing.Size(29, 23)
        Me.btnCliente.TabIndex = 123
        Me.btnCliente.UseVisualStyleBackColor = True
        '
        'lblAbierta
        '
        Me.lblAbierta.AutoSize = True
        Me.lblAbierta.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblAbierta.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbierta.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblAbierta.Location = New System.Drawing.Point(805, 67)
        Me.lblAbierta.Name = "lblAbierta"
        Me.lblAbierta.Size = New System.Drawing.Size(143, 25)
        Me.lblAbierta.TabIndex = 125
        Me.lblAbierta.Text = "Nota Abierta"
        Me.lblAbierta.Visible = False
        '
        'btnRetiros
        '
        Me.btnRetiros.Image = My.Resources.Resources._1366496725_money
        Me.btnRetiros.Location = New System.Drawing.Point(165, 7)
        Me.btnRetiros.Name = "btnRetiros"
        Me.btnRetiros.Size = New System.Drawing.Size(29, 23)
        Me.btnRetiros.TabIndex = 126
        Me.btnRetiros.UseVisualStyleBackColor = True
        Me.btnRetiros.Visible = False
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources._1366496725_money
        Me.Button1.Location = New System.Drawing.Point(197, 7)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(29, 23)
        Me.Button1.TabIndex = 126
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnSimilares
        '
        Me.btnSimilares.Location = New System.Drawing.Point(965, 66)
        Me.btnSimilares.Name = "btnSimilares"
        Me.btnSimilares.Size = New System.Drawing.Size(75, 23)
        Me.btnSimilares.TabIndex = 127
        Me.btnSimilares.Text = "Similares"
        Me.btnSimilares.UseVisualStyleBackColor = True
        Me.btnSimilares.Visible = False
        '
        'lblSaldo
        '
        Me.lblSaldo.AutoSize = True
        Me.lblSaldo.BackColor = System.Drawing.Color.Transparent
        Me.lblSaldo.Location = New System.Drawing.Point(442, 53)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(34, 13)
        Me.lblSaldo.TabIndex = 129
        Me.lblSaldo.Text = "Saldo"
        Me.lblSaldo.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.preferences_desktop_keyboard_icon
        Me.PictureBox1.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 130
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.btnQuanolia)
        Me.Panel1.Controls.Add(Me.btnObservaciones)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lblSaldo)
        Me.Panel1.Controls.Add(Me.txtSaldo)
        Me.Panel1.Controls.Add(Me.btnSimilares)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.btnRetiros)
        Me.Panel1.Controls.Add(Me.lblAbierta)
        Me.Panel1.Controls.Add(Me.btnCliente)
        Me.Panel1.Controls.Add(Me.txtNombreCliente)
        Me.Panel1.Controls.Add(Me.lblTotal)
        Me.Panel1.Controls.Add(Me.txtFecha)
        Me.Panel1.Controls.Add(Me.lblFecha)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.txtUsuario)
        Me.Panel1.Controls.Add(Me.lblUsuario)
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.Controls.Add(Me.txtCliente)
        Me.Panel1.Controls.Add(Me.lblCliente)
        Me.Panel1.Controls.Add(Me.picTop)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1364, 123)
        Me.Panel1.TabIndex = 96
        '
        'btnQuanolia
        '
        Me.btnQuanolia.Location = New System.Drawing.Point(965, 40)
        Me.btnQuanolia.Name = "btnQuanolia"
        Me.btnQuanolia.Size = New System.Drawing.Size(75, 23)
        Me.btnQuanolia.TabIndex = 132
        Me.btnQuanolia.Text = "Quanolia"
        Me.btnQuanolia.UseVisualStyleBackColor = True
        '
        'btnObservaciones
        '
        Me.btnObservaciones.Location = New System.Drawing.Point(1046, 66)
        Me.btnObservaciones.Name = "btnObservaciones"
        Me.btnObservaciones.Size = New System.Drawing.Size(93, 23)
        Me.btnObservaciones.TabIndex = 131
        Me.btnObservaciones.Text = "Observaciones"
        Me.btnObservaciones.UseVisualStyleBackColor = True
        Me.btnObservaciones.Visible = False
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
        Me.txtSaldo.Location = New System.Drawing.Point(440, 69)
        Me.txtSaldo.MaxCaracteres = 0
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Oracion = False
        Me.txtSaldo.Password = False
        Me.txtSaldo.PoderEscribir = True
        Me.txtSaldo.Rojo = False
        Me.txtSaldo.Size = New System.Drawing.Size(74, 20)
        Me.txtSaldo.TabIndex = 128
        Me.txtSaldo.Texto = ""
        Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Moneda
        Me.txtSaldo.Valor = 0
        Me.txtSaldo.Visible = False
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreCliente.Azul = False
        Me.txtNombreCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreCliente.Bloqueado = False
        Me.txtNombreCliente.ButtonVisible = False
        Me.txtNombreCliente.Enabled = False
        Me.txtNombreCliente.Fecha = New Date(CType(0, Long))
        Me.txtNombreCliente.Hora = Nothing
        Me.txtNombreCliente.Location = New System.Drawing.Point(157, 69)
        Me.txtNombreCliente.MaxCaracteres = 16
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.PoderEscribir = True
        Me.txtNombreCliente.Rojo = False
        Me.txtNombreCliente.Size = New System.Drawing.Size(238, 20)
        Me.txtNombreCliente.TabIndex = 122
        Me.txtNombreCliente.Texto = ""
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtNombreCliente.Valor = 0
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.Azul = False
        Me.txtFecha.BackColor = System.Drawing.Color.DarkGray
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Enabled = False
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(77, 8)
        Me.txtFecha.MaxCaracteres = 0
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(84, 20)
        Me.txtFecha.TabIndex = 88
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.Azul = False
        Me.txtUsuario.BackColor = System.Drawing.Color.DarkGray
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(77, 37)
        Me.txtUsuario.MaxCaracteres = 0
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(58, 20)
        Me.txtUsuario.TabIndex = 81
        Me.txtUsuario.Texto = ""
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtUsuario.Valor = 0
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.Azul = False
        Me.txtCliente.BackColor = System.Drawing.Color.DarkGray
        Me.txtCliente.Bloqueado = False
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Enabled = False
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(77, 68)
        Me.txtCliente.MaxCaracteres = 0
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.PoderEscribir = True
        Me.txtCliente.Rojo = False
        Me.txtCliente.Size = New System.Drawing.Size(74, 20)
        Me.txtCliente.TabIndex = 84
        Me.txtCliente.Texto = ""
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Texto
        Me.txtCliente.Valor = 0
        '
        'frmPOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnNuevo
        Me.ClientSize = New System.Drawing.Size(1364, 713)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmPOS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RenreRo.net, Punto de Venta"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.panelNotas.ResumeLayout(False)
        Me.panelNotas.PerformLayout()
        Me.panelMagic.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelPrecios.ResumeLayout(False)
        CType(Me.gridPrecios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridDescuento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.picTema, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupCobrador.ResumeLayout(False)
        Me.groupCobrador.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
