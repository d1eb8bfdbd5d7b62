Partial Class frmRapida
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRapida))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblRefProv = New System.Windows.Forms.Label()
        Me.txtRefProv = New ClassLibrary1.UserControl1()
        Me.chkCosto = New System.Windows.Forms.CheckBox()
        Me.lblRecepcion = New System.Windows.Forms.Label()
        Me.lblTallaColor = New System.Windows.Forms.Label()
        Me.lblF9 = New System.Windows.Forms.Label()
        Me.chkPrecio = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSerie = New ClassLibrary1.UserControl1()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.txtArticulos = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cboDocumento = New System.Windows.Forms.ComboBox()
        Me.txtReferencia = New ClassLibrary1.UserControl1()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtProveedor = New ClassLibrary1.UserControl1()
        Me.txtNombreProveedor = New ClassLibrary1.UserControl1()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.lblPago = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnPreciar = New System.Windows.Forms.Button()
        Me.btnInvertir = New System.Windows.Forms.Button()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.txtSubTotal = New ClassLibrary1.UserControl1()
        Me.txtDescuento = New ClassLibrary1.UserControl1()
        Me.txtIVA = New ClassLibrary1.UserControl1()
        Me.txtIEPS = New ClassLibrary1.UserControl1()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtPartidas = New ClassLibrary1.UserControl1()
        Me.txtTotal = New ClassLibrary1.UserControl1()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.txtPrecio = New BigText.UserControl1()
        Me.chkAfectar = New System.Windows.Forms.CheckBox()
        Me.btnNuevoP = New System.Windows.Forms.Button()
        Me.lblObservaciones = New System.Windows.Forms.Label()
        Me.txtObservaciones = New ClassLibrary1.UserControl1()
        Me.cboConcepto = New System.Windows.Forms.ComboBox()
        Me.lblExistencia = New System.Windows.Forms.Label()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtCosto = New BigText.UserControl1()
        Me.lblCosto = New System.Windows.Forms.Label()
        Me.txtCantidad = New BigText.UserControl1()
        Me.lblCantidad = New System.Windows.Forms.Label()
        Me.txtCodigo = New BigText.UserControl1()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.Borde = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.tmrCantidad = New System.Windows.Forms.Timer(Me.components)
        Me.tmrMensaje = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCodigo = New System.Windows.Forms.Timer(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblRefProv)
        Me.Panel1.Controls.Add(Me.txtRefProv)
        Me.Panel1.Controls.Add(Me.chkCosto)
        Me.Panel1.Controls.Add(Me.lblRecepcion)
        Me.Panel1.Controls.Add(Me.lblTallaColor)
        Me.Panel1.Controls.Add(Me.lblF9)
        Me.Panel1.Controls.Add(Me.chkPrecio)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtUsuario)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtSerie)
        Me.Panel1.Controls.Add(Me.txtFolio)
        Me.Panel1.Controls.Add(Me.txtArticulos)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.cboDocumento)
        Me.Panel1.Controls.Add(Me.txtReferencia)
        Me.Panel1.Controls.Add(Me.lblReferencia)
        Me.Panel1.Controls.Add(Me.lblTotal)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtProveedor)
        Me.Panel1.Controls.Add(Me.txtNombreProveedor)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtFecha)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1015, 106)
        Me.Panel1.TabIndex = 0
        '
        'lblRefProv
        '
        Me.lblRefProv.AutoSize = True
        Me.lblRefProv.Location = New System.Drawing.Point(526, 14)
        Me.lblRefProv.Name = "lblRefProv"
        Me.lblRefProv.Size = New System.Drawing.Size(111, 13)
        Me.lblRefProv.TabIndex = 154
        Me.lblRefProv.Text = "Referencia Proveedor"
        Me.lblRefProv.Visible = False
        '
        'txtRefProv
        '
        Me.txtRefProv.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtRefProv.Azul = False
        Me.txtRefProv.BackColor = System.Drawing.SystemColors.Control
        Me.txtRefProv.Bloqueado = False
        Me.txtRefProv.ButtonVisible = False
        Me.txtRefProv.Fecha = New Date(CType(0, Long))
        Me.txtRefProv.Hora = Nothing
        Me.txtRefProv.Location = New System.Drawing.Point(641, 11)
        Me.txtRefProv.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRefProv.MaxCaracteres = 16
        Me.txtRefProv.Name = "txtRefProv"
        Me.txtRefProv.Oracion = False
        Me.txtRefProv.Password = False
        Me.txtRefProv.PoderEscribir = True
        Me.txtRefProv.Rojo = False
        Me.txtRefProv.Size = New System.Drawing.Size(59, 20)
        Me.txtRefProv.TabIndex = 155
        Me.txtRefProv.Texto = ""
        Me.txtRefProv.TipoCaja = CType(1, ClassLibrary1.UserControl1.TipoDato)
        Me.txtRefProv.Valor = 0.0R
        Me.txtRefProv.Visible = False
        '
        'chkCosto
        '
        Me.chkCosto.AutoSize = True
        Me.chkCosto.Location = New System.Drawing.Point(562, 50)
        Me.chkCosto.Name = "chkCosto"
        Me.chkCosto.Size = New System.Drawing.Size(95, 17)
        Me.chkCosto.TabIndex = 150
        Me.chkCosto.Text = "Capturar costo"
        Me.chkCosto.UseVisualStyleBackColor = True
        '
        'lblRecepcion
        '
        Me.lblRecepcion.AutoSize = True
        Me.lblRecepcion.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblRecepcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecepcion.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblRecepcion.Location = New System.Drawing.Point(177, 45)
        Me.lblRecepcion.Name = "lblRecepcion"
        Me.lblRecepcion.Size = New System.Drawing.Size(271, 25)
        Me.lblRecepcion.TabIndex = 149
        Me.lblRecepcion.Text = "Recepción de mercancía"
        '
        'lblTallaColor
        '
        Me.lblTallaColor.AutoSize = True
        Me.lblTallaColor.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblTallaColor.Location = New System.Drawing.Point(687, 89)
        Me.lblTallaColor.Name = "lblTallaColor"
        Me.lblTallaColor.Size = New System.Drawing.Size(281, 13)
        Me.lblTallaColor.TabIndex = 153
        Me.lblTallaColor.Text = "Doble click para cambiar el costo/cantidad de una partida"
        '
        'lblF9
        '
        Me.lblF9.AutoSize = True
        Me.lblF9.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblF9.Location = New System.Drawing.Point(611, 72)
        Me.lblF9.Name = "lblF9"
        Me.lblF9.Size = New System.Drawing.Size(357, 13)
        Me.lblF9.TabIndex = 152
        Me.lblF9.Text = "Selecciona un renglón y preciona F9 para actualizar el precio del producto"
        '
        'chkPrecio
        '
        Me.chkPrecio.AutoSize = True
        Me.chkPrecio.Location = New System.Drawing.Point(8, 32)
        Me.chkPrecio.Name = "chkPrecio"
        Me.chkPrecio.Size = New System.Drawing.Size(98, 17)
        Me.chkPrecio.TabIndex = 151
        Me.chkPrecio.Text = "Capturar precio"
        Me.chkPrecio.UseVisualStyleBackColor = True
        Me.chkPrecio.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(251, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Usuario"
        '
        'txtUsuario
        '
        Me.txtUsuario.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtUsuario.Azul = False
        Me.txtUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.txtUsuario.Bloqueado = False
        Me.txtUsuario.ButtonVisible = False
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Fecha = New Date(CType(0, Long))
        Me.txtUsuario.Hora = Nothing
        Me.txtUsuario.Location = New System.Drawing.Point(300, 12)
        Me.txtUsuario.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUsuario.MaxCaracteres = 16
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(46, 20)
        Me.txtUsuario.TabIndex = 3
        Me.txtUsuario.Texto = Nothing
        Me.txtUsuario.TipoCaja = CType(3, ClassLibrary1.UserControl1.TipoDato)
        Me.txtUsuario.Valor = 0.0R
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(361, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Serie"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(435, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Folio"
        '
        'txtSerie
        '
        Me.txtSerie.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSerie.Azul = False
        Me.txtSerie.BackColor = System.Drawing.SystemColors.Control
        Me.txtSerie.Bloqueado = False
        Me.txtSerie.ButtonVisible = False
        Me.txtSerie.Enabled = False
        Me.txtSerie.Fecha = New Date(CType(0, Long))
        Me.txtSerie.Hora = Nothing
        Me.txtSerie.Location = New System.Drawing.Point(396, 12)
        Me.txtSerie.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSerie.MaxCaracteres = 16
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Oracion = False
        Me.txtSerie.Password = False
        Me.txtSerie.PoderEscribir = True
        Me.txtSerie.Rojo = False
        Me.txtSerie.Size = New System.Drawing.Size(31, 20)
        Me.txtSerie.TabIndex = 5
        Me.txtSerie.Texto = ""
        Me.txtSerie.TipoCaja = CType(1, ClassLibrary1.UserControl1.TipoDato)
        Me.txtSerie.Valor = 0.0R
        '
        'txtFolio
        '
        Me.txtFolio.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFolio.Azul = False
        Me.txtFolio.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolio.Bloqueado = False
        Me.txtFolio.ButtonVisible = False
        Me.txtFolio.Enabled = False
        Me.txtFolio.Fecha = New Date(CType(0, Long))
        Me.txtFolio.Hora = Nothing
        Me.txtFolio.Location = New System.Drawing.Point(470, 12)
        Me.txtFolio.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(41, 20)
        Me.txtFolio.TabIndex = 7
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = CType(1, ClassLibrary1.UserControl1.TipoDato)
        Me.txtFolio.Valor = 0.0R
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
        Me.txtArticulos.Location = New System.Drawing.Point(562, 77)
        Me.txtArticulos.Margin = New System.Windows.Forms.Padding(4)
        Me.txtArticulos.MaxCaracteres = 0
        Me.txtArticulos.Name = "txtArticulos"
        Me.txtArticulos.Oracion = False
        Me.txtArticulos.Password = False
        Me.txtArticulos.PoderEscribir = True
        Me.txtArticulos.Rojo = False
        Me.txtArticulos.Size = New System.Drawing.Size(36, 20)
        Me.txtArticulos.TabIndex = 93
        Me.txtArticulos.Texto = ""
        Me.txtArticulos.TipoCaja = CType(1, ClassLibrary1.UserControl1.TipoDato)
        Me.txtArticulos.Valor = 0.0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(513, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 92
        Me.Label1.Text = "Articulos"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(11, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(62, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Documento"
        '
        'cboDocumento
        '
        Me.cboDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocumento.FormattingEnabled = True
        Me.cboDocumento.Location = New System.Drawing.Point(76, 12)
        Me.cboDocumento.Name = "cboDocumento"
        Me.cboDocumento.Size = New System.Drawing.Size(162, 21)
        Me.cboDocumento.TabIndex = 1
        Me.cboDocumento.TabStop = False
        '
        'txtReferencia
        '
        Me.txtReferencia.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtReferencia.Azul = False
        Me.txtReferencia.BackColor = System.Drawing.SystemColors.Control
        Me.txtReferencia.Bloqueado = False
        Me.txtReferencia.ButtonVisible = True
        Me.txtReferencia.Fecha = New Date(CType(0, Long))
        Me.txtReferencia.Hora = Nothing
        Me.txtReferencia.Location = New System.Drawing.Point(424, 50)
        Me.txtReferencia.Margin = New System.Windows.Forms.Padding(4)
        Me.txtReferencia.MaxCaracteres = 16
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Oracion = False
        Me.txtReferencia.Password = False
        Me.txtReferencia.PoderEscribir = True
        Me.txtReferencia.Rojo = False
        Me.txtReferencia.Size = New System.Drawing.Size(120, 20)
        Me.txtReferencia.TabIndex = 13
        Me.txtReferencia.Texto = ""
        Me.txtReferencia.TipoCaja = CType(1, ClassLibrary1.UserControl1.TipoDato)
        Me.txtReferencia.Valor = 0.0R
        Me.txtReferencia.Visible = False
        '
        'lblReferencia
        '
        Me.lblReferencia.AutoSize = True
        Me.lblReferencia.Location = New System.Drawing.Point(362, 53)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(59, 13)
        Me.lblReferencia.TabIndex = 12
        Me.lblReferencia.Text = "Referencia"
        Me.lblReferencia.Visible = False
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblTotal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.lblTotal.Location = New System.Drawing.Point(853, 0)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(162, 73)
        Me.lblTotal.TabIndex = 96
        Me.lblTotal.Text = "0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(17, 77)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Proveedor"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtProveedor
        '
        Me.txtProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtProveedor.Azul = False
        Me.txtProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtProveedor.Bloqueado = False
        Me.txtProveedor.ButtonVisible = True
        Me.txtProveedor.Fecha = New Date(CType(0, Long))
        Me.txtProveedor.Hora = Nothing
        Me.txtProveedor.Location = New System.Drawing.Point(76, 74)
        Me.txtProveedor.Margin = New System.Windows.Forms.Padding(4)
        Me.txtProveedor.MaxCaracteres = 16
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Oracion = False
        Me.txtProveedor.Password = False
        Me.txtProveedor.PoderEscribir = True
        Me.txtProveedor.Rojo = False
        Me.txtProveedor.Size = New System.Drawing.Size(95, 20)
        Me.txtProveedor.TabIndex = 11
        Me.txtProveedor.Texto = ""
        Me.txtProveedor.TipoCaja = CType(1, ClassLibrary1.UserControl1.TipoDato)
        Me.txtProveedor.Valor = 0.0R
        '
        'txtNombreProveedor
        '
        Me.txtNombreProveedor.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtNombreProveedor.Azul = False
        Me.txtNombreProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.txtNombreProveedor.Bloqueado = False
        Me.txtNombreProveedor.ButtonVisible = False
        Me.txtNombreProveedor.Enabled = False
        Me.txtNombreProveedor.Fecha = New Date(CType(0, Long))
        Me.txtNombreProveedor.Hora = Nothing
        Me.txtNombreProveedor.Location = New System.Drawing.Point(177, 74)
        Me.txtNombreProveedor.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNombreProveedor.MaxCaracteres = 16
        Me.txtNombreProveedor.Name = "txtNombreProveedor"
        Me.txtNombreProveedor.Oracion = False
        Me.txtNombreProveedor.Password = False
        Me.txtNombreProveedor.PoderEscribir = True
        Me.txtNombreProveedor.Rojo = False
        Me.txtNombreProveedor.Size = New System.Drawing.Size(296, 20)
        Me.txtNombreProveedor.TabIndex = 17
        Me.txtNombreProveedor.Texto = ""
        Me.txtNombreProveedor.TipoCaja = CType(1, ClassLibrary1.UserControl1.TipoDato)
        Me.txtNombreProveedor.Valor = 0.0R
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(36, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Fecha"
        '
        'txtFecha
        '
        Me.txtFecha.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFecha.Azul = False
        Me.txtFecha.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha.Bloqueado = False
        Me.txtFecha.ButtonVisible = True
        Me.txtFecha.Enabled = False
        Me.txtFecha.Fecha = New Date(CType(0, Long))
        Me.txtFecha.Hora = Nothing
        Me.txtFecha.Location = New System.Drawing.Point(76, 48)
        Me.txtFecha.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFecha.MaxCaracteres = 16
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(95, 20)
        Me.txtFecha.TabIndex = 9
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = CType(3, ClassLibrary1.UserControl1.TipoDato)
        Me.txtFecha.Valor = 0.0R
        '
        'lblMensaje
        '
        Me.lblMensaje.AutoSize = True
        Me.lblMensaje.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblMensaje.Location = New System.Drawing.Point(472, 7)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(143, 25)
        Me.lblMensaje.TabIndex = 148
        Me.lblMensaje.Text = "Nota Abierta"
        Me.lblMensaje.Visible = False
        '
        'lblPago
        '
        Me.lblPago.AutoSize = True
        Me.lblPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPago.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblPago.Location = New System.Drawing.Point(589, 45)
        Me.lblPago.Name = "lblPago"
        Me.lblPago.Size = New System.Drawing.Size(36, 13)
        Me.lblPago.TabIndex = 146
        Me.lblPago.Text = "Total"
        Me.lblPago.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(642, 34)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 95
        Me.Label7.Text = "Partidas"
        Me.Label7.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Controls.Add(Me.btnPreciar)
        Me.Panel2.Controls.Add(Me.btnInvertir)
        Me.Panel2.Controls.Add(Me.btnNuevo)
        Me.Panel2.Controls.Add(Me.txtSubTotal)
        Me.Panel2.Controls.Add(Me.txtDescuento)
        Me.Panel2.Controls.Add(Me.txtIVA)
        Me.Panel2.Controls.Add(Me.txtIEPS)
        Me.Panel2.Controls.Add(Me.btnImprimir)
        Me.Panel2.Controls.Add(Me.btnAceptar)
        Me.Panel2.Controls.Add(Me.btnCerrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 600)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1015, 24)
        Me.Panel2.TabIndex = 25
        '
        'btnPreciar
        '
        Me.btnPreciar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPreciar.Enabled = False
        Me.btnPreciar.Image = My.Resources.Resources.money__1_
        Me.btnPreciar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreciar.Location = New System.Drawing.Point(540, 0)
        Me.btnPreciar.Name = "btnPreciar"
        Me.btnPreciar.Size = New System.Drawing.Size(87, 24)
        Me.btnPreciar.TabIndex = 120
        Me.btnPreciar.Text = "Preciar"
        Me.btnPreciar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPreciar.UseVisualStyleBackColor = True
        '
        'btnInvertir
        '
        Me.btnInvertir.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnInvertir.Image = CType(resources.GetObject("btnInvertir.Image"), System.Drawing.Image)
        Me.btnInvertir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInvertir.Location = New System.Drawing.Point(0, 0)
        Me.btnInvertir.Name = "btnInvertir"
        Me.btnInvertir.Size = New System.Drawing.Size(97, 24)
        Me.btnInvertir.TabIndex = 119
        Me.btnInvertir.Text = "&Devolución"
        Me.btnInvertir.UseVisualStyleBackColor = True
        '
        'btnNuevo
        '
        Me.btnNuevo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = CType(resources.GetObject("btnNuevo.Image"), System.Drawing.Image)
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(627, 0)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(97, 24)
        Me.btnNuevo.TabIndex = 29
        Me.btnNuevo.Text = "&Nuevo"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'txtSubTotal
        '
        Me.txtSubTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSubTotal.Azul = False
        Me.txtSubTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubTotal.Bloqueado = False
        Me.txtSubTotal.ButtonVisible = False
        Me.txtSubTotal.Enabled = False
        Me.txtSubTotal.Fecha = New Date(CType(0, Long))
        Me.txtSubTotal.Hora = Nothing
        Me.txtSubTotal.Location = New System.Drawing.Point(300, 0)
        Me.txtSubTotal.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSubTotal.MaxCaracteres = 16
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.Oracion = False
        Me.txtSubTotal.Password = False
        Me.txtSubTotal.PoderEscribir = True
        Me.txtSubTotal.Rojo = False
        Me.txtSubTotal.Size = New System.Drawing.Size(100, 23)
        Me.txtSubTotal.TabIndex = 116
        Me.txtSubTotal.Texto = Nothing
        Me.txtSubTotal.TipoCaja = CType(2, ClassLibrary1.UserControl1.TipoDato)
        Me.txtSubTotal.Valor = 0.0R
        Me.txtSubTotal.Visible = False
        '
        'txtDescuento
        '
        Me.txtDescuento.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtDescuento.Azul = False
        Me.txtDescuento.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescuento.Bloqueado = False
        Me.txtDescuento.ButtonVisible = False
        Me.txtDescuento.Enabled = False
        Me.txtDescuento.Fecha = New Date(CType(0, Long))
        Me.txtDescuento.Hora = Nothing
        Me.txtDescuento.Location = New System.Drawing.Point(200, 0)
        Me.txtDescuento.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDescuento.MaxCaracteres = 16
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Oracion = False
        Me.txtDescuento.Password = False
        Me.txtDescuento.PoderEscribir = True
        Me.txtDescuento.Rojo = False
        Me.txtDescuento.Size = New System.Drawing.Size(100, 23)
        Me.txtDescuento.TabIndex = 115
        Me.txtDescuento.Texto = Nothing
        Me.txtDescuento.TipoCaja = CType(2, ClassLibrary1.UserControl1.TipoDato)
        Me.txtDescuento.Valor = 0.0R
        Me.txtDescuento.Visible = False
        '
        'txtIVA
        '
        Me.txtIVA.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIVA.Azul = False
        Me.txtIVA.BackColor = System.Drawing.SystemColors.Control
        Me.txtIVA.Bloqueado = False
        Me.txtIVA.ButtonVisible = False
        Me.txtIVA.Enabled = False
        Me.txtIVA.Fecha = New Date(CType(0, Long))
        Me.txtIVA.Hora = Nothing
        Me.txtIVA.Location = New System.Drawing.Point(100, 0)
        Me.txtIVA.Margin = New System.Windows.Forms.Padding(4)
        Me.txtIVA.MaxCaracteres = 16
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Oracion = False
        Me.txtIVA.Password = False
        Me.txtIVA.PoderEscribir = True
        Me.txtIVA.Rojo = False
        Me.txtIVA.Size = New System.Drawing.Size(100, 23)
        Me.txtIVA.TabIndex = 117
        Me.txtIVA.Texto = Nothing
        Me.txtIVA.TipoCaja = CType(2, ClassLibrary1.UserControl1.TipoDato)
        Me.txtIVA.Valor = 0.0R
        Me.txtIVA.Visible = False
        '
        'txtIEPS
        '
        Me.txtIEPS.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtIEPS.Azul = False
        Me.txtIEPS.BackColor = System.Drawing.SystemColors.Control
        Me.txtIEPS.Bloqueado = False
        Me.txtIEPS.ButtonVisible = False
        Me.txtIEPS.Enabled = False
        Me.txtIEPS.Fecha = New Date(CType(0, Long))
        Me.txtIEPS.Hora = Nothing
        Me.txtIEPS.Location = New System.Drawing.Point(0, 0)
        Me.txtIEPS.Margin = New System.Windows.Forms.Padding(4)
        Me.txtIEPS.MaxCaracteres = 16
        Me.txtIEPS.Name = "txtIEPS"
        Me.txtIEPS.Oracion = False
        Me.txtIEPS.Password = False
        Me.txtIEPS.PoderEscribir = True
        Me.txtIEPS.Rojo = False
        Me.txtIEPS.Size = New System.Drawing.Size(100, 23)
        Me.txtIEPS.TabIndex = 118
        Me.txtIEPS.Texto = Nothing
        Me.txtIEPS.TipoCaja = CType(2, ClassLibrary1.UserControl1.TipoDato)
        Me.txtIEPS.Valor = 0.0R
        Me.txtIEPS.Visible = False
        '
        'btnImprimir
        '
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Image = CType(resources.GetObject("btnImprimir.Image"), System.Drawing.Image)
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(724, 0)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 28
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        Me.btnImprimir.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = CType(resources.GetObject("btnAceptar.Image"), System.Drawing.Image)
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(821, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 26
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(918, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 27
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblMensaje)
        Me.Panel3.Controls.Add(Me.txtPartidas)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.txtTotal)
        Me.Panel3.Controls.Add(Me.lblPago)
        Me.Panel3.Controls.Add(Me.lblPrecio)
        Me.Panel3.Controls.Add(Me.txtPrecio)
        Me.Panel3.Controls.Add(Me.chkAfectar)
        Me.Panel3.Controls.Add(Me.btnNuevoP)
        Me.Panel3.Controls.Add(Me.lblObservaciones)
        Me.Panel3.Controls.Add(Me.txtObservaciones)
        Me.Panel3.Controls.Add(Me.cboConcepto)
        Me.Panel3.Controls.Add(Me.lblExistencia)
        Me.Panel3.Controls.Add(Me.lblDescripcion)
        Me.Panel3.Controls.Add(Me.txtCosto)
        Me.Panel3.Controls.Add(Me.lblCosto)
        Me.Panel3.Controls.Add(Me.txtCantidad)
        Me.Panel3.Controls.Add(Me.lblCantidad)
        Me.Panel3.Controls.Add(Me.txtCodigo)
        Me.Panel3.Controls.Add(Me.lblCodigo)
        Me.Panel3.Controls.Add(Me.ShapeContainer1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 495)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1015, 105)
        Me.Panel3.TabIndex = 2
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
        Me.txtPartidas.Location = New System.Drawing.Point(689, 31)
        Me.txtPartidas.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPartidas.MaxCaracteres = 0
        Me.txtPartidas.Name = "txtPartidas"
        Me.txtPartidas.Oracion = False
        Me.txtPartidas.Password = False
        Me.txtPartidas.PoderEscribir = True
        Me.txtPartidas.Rojo = False
        Me.txtPartidas.Size = New System.Drawing.Size(36, 20)
        Me.txtPartidas.TabIndex = 94
        Me.txtPartidas.Texto = ""
        Me.txtPartidas.TipoCaja = CType(1, ClassLibrary1.UserControl1.TipoDato)
        Me.txtPartidas.Valor = 0.0R
        Me.txtPartidas.Visible = False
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
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Hora = Nothing
        Me.txtTotal.Location = New System.Drawing.Point(592, 61)
        Me.txtTotal.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtTotal.MaxCaracteres = 0
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Oracion = False
        Me.txtTotal.Password = False
        Me.txtTotal.PoderEscribir = True
        Me.txtTotal.Rojo = False
        Me.txtTotal.Size = New System.Drawing.Size(77, 26)
        Me.txtTotal.TabIndex = 147
        Me.txtTotal.Texto = Nothing
        Me.txtTotal.TipoCaja = CType(2, ClassLibrary1.UserControl1.TipoDato)
        Me.txtTotal.Valor = 0.0R
        Me.txtTotal.Visible = False
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio.Location = New System.Drawing.Point(474, 40)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(53, 16)
        Me.lblPrecio.TabIndex = 151
        Me.lblPrecio.Text = "Precio"
        Me.lblPrecio.Visible = False
        '
        'txtPrecio
        '
        Me.txtPrecio.Bloqueado = False
        Me.txtPrecio.ButtonVisible = False
        Me.txtPrecio.Fecha = New Date(CType(0, Long))
        Me.txtPrecio.Hora = Nothing
        Me.txtPrecio.Location = New System.Drawing.Point(470, 57)
        Me.txtPrecio.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPrecio.MaxCaracteres = 0
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Oracion = False
        Me.txtPrecio.Password = False
        Me.txtPrecio.PoderEscribir = True
        Me.txtPrecio.Size = New System.Drawing.Size(86, 30)
        Me.txtPrecio.SoloNumeros = False
        Me.txtPrecio.TabIndex = 150
        Me.txtPrecio.Texto = Nothing
        Me.txtPrecio.TipoCaja = CType(2, BigText.UserControl1.TipoDato)
        Me.txtPrecio.Valor = 0.0R
        Me.txtPrecio.Visible = False
        '
        'chkAfectar
        '
        Me.chkAfectar.AutoSize = True
        Me.chkAfectar.Location = New System.Drawing.Point(747, 11)
        Me.chkAfectar.Name = "chkAfectar"
        Me.chkAfectar.Size = New System.Drawing.Size(91, 17)
        Me.chkAfectar.TabIndex = 21
        Me.chkAfectar.Text = "Realizar pago"
        Me.chkAfectar.UseVisualStyleBackColor = True
        '
        'btnNuevoP
        '
        Me.btnNuevoP.Image = CType(resources.GetObject("btnNuevoP.Image"), System.Drawing.Image)
        Me.btnNuevoP.Location = New System.Drawing.Point(8, 57)
        Me.btnNuevoP.Name = "btnNuevoP"
        Me.btnNuevoP.Size = New System.Drawing.Size(38, 30)
        Me.btnNuevoP.TabIndex = 149
        Me.btnNuevoP.TabStop = False
        Me.btnNuevoP.UseVisualStyleBackColor = True
        '
        'lblObservaciones
        '
        Me.lblObservaciones.AutoSize = True
        Me.lblObservaciones.Location = New System.Drawing.Point(747, 57)
        Me.lblObservaciones.Name = "lblObservaciones"
        Me.lblObservaciones.Size = New System.Drawing.Size(78, 13)
        Me.lblObservaciones.TabIndex = 23
        Me.lblObservaciones.Text = "Observaciones"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtObservaciones.Azul = False
        Me.txtObservaciones.BackColor = System.Drawing.SystemColors.Control
        Me.txtObservaciones.Bloqueado = False
        Me.txtObservaciones.ButtonVisible = False
        Me.txtObservaciones.Fecha = New Date(CType(0, Long))
        Me.txtObservaciones.Hora = Nothing
        Me.txtObservaciones.Location = New System.Drawing.Point(747, 73)
        Me.txtObservaciones.Margin = New System.Windows.Forms.Padding(4)
        Me.txtObservaciones.MaxCaracteres = 16
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Oracion = False
        Me.txtObservaciones.Password = False
        Me.txtObservaciones.PoderEscribir = True
        Me.txtObservaciones.Rojo = False
        Me.txtObservaciones.Size = New System.Drawing.Size(221, 20)
        Me.txtObservaciones.TabIndex = 24
        Me.txtObservaciones.Texto = ""
        Me.txtObservaciones.TipoCaja = CType(1, ClassLibrary1.UserControl1.TipoDato)
        Me.txtObservaciones.Valor = 0.0R
        '
        'cboConcepto
        '
        Me.cboConcepto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConcepto.Enabled = False
        Me.cboConcepto.FormattingEnabled = True
        Me.cboConcepto.Location = New System.Drawing.Point(747, 31)
        Me.cboConcepto.Name = "cboConcepto"
        Me.cboConcepto.Size = New System.Drawing.Size(158, 21)
        Me.cboConcepto.TabIndex = 22
        '
        'lblExistencia
        '
        Me.lblExistencia.AutoSize = True
        Me.lblExistencia.BackColor = System.Drawing.Color.Red
        Me.lblExistencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExistencia.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblExistencia.Location = New System.Drawing.Point(8, 7)
        Me.lblExistencia.Name = "lblExistencia"
        Me.lblExistencia.Size = New System.Drawing.Size(33, 25)
        Me.lblExistencia.TabIndex = 145
        Me.lblExistencia.Text = "   "
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripcion.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblDescripcion.Location = New System.Drawing.Point(88, 7)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(33, 25)
        Me.lblDescripcion.TabIndex = 144
        Me.lblDescripcion.Text = "   "
        Me.lblDescripcion.Visible = False
        '
        'txtCosto
        '
        Me.txtCosto.Bloqueado = False
        Me.txtCosto.ButtonVisible = True
        Me.txtCosto.Fecha = New Date(CType(0, Long))
        Me.txtCosto.Hora = Nothing
        Me.txtCosto.Location = New System.Drawing.Point(334, 57)
        Me.txtCosto.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCosto.MaxCaracteres = 0
        Me.txtCosto.Name = "txtCosto"
        Me.txtCosto.Oracion = False
        Me.txtCosto.Password = False
        Me.txtCosto.PoderEscribir = True
        Me.txtCosto.Size = New System.Drawing.Size(124, 30)
        Me.txtCosto.SoloNumeros = False
        Me.txtCosto.TabIndex = 20
        Me.txtCosto.Texto = Nothing
        Me.txtCosto.TipoCaja = CType(2, BigText.UserControl1.TipoDato)
        Me.txtCosto.Valor = 0.0R
        Me.txtCosto.Visible = False
        '
        'lblCosto
        '
        Me.lblCosto.AutoSize = True
        Me.lblCosto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCosto.Location = New System.Drawing.Point(337, 40)
        Me.lblCosto.Name = "lblCosto"
        Me.lblCosto.Size = New System.Drawing.Size(48, 16)
        Me.lblCosto.TabIndex = 19
        Me.lblCosto.Text = "Costo"
        Me.lblCosto.Visible = False
        '
        'txtCantidad
        '
        Me.txtCantidad.Bloqueado = False
        Me.txtCantidad.ButtonVisible = False
        Me.txtCantidad.Fecha = New Date(CType(0, Long))
        Me.txtCantidad.Hora = Nothing
        Me.txtCantidad.Location = New System.Drawing.Point(243, 57)
        Me.txtCantidad.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCantidad.MaxCaracteres = 0
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Oracion = False
        Me.txtCantidad.Password = False
        Me.txtCantidad.PoderEscribir = True
        Me.txtCantidad.Size = New System.Drawing.Size(73, 30)
        Me.txtCantidad.SoloNumeros = True
        Me.txtCantidad.TabIndex = 18
        Me.txtCantidad.Texto = "1"
        Me.txtCantidad.TipoCaja = CType(1, BigText.UserControl1.TipoDato)
        Me.txtCantidad.Valor = 0.0R
        '
        'lblCantidad
        '
        Me.lblCantidad.AutoSize = True
        Me.lblCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCantidad.Location = New System.Drawing.Point(246, 40)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(70, 16)
        Me.lblCantidad.TabIndex = 17
        Me.lblCantidad.Text = "Cantidad"
        '
        'txtCodigo
        '
        Me.txtCodigo.Bloqueado = False
        Me.txtCodigo.ButtonVisible = True
        Me.txtCodigo.Fecha = New Date(CType(0, Long))
        Me.txtCodigo.Hora = Nothing
        Me.txtCodigo.Location = New System.Drawing.Point(65, 57)
        Me.txtCodigo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCodigo.MaxCaracteres = 0
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Size = New System.Drawing.Size(160, 30)
        Me.txtCodigo.SoloNumeros = False
        Me.txtCodigo.TabIndex = 16
        Me.txtCodigo.Texto = Nothing
        Me.txtCodigo.TipoCaja = CType(1, BigText.UserControl1.TipoDato)
        Me.txtCodigo.Valor = 0.0R
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(69, 40)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(58, 16)
        Me.lblCodigo.TabIndex = 15
        Me.lblCodigo.Text = "Codigo"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Borde})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1015, 105)
        Me.ShapeContainer1.TabIndex = 9
        Me.ShapeContainer1.TabStop = False
        '
        'Borde
        '
        Me.Borde.BorderColor = System.Drawing.Color.Red
        Me.Borde.BorderWidth = 2
        Me.Borde.CornerRadius = 2
        Me.Borde.Location = New System.Drawing.Point(56, 35)
        Me.Borde.Name = "Borde"
        Me.Borde.Size = New System.Drawing.Size(178, 60)
        Me.Borde.Visible = False
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(0, 106)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(1015, 389)
        Me.Grid.TabIndex = 14
        '
        'tmrMensaje
        '
        Me.tmrMensaje.Interval = 500
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'frmRapida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1015, 624)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRapida"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmRapida"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
