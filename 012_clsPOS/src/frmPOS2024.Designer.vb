Partial Class frmPOS2024
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPOS2024))
        Me.panelDown = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnAdicionales = New System.Windows.Forms.Button()
        Me.btnVenta8 = New System.Windows.Forms.Button()
        Me.btnVenta7 = New System.Windows.Forms.Button()
        Me.btnVenta6 = New System.Windows.Forms.Button()
        Me.btnVenta5 = New System.Windows.Forms.Button()
        Me.btnVenta4 = New System.Windows.Forms.Button()
        Me.btnVenta3 = New System.Windows.Forms.Button()
        Me.btnVenta2 = New System.Windows.Forms.Button()
        Me.btnEnvio = New System.Windows.Forms.Button()
        Me.btnGrabar = New System.Windows.Forms.Button()
        Me.txtCambio = New ClassLibrary1.UserControl1()
        Me.txtPago = New ClassLibrary1.UserControl1()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblCambio = New System.Windows.Forms.Label()
        Me.lblPago = New System.Windows.Forms.Label()
        Me.btnVenta1 = New System.Windows.Forms.Button()
        Me.lblComision = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblVendedor = New System.Windows.Forms.Label()
        Me.cboVendedor = New System.Windows.Forms.ComboBox()
        Me.imgDevolucion = New System.Windows.Forms.PictureBox()
        Me.imgSync = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblSaldo = New System.Windows.Forms.Label()
        Me.txtSaldo = New ClassLibrary1.UserControl1()
        Me.btnCliente = New System.Windows.Forms.Button()
        Me.txtNombreCliente = New ClassLibrary1.UserControl1()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnRutas = New System.Windows.Forms.Button()
        Me.lblCredi = New System.Windows.Forms.Label()
        Me.btnEnlazar = New System.Windows.Forms.Button()
        Me.picTema = New System.Windows.Forms.PictureBox()
        Me.txtCaja = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.groupCobrador = New System.Windows.Forms.Panel()
        Me.btnShow = New System.Windows.Forms.Button()
        Me.txtID = New ClassLibrary1.UserControl1()
        Me.lblID = New System.Windows.Forms.Label()
        Me.txtPartidas = New ClassLibrary1.UserControl1()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDescuentoGeneral = New ClassLibrary1.UserControl1()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtArticulos = New ClassLibrary1.UserControl1()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblNota = New System.Windows.Forms.Label()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.cboPrecio = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.picTop = New System.Windows.Forms.PictureBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.panelNotas = New System.Windows.Forms.Panel()
        Me.panelMagic = New System.Windows.Forms.Panel()
        Me.btnSelectivo = New System.Windows.Forms.Button()
        Me.btnRapida = New System.Windows.Forms.Button()
        Me.btnUltimo = New System.Windows.Forms.Button()
        Me.btnCorteZ = New System.Windows.Forms.Button()
        Me.btnCorteY = New System.Windows.Forms.Button()
        Me.btnAbonoCxC = New System.Windows.Forms.Button()
        Me.btnCreditos = New System.Windows.Forms.Button()
        Me.btnCFDI = New System.Windows.Forms.Button()
        Me.btnConsultaTicket = New System.Windows.Forms.Button()
        Me.btnAltaInventario = New System.Windows.Forms.Button()
        Me.btnAltaCliente = New System.Windows.Forms.Button()
        Me.btnRetiroDetallado = New System.Windows.Forms.Button()
        Me.btnRetiroSimple = New System.Windows.Forms.Button()
        Me.btnPedidos = New System.Windows.Forms.Button()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.txtIVA = New ClassLibrary1.UserControl1()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtIEPS = New ClassLibrary1.UserControl1()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSubtotalAntes = New ClassLibrary1.UserControl1()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDescuento = New ClassLibrary1.UserControl1()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSubtotal = New ClassLibrary1.UserControl1()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.panelPrecios = New System.Windows.Forms.Panel()
        Me.gridPrecios = New System.Windows.Forms.DataGridView()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.PanelTouch = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.panelInventario = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnSig = New System.Windows.Forms.Button()
        Me.btnAnt = New System.Windows.Forms.Button()
        Me.panelLineas = New System.Windows.Forms.Panel()
        Me.btnMuestra = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnPagar = New System.Windows.Forms.Button()
        Me.panelTags = New System.Windows.Forms.Panel()
        Me.lblObservaciones = New System.Windows.Forms.Label()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtComision = New ClassLibrary1.UserControl1()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.lblAbierta = New System.Windows.Forms.Label()
        Me.lblExistencia = New System.Windows.Forms.Label()
        Me.txtPDescto = New BigText.UserControl1()
        Me.lblPDescto = New System.Windows.Forms.Label()
        Me.txtCantidad = New BigText.UserControl1()
        Me.lblCantidad = New System.Windows.Forms.Label()
        Me.txtPrecio = New BigText.UserControl1()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtCodigo = New BigText.UserControl1()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.Borde = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.tmrPosicionar = New System.Windows.Forms.Timer(Me.components)
        Me.tmrMensaje = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLimpiar = New System.Windows.Forms.Timer(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tmrID = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCantidad = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPrecio = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCodigo = New System.Windows.Forms.Timer(Me.components)
        Me.PrintNordavio = New System.Drawing.Printing.PrintDocument()
        Me.PrintSysalor = New System.Drawing.Printing.PrintDocument()
        Me.panelDown.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.imgDevolucion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSync, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.picTema, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupCobrador.SuspendLayout()
        CType(Me.picTop, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.PanelTouch.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.panelLineas.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.panelTags.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panelDown
        '
        Me.panelDown.BackColor = System.Drawing.Color.DimGray
        Me.panelDown.Controls.Add(Me.PictureBox2)
        Me.panelDown.Controls.Add(Me.btnNuevo)
        Me.panelDown.Controls.Add(Me.btnAdicionales)
        Me.panelDown.Controls.Add(Me.btnVenta8)
        Me.panelDown.Controls.Add(Me.btnVenta7)
        Me.panelDown.Controls.Add(Me.btnVenta6)
        Me.panelDown.Controls.Add(Me.btnVenta5)
        Me.panelDown.Controls.Add(Me.btnVenta4)
        Me.panelDown.Controls.Add(Me.btnVenta3)
        Me.panelDown.Controls.Add(Me.btnVenta2)
        Me.panelDown.Controls.Add(Me.btnEnvio)
        Me.panelDown.Controls.Add(Me.btnGrabar)
        Me.panelDown.Controls.Add(Me.txtCambio)
        Me.panelDown.Controls.Add(Me.txtPago)
        Me.panelDown.Controls.Add(Me.btnImprimir)
        Me.panelDown.Controls.Add(Me.btnCancelar)
        Me.panelDown.Controls.Add(Me.btnCerrar)
        Me.panelDown.Controls.Add(Me.lblCambio)
        Me.panelDown.Controls.Add(Me.lblPago)
        Me.panelDown.Controls.Add(Me.btnVenta1)
        Me.panelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelDown.Location = New System.Drawing.Point(0, 708)
        Me.panelDown.Name = "panelDown"
        Me.panelDown.Size = New System.Drawing.Size(1362, 46)
        Me.panelDown.TabIndex = 18
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = My.Resources.Resources.solo_sapyme3
        Me.PictureBox2.Location = New System.Drawing.Point(436, 4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(271, 39)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 105
        Me.PictureBox2.TabStop = False
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Image = My.Resources.Resources.new1
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnNuevo.Location = New System.Drawing.Point(928, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(62, 46)
        Me.btnNuevo.TabIndex = 8
        Me.btnNuevo.Text = "Nuevo"
        Me.btnNuevo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNuevo.UseVisualStyleBackColor = True
        Me.btnNuevo.Visible = False
        '
        'btnAdicionales
        '
        Me.btnAdicionales.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAdicionales.Image = My.Resources.Resources._32X32
        Me.btnAdicionales.Location = New System.Drawing.Point(990, 0)
        Me.btnAdicionales.Name = "btnAdicionales"
        Me.btnAdicionales.Size = New System.Drawing.Size(62, 46)
        Me.btnAdicionales.TabIndex = 9
        Me.btnAdicionales.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAdicionales.UseVisualStyleBackColor = True
        Me.btnAdicionales.Visible = False
        '
        'btnVenta8
        '
        Me.btnVenta8.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta8.Enabled = False
        Me.btnVenta8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta8.Image = My.Resources.Resources.offer2
        Me.btnVenta8.Location = New System.Drawing.Point(504, 0)
        Me.btnVenta8.Name = "btnVenta8"
        Me.btnVenta8.Size = New System.Drawing.Size(72, 46)
        Me.btnVenta8.TabIndex = 7
        Me.btnVenta8.Tag = "8"
        Me.btnVenta8.UseVisualStyleBackColor = True
        Me.btnVenta8.Visible = False
        '
        'btnVenta7
        '
        Me.btnVenta7.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta7.Enabled = False
        Me.btnVenta7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta7.Image = My.Resources.Resources.offer
        Me.btnVenta7.Location = New System.Drawing.Point(432, 0)
        Me.btnVenta7.Name = "btnVenta7"
        Me.btnVenta7.Size = New System.Drawing.Size(72, 46)
        Me.btnVenta7.TabIndex = 6
        Me.btnVenta7.Tag = "7"
        Me.btnVenta7.UseVisualStyleBackColor = True
        Me.btnVenta7.Visible = False
        '
        'btnVenta6
        '
        Me.btnVenta6.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta6.Enabled = False
        Me.btnVenta6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta6.Image = My.Resources.Resources.offer2
        Me.btnVenta6.Location = New System.Drawing.Point(360, 0)
        Me.btnVenta6.Name = "btnVenta6"
        Me.btnVenta6.Size = New System.Drawing.Size(72, 46)
        Me.btnVenta6.TabIndex = 5
        Me.btnVenta6.Tag = "6"
        Me.btnVenta6.UseVisualStyleBackColor = True
        Me.btnVenta6.Visible = False
        '
        'btnVenta5
        '
        Me.btnVenta5.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta5.Enabled = False
        Me.btnVenta5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta5.Image = My.Resources.Resources.offer
        Me.btnVenta5.Location = New System.Drawing.Point(288, 0)
        Me.btnVenta5.Name = "btnVenta5"
        Me.btnVenta5.Size = New System.Drawing.Size(72, 46)
        Me.btnVenta5.TabIndex = 4
        Me.btnVenta5.Tag = "5"
        Me.btnVenta5.UseVisualStyleBackColor = True
        Me.btnVenta5.Visible = False
        '
        'btnVenta4
        '
        Me.btnVenta4.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta4.Enabled = False
        Me.btnVenta4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta4.Image = My.Resources.Resources.offer2
        Me.btnVenta4.Location = New System.Drawing.Point(216, 0)
        Me.btnVenta4.Name = "btnVenta4"
        Me.btnVenta4.Size = New System.Drawing.Size(72, 46)
        Me.btnVenta4.TabIndex = 3
        Me.btnVenta4.Tag = "4"
        Me.btnVenta4.UseVisualStyleBackColor = True
        Me.btnVenta4.Visible = False
        '
        'btnVenta3
        '
        Me.btnVenta3.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta3.Enabled = False
        Me.btnVenta3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta3.Image = My.Resources.Resources.offer
        Me.btnVenta3.Location = New System.Drawing.Point(144, 0)
        Me.btnVenta3.Name = "btnVenta3"
        Me.btnVenta3.Size = New System.Drawing.Size(72, 46)
        Me.btnVenta3.TabIndex = 2
        Me.btnVenta3.Tag = "3"
        Me.btnVenta3.UseVisualStyleBackColor = True
        Me.btnVenta3.Visible = False
        '
        'btnVenta2
        '
        Me.btnVenta2.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta2.Enabled = False
        Me.btnVenta2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta2.Image = My.Resources.Resources.offer2
        Me.btnVenta2.Location = New System.Drawing.Point(72, 0)
        Me.btnVenta2.Name = "btnVenta2"
        Me.btnVenta2.Size = New System.Drawing.Size(72, 46)
        Me.btnVenta2.TabIndex = 1
        Me.btnVenta2.Tag = "2"
        Me.btnVenta2.UseVisualStyleBackColor = True
        Me.btnVenta2.Visible = False
        '
        'btnEnvio
        '
        Me.btnEnvio.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEnvio.ForeColor = System.Drawing.Color.Red
        Me.btnEnvio.Image = My.Resources.Resources.recepcion1
        Me.btnEnvio.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnEnvio.Location = New System.Drawing.Point(1052, 0)
        Me.btnEnvio.Name = "btnEnvio"
        Me.btnEnvio.Size = New System.Drawing.Size(62, 46)
        Me.btnEnvio.TabIndex = 10
        Me.btnEnvio.Text = "Envio"
        Me.btnEnvio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnvio.UseVisualStyleBackColor = True
        Me.btnEnvio.Visible = False
        '
        'btnGrabar
        '
        Me.btnGrabar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnGrabar.Image = My.Resources.Resources.save
        Me.btnGrabar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnGrabar.Location = New System.Drawing.Point(1114, 0)
        Me.btnGrabar.Name = "btnGrabar"
        Me.btnGrabar.Size = New System.Drawing.Size(62, 46)
        Me.btnGrabar.TabIndex = 11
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
        Me.txtCambio.Fecha = New Date(CType(0, Long))
        Me.txtCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCambio.Hora = Nothing
        Me.txtCambio.Location = New System.Drawing.Point(822, 19)
        Me.txtCambio.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.txtCambio.MaxCaracteres = 0
        Me.txtCambio.Name = "txtCambio"
        Me.txtCambio.Oracion = False
        Me.txtCambio.Password = False
        Me.txtCambio.PoderEscribir = False
        Me.txtCambio.Rojo = True
        Me.txtCambio.Size = New System.Drawing.Size(92, 24)
        Me.txtCambio.TabIndex = 65
        Me.txtCambio.Texto = Nothing
        Me.txtCambio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero_Positivo
        Me.txtCambio.Valor = 0.0R
        '
        'txtPago
        '
        Me.txtPago.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPago.Azul = True
        Me.txtPago.BackColor = System.Drawing.Color.DarkGray
        Me.txtPago.Bloqueado = False
        Me.txtPago.ButtonVisible = False
        Me.txtPago.Fecha = New Date(CType(0, Long))
        Me.txtPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPago.Hora = Nothing
        Me.txtPago.Location = New System.Drawing.Point(728, 19)
        Me.txtPago.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtPago.MaxCaracteres = 0
        Me.txtPago.Name = "txtPago"
        Me.txtPago.Oracion = False
        Me.txtPago.Password = False
        Me.txtPago.PoderEscribir = False
        Me.txtPago.Rojo = False
        Me.txtPago.Size = New System.Drawing.Size(92, 24)
        Me.txtPago.TabIndex = 64
        Me.txtPago.Texto = Nothing
        Me.txtPago.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero_Positivo
        Me.txtPago.Valor = 0.0R
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Image = My.Resources.Resources.print
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnImprimir.Location = New System.Drawing.Point(1176, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(62, 46)
        Me.btnImprimir.TabIndex = 12
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnImprimir.UseVisualStyleBackColor = True
        Me.btnImprimir.Visible = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancelar.Image = My.Resources.Resources.cancel
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancelar.Location = New System.Drawing.Point(1238, 0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(62, 46)
        Me.btnCancelar.TabIndex = 13
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        Me.btnCancelar.Visible = False
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources.close2
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCerrar.Location = New System.Drawing.Point(1300, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(62, 46)
        Me.btnCerrar.TabIndex = 14
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblCambio
        '
        Me.lblCambio.AutoSize = True
        Me.lblCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCambio.ForeColor = System.Drawing.Color.White
        Me.lblCambio.Location = New System.Drawing.Point(825, 3)
        Me.lblCambio.Name = "lblCambio"
        Me.lblCambio.Size = New System.Drawing.Size(48, 13)
        Me.lblCambio.TabIndex = 5
        Me.lblCambio.Text = "Cambio"
        '
        'lblPago
        '
        Me.lblPago.AutoSize = True
        Me.lblPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPago.ForeColor = System.Drawing.Color.White
        Me.lblPago.Location = New System.Drawing.Point(732, 3)
        Me.lblPago.Name = "lblPago"
        Me.lblPago.Size = New System.Drawing.Size(36, 13)
        Me.lblPago.TabIndex = 5
        Me.lblPago.Text = "Pago"
        '
        'btnVenta1
        '
        Me.btnVenta1.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVenta1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenta1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVenta1.Image = My.Resources.Resources.offer1
        Me.btnVenta1.Location = New System.Drawing.Point(0, 0)
        Me.btnVenta1.Name = "btnVenta1"
        Me.btnVenta1.Size = New System.Drawing.Size(72, 46)
        Me.btnVenta1.TabIndex = 0
        Me.btnVenta1.Tag = "1"
        Me.btnVenta1.Text = "Cred"
        Me.btnVenta1.UseVisualStyleBackColor = True
        Me.btnVenta1.Visible = False
        '
        'lblComision
        '
        Me.lblComision.AutoSize = True
        Me.lblComision.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComision.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblComision.Location = New System.Drawing.Point(314, 2)
        Me.lblComision.Name = "lblComision"
        Me.lblComision.Size = New System.Drawing.Size(57, 13)
        Me.lblComision.TabIndex = 104
        Me.lblComision.Text = "Comisión"
        Me.lblComision.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lblVendedor)
        Me.Panel1.Controls.Add(Me.cboVendedor)
        Me.Panel1.Controls.Add(Me.imgDevolucion)
        Me.Panel1.Controls.Add(Me.imgSync)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lblSaldo)
        Me.Panel1.Controls.Add(Me.txtSaldo)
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
        Me.Panel1.Size = New System.Drawing.Size(1362, 123)
        Me.Panel1.TabIndex = 97
        '
        'lblVendedor
        '
        Me.lblVendedor.AutoSize = True
        Me.lblVendedor.Location = New System.Drawing.Point(146, 10)
        Me.lblVendedor.Name = "lblVendedor"
        Me.lblVendedor.Size = New System.Drawing.Size(43, 13)
        Me.lblVendedor.TabIndex = 188
        Me.lblVendedor.Text = "Atendió"
        Me.lblVendedor.Visible = False
        '
        'cboVendedor
        '
        Me.cboVendedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVendedor.FormattingEnabled = True
        Me.cboVendedor.Location = New System.Drawing.Point(192, 6)
        Me.cboVendedor.Name = "cboVendedor"
        Me.cboVendedor.Size = New System.Drawing.Size(86, 21)
        Me.cboVendedor.TabIndex = 0
        Me.cboVendedor.Visible = False
        '
        'imgDevolucion
        '
        Me.imgDevolucion.Image = My.Resources.Resources.devolucin
        Me.imgDevolucion.Location = New System.Drawing.Point(1134, 58)
        Me.imgDevolucion.Name = "imgDevolucion"
        Me.imgDevolucion.Size = New System.Drawing.Size(32, 32)
        Me.imgDevolucion.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgDevolucion.TabIndex = 186
        Me.imgDevolucion.TabStop = False
        Me.imgDevolucion.Visible = False
        '
        'imgSync
        '
        Me.imgSync.Image = My.Resources.Resources._1380257557_519840_52_Cloud_Sync
        Me.imgSync.Location = New System.Drawing.Point(970, 25)
        Me.imgSync.Name = "imgSync"
        Me.imgSync.Size = New System.Drawing.Size(32, 32)
        Me.imgSync.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgSync.TabIndex = 185
        Me.imgSync.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.preferences_desktop_keyboard_icon
        Me.PictureBox1.Location = New System.Drawing.Point(1028, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 130
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'lblSaldo
        '
        Me.lblSaldo.AutoSize = True
        Me.lblSaldo.Location = New System.Drawing.Point(436, 55)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(34, 13)
        Me.lblSaldo.TabIndex = 129
        Me.lblSaldo.Text = "Saldo"
        Me.lblSaldo.Visible = False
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
        Me.txtSaldo.Location = New System.Drawing.Point(399, 69)
        Me.txtSaldo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSaldo.MaxCaracteres = 0
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Oracion = False
        Me.txtSaldo.Password = False
        Me.txtSaldo.PoderEscribir = True
        Me.txtSaldo.Rojo = False
        Me.txtSaldo.Size = New System.Drawing.Size(69, 20)
        Me.txtSaldo.TabIndex = 128
        Me.txtSaldo.Texto = ""
        Me.txtSaldo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero_Positivo
        Me.txtSaldo.Valor = 0.0R
        Me.txtSaldo.Visible = False
        '
        'btnCliente
        '
        Me.btnCliente.Enabled = False
        Me.btnCliente.Image = My.Resources.Resources._1368223923_User_Card
        Me.btnCliente.Location = New System.Drawing.Point(352, 67)
        Me.btnCliente.Name = "btnCliente"
        Me.btnCliente.Size = New System.Drawing.Size(29, 23)
        Me.btnCliente.TabIndex = 123
        Me.btnCliente.UseVisualStyleBackColor = True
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
        Me.txtNombreCliente.Location = New System.Drawing.Point(132, 69)
        Me.txtNombreCliente.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNombreCliente.MaxCaracteres = 16
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.PoderEscribir = True
        Me.txtNombreCliente.Rojo = False
        Me.txtNombreCliente.Size = New System.Drawing.Size(216, 20)
        Me.txtNombreCliente.TabIndex = 122
        Me.txtNombreCliente.Texto = ""
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Direccion_Correo
        Me.txtNombreCliente.Valor = 0.0R
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblTotal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.lblTotal.Location = New System.Drawing.Point(1200, 0)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(162, 73)
        Me.lblTotal.TabIndex = 95
        Me.lblTotal.Text = "0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.txtFecha.Location = New System.Drawing.Point(52, 8)
        Me.txtFecha.Margin = New System.Windows.Forms.Padding(4)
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
        Me.txtFecha.Valor = 0.0R
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(11, 11)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(37, 13)
        Me.lblFecha.TabIndex = 83
        Me.lblFecha.Text = "Fecha"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.DimGray
        Me.Panel4.Controls.Add(Me.btnRutas)
        Me.Panel4.Controls.Add(Me.lblCredi)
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
        Me.Panel4.Size = New System.Drawing.Size(1362, 28)
        Me.Panel4.TabIndex = 92
        '
        'btnRutas
        '
        Me.btnRutas.Image = My.Resources.Resources.chain
        Me.btnRutas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRutas.Location = New System.Drawing.Point(1034, 3)
        Me.btnRutas.Name = "btnRutas"
        Me.btnRutas.Size = New System.Drawing.Size(67, 23)
        Me.btnRutas.TabIndex = 106
        Me.btnRutas.Text = "Asignar"
        Me.btnRutas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRutas.UseVisualStyleBackColor = True
        Me.btnRutas.Visible = False
        '
        'lblCredi
        '
        Me.lblCredi.AutoSize = True
        Me.lblCredi.BackColor = System.Drawing.Color.White
        Me.lblCredi.Location = New System.Drawing.Point(361, 9)
        Me.lblCredi.Name = "lblCredi"
        Me.lblCredi.Size = New System.Drawing.Size(87, 13)
        Me.lblCredi.TabIndex = 105
        Me.lblCredi.Text = "Mandar a crédito"
        Me.lblCredi.Visible = False
        '
        'btnEnlazar
        '
        Me.btnEnlazar.Image = My.Resources.Resources.chain
        Me.btnEnlazar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnlazar.Location = New System.Drawing.Point(955, 3)
        Me.btnEnlazar.Name = "btnEnlazar"
        Me.btnEnlazar.Size = New System.Drawing.Size(67, 23)
        Me.btnEnlazar.TabIndex = 100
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
        Me.txtCaja.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCaja.MaxCaracteres = 0
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.Oracion = False
        Me.txtCaja.Password = False
        Me.txtCaja.PoderEscribir = True
        Me.txtCaja.Rojo = False
        Me.txtCaja.Size = New System.Drawing.Size(24, 20)
        Me.txtCaja.TabIndex = 98
        Me.txtCaja.Texto = ""
        Me.txtCaja.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Direccion_Correo
        Me.txtCaja.Valor = 0.0R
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
        Me.groupCobrador.Location = New System.Drawing.Point(1185, 0)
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
        Me.txtID.Margin = New System.Windows.Forms.Padding(4)
        Me.txtID.MaxCaracteres = 0
        Me.txtID.Name = "txtID"
        Me.txtID.Oracion = False
        Me.txtID.Password = False
        Me.txtID.PoderEscribir = True
        Me.txtID.Rojo = False
        Me.txtID.Size = New System.Drawing.Size(48, 20)
        Me.txtID.TabIndex = 1
        Me.txtID.Texto = ""
        Me.txtID.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Direccion_Correo
        Me.txtID.Valor = 0.0R
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.ForeColor = System.Drawing.Color.White
        Me.lblID.Location = New System.Drawing.Point(3, 7)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(65, 13)
        Me.lblID.TabIndex = 0
        Me.lblID.Text = "[F7] ID Nota"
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
        Me.txtPartidas.Location = New System.Drawing.Point(908, 4)
        Me.txtPartidas.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPartidas.MaxCaracteres = 0
        Me.txtPartidas.Name = "txtPartidas"
        Me.txtPartidas.Oracion = False
        Me.txtPartidas.Password = False
        Me.txtPartidas.PoderEscribir = True
        Me.txtPartidas.Rojo = False
        Me.txtPartidas.Size = New System.Drawing.Size(36, 20)
        Me.txtPartidas.TabIndex = 91
        Me.txtPartidas.Texto = ""
        Me.txtPartidas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Direccion_Correo
        Me.txtPartidas.Valor = 0.0R
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(860, 7)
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
        Me.txtDescuentoGeneral.Location = New System.Drawing.Point(589, 5)
        Me.txtDescuentoGeneral.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDescuentoGeneral.MaxCaracteres = 0
        Me.txtDescuentoGeneral.Name = "txtDescuentoGeneral"
        Me.txtDescuentoGeneral.Oracion = False
        Me.txtDescuentoGeneral.Password = False
        Me.txtDescuentoGeneral.PoderEscribir = True
        Me.txtDescuentoGeneral.Rojo = False
        Me.txtDescuentoGeneral.Size = New System.Drawing.Size(31, 20)
        Me.txtDescuentoGeneral.TabIndex = 91
        Me.txtDescuentoGeneral.TabStop = False
        Me.txtDescuentoGeneral.Texto = Nothing
        Me.txtDescuentoGeneral.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero_Positivo
        Me.txtDescuentoGeneral.Valor = 0.0R
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(536, 9)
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
        Me.txtArticulos.Location = New System.Drawing.Point(819, 4)
        Me.txtArticulos.Margin = New System.Windows.Forms.Padding(4)
        Me.txtArticulos.MaxCaracteres = 0
        Me.txtArticulos.Name = "txtArticulos"
        Me.txtArticulos.Oracion = False
        Me.txtArticulos.Password = False
        Me.txtArticulos.PoderEscribir = True
        Me.txtArticulos.Rojo = False
        Me.txtArticulos.Size = New System.Drawing.Size(36, 20)
        Me.txtArticulos.TabIndex = 89
        Me.txtArticulos.Texto = ""
        Me.txtArticulos.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Direccion_Correo
        Me.txtArticulos.Valor = 0.0R
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(770, 7)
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
        Me.txtFolio.Location = New System.Drawing.Point(486, 5)
        Me.txtFolio.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFolio.MaxCaracteres = 0
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(37, 20)
        Me.txtFolio.TabIndex = 82
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Direccion_Correo
        Me.txtFolio.Valor = 0.0R
        '
        'cboPrecio
        '
        Me.cboPrecio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrecio.Enabled = False
        Me.cboPrecio.FormattingEnabled = True
        Me.cboPrecio.Location = New System.Drawing.Point(681, 4)
        Me.cboPrecio.Name = "cboPrecio"
        Me.cboPrecio.Size = New System.Drawing.Size(79, 21)
        Me.cboPrecio.TabIndex = 85
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(638, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 13)
        Me.Label12.TabIndex = 84
        Me.Label12.Text = "Precio"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(454, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 79
        Me.Label3.Text = "Folio"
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
        Me.txtUsuario.Location = New System.Drawing.Point(52, 37)
        Me.txtUsuario.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUsuario.MaxCaracteres = 0
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(58, 20)
        Me.txtUsuario.TabIndex = 81
        Me.txtUsuario.Texto = ""
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Direccion_Correo
        Me.txtUsuario.Valor = 0.0R
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.Location = New System.Drawing.Point(5, 40)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(43, 13)
        Me.lblUsuario.TabIndex = 80
        Me.lblUsuario.Text = "Usuario"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.Color.Red
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.White
        Me.lblStatus.Location = New System.Drawing.Point(114, 37)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(234, 20)
        Me.lblStatus.TabIndex = 87
        Me.lblStatus.Text = "DOCUMENTO CANCELADO"
        Me.lblStatus.Visible = False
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
        Me.txtCliente.Location = New System.Drawing.Point(52, 68)
        Me.txtCliente.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCliente.MaxCaracteres = 0
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.PoderEscribir = True
        Me.txtCliente.Rojo = False
        Me.txtCliente.Size = New System.Drawing.Size(74, 20)
        Me.txtCliente.TabIndex = 84
        Me.txtCliente.Texto = ""
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Direccion_Correo
        Me.txtCliente.Valor = 0.0R
        '
        'lblCliente
        '
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Location = New System.Drawing.Point(9, 71)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(39, 13)
        Me.lblCliente.TabIndex = 83
        Me.lblCliente.Text = "Cliente"
        '
        'picTop
        '
        Me.picTop.Image = My.Resources.Resources.imagen_pos5
        Me.picTop.Location = New System.Drawing.Point(-88, 0)
        Me.picTop.Name = "picTop"
        Me.picTop.Size = New System.Drawing.Size(1200, 105)
        Me.picTop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picTop.TabIndex = 124
        Me.picTop.TabStop = False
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelTouch)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel3)
        Me.SplitContainer1.Size = New System.Drawing.Size(1362, 585)
        Me.SplitContainer1.SplitterDistance = 108
        Me.SplitContainer1.TabIndex = 101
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
        Me.panelNotas.Size = New System.Drawing.Size(108, 585)
        Me.panelNotas.TabIndex = 100
        '
        'panelMagic
        '
        Me.panelMagic.Controls.Add(Me.btnSelectivo)
        Me.panelMagic.Controls.Add(Me.btnRapida)
        Me.panelMagic.Controls.Add(Me.btnUltimo)
        Me.panelMagic.Controls.Add(Me.btnCorteZ)
        Me.panelMagic.Controls.Add(Me.btnCorteY)
        Me.panelMagic.Controls.Add(Me.btnAbonoCxC)
        Me.panelMagic.Controls.Add(Me.btnCreditos)
        Me.panelMagic.Controls.Add(Me.btnCFDI)
        Me.panelMagic.Controls.Add(Me.btnConsultaTicket)
        Me.panelMagic.Controls.Add(Me.btnAltaInventario)
        Me.panelMagic.Controls.Add(Me.btnAltaCliente)
        Me.panelMagic.Controls.Add(Me.btnRetiroDetallado)
        Me.panelMagic.Controls.Add(Me.btnRetiroSimple)
        Me.panelMagic.Controls.Add(Me.btnPedidos)
        Me.panelMagic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelMagic.Location = New System.Drawing.Point(0, 0)
        Me.panelMagic.Name = "panelMagic"
        Me.panelMagic.Size = New System.Drawing.Size(108, 585)
        Me.panelMagic.TabIndex = 5
        '
        'btnSelectivo
        '
        Me.btnSelectivo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnSelectivo.Image = My.Resources.Resources.provisions__1_
        Me.btnSelectivo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectivo.Location = New System.Drawing.Point(0, 333)
        Me.btnSelectivo.Name = "btnSelectivo"
        Me.btnSelectivo.Size = New System.Drawing.Size(108, 36)
        Me.btnSelectivo.TabIndex = 146
        Me.btnSelectivo.Text = "Selectivo"
        Me.btnSelectivo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSelectivo.UseVisualStyleBackColor = True
        '
        'btnRapida
        '
        Me.btnRapida.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnRapida.Image = My.Resources.Resources.recepcion2
        Me.btnRapida.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRapida.Location = New System.Drawing.Point(0, 369)
        Me.btnRapida.Name = "btnRapida"
        Me.btnRapida.Size = New System.Drawing.Size(108, 36)
        Me.btnRapida.TabIndex = 30
        Me.btnRapida.Text = "Recepción"
        Me.btnRapida.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRapida.UseVisualStyleBackColor = True
        '
        'btnUltimo
        '
        Me.btnUltimo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnUltimo.Image = My.Resources.Resources.previous
        Me.btnUltimo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUltimo.Location = New System.Drawing.Point(0, 405)
        Me.btnUltimo.Name = "btnUltimo"
        Me.btnUltimo.Size = New System.Drawing.Size(108, 36)
        Me.btnUltimo.TabIndex = 29
        Me.btnUltimo.Text = "&Último"
        Me.btnUltimo.UseVisualStyleBackColor = True
        '
        'btnCorteZ
        '
        Me.btnCorteZ.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnCorteZ.Image = My.Resources.Resources.cortez
        Me.btnCorteZ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCorteZ.Location = New System.Drawing.Point(0, 216)
        Me.btnCorteZ.Name = "btnCorteZ"
        Me.btnCorteZ.Size = New System.Drawing.Size(108, 36)
        Me.btnCorteZ.TabIndex = 27
        Me.btnCorteZ.Text = "Corte Z"
        Me.btnCorteZ.UseVisualStyleBackColor = True
        '
        'btnCorteY
        '
        Me.btnCorteY.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnCorteY.Image = My.Resources.Resources.cortey2
        Me.btnCorteY.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCorteY.Location = New System.Drawing.Point(0, 180)
        Me.btnCorteY.Name = "btnCorteY"
        Me.btnCorteY.Size = New System.Drawing.Size(108, 36)
        Me.btnCorteY.TabIndex = 26
        Me.btnCorteY.Text = "Corte Y"
        Me.btnCorteY.UseVisualStyleBackColor = True
        '
        'btnAbonoCxC
        '
        Me.btnAbonoCxC.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnAbonoCxC.Image = My.Resources.Resources.payment
        Me.btnAbonoCxC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAbonoCxC.Location = New System.Drawing.Point(0, 144)
        Me.btnAbonoCxC.Name = "btnAbonoCxC"
        Me.btnAbonoCxC.Size = New System.Drawing.Size(108, 36)
        Me.btnAbonoCxC.TabIndex = 25
        Me.btnAbonoCxC.Text = "Abono CxC"
        Me.btnAbonoCxC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAbonoCxC.UseVisualStyleBackColor = True
        '
        'btnCreditos
        '
        Me.btnCreditos.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnCreditos.Image = My.Resources.Resources.creditos
        Me.btnCreditos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreditos.Location = New System.Drawing.Point(0, 108)
        Me.btnCreditos.Name = "btnCreditos"
        Me.btnCreditos.Size = New System.Drawing.Size(108, 36)
        Me.btnCreditos.TabIndex = 24
        Me.btnCreditos.Text = "Créditos"
        Me.btnCreditos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCreditos.UseVisualStyleBackColor = True
        '
        'btnCFDI
        '
        Me.btnCFDI.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnCFDI.Enabled = False
        Me.btnCFDI.Image = My.Resources.Resources.file_format_xml
        Me.btnCFDI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCFDI.Location = New System.Drawing.Point(0, 441)
        Me.btnCFDI.Name = "btnCFDI"
        Me.btnCFDI.Size = New System.Drawing.Size(108, 36)
        Me.btnCFDI.TabIndex = 20
        Me.btnCFDI.Text = "CFDI"
        Me.btnCFDI.UseVisualStyleBackColor = True
        '
        'btnConsultaTicket
        '
        Me.btnConsultaTicket.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnConsultaTicket.Image = My.Resources.Resources.consulta2
        Me.btnConsultaTicket.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConsultaTicket.Location = New System.Drawing.Point(0, 477)
        Me.btnConsultaTicket.Name = "btnConsultaTicket"
        Me.btnConsultaTicket.Size = New System.Drawing.Size(108, 36)
        Me.btnConsultaTicket.TabIndex = 21
        Me.btnConsultaTicket.Text = "Consulta ticket"
        Me.btnConsultaTicket.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnConsultaTicket.UseVisualStyleBackColor = True
        '
        'btnAltaInventario
        '
        Me.btnAltaInventario.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnAltaInventario.Image = My.Resources.Resources.alta
        Me.btnAltaInventario.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAltaInventario.Location = New System.Drawing.Point(0, 513)
        Me.btnAltaInventario.Name = "btnAltaInventario"
        Me.btnAltaInventario.Size = New System.Drawing.Size(108, 36)
        Me.btnAltaInventario.TabIndex = 22
        Me.btnAltaInventario.Text = "Alta producto"
        Me.btnAltaInventario.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAltaInventario.UseVisualStyleBackColor = True
        '
        'btnAltaCliente
        '
        Me.btnAltaCliente.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnAltaCliente.Image = My.Resources.Resources.altacliente
        Me.btnAltaCliente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAltaCliente.Location = New System.Drawing.Point(0, 549)
        Me.btnAltaCliente.Name = "btnAltaCliente"
        Me.btnAltaCliente.Size = New System.Drawing.Size(108, 36)
        Me.btnAltaCliente.TabIndex = 23
        Me.btnAltaCliente.Text = "Alta cliente"
        Me.btnAltaCliente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAltaCliente.UseVisualStyleBackColor = True
        '
        'btnRetiroDetallado
        '
        Me.btnRetiroDetallado.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnRetiroDetallado.Image = My.Resources.Resources.deposit
        Me.btnRetiroDetallado.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRetiroDetallado.Location = New System.Drawing.Point(0, 72)
        Me.btnRetiroDetallado.Name = "btnRetiroDetallado"
        Me.btnRetiroDetallado.Size = New System.Drawing.Size(108, 36)
        Me.btnRetiroDetallado.TabIndex = 16
        Me.btnRetiroDetallado.Text = "Retiro detallado"
        Me.btnRetiroDetallado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRetiroDetallado.UseVisualStyleBackColor = True
        '
        'btnRetiroSimple
        '
        Me.btnRetiroSimple.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnRetiroSimple.Image = My.Resources.Resources.retiro32
        Me.btnRetiroSimple.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRetiroSimple.Location = New System.Drawing.Point(0, 36)
        Me.btnRetiroSimple.Name = "btnRetiroSimple"
        Me.btnRetiroSimple.Size = New System.Drawing.Size(108, 36)
        Me.btnRetiroSimple.TabIndex = 15
        Me.btnRetiroSimple.Text = "Movimiento en caja"
        Me.btnRetiroSimple.UseVisualStyleBackColor = True
        '
        'btnPedidos
        '
        Me.btnPedidos.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnPedidos.Image = My.Resources.Resources.pedidos21
        Me.btnPedidos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPedidos.Location = New System.Drawing.Point(0, 0)
        Me.btnPedidos.Name = "btnPedidos"
        Me.btnPedidos.Size = New System.Drawing.Size(108, 36)
        Me.btnPedidos.TabIndex = 14
        Me.btnPedidos.Text = "Pedidos"
        Me.btnPedidos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPedidos.UseVisualStyleBackColor = True
        Me.btnPedidos.Visible = False
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.Color.White
        Me.picLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picLogo.Image = My.Resources.Resources.Banner_POS2015
        Me.picLogo.Location = New System.Drawing.Point(0, 0)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(108, 585)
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
        Me.txtIVA.Margin = New System.Windows.Forms.Padding(4)
        Me.txtIVA.MaxCaracteres = 0
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.PoderEscribir = True
        Me.txtIVA.Rojo = False
        Me.txtIVA.Size = New System.Drawing.Size(66, 20)
        Me.txtIVA.TabIndex = 2
        Me.txtIVA.Texto = Nothing
        Me.txtIVA.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero_Positivo
        Me.txtIVA.Valor = 0.0R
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
        Me.txtIEPS.Margin = New System.Windows.Forms.Padding(4)
        Me.txtIEPS.MaxCaracteres = 0
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.PoderEscribir = True
        Me.txtIEPS.Rojo = False
        Me.txtIEPS.Size = New System.Drawing.Size(66, 20)
        Me.txtIEPS.TabIndex = 2
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero_Positivo
        Me.txtIEPS.Valor = 0.0R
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
        Me.txtTotal.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTotal.MaxCaracteres = 0
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = True
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(66, 20)
        Me.txtTotal.TabIndex = 2
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero_Positivo
        Me.txtTotal.Valor = 0.0R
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
        Me.txtSubtotalAntes.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSubtotalAntes.MaxCaracteres = 0
        Me.txtSubtotalAntes.Name = "txtSubtotalAntes"
        Me.txtSubtotalAntes.Oracion = False
        Me.txtSubtotalAntes.Password = False
        Me.txtSubtotalAntes.PoderEscribir = True
        Me.txtSubtotalAntes.Rojo = False
        Me.txtSubtotalAntes.Size = New System.Drawing.Size(66, 20)
        Me.txtSubtotalAntes.TabIndex = 2
        Me.txtSubtotalAntes.Texto = Nothing
        Me.txtSubtotalAntes.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero_Positivo
        Me.txtSubtotalAntes.Valor = 0.0R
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
        Me.txtDescuento.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDescuento.MaxCaracteres = 0
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Oracion = False
        Me.txtDescuento.Password = False
        Me.txtDescuento.PoderEscribir = True
        Me.txtDescuento.Rojo = False
        Me.txtDescuento.Size = New System.Drawing.Size(432, 20)
        Me.txtDescuento.TabIndex = 2
        Me.txtDescuento.Texto = Nothing
        Me.txtDescuento.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero_Positivo
        Me.txtDescuento.Valor = 0.0R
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
        Me.txtSubtotal.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSubtotal.MaxCaracteres = 0
        Me.txtSubtotal.Name = "txtSubtotal"
        Me.txtSubtotal.Oracion = False
        Me.txtSubtotal.Password = False
        Me.txtSubtotal.PoderEscribir = True
        Me.txtSubtotal.Rojo = False
        Me.txtSubtotal.Size = New System.Drawing.Size(66, 20)
        Me.txtSubtotal.TabIndex = 2
        Me.txtSubtotal.Texto = Nothing
        Me.txtSubtotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero_Positivo
        Me.txtSubtotal.Valor = 0.0R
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
        Me.panelPrecios.Location = New System.Drawing.Point(321, 283)
        Me.panelPrecios.Name = "panelPrecios"
        Me.panelPrecios.Size = New System.Drawing.Size(177, 206)
        Me.panelPrecios.TabIndex = 145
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
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(0, 0)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(763, 479)
        Me.Grid.TabIndex = 150
        '
        'PanelTouch
        '
        Me.PanelTouch.Controls.Add(Me.Panel2)
        Me.PanelTouch.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelTouch.Location = New System.Drawing.Point(763, 0)
        Me.PanelTouch.Name = "PanelTouch"
        Me.PanelTouch.Size = New System.Drawing.Size(487, 479)
        Me.PanelTouch.TabIndex = 146
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.panelInventario)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.panelLineas)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(487, 479)
        Me.Panel2.TabIndex = 0
        '
        'panelInventario
        '
        Me.panelInventario.BackColor = System.Drawing.SystemColors.ControlLight
        Me.panelInventario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelInventario.Location = New System.Drawing.Point(122, 0)
        Me.panelInventario.Name = "panelInventario"
        Me.panelInventario.Size = New System.Drawing.Size(365, 438)
        Me.panelInventario.TabIndex = 35
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.btnSig)
        Me.Panel5.Controls.Add(Me.btnAnt)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(122, 438)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(365, 41)
        Me.Panel5.TabIndex = 34
        '
        'btnSig
        '
        Me.btnSig.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSig.Enabled = False
        Me.btnSig.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSig.Image = My.Resources.Resources.forward1
        Me.btnSig.Location = New System.Drawing.Point(204, 0)
        Me.btnSig.Name = "btnSig"
        Me.btnSig.Size = New System.Drawing.Size(161, 41)
        Me.btnSig.TabIndex = 2
        Me.btnSig.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSig.UseVisualStyleBackColor = True
        '
        'btnAnt
        '
        Me.btnAnt.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAnt.Enabled = False
        Me.btnAnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnt.Image = My.Resources.Resources.back2
        Me.btnAnt.Location = New System.Drawing.Point(0, 0)
        Me.btnAnt.Name = "btnAnt"
        Me.btnAnt.Size = New System.Drawing.Size(161, 41)
        Me.btnAnt.TabIndex = 1
        Me.btnAnt.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAnt.UseVisualStyleBackColor = True
        '
        'panelLineas
        '
        Me.panelLineas.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.panelLineas.Controls.Add(Me.btnMuestra)
        Me.panelLineas.Dock = System.Windows.Forms.DockStyle.Left
        Me.panelLineas.Location = New System.Drawing.Point(0, 0)
        Me.panelLineas.Name = "panelLineas"
        Me.panelLineas.Size = New System.Drawing.Size(122, 479)
        Me.panelLineas.TabIndex = 3
        '
        'btnMuestra
        '
        Me.btnMuestra.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMuestra.Location = New System.Drawing.Point(1, 2)
        Me.btnMuestra.Name = "btnMuestra"
        Me.btnMuestra.Size = New System.Drawing.Size(116, 56)
        Me.btnMuestra.TabIndex = 27
        Me.btnMuestra.Text = "Muestra"
        Me.btnMuestra.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnMuestra.UseVisualStyleBackColor = True
        Me.btnMuestra.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnPagar)
        Me.Panel3.Controls.Add(Me.panelTags)
        Me.Panel3.Controls.Add(Me.lblExistencia)
        Me.Panel3.Controls.Add(Me.txtPDescto)
        Me.Panel3.Controls.Add(Me.lblPDescto)
        Me.Panel3.Controls.Add(Me.txtCantidad)
        Me.Panel3.Controls.Add(Me.lblCantidad)
        Me.Panel3.Controls.Add(Me.txtPrecio)
        Me.Panel3.Controls.Add(Me.lblDescripcion)
        Me.Panel3.Controls.Add(Me.txtCodigo)
        Me.Panel3.Controls.Add(Me.lblPrecio)
        Me.Panel3.Controls.Add(Me.lblCodigo)
        Me.Panel3.Controls.Add(Me.ShapeContainer1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 479)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1250, 106)
        Me.Panel3.TabIndex = 0
        '
        'btnPagar
        '
        Me.btnPagar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPagar.Image = My.Resources.Resources.salary__1_
        Me.btnPagar.Location = New System.Drawing.Point(1148, 0)
        Me.btnPagar.Name = "btnPagar"
        Me.btnPagar.Size = New System.Drawing.Size(102, 106)
        Me.btnPagar.TabIndex = 148
        Me.btnPagar.UseVisualStyleBackColor = True
        '
        'panelTags
        '
        Me.panelTags.Controls.Add(Me.lblObservaciones)
        Me.panelTags.Controls.Add(Me.lblReferencia)
        Me.panelTags.Controls.Add(Me.Label22)
        Me.panelTags.Controls.Add(Me.lblComision)
        Me.panelTags.Controls.Add(Me.Label21)
        Me.panelTags.Controls.Add(Me.txtComision)
        Me.panelTags.Controls.Add(Me.Label20)
        Me.panelTags.Controls.Add(Me.Label19)
        Me.panelTags.Controls.Add(Me.Label18)
        Me.panelTags.Controls.Add(Me.Label15)
        Me.panelTags.Controls.Add(Me.Label17)
        Me.panelTags.Controls.Add(Me.Label13)
        Me.panelTags.Controls.Add(Me.Label4)
        Me.panelTags.Controls.Add(Me.Label2)
        Me.panelTags.Controls.Add(Me.lblMensaje)
        Me.panelTags.Controls.Add(Me.lblAbierta)
        Me.panelTags.Location = New System.Drawing.Point(501, 6)
        Me.panelTags.Name = "panelTags"
        Me.panelTags.Size = New System.Drawing.Size(780, 92)
        Me.panelTags.TabIndex = 147
        '
        'lblObservaciones
        '
        Me.lblObservaciones.AutoSize = True
        Me.lblObservaciones.BackColor = System.Drawing.Color.SkyBlue
        Me.lblObservaciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObservaciones.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblObservaciones.Location = New System.Drawing.Point(33, 61)
        Me.lblObservaciones.Name = "lblObservaciones"
        Me.lblObservaciones.Size = New System.Drawing.Size(143, 25)
        Me.lblObservaciones.TabIndex = 160
        Me.lblObservaciones.Text = "Nota Abierta"
        Me.lblObservaciones.Visible = False
        '
        'lblReferencia
        '
        Me.lblReferencia.AutoSize = True
        Me.lblReferencia.BackColor = System.Drawing.Color.DodgerBlue
        Me.lblReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReferencia.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblReferencia.Location = New System.Drawing.Point(33, 32)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(143, 25)
        Me.lblReferencia.TabIndex = 159
        Me.lblReferencia.Text = "Nota Abierta"
        Me.lblReferencia.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(151, 34)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(157, 13)
        Me.Label22.TabIndex = 158
        Me.Label22.Text = "[F5] Créditos/Envíos a domicilio"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(151, 54)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(217, 13)
        Me.Label21.TabIndex = 157
        Me.Label21.Text = "[F6] Cambiar precio [% de Descto] en partida"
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
        Me.txtComision.Location = New System.Drawing.Point(317, 18)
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
        Me.txtComision.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero_Positivo
        Me.txtComision.Valor = 0.0R
        Me.txtComision.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(373, 34)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(113, 13)
        Me.Label20.TabIndex = 156
        Me.Label20.Text = "[F9] Terminar Nota"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(15, 80)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(115, 13)
        Me.Label19.TabIndex = 155
        Me.Label19.Text = "[F4] Modificar cantidad"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(15, 63)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(125, 13)
        Me.Label18.TabIndex = 154
        Me.Label18.Text = "[F3] Cambiar tipo de nota"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(373, 74)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(162, 13)
        Me.Label15.TabIndex = 153
        Me.Label15.Text = "[F12] Consultar notas pendientes"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(373, 54)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(133, 13)
        Me.Label17.TabIndex = 152
        Me.Label17.Text = "[F11] Dejar nota pendiente"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(151, 74)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(150, 13)
        Me.Label13.TabIndex = 151
        Me.Label13.Text = "[F8] Eliminar producto en rejilla"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(122, 13)
        Me.Label4.TabIndex = 150
        Me.Label4.Text = "[F2] Ayuda de inventario"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 13)
        Me.Label2.TabIndex = 149
        Me.Label2.Text = "[F1] Verificador de precios"
        '
        'lblMensaje
        '
        Me.lblMensaje.AutoSize = True
        Me.lblMensaje.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblMensaje.Location = New System.Drawing.Point(14, 0)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(143, 25)
        Me.lblMensaje.TabIndex = 148
        Me.lblMensaje.Text = "Nota Abierta"
        Me.lblMensaje.Visible = False
        '
        'lblAbierta
        '
        Me.lblAbierta.AutoSize = True
        Me.lblAbierta.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblAbierta.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbierta.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblAbierta.Location = New System.Drawing.Point(8, -1)
        Me.lblAbierta.Name = "lblAbierta"
        Me.lblAbierta.Size = New System.Drawing.Size(143, 25)
        Me.lblAbierta.TabIndex = 147
        Me.lblAbierta.Text = "Nota Abierta"
        Me.lblAbierta.Visible = False
        '
        'lblExistencia
        '
        Me.lblExistencia.AutoSize = True
        Me.lblExistencia.BackColor = System.Drawing.Color.Red
        Me.lblExistencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExistencia.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblExistencia.Location = New System.Drawing.Point(14, 6)
        Me.lblExistencia.Name = "lblExistencia"
        Me.lblExistencia.Size = New System.Drawing.Size(33, 25)
        Me.lblExistencia.TabIndex = 143
        Me.lblExistencia.Text = "   "
        Me.lblExistencia.Visible = False
        '
        'txtPDescto
        '
        Me.txtPDescto.Bloqueado = False
        Me.txtPDescto.ButtonVisible = False
        Me.txtPDescto.Fecha = New Date(CType(0, Long))
        Me.txtPDescto.Hora = Nothing
        Me.txtPDescto.Location = New System.Drawing.Point(409, 60)
        Me.txtPDescto.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPDescto.MaxCaracteres = 0
        Me.txtPDescto.Name = "txtPDescto"
        Me.txtPDescto.Oracion = False
        Me.txtPDescto.Password = False
        Me.txtPDescto.PoderEscribir = True
        Me.txtPDescto.Size = New System.Drawing.Size(86, 30)
        Me.txtPDescto.SoloNumeros = False
        Me.txtPDescto.TabIndex = 8
        Me.txtPDescto.Texto = Nothing
        Me.txtPDescto.TipoCaja = BigText.UserControl1.TipoDato.Entero_Positivo
        Me.txtPDescto.Valor = 0.0R
        Me.txtPDescto.Visible = False
        '
        'lblPDescto
        '
        Me.lblPDescto.AutoSize = True
        Me.lblPDescto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDescto.Location = New System.Drawing.Point(409, 43)
        Me.lblPDescto.Name = "lblPDescto"
        Me.lblPDescto.Size = New System.Drawing.Size(70, 16)
        Me.lblPDescto.TabIndex = 7
        Me.lblPDescto.Text = "%Descto"
        Me.lblPDescto.Visible = False
        '
        'txtCantidad
        '
        Me.txtCantidad.Bloqueado = False
        Me.txtCantidad.ButtonVisible = False
        Me.txtCantidad.Fecha = New Date(CType(0, Long))
        Me.txtCantidad.Hora = Nothing
        Me.txtCantidad.Location = New System.Drawing.Point(207, 60)
        Me.txtCantidad.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCantidad.MaxCaracteres = 0
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Oracion = False
        Me.txtCantidad.Password = False
        Me.txtCantidad.PoderEscribir = True
        Me.txtCantidad.Size = New System.Drawing.Size(86, 30)
        Me.txtCantidad.SoloNumeros = True
        Me.txtCantidad.TabIndex = 4
        Me.txtCantidad.Texto = "1"
        Me.txtCantidad.TipoCaja = BigText.UserControl1.TipoDato.Direccion_Correo
        Me.txtCantidad.Valor = 0.0R
        Me.txtCantidad.Visible = False
        '
        'lblCantidad
        '
        Me.lblCantidad.AutoSize = True
        Me.lblCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCantidad.Location = New System.Drawing.Point(207, 43)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(70, 16)
        Me.lblCantidad.TabIndex = 3
        Me.lblCantidad.Text = "Cantidad"
        Me.lblCantidad.Visible = False
        '
        'txtPrecio
        '
        Me.txtPrecio.Bloqueado = False
        Me.txtPrecio.ButtonVisible = False
        Me.txtPrecio.Fecha = New Date(CType(0, Long))
        Me.txtPrecio.Hora = Nothing
        Me.txtPrecio.Location = New System.Drawing.Point(309, 60)
        Me.txtPrecio.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPrecio.MaxCaracteres = 0
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Oracion = False
        Me.txtPrecio.Password = False
        Me.txtPrecio.PoderEscribir = True
        Me.txtPrecio.Size = New System.Drawing.Size(86, 30)
        Me.txtPrecio.SoloNumeros = False
        Me.txtPrecio.TabIndex = 6
        Me.txtPrecio.Texto = Nothing
        Me.txtPrecio.TipoCaja = BigText.UserControl1.TipoDato.Entero_Positivo
        Me.txtPrecio.Valor = 0.0R
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripcion.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblDescripcion.Location = New System.Drawing.Point(94, 6)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(33, 25)
        Me.lblDescripcion.TabIndex = 0
        Me.lblDescripcion.Text = "   "
        Me.lblDescripcion.Visible = False
        '
        'txtCodigo
        '
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = True
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(25, 60)
        Me.txtCodigo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCodigo.MaxCaracteres = 0
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Size = New System.Drawing.Size(160, 30)
        Me.txtCodigo.SoloNumeros = False
        Me.txtCodigo.TabIndex = 2
        Me.txtCodigo.Texto = Nothing
        Me.txtCodigo.TipoCaja = BigText.UserControl1.TipoDato.Direccion_Correo
        Me.txtCodigo.Valor = 0.0R
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio.Location = New System.Drawing.Point(309, 43)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(53, 16)
        Me.lblPrecio.TabIndex = 5
        Me.lblPrecio.Text = "Precio"
        Me.lblPrecio.Visible = False
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(25, 43)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(58, 16)
        Me.lblCodigo.TabIndex = 1
        Me.lblCodigo.Text = "Código"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Borde})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1250, 106)
        Me.ShapeContainer1.TabIndex = 133
        Me.ShapeContainer1.TabStop = False
        '
        'Borde
        '
        Me.Borde.BorderColor = System.Drawing.Color.Red
        Me.Borde.BorderWidth = 2
        Me.Borde.CornerRadius = 2
        Me.Borde.Location = New System.Drawing.Point(13, 37)
        Me.Borde.Name = "Borde"
        Me.Borde.Size = New System.Drawing.Size(178, 60)
        Me.Borde.Visible = False
        '
        'tmrPosicionar
        '
        Me.tmrPosicionar.Enabled = True
        Me.tmrPosicionar.Interval = 50
        '
        'tmrMensaje
        '
        Me.tmrMensaje.Interval = 500
        '
        'tmrLimpiar
        '
        Me.tmrLimpiar.Interval = 50
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'tmrID
        '
        Me.tmrID.Interval = 200
        '
        'frmPOS2024
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1362, 754)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.panelDown)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmPOS2024"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RenreRo, Sistema Administrativo para las PyMEs Ver 3.0"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.panelDown.ResumeLayout(False)
        Me.panelDown.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.imgDevolucion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSync, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.picTema, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupCobrador.ResumeLayout(False)
        Me.groupCobrador.PerformLayout()
        CType(Me.picTop, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.PanelTouch.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.panelLineas.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.panelTags.ResumeLayout(False)
        Me.panelTags.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
