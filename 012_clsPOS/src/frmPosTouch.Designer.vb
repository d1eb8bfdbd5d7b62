<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosTouch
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
        Me.panelTop = New System.Windows.Forms.Panel()
        Me.strLinea = New System.Windows.Forms.Label()
        Me.btnMuestra = New System.Windows.Forms.Button()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.panelLateral = New System.Windows.Forms.Panel()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.btnCobrar = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.btnPausa = New System.Windows.Forms.Button()
        Me.btnAltaInventario = New System.Windows.Forms.Button()
        Me.btnConsulta = New System.Windows.Forms.Button()
        Me.btnRecepcion = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnCorteY = New System.Windows.Forms.Button()
        Me.btnMovs = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PanelAbajo = New System.Windows.Forms.Panel()
        Me.lblCuantos = New System.Windows.Forms.Label()
        Me.lblPago = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCambio = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.txtCodigo = New ClassLibrary1.UserControl1()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnSig = New System.Windows.Forms.Button()
        Me.btnAnt = New System.Windows.Forms.Button()
        Me.PanelTodos = New System.Windows.Forms.Panel()
        Me.PrintSysalor = New System.Drawing.Printing.PrintDocument()
        Me.panelTop.SuspendLayout()
        Me.panelLateral.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.PanelAbajo.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panelTop
        '
        Me.panelTop.BackColor = System.Drawing.Color.DimGray
        Me.panelTop.Controls.Add(Me.strLinea)
        Me.panelTop.Controls.Add(Me.btnMuestra)
        Me.panelTop.Controls.Add(Me.lblPrecio)
        Me.panelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelTop.Location = New System.Drawing.Point(0, 0)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(996, 56)
        Me.panelTop.TabIndex = 17
        '
        'strLinea
        '
        Me.strLinea.AutoSize = True
        Me.strLinea.Font = New System.Drawing.Font("Arial", 27.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.strLinea.ForeColor = System.Drawing.Color.White
        Me.strLinea.Location = New System.Drawing.Point(448, 9)
        Me.strLinea.Name = "strLinea"
        Me.strLinea.Size = New System.Drawing.Size(116, 42)
        Me.strLinea.TabIndex = 87
        Me.strLinea.Text = "Linea"
        Me.strLinea.Visible = False
        '
        'btnMuestra
        '
        Me.btnMuestra.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMuestra.Location = New System.Drawing.Point(0, 0)
        Me.btnMuestra.Name = "btnMuestra"
        Me.btnMuestra.Size = New System.Drawing.Size(116, 56)
        Me.btnMuestra.TabIndex = 26
        Me.btnMuestra.Text = "Muestra"
        Me.btnMuestra.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnMuestra.UseVisualStyleBackColor = True
        Me.btnMuestra.Visible = False
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio.ForeColor = System.Drawing.Color.White
        Me.lblPrecio.Location = New System.Drawing.Point(182, 38)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(76, 20)
        Me.lblPrecio.TabIndex = 6
        Me.lblPrecio.Text = "PRECIO"
        Me.lblPrecio.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(295, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 84
        Me.Label1.Text = "Folio"
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.ForeColor = System.Drawing.Color.White
        Me.lblUsuario.Location = New System.Drawing.Point(181, 10)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(43, 13)
        Me.lblUsuario.TabIndex = 82
        Me.lblUsuario.Text = "Usuario"
        '
        'panelLateral
        '
        Me.panelLateral.Controls.Add(Me.grid)
        Me.panelLateral.Controls.Add(Me.txtTotal)
        Me.panelLateral.Controls.Add(Me.btnCobrar)
        Me.panelLateral.Controls.Add(Me.Panel2)
        Me.panelLateral.Dock = System.Windows.Forms.DockStyle.Right
        Me.panelLateral.Location = New System.Drawing.Point(738, 56)
        Me.panelLateral.Name = "panelLateral"
        Me.panelLateral.Size = New System.Drawing.Size(258, 648)
        Me.panelLateral.TabIndex = 27
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grid.Location = New System.Drawing.Point(0, 0)
        Me.grid.Name = "grid"
        Me.grid.RowTemplate.Height = 24
        Me.grid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(210, 549)
        Me.grid.TabIndex = 93
        '
        'txtTotal
        '
        Me.txtTotal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtTotal.Font = New System.Drawing.Font("Arial", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.ForeColor = System.Drawing.Color.Red
        Me.txtTotal.Location = New System.Drawing.Point(0, 549)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(210, 50)
        Me.txtTotal.TabIndex = 92
        Me.txtTotal.Text = "0.00"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnCobrar
        '
        Me.btnCobrar.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnCobrar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnCobrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCobrar.Image = My.Resources.Resources.payment_against_delivery
        Me.btnCobrar.Location = New System.Drawing.Point(0, 599)
        Me.btnCobrar.Name = "btnCobrar"
        Me.btnCobrar.Size = New System.Drawing.Size(210, 49)
        Me.btnCobrar.TabIndex = 91
        Me.btnCobrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCobrar.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnPlay)
        Me.Panel2.Controls.Add(Me.btnPausa)
        Me.Panel2.Controls.Add(Me.btnAltaInventario)
        Me.Panel2.Controls.Add(Me.btnConsulta)
        Me.Panel2.Controls.Add(Me.btnRecepcion)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Controls.Add(Me.btnCorteY)
        Me.Panel2.Controls.Add(Me.btnMovs)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(210, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(48, 648)
        Me.Panel2.TabIndex = 90
        '
        'btnPlay
        '
        Me.btnPlay.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnPlay.Image = My.Resources.Resources.boton_de_play
        Me.btnPlay.Location = New System.Drawing.Point(0, 324)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(48, 54)
        Me.btnPlay.TabIndex = 119
        Me.btnPlay.Text = "Continuar"
        Me.btnPlay.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'btnPausa
        '
        Me.btnPausa.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnPausa.Image = My.Resources.Resources.boton_de_pausa
        Me.btnPausa.Location = New System.Drawing.Point(0, 270)
        Me.btnPausa.Name = "btnPausa"
        Me.btnPausa.Size = New System.Drawing.Size(48, 54)
        Me.btnPausa.TabIndex = 118
        Me.btnPausa.Text = "Pendiente"
        Me.btnPausa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPausa.UseVisualStyleBackColor = True
        '
        'btnAltaInventario
        '
        Me.btnAltaInventario.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnAltaInventario.Image = My.Resources.Resources.alta
        Me.btnAltaInventario.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAltaInventario.Location = New System.Drawing.Point(0, 216)
        Me.btnAltaInventario.Name = "btnAltaInventario"
        Me.btnAltaInventario.Size = New System.Drawing.Size(48, 54)
        Me.btnAltaInventario.TabIndex = 115
        Me.btnAltaInventario.Text = "Alta"
        Me.btnAltaInventario.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAltaInventario.UseVisualStyleBackColor = True
        '
        'btnConsulta
        '
        Me.btnConsulta.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnConsulta.Image = My.Resources.Resources.preview2
        Me.btnConsulta.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnConsulta.Location = New System.Drawing.Point(0, 162)
        Me.btnConsulta.Name = "btnConsulta"
        Me.btnConsulta.Size = New System.Drawing.Size(48, 54)
        Me.btnConsulta.TabIndex = 114
        Me.btnConsulta.Text = "Consul tas"
        Me.btnConsulta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnConsulta.UseVisualStyleBackColor = True
        '
        'btnRecepcion
        '
        Me.btnRecepcion.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnRecepcion.Image = My.Resources.Resources.recepcion2
        Me.btnRecepcion.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRecepcion.Location = New System.Drawing.Point(0, 108)
        Me.btnRecepcion.Name = "btnRecepcion"
        Me.btnRecepcion.Size = New System.Drawing.Size(48, 54)
        Me.btnRecepcion.TabIndex = 113
        Me.btnRecepcion.Text = "Recibir"
        Me.btnRecepcion.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRecepcion.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnCerrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.Location = New System.Drawing.Point(0, 599)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(48, 49)
        Me.btnCerrar.TabIndex = 112
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnCorteY
        '
        Me.btnCorteY.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnCorteY.Image = My.Resources.Resources.cortey2
        Me.btnCorteY.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCorteY.Location = New System.Drawing.Point(0, 54)
        Me.btnCorteY.Name = "btnCorteY"
        Me.btnCorteY.Size = New System.Drawing.Size(48, 54)
        Me.btnCorteY.TabIndex = 107
        Me.btnCorteY.Text = "Corte"
        Me.btnCorteY.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCorteY.UseVisualStyleBackColor = True
        '
        'btnMovs
        '
        Me.btnMovs.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnMovs.Image = My.Resources.Resources.retiro32
        Me.btnMovs.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnMovs.Location = New System.Drawing.Point(0, 0)
        Me.btnMovs.Name = "btnMovs"
        Me.btnMovs.Size = New System.Drawing.Size(48, 54)
        Me.btnMovs.TabIndex = 105
        Me.btnMovs.Text = "Movs caja"
        Me.btnMovs.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMovs.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'PanelAbajo
        '
        Me.PanelAbajo.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.PanelAbajo.Controls.Add(Me.lblCuantos)
        Me.PanelAbajo.Controls.Add(Me.lblPago)
        Me.PanelAbajo.Controls.Add(Me.Label7)
        Me.PanelAbajo.Controls.Add(Me.lblCambio)
        Me.PanelAbajo.Controls.Add(Me.Label4)
        Me.PanelAbajo.Controls.Add(Me.Label2)
        Me.PanelAbajo.Controls.Add(Me.txtFolio)
        Me.PanelAbajo.Controls.Add(Me.Label1)
        Me.PanelAbajo.Controls.Add(Me.txtUsuario)
        Me.PanelAbajo.Controls.Add(Me.lblUsuario)
        Me.PanelAbajo.Controls.Add(Me.txtCodigo)
        Me.PanelAbajo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelAbajo.Location = New System.Drawing.Point(0, 672)
        Me.PanelAbajo.Name = "PanelAbajo"
        Me.PanelAbajo.Size = New System.Drawing.Size(738, 32)
        Me.PanelAbajo.TabIndex = 28
        '
        'lblCuantos
        '
        Me.lblCuantos.AutoSize = True
        Me.lblCuantos.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblCuantos.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCuantos.ForeColor = System.Drawing.Color.Red
        Me.lblCuantos.Location = New System.Drawing.Point(711, 0)
        Me.lblCuantos.Name = "lblCuantos"
        Me.lblCuantos.Size = New System.Drawing.Size(27, 29)
        Me.lblCuantos.TabIndex = 99
        Me.lblCuantos.Text = "0"
        Me.lblCuantos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPago
        '
        Me.lblPago.AutoSize = True
        Me.lblPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPago.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPago.Location = New System.Drawing.Point(431, 4)
        Me.lblPago.Name = "lblPago"
        Me.lblPago.Size = New System.Drawing.Size(49, 24)
        Me.lblPago.TabIndex = 89
        Me.lblPago.Text = "0.00"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(399, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 88
        Me.Label7.Text = "Pago"
        '
        'lblCambio
        '
        Me.lblCambio.AutoSize = True
        Me.lblCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCambio.ForeColor = System.Drawing.Color.Red
        Me.lblCambio.Location = New System.Drawing.Point(564, 4)
        Me.lblCambio.Name = "lblCambio"
        Me.lblCambio.Size = New System.Drawing.Size(49, 24)
        Me.lblCambio.TabIndex = 87
        Me.lblCambio.Text = "0.00"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(522, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Cambio"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(13, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "Codigo"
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
        Me.txtFolio.Location = New System.Drawing.Point(327, 7)
        Me.txtFolio.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFolio.MaxCaracteres = 0
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(48, 20)
        Me.txtFolio.TabIndex = 85
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtFolio.Valor = 0.0R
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
        Me.txtUsuario.Location = New System.Drawing.Point(228, 7)
        Me.txtUsuario.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUsuario.MaxCaracteres = 0
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(58, 20)
        Me.txtUsuario.TabIndex = 83
        Me.txtUsuario.Texto = ""
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtUsuario.Valor = 0.0R
        '
        'txtCodigo
        '
        Me.txtCodigo.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCodigo.Azul = False
        Me.txtCodigo.BackColor = System.Drawing.Color.DarkGray
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = True
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(59, 6)
        Me.txtCodigo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCodigo.MaxCaracteres = 0
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Rojo = False
        Me.txtCodigo.Size = New System.Drawing.Size(116, 20)
        Me.txtCodigo.TabIndex = 0
        Me.txtCodigo.Texto = ""
        Me.txtCodigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Entero
        Me.txtCodigo.Valor = 0.0R
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.btnSig)
        Me.Panel1.Controls.Add(Me.btnAnt)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 631)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(738, 41)
        Me.Panel1.TabIndex = 33
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.solo_brirerix2
        Me.PictureBox1.Location = New System.Drawing.Point(229, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(292, 38)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'btnSig
        '
        Me.btnSig.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSig.Enabled = False
        Me.btnSig.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSig.Image = My.Resources.Resources.forward1
        Me.btnSig.Location = New System.Drawing.Point(615, 0)
        Me.btnSig.Name = "btnSig"
        Me.btnSig.Size = New System.Drawing.Size(123, 41)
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
        Me.btnAnt.Size = New System.Drawing.Size(123, 41)
        Me.btnAnt.TabIndex = 1
        Me.btnAnt.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAnt.UseVisualStyleBackColor = True
        '
        'PanelTodos
        '
        Me.PanelTodos.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PanelTodos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTodos.Location = New System.Drawing.Point(0, 56)
        Me.PanelTodos.Name = "PanelTodos"
        Me.PanelTodos.Size = New System.Drawing.Size(738, 575)
        Me.PanelTodos.TabIndex = 34
        '
        'PrintSysalor
        '
        '
        'frmPosTouch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(996, 704)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelTodos)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelAbajo)
        Me.Controls.Add(Me.panelLateral)
        Me.Controls.Add(Me.panelTop)
        Me.Name = "frmPosTouch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        Me.panelLateral.ResumeLayout(False)
        Me.panelLateral.PerformLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.PanelAbajo.ResumeLayout(False)
        Me.PanelAbajo.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelTop As System.Windows.Forms.Panel

    Friend WithEvents btnMuestra As System.Windows.Forms.Button

    Friend WithEvents lblPrecio As System.Windows.Forms.Label

    Friend WithEvents panelLateral As System.Windows.Forms.Panel

    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As ClassLibrary1.UserControl1
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PanelAbajo As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCambio As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblPago As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnSig As System.Windows.Forms.Button
    Friend WithEvents btnAnt As System.Windows.Forms.Button
    Friend WithEvents strLinea As System.Windows.Forms.Label
    Friend WithEvents PanelTodos As System.Windows.Forms.Panel
    Friend WithEvents PrintSysalor As System.Drawing.Printing.PrintDocument
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCorteY As System.Windows.Forms.Button
    Friend WithEvents btnMovs As System.Windows.Forms.Button
    Friend WithEvents btnCobrar As System.Windows.Forms.Button
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnRecepcion As System.Windows.Forms.Button
    Friend WithEvents btnConsulta As System.Windows.Forms.Button
    Friend WithEvents btnAltaInventario As System.Windows.Forms.Button
    Friend WithEvents lblCuantos As System.Windows.Forms.Label
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents btnPausa As System.Windows.Forms.Button

End Class
