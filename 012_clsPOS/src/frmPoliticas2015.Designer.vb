<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPoliticas2015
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPoliticas2015))
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cboPrioridad = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.optSustitutiva = New System.Windows.Forms.RadioButton()
        Me.optAcumulativa = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.optMinimoPzas = New System.Windows.Forms.RadioButton()
        Me.optMayor = New System.Windows.Forms.RadioButton()
        Me.optSiempre = New System.Windows.Forms.RadioButton()
        Me.lstDoctos = New System.Windows.Forms.ListBox()
        Me.lblHasta = New System.Windows.Forms.Label()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.lblDesde = New System.Windows.Forms.Label()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnAplicar = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cboPrecio = New System.Windows.Forms.ComboBox()
        Me.txtPorcDescto = New ClassLibrary1.UserControl1()
        Me.optPrecio = New System.Windows.Forms.RadioButton()
        Me.optDescuento = New System.Windows.Forms.RadioButton()
        Me.radPromocionPartidas = New System.Windows.Forms.RadioButton()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblAl = New System.Windows.Forms.Label()
        Me.lblDel = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnRefreshMarca = New System.Windows.Forms.Button()
        Me.btnRefreshLinea = New System.Windows.Forms.Button()
        Me.lblProveedor = New System.Windows.Forms.Label()
        Me.cboMarca = New System.Windows.Forms.ComboBox()
        Me.cboLinea = New System.Windows.Forms.ComboBox()
        Me.lblMarca = New System.Windows.Forms.Label()
        Me.lblLinea = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkVigencia = New System.Windows.Forms.CheckBox()
        Me.cboStatus = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radDocumento = New System.Windows.Forms.RadioButton()
        Me.radPartidas = New System.Windows.Forms.RadioButton()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.chkTotaldePiezas = New System.Windows.Forms.CheckBox()
        Me.lblPiezas = New System.Windows.Forms.Label()
        Me.txtCmpaMinima = New ClassLibrary1.UserControl1()
        Me.txtMinPzas = New ClassLibrary1.UserControl1()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.radKitts = New System.Windows.Forms.RadioButton()
        Me.gridKitt = New System.Windows.Forms.DataGridView()
        Me.panelInventario = New System.Windows.Forms.Panel()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.txtDesde = New ClassLibrary1.UserControl1()
        Me.txtHasta = New ClassLibrary1.UserControl1()
        Me.TabControl = New ExtControls.ExtendedTabControl()
        Me.tabDocumentos = New System.Windows.Forms.TabPage()
        Me.tabKitts = New System.Windows.Forms.TabPage()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtPrecioKitt = New ClassLibrary1.UserControl1()
        Me.tabPartidas = New System.Windows.Forms.TabPage()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblPrecioTotal = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cboPrecioPartida = New System.Windows.Forms.ComboBox()
        Me.radPrecioPartidas = New System.Windows.Forms.RadioButton()
        Me.radDescuentoPartidas = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDescuentoPartida = New ClassLibrary1.UserControl1()
        Me.txtPrecioOferta = New ClassLibrary1.UserControl1()
        Me.tmrPosicionar = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPosicionarPartidas = New System.Windows.Forms.Timer(Me.components)
        Me.txtDescripcion = New ClassLibrary1.UserControl1()
        Me.txtFechaF = New ClassLibrary1.UserControl1()
        Me.txtFechaI = New ClassLibrary1.UserControl1()
        Me.txtClave = New ClassLibrary1.UserControl1()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel4.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.gridKitt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelInventario.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.tabDocumentos.SuspendLayout()
        Me.tabKitts.SuspendLayout()
        Me.tabPartidas.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cboPrioridad)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.optSustitutiva)
        Me.Panel4.Controls.Add(Me.optAcumulativa)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Location = New System.Drawing.Point(648, 78)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(464, 41)
        Me.Panel4.TabIndex = 124
        Me.Panel4.Visible = False
        '
        'cboPrioridad
        '
        Me.cboPrioridad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrioridad.FormattingEnabled = True
        Me.cboPrioridad.Location = New System.Drawing.Point(374, 15)
        Me.cboPrioridad.Name = "cboPrioridad"
        Me.cboPrioridad.Size = New System.Drawing.Size(77, 21)
        Me.cboPrioridad.TabIndex = 64
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(320, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 13)
        Me.Label10.TabIndex = 63
        Me.Label10.Text = "Prioridad"
        '
        'optSustitutiva
        '
        Me.optSustitutiva.AutoSize = True
        Me.optSustitutiva.Location = New System.Drawing.Point(162, 16)
        Me.optSustitutiva.Name = "optSustitutiva"
        Me.optSustitutiva.Size = New System.Drawing.Size(74, 17)
        Me.optSustitutiva.TabIndex = 61
        Me.optSustitutiva.Text = "Sustitutiva"
        Me.optSustitutiva.UseVisualStyleBackColor = True
        '
        'optAcumulativa
        '
        Me.optAcumulativa.AutoSize = True
        Me.optAcumulativa.Checked = True
        Me.optAcumulativa.Location = New System.Drawing.Point(61, 16)
        Me.optAcumulativa.Name = "optAcumulativa"
        Me.optAcumulativa.Size = New System.Drawing.Size(83, 17)
        Me.optAcumulativa.TabIndex = 62
        Me.optAcumulativa.TabStop = True
        Me.optAcumulativa.Text = "Acumulativa"
        Me.optAcumulativa.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(20, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 60
        Me.Label7.Text = "Tipo"
        '
        'optMinimoPzas
        '
        Me.optMinimoPzas.AutoSize = True
        Me.optMinimoPzas.Location = New System.Drawing.Point(12, 27)
        Me.optMinimoPzas.Name = "optMinimoPzas"
        Me.optMinimoPzas.Size = New System.Drawing.Size(68, 17)
        Me.optMinimoPzas.TabIndex = 23
        Me.optMinimoPzas.Text = "Por cada"
        Me.optMinimoPzas.UseVisualStyleBackColor = True
        '
        'optMayor
        '
        Me.optMayor.AutoSize = True
        Me.optMayor.Location = New System.Drawing.Point(11, 49)
        Me.optMayor.Name = "optMayor"
        Me.optMayor.Size = New System.Drawing.Size(98, 17)
        Me.optMayor.TabIndex = 25
        Me.optMayor.Text = "Igual o Mayor a"
        Me.optMayor.UseVisualStyleBackColor = True
        '
        'optSiempre
        '
        Me.optSiempre.AutoSize = True
        Me.optSiempre.Checked = True
        Me.optSiempre.Location = New System.Drawing.Point(12, 5)
        Me.optSiempre.Name = "optSiempre"
        Me.optSiempre.Size = New System.Drawing.Size(110, 17)
        Me.optSiempre.TabIndex = 22
        Me.optSiempre.TabStop = True
        Me.optSiempre.Text = "Se aplica Siempre"
        Me.optSiempre.UseVisualStyleBackColor = True
        '
        'lstDoctos
        '
        Me.lstDoctos.FormattingEnabled = True
        Me.lstDoctos.Location = New System.Drawing.Point(251, 81)
        Me.lstDoctos.Name = "lstDoctos"
        Me.lstDoctos.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstDoctos.Size = New System.Drawing.Size(192, 69)
        Me.lstDoctos.TabIndex = 20
        '
        'lblHasta
        '
        Me.lblHasta.AutoSize = True
        Me.lblHasta.Location = New System.Drawing.Point(207, 83)
        Me.lblHasta.Name = "lblHasta"
        Me.lblHasta.Size = New System.Drawing.Size(35, 13)
        Me.lblHasta.TabIndex = 37
        Me.lblHasta.Text = "Hasta"
        '
        'grid
        '
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.Location = New System.Drawing.Point(438, 21)
        Me.grid.Name = "grid"
        Me.grid.Size = New System.Drawing.Size(328, 232)
        Me.grid.TabIndex = 127
        '
        'lblDesde
        '
        Me.lblDesde.AutoSize = True
        Me.lblDesde.Location = New System.Drawing.Point(33, 85)
        Me.lblDesde.Name = "lblDesde"
        Me.lblDesde.Size = New System.Drawing.Size(38, 13)
        Me.lblDesde.TabIndex = 35
        Me.lblDesde.Text = "Desde"
        '
        'lblMensaje
        '
        Me.lblMensaje.AutoSize = True
        Me.lblMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblMensaje.Location = New System.Drawing.Point(435, 5)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(259, 13)
        Me.lblMensaje.TabIndex = 105
        Me.lblMensaje.Text = "Códigos a los que se les aplica la promoción"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(55, 34)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(15, 13)
        Me.Label18.TabIndex = 93
        Me.Label18.Text = "%"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = My.Resources.Resources._1360700090_plus_blue
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(535, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
        Me.btnNuevo.TabIndex = 53
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        Me.btnNuevo.Visible = False
        '
        'btnAplicar
        '
        Me.btnAplicar.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.btnAplicar.Location = New System.Drawing.Point(287, 48)
        Me.btnAplicar.Name = "btnAplicar"
        Me.btnAplicar.Size = New System.Drawing.Size(110, 24)
        Me.btnAplicar.TabIndex = 128
        Me.btnAplicar.Text = "Meter Códigos ->"
        Me.btnAplicar.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.cboPrecio)
        Me.Panel2.Controls.Add(Me.txtPorcDescto)
        Me.Panel2.Controls.Add(Me.optPrecio)
        Me.Panel2.Controls.Add(Me.optDescuento)
        Me.Panel2.Location = New System.Drawing.Point(30, 77)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(384, 62)
        Me.Panel2.TabIndex = 122
        '
        'cboPrecio
        '
        Me.cboPrecio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrecio.Enabled = False
        Me.cboPrecio.FormattingEnabled = True
        Me.cboPrecio.Location = New System.Drawing.Point(100, 31)
        Me.cboPrecio.Name = "cboPrecio"
        Me.cboPrecio.Size = New System.Drawing.Size(99, 21)
        Me.cboPrecio.TabIndex = 90
        '
        'txtPorcDescto
        '
        Me.txtPorcDescto.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPorcDescto.BackColor = System.Drawing.SystemColors.Control
        Me.txtPorcDescto.Bloqueado = False
        Me.txtPorcDescto.ButtonVisible = False
        Me.txtPorcDescto.Fecha = New Date(CType(0, Long))
        Me.txtPorcDescto.Hora = Nothing
        Me.txtPorcDescto.Location = New System.Drawing.Point(9, 31)
        Me.txtPorcDescto.MaxCaracteres = 16
        Me.txtPorcDescto.Name = "txtPorcDescto"
        Me.txtPorcDescto.Oracion = False
        Me.txtPorcDescto.Password = False
        Me.txtPorcDescto.PoderEscribir = True
        Me.txtPorcDescto.Size = New System.Drawing.Size(43, 20)
        Me.txtPorcDescto.TabIndex = 14
        Me.txtPorcDescto.Texto = Nothing
        Me.txtPorcDescto.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtPorcDescto.Valor = 0.0R
        '
        'optPrecio
        '
        Me.optPrecio.AutoSize = True
        Me.optPrecio.Location = New System.Drawing.Point(100, 8)
        Me.optPrecio.Name = "optPrecio"
        Me.optPrecio.Size = New System.Drawing.Size(113, 17)
        Me.optPrecio.TabIndex = 15
        Me.optPrecio.Text = "Vender con Precio"
        Me.optPrecio.UseVisualStyleBackColor = True
        '
        'optDescuento
        '
        Me.optDescuento.AutoSize = True
        Me.optDescuento.Checked = True
        Me.optDescuento.Location = New System.Drawing.Point(9, 8)
        Me.optDescuento.Name = "optDescuento"
        Me.optDescuento.Size = New System.Drawing.Size(77, 17)
        Me.optDescuento.TabIndex = 13
        Me.optDescuento.TabStop = True
        Me.optDescuento.Text = "Descuento"
        Me.optDescuento.UseVisualStyleBackColor = True
        '
        'radPromocionPartidas
        '
        Me.radPromocionPartidas.AutoSize = True
        Me.radPromocionPartidas.Location = New System.Drawing.Point(231, 106)
        Me.radPromocionPartidas.Name = "radPromocionPartidas"
        Me.radPromocionPartidas.Size = New System.Drawing.Size(108, 17)
        Me.radPromocionPartidas.TabIndex = 86
        Me.radPromocionPartidas.Text = "Precio Promoción"
        Me.radPromocionPartidas.UseVisualStyleBackColor = True
        Me.radPromocionPartidas.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(632, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 52
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(729, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 51
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(584, 40)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(37, 13)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Status"
        '
        'lblAl
        '
        Me.lblAl.AutoSize = True
        Me.lblAl.Enabled = False
        Me.lblAl.Location = New System.Drawing.Point(40, 132)
        Me.lblAl.Name = "lblAl"
        Me.lblAl.Size = New System.Drawing.Size(16, 13)
        Me.lblAl.TabIndex = 9
        Me.lblAl.Text = "Al"
        '
        'lblDel
        '
        Me.lblDel.AutoSize = True
        Me.lblDel.Enabled = False
        Me.lblDel.Location = New System.Drawing.Point(32, 105)
        Me.lblDel.Name = "lblDel"
        Me.lblDel.Size = New System.Drawing.Size(23, 13)
        Me.lblDel.TabIndex = 7
        Me.lblDel.Text = "Del"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnNuevo)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 523)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(826, 24)
        Me.Panel1.TabIndex = 118
        '
        'btnRefreshMarca
        '
        Me.btnRefreshMarca.Image = CType(resources.GetObject("btnRefreshMarca.Image"), System.Drawing.Image)
        Me.btnRefreshMarca.Location = New System.Drawing.Point(319, 19)
        Me.btnRefreshMarca.Name = "btnRefreshMarca"
        Me.btnRefreshMarca.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshMarca.TabIndex = 32
        Me.btnRefreshMarca.UseVisualStyleBackColor = True
        '
        'btnRefreshLinea
        '
        Me.btnRefreshLinea.Image = CType(resources.GetObject("btnRefreshLinea.Image"), System.Drawing.Image)
        Me.btnRefreshLinea.Location = New System.Drawing.Point(158, 22)
        Me.btnRefreshLinea.Name = "btnRefreshLinea"
        Me.btnRefreshLinea.Size = New System.Drawing.Size(17, 23)
        Me.btnRefreshLinea.TabIndex = 29
        Me.btnRefreshLinea.UseVisualStyleBackColor = True
        '
        'lblProveedor
        '
        Me.lblProveedor.AutoSize = True
        Me.lblProveedor.Location = New System.Drawing.Point(14, 55)
        Me.lblProveedor.Name = "lblProveedor"
        Me.lblProveedor.Size = New System.Drawing.Size(56, 13)
        Me.lblProveedor.TabIndex = 33
        Me.lblProveedor.Text = "Proveedor"
        '
        'cboMarca
        '
        Me.cboMarca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMarca.FormattingEnabled = True
        Me.cboMarca.Location = New System.Drawing.Point(237, 21)
        Me.cboMarca.Name = "cboMarca"
        Me.cboMarca.Size = New System.Drawing.Size(77, 21)
        Me.cboMarca.TabIndex = 31
        '
        'cboLinea
        '
        Me.cboLinea.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLinea.FormattingEnabled = True
        Me.cboLinea.Location = New System.Drawing.Point(75, 24)
        Me.cboLinea.Name = "cboLinea"
        Me.cboLinea.Size = New System.Drawing.Size(77, 21)
        Me.cboLinea.TabIndex = 28
        '
        'lblMarca
        '
        Me.lblMarca.AutoSize = True
        Me.lblMarca.Location = New System.Drawing.Point(198, 24)
        Me.lblMarca.Name = "lblMarca"
        Me.lblMarca.Size = New System.Drawing.Size(37, 13)
        Me.lblMarca.TabIndex = 30
        Me.lblMarca.Text = "Marca"
        '
        'lblLinea
        '
        Me.lblLinea.AutoSize = True
        Me.lblLinea.Location = New System.Drawing.Point(36, 28)
        Me.lblLinea.Name = "lblLinea"
        Me.lblLinea.Size = New System.Drawing.Size(33, 13)
        Me.lblLinea.TabIndex = 27
        Me.lblLinea.Text = "Linea"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(251, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(179, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Aplicable a las notas de venta"
        '
        'chkVigencia
        '
        Me.chkVigencia.AutoSize = True
        Me.chkVigencia.Location = New System.Drawing.Point(61, 81)
        Me.chkVigencia.Name = "chkVigencia"
        Me.chkVigencia.Size = New System.Drawing.Size(67, 17)
        Me.chkVigencia.TabIndex = 6
        Me.chkVigencia.Text = "Vigencia"
        Me.chkVigencia.UseVisualStyleBackColor = True
        '
        'cboStatus
        '
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.Location = New System.Drawing.Point(623, 37)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(83, 21)
        Me.cboStatus.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(168, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Descripción"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(-131, 406)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 13)
        Me.Label5.TabIndex = 95
        Me.Label5.Text = "Tipo de Oferta"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(27, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Tipo de Oferta"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Clave"
        '
        'radDocumento
        '
        Me.radDocumento.AutoSize = True
        Me.radDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radDocumento.Location = New System.Drawing.Point(20, 167)
        Me.radDocumento.Name = "radDocumento"
        Me.radDocumento.Size = New System.Drawing.Size(157, 17)
        Me.radDocumento.TabIndex = 11
        Me.radDocumento.Text = "Politica por Documento"
        Me.radDocumento.UseVisualStyleBackColor = True
        '
        'radPartidas
        '
        Me.radPartidas.AutoSize = True
        Me.radPartidas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radPartidas.Location = New System.Drawing.Point(360, 167)
        Me.radPartidas.Name = "radPartidas"
        Me.radPartidas.Size = New System.Drawing.Size(139, 17)
        Me.radPartidas.TabIndex = 21
        Me.radPartidas.Text = "Politica por Partidas"
        Me.radPartidas.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.chkTotaldePiezas)
        Me.Panel5.Controls.Add(Me.lblPiezas)
        Me.Panel5.Controls.Add(Me.txtCmpaMinima)
        Me.Panel5.Controls.Add(Me.txtMinPzas)
        Me.Panel5.Controls.Add(Me.optMayor)
        Me.Panel5.Controls.Add(Me.optSiempre)
        Me.Panel5.Controls.Add(Me.optMinimoPzas)
        Me.Panel5.Location = New System.Drawing.Point(16, 12)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(374, 74)
        Me.Panel5.TabIndex = 131
        '
        'chkTotaldePiezas
        '
        Me.chkTotaldePiezas.AutoSize = True
        Me.chkTotaldePiezas.Location = New System.Drawing.Point(272, 49)
        Me.chkTotaldePiezas.Name = "chkTotaldePiezas"
        Me.chkTotaldePiezas.Size = New System.Drawing.Size(84, 17)
        Me.chkTotaldePiezas.TabIndex = 28
        Me.chkTotaldePiezas.Text = "Misma pieza"
        Me.chkTotaldePiezas.UseVisualStyleBackColor = True
        Me.chkTotaldePiezas.Visible = False
        '
        'lblPiezas
        '
        Me.lblPiezas.AutoSize = True
        Me.lblPiezas.Location = New System.Drawing.Point(172, 30)
        Me.lblPiezas.Name = "lblPiezas"
        Me.lblPiezas.Size = New System.Drawing.Size(30, 13)
        Me.lblPiezas.TabIndex = 27
        Me.lblPiezas.Text = "Pzas"
        '
        'txtCmpaMinima
        '
        Me.txtCmpaMinima.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCmpaMinima.BackColor = System.Drawing.SystemColors.Control
        Me.txtCmpaMinima.Bloqueado = False
        Me.txtCmpaMinima.ButtonVisible = False
        Me.txtCmpaMinima.Enabled = False
        Me.txtCmpaMinima.Fecha = New Date(CType(0, Long))
        Me.txtCmpaMinima.Hora = Nothing
        Me.txtCmpaMinima.Location = New System.Drawing.Point(205, 9)
        Me.txtCmpaMinima.MaxCaracteres = 16
        Me.txtCmpaMinima.Name = "txtCmpaMinima"
        Me.txtCmpaMinima.Oracion = False
        Me.txtCmpaMinima.Password = False
        Me.txtCmpaMinima.PoderEscribir = True
        Me.txtCmpaMinima.Size = New System.Drawing.Size(79, 20)
        Me.txtCmpaMinima.TabIndex = 26
        Me.txtCmpaMinima.Texto = Nothing
        Me.txtCmpaMinima.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtCmpaMinima.Valor = 0.0R
        Me.txtCmpaMinima.Visible = False
        '
        'txtMinPzas
        '
        Me.txtMinPzas.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMinPzas.BackColor = System.Drawing.SystemColors.Control
        Me.txtMinPzas.Bloqueado = False
        Me.txtMinPzas.ButtonVisible = False
        Me.txtMinPzas.Enabled = False
        Me.txtMinPzas.Fecha = New Date(CType(0, Long))
        Me.txtMinPzas.Hora = Nothing
        Me.txtMinPzas.Location = New System.Drawing.Point(110, 27)
        Me.txtMinPzas.MaxCaracteres = 16
        Me.txtMinPzas.Name = "txtMinPzas"
        Me.txtMinPzas.Oracion = False
        Me.txtMinPzas.Password = False
        Me.txtMinPzas.PoderEscribir = True
        Me.txtMinPzas.Size = New System.Drawing.Size(59, 20)
        Me.txtMinPzas.TabIndex = 24
        Me.txtMinPzas.Texto = Nothing
        Me.txtMinPzas.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtMinPzas.Valor = 0.0R
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label8.Location = New System.Drawing.Point(7, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(188, 13)
        Me.Label8.TabIndex = 132
        Me.Label8.Text = "Se aplica solo a los siguientes códigos"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(6, 277)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(479, 13)
        Me.Label9.TabIndex = 133
        Me.Label9.Text = "Nota: Si el precio de venta de las nota es menor que el de la promoción, la promo" & _
            "ción no se aplicará"
        '
        'radKitts
        '
        Me.radKitts.AutoSize = True
        Me.radKitts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radKitts.Location = New System.Drawing.Point(204, 167)
        Me.radKitts.Name = "radKitts"
        Me.radKitts.Size = New System.Drawing.Size(122, 17)
        Me.radKitts.TabIndex = 134
        Me.radKitts.Text = "Kitt de productos"
        Me.radKitts.UseVisualStyleBackColor = True
        '
        'gridKitt
        '
        Me.gridKitt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridKitt.Location = New System.Drawing.Point(59, 39)
        Me.gridKitt.Name = "gridKitt"
        Me.gridKitt.Size = New System.Drawing.Size(616, 190)
        Me.gridKitt.TabIndex = 135
        '
        'panelInventario
        '
        Me.panelInventario.Controls.Add(Me.Label8)
        Me.panelInventario.Controls.Add(Me.lblLinea)
        Me.panelInventario.Controls.Add(Me.lblMarca)
        Me.panelInventario.Controls.Add(Me.cboLinea)
        Me.panelInventario.Controls.Add(Me.cboMarca)
        Me.panelInventario.Controls.Add(Me.lblProveedor)
        Me.panelInventario.Controls.Add(Me.txtProveedor)
        Me.panelInventario.Controls.Add(Me.btnRefreshLinea)
        Me.panelInventario.Controls.Add(Me.btnAplicar)
        Me.panelInventario.Controls.Add(Me.lblDesde)
        Me.panelInventario.Controls.Add(Me.txtDesde)
        Me.panelInventario.Controls.Add(Me.lblHasta)
        Me.panelInventario.Controls.Add(Me.txtHasta)
        Me.panelInventario.Controls.Add(Me.btnRefreshMarca)
        Me.panelInventario.Location = New System.Drawing.Point(13, 156)
        Me.panelInventario.Name = "panelInventario"
        Me.panelInventario.Size = New System.Drawing.Size(410, 113)
        Me.panelInventario.TabIndex = 136
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.Bloqueado = False
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(75, 52)
        Me.txtProveedor.MaxCaracteres = 10
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.PoderEscribir = True
        Me.txtProveedor.Size = New System.Drawing.Size(90, 20)
        Me.txtProveedor.TabIndex = 34
        Me.txtProveedor.Texto = ""
        Me.txtProveedor.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtProveedor.Valor = 0.0R
        '
        'txtDesde
        '
        Me.txtDesde.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDesde.BackColor = System.Drawing.SystemColors.Control
        Me.txtDesde.Bloqueado = False
        Me.txtDesde.ButtonVisible = True
        Me.txtDesde.Fecha = New Date(CType(0, Long))
        Me.txtDesde.Hora = Nothing
        Me.txtDesde.Location = New System.Drawing.Point(76, 80)
        Me.txtDesde.MaxCaracteres = 10
        Me.txtDesde.Name = "txtDesde"
        Me.txtDesde.Oracion = False
        Me.txtDesde.Password = False
        Me.txtDesde.PoderEscribir = True
        Me.txtDesde.Size = New System.Drawing.Size(100, 20)
        Me.txtDesde.TabIndex = 36
        Me.txtDesde.Texto = ""
        Me.txtDesde.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtDesde.Valor = 0.0R
        '
        'txtHasta
        '
        Me.txtHasta.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtHasta.BackColor = System.Drawing.SystemColors.Control
        Me.txtHasta.Bloqueado = False
        Me.txtHasta.ButtonVisible = True
        Me.txtHasta.Fecha = New Date(CType(0, Long))
        Me.txtHasta.Hora = Nothing
        Me.txtHasta.Location = New System.Drawing.Point(250, 80)
        Me.txtHasta.MaxCaracteres = 10
        Me.txtHasta.Name = "txtHasta"
        Me.txtHasta.Oracion = False
        Me.txtHasta.Password = False
        Me.txtHasta.PoderEscribir = True
        Me.txtHasta.Size = New System.Drawing.Size(99, 20)
        Me.txtHasta.TabIndex = 38
        Me.txtHasta.Texto = ""
        Me.txtHasta.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtHasta.Valor = 0.0R
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.tabDocumentos)
        Me.TabControl.Controls.Add(Me.tabKitts)
        Me.TabControl.Controls.Add(Me.tabPartidas)
        Me.TabControl.Location = New System.Drawing.Point(16, 193)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(791, 321)
        Me.TabControl.TabIndex = 137
        '
        'tabDocumentos
        '
        Me.tabDocumentos.Controls.Add(Me.Label9)
        Me.tabDocumentos.Controls.Add(Me.Label4)
        Me.tabDocumentos.Controls.Add(Me.Panel2)
        Me.tabDocumentos.Location = New System.Drawing.Point(4, 22)
        Me.tabDocumentos.Name = "tabDocumentos"
        Me.tabDocumentos.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDocumentos.Size = New System.Drawing.Size(783, 295)
        Me.tabDocumentos.TabIndex = 0
        Me.tabDocumentos.Text = "Por documento"
        Me.tabDocumentos.UseVisualStyleBackColor = True
        '
        'tabKitts
        '
        Me.tabKitts.Controls.Add(Me.Label12)
        Me.tabKitts.Controls.Add(Me.Label19)
        Me.tabKitts.Controls.Add(Me.Label13)
        Me.tabKitts.Controls.Add(Me.Label11)
        Me.tabKitts.Controls.Add(Me.gridKitt)
        Me.tabKitts.Controls.Add(Me.txtPrecioKitt)
        Me.tabKitts.Location = New System.Drawing.Point(4, 22)
        Me.tabKitts.Name = "tabKitts"
        Me.tabKitts.Padding = New System.Windows.Forms.Padding(3)
        Me.tabKitts.Size = New System.Drawing.Size(783, 295)
        Me.tabKitts.TabIndex = 1
        Me.tabKitts.Text = "Kitt de productos"
        Me.tabKitts.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(163, 232)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(123, 13)
        Me.Label12.TabIndex = 147
        Me.Label12.Text = "[F9] Ayuda de Inventario"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(57, 232)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 13)
        Me.Label19.TabIndex = 146
        Me.Label19.Text = "[F8] Eliminar Partida"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(493, 252)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(99, 13)
        Me.Label13.TabIndex = 138
        Me.Label13.Text = "Precio Total del Kitt"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label11.Location = New System.Drawing.Point(56, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(242, 13)
        Me.Label11.TabIndex = 136
        Me.Label11.Text = "El kitt contendrá los siguientes productos"
        '
        'txtPrecioKitt
        '
        Me.txtPrecioKitt.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPrecioKitt.BackColor = System.Drawing.SystemColors.Control
        Me.txtPrecioKitt.Bloqueado = False
        Me.txtPrecioKitt.ButtonVisible = False
        Me.txtPrecioKitt.Enabled = False
        Me.txtPrecioKitt.Fecha = New Date(CType(0, Long))
        Me.txtPrecioKitt.Hora = Nothing
        Me.txtPrecioKitt.Location = New System.Drawing.Point(596, 247)
        Me.txtPrecioKitt.MaxCaracteres = 16
        Me.txtPrecioKitt.Name = "txtPrecioKitt"
        Me.txtPrecioKitt.Oracion = False
        Me.txtPrecioKitt.Password = False
        Me.txtPrecioKitt.PoderEscribir = True
        Me.txtPrecioKitt.Size = New System.Drawing.Size(76, 20)
        Me.txtPrecioKitt.TabIndex = 137
        Me.txtPrecioKitt.Texto = Nothing
        Me.txtPrecioKitt.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtPrecioKitt.Valor = 0.0R
        '
        'tabPartidas
        '
        Me.tabPartidas.Controls.Add(Me.Label17)
        Me.tabPartidas.Controls.Add(Me.Label15)
        Me.tabPartidas.Controls.Add(Me.lblPrecioTotal)
        Me.tabPartidas.Controls.Add(Me.Label14)
        Me.tabPartidas.Controls.Add(Me.cboPrecioPartida)
        Me.tabPartidas.Controls.Add(Me.radPrecioPartidas)
        Me.tabPartidas.Controls.Add(Me.radDescuentoPartidas)
        Me.tabPartidas.Controls.Add(Me.Label6)
        Me.tabPartidas.Controls.Add(Me.Panel5)
        Me.tabPartidas.Controls.Add(Me.panelInventario)
        Me.tabPartidas.Controls.Add(Me.radPromocionPartidas)
        Me.tabPartidas.Controls.Add(Me.lblMensaje)
        Me.tabPartidas.Controls.Add(Me.grid)
        Me.tabPartidas.Controls.Add(Me.txtDescuentoPartida)
        Me.tabPartidas.Controls.Add(Me.txtPrecioOferta)
        Me.tabPartidas.Location = New System.Drawing.Point(4, 22)
        Me.tabPartidas.Name = "tabPartidas"
        Me.tabPartidas.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPartidas.Size = New System.Drawing.Size(783, 295)
        Me.tabPartidas.TabIndex = 2
        Me.tabPartidas.Text = "Por partidas"
        Me.tabPartidas.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(537, 256)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(123, 13)
        Me.Label17.TabIndex = 145
        Me.Label17.Text = "[F2] Ayuda de Inventario"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(666, 256)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 13)
        Me.Label15.TabIndex = 144
        Me.Label15.Text = "[F8] Eliminar Partida"
        '
        'lblPrecioTotal
        '
        Me.lblPrecioTotal.AutoSize = True
        Me.lblPrecioTotal.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblPrecioTotal.Location = New System.Drawing.Point(296, 133)
        Me.lblPrecioTotal.Name = "lblPrecioTotal"
        Me.lblPrecioTotal.Size = New System.Drawing.Size(138, 13)
        Me.lblPrecioTotal.TabIndex = 143
        Me.lblPrecioTotal.Text = "Precio Total de las n Piezas"
        Me.lblPrecioTotal.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(62, 132)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(15, 13)
        Me.Label14.TabIndex = 142
        Me.Label14.Text = "%"
        '
        'cboPrecioPartida
        '
        Me.cboPrecioPartida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrecioPartida.Enabled = False
        Me.cboPrecioPartida.FormattingEnabled = True
        Me.cboPrecioPartida.Location = New System.Drawing.Point(104, 129)
        Me.cboPrecioPartida.Name = "cboPrecioPartida"
        Me.cboPrecioPartida.Size = New System.Drawing.Size(91, 21)
        Me.cboPrecioPartida.TabIndex = 141
        '
        'radPrecioPartidas
        '
        Me.radPrecioPartidas.AutoSize = True
        Me.radPrecioPartidas.Location = New System.Drawing.Point(104, 106)
        Me.radPrecioPartidas.Name = "radPrecioPartidas"
        Me.radPrecioPartidas.Size = New System.Drawing.Size(113, 17)
        Me.radPrecioPartidas.TabIndex = 140
        Me.radPrecioPartidas.Text = "Vender con Precio"
        Me.radPrecioPartidas.UseVisualStyleBackColor = True
        '
        'radDescuentoPartidas
        '
        Me.radDescuentoPartidas.AutoSize = True
        Me.radDescuentoPartidas.Checked = True
        Me.radDescuentoPartidas.Location = New System.Drawing.Point(13, 106)
        Me.radDescuentoPartidas.Name = "radDescuentoPartidas"
        Me.radDescuentoPartidas.Size = New System.Drawing.Size(77, 17)
        Me.radDescuentoPartidas.TabIndex = 138
        Me.radDescuentoPartidas.TabStop = True
        Me.radDescuentoPartidas.Text = "Descuento"
        Me.radDescuentoPartidas.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(10, 273)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(450, 13)
        Me.Label6.TabIndex = 137
        Me.Label6.Text = "Si el precio de venta de las nota es menor que el de la promoción, la promoción n" & _
            "o se aplicará"
        '
        'txtDescuentoPartida
        '
        Me.txtDescuentoPartida.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescuentoPartida.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescuentoPartida.Bloqueado = False
        Me.txtDescuentoPartida.ButtonVisible = False
        Me.txtDescuentoPartida.Fecha = New Date(CType(0, Long))
        Me.txtDescuentoPartida.Hora = Nothing
        Me.txtDescuentoPartida.Location = New System.Drawing.Point(13, 129)
        Me.txtDescuentoPartida.MaxCaracteres = 16
        Me.txtDescuentoPartida.Name = "txtDescuentoPartida"
        Me.txtDescuentoPartida.Oracion = False
        Me.txtDescuentoPartida.Password = False
        Me.txtDescuentoPartida.PoderEscribir = True
        Me.txtDescuentoPartida.Size = New System.Drawing.Size(43, 20)
        Me.txtDescuentoPartida.TabIndex = 139
        Me.txtDescuentoPartida.Texto = Nothing
        Me.txtDescuentoPartida.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtDescuentoPartida.Valor = 0.0R
        '
        'txtPrecioOferta
        '
        Me.txtPrecioOferta.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtPrecioOferta.BackColor = System.Drawing.SystemColors.Control
        Me.txtPrecioOferta.Bloqueado = False
        Me.txtPrecioOferta.ButtonVisible = False
        Me.txtPrecioOferta.Enabled = False
        Me.txtPrecioOferta.Fecha = New Date(CType(0, Long))
        Me.txtPrecioOferta.Hora = Nothing
        Me.txtPrecioOferta.Location = New System.Drawing.Point(234, 130)
        Me.txtPrecioOferta.MaxCaracteres = 16
        Me.txtPrecioOferta.Name = "txtPrecioOferta"
        Me.txtPrecioOferta.Oracion = False
        Me.txtPrecioOferta.Password = False
        Me.txtPrecioOferta.PoderEscribir = True
        Me.txtPrecioOferta.Size = New System.Drawing.Size(62, 20)
        Me.txtPrecioOferta.TabIndex = 91
        Me.txtPrecioOferta.Texto = Nothing
        Me.txtPrecioOferta.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Decimales
        Me.txtPrecioOferta.Valor = 0.0R
        '
        'tmrPosicionar
        '
        Me.tmrPosicionar.Interval = 10
        '
        'tmrPosicionarPartidas
        '
        Me.tmrPosicionarPartidas.Interval = 10
        '
        'txtDescripcion
        '
        Me.txtDescripcion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescripcion.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion.Bloqueado = False
        Me.txtDescripcion.ButtonVisible = False
        Me.txtDescripcion.Fecha = New Date(CType(0, Long))
        Me.txtDescripcion.Hora = Nothing
        Me.txtDescripcion.Location = New System.Drawing.Point(241, 37)
        Me.txtDescripcion.MaxCaracteres = 50
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Oracion = False
        Me.txtDescripcion.Password = False
        Me.txtDescripcion.PoderEscribir = True
        Me.txtDescripcion.Size = New System.Drawing.Size(337, 20)
        Me.txtDescripcion.TabIndex = 3
        Me.txtDescripcion.Texto = ""
        Me.txtDescripcion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtDescripcion.Valor = 0.0R
        '
        'txtFechaF
        '
        Me.txtFechaF.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaF.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaF.Bloqueado = False
        Me.txtFechaF.ButtonVisible = True
        Me.txtFechaF.Enabled = False
        Me.txtFechaF.Fecha = New Date(CType(0, Long))
        Me.txtFechaF.Hora = Nothing
        Me.txtFechaF.Location = New System.Drawing.Point(61, 130)
        Me.txtFechaF.MaxCaracteres = 16
        Me.txtFechaF.Name = "txtFechaF"
        Me.txtFechaF.Oracion = False
        Me.txtFechaF.Password = False
        Me.txtFechaF.PoderEscribir = True
        Me.txtFechaF.Size = New System.Drawing.Size(96, 20)
        Me.txtFechaF.TabIndex = 10
        Me.txtFechaF.Texto = Nothing
        Me.txtFechaF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fechas
        Me.txtFechaF.Valor = 0.0R
        '
        'txtFechaI
        '
        Me.txtFechaI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaI.BackColor = System.Drawing.SystemColors.Control
        Me.txtFechaI.Bloqueado = False
        Me.txtFechaI.ButtonVisible = True
        Me.txtFechaI.Enabled = False
        Me.txtFechaI.Fecha = New Date(CType(0, Long))
        Me.txtFechaI.Hora = Nothing
        Me.txtFechaI.Location = New System.Drawing.Point(61, 104)
        Me.txtFechaI.MaxCaracteres = 16
        Me.txtFechaI.Name = "txtFechaI"
        Me.txtFechaI.Oracion = False
        Me.txtFechaI.Password = False
        Me.txtFechaI.PoderEscribir = True
        Me.txtFechaI.Size = New System.Drawing.Size(96, 20)
        Me.txtFechaI.TabIndex = 8
        Me.txtFechaI.Texto = Nothing
        Me.txtFechaI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fechas
        Me.txtFechaI.Valor = 0.0R
        '
        'txtClave
        '
        Me.txtClave.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtClave.BackColor = System.Drawing.SystemColors.Control
        Me.txtClave.Bloqueado = False
        Me.txtClave.ButtonVisible = False
        Me.txtClave.Fecha = New Date(CType(0, Long))
        Me.txtClave.Hora = Nothing
        Me.txtClave.Location = New System.Drawing.Point(57, 36)
        Me.txtClave.MaxCaracteres = 10
        Me.txtClave.Name = "txtClave"
        Me.txtClave.Oracion = False
        Me.txtClave.Password = False
        Me.txtClave.PoderEscribir = True
        Me.txtClave.Size = New System.Drawing.Size(79, 20)
        Me.txtClave.TabIndex = 1
        Me.txtClave.Texto = ""
        Me.txtClave.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Alfanumerico
        Me.txtClave.Valor = 0.0R
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label20.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label20.Location = New System.Drawing.Point(60, 12)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(632, 13)
        Me.Label20.TabIndex = 138
        Me.Label20.Text = "LA CLAVE Y LA DESCRIPCIÓN DE LA POLITICA SERA COMO SE IDENTIFICARA EN LA VENTA Y L" & _
            "A IMPRESIÓN DEL TICKET"
        '
        'frmPoliticas2015
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(826, 547)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.radKitts)
        Me.Controls.Add(Me.radDocumento)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.radPartidas)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.lstDoctos)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lblAl)
        Me.Controls.Add(Me.lblDel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtFechaF)
        Me.Controls.Add(Me.txtFechaI)
        Me.Controls.Add(Me.chkVigencia)
        Me.Controls.Add(Me.cboStatus)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtClave)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.KeyPreview = True
        Me.Name = "frmPoliticas2015"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración de políticas de oferta"
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.gridKitt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelInventario.ResumeLayout(False)
        Me.panelInventario.PerformLayout()
        Me.TabControl.ResumeLayout(False)
        Me.tabDocumentos.ResumeLayout(False)
        Me.tabDocumentos.PerformLayout()
        Me.tabKitts.ResumeLayout(False)
        Me.tabKitts.PerformLayout()
        Me.tabPartidas.ResumeLayout(False)
        Me.tabPartidas.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtMinPzas As ClassLibrary1.UserControl1
    Friend WithEvents txtDescripcion As ClassLibrary1.UserControl1
    Friend WithEvents txtCmpaMinima As ClassLibrary1.UserControl1
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cboPrioridad As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents optSustitutiva As System.Windows.Forms.RadioButton
    Friend WithEvents optAcumulativa As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents optMinimoPzas As System.Windows.Forms.RadioButton
    Friend WithEvents optMayor As System.Windows.Forms.RadioButton
    Friend WithEvents optSiempre As System.Windows.Forms.RadioButton
    Friend WithEvents txtPrecioOferta As ClassLibrary1.UserControl1
    Friend WithEvents lstDoctos As System.Windows.Forms.ListBox
    Friend WithEvents lblHasta As System.Windows.Forms.Label
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents txtHasta As ClassLibrary1.UserControl1
    Friend WithEvents txtDesde As ClassLibrary1.UserControl1
    Friend WithEvents lblDesde As System.Windows.Forms.Label
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents radPartidas As System.Windows.Forms.RadioButton
    Friend WithEvents radDocumento As System.Windows.Forms.RadioButton
    Friend WithEvents btnAplicar As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cboPrecio As System.Windows.Forms.ComboBox
    Friend WithEvents txtPorcDescto As ClassLibrary1.UserControl1
    Friend WithEvents radPromocionPartidas As System.Windows.Forms.RadioButton
    Friend WithEvents optPrecio As System.Windows.Forms.RadioButton
    Friend WithEvents optDescuento As System.Windows.Forms.RadioButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblAl As System.Windows.Forms.Label
    Friend WithEvents lblDel As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnRefreshMarca As System.Windows.Forms.Button
    Friend WithEvents btnRefreshLinea As System.Windows.Forms.Button
    Friend WithEvents txtProveedor As ClassLibrary1.UserControl1
    Friend WithEvents lblProveedor As System.Windows.Forms.Label
    Friend WithEvents cboMarca As System.Windows.Forms.ComboBox
    Friend WithEvents cboLinea As System.Windows.Forms.ComboBox
    Friend WithEvents lblMarca As System.Windows.Forms.Label
    Friend WithEvents lblLinea As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFechaF As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaI As ClassLibrary1.UserControl1
    Friend WithEvents chkVigencia As System.Windows.Forms.CheckBox
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtClave As ClassLibrary1.UserControl1
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents panelInventario As System.Windows.Forms.Panel
    Friend WithEvents gridKitt As System.Windows.Forms.DataGridView
    Friend WithEvents radKitts As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl As ExtControls.ExtendedTabControl
    Friend WithEvents tabDocumentos As System.Windows.Forms.TabPage
    Friend WithEvents tabKitts As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tabPartidas As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblPiezas As System.Windows.Forms.Label
    Friend WithEvents cboPrecioPartida As System.Windows.Forms.ComboBox
    Friend WithEvents txtDescuentoPartida As ClassLibrary1.UserControl1
    Friend WithEvents radPrecioPartidas As System.Windows.Forms.RadioButton
    Friend WithEvents radDescuentoPartidas As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtPrecioKitt As ClassLibrary1.UserControl1
    Friend WithEvents tmrPosicionar As System.Windows.Forms.Timer
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblPrecioTotal As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents chkTotaldePiezas As System.Windows.Forms.CheckBox
    Friend WithEvents tmrPosicionarPartidas As System.Windows.Forms.Timer
    Friend WithEvents Label20 As System.Windows.Forms.Label
End Class
