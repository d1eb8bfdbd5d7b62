<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlmacenTouch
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
        Me.panelTop = New System.Windows.Forms.Panel()
        Me.lblCuantos = New System.Windows.Forms.Label()
        Me.strLinea = New System.Windows.Forms.Label()
        Me.btnMuestra = New System.Windows.Forms.Button()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.PanelAbajo = New System.Windows.Forms.Panel()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.lblPago = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCambio = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUsuario = New ClassLibrary1.UserControl1()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.txtCodigo = New ClassLibrary1.UserControl1()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnPagar = New System.Windows.Forms.Button()
        Me.btnDelPartida = New System.Windows.Forms.Button()
        Me.panelLateral = New System.Windows.Forms.Panel()
        Me.pbCodigos = New System.Windows.Forms.PictureBox()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblEvento = New System.Windows.Forms.Label()
        Me.picEmpresa = New System.Windows.Forms.PictureBox()
        Me.btnSig = New System.Windows.Forms.Button()
        Me.btnAnt = New System.Windows.Forms.Button()
        Me.PanelTodos = New System.Windows.Forms.Panel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrIniciar = New System.Windows.Forms.Timer(Me.components)
        Me.panelTop.SuspendLayout()
        Me.PanelAbajo.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.panelLateral.SuspendLayout()
        CType(Me.pbCodigos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.picEmpresa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panelTop
        '
        Me.panelTop.BackColor = System.Drawing.Color.DimGray
        Me.panelTop.Controls.Add(Me.lblCuantos)
        Me.panelTop.Controls.Add(Me.strLinea)
        Me.panelTop.Controls.Add(Me.btnMuestra)
        Me.panelTop.Controls.Add(Me.lblPrecio)
        Me.panelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelTop.Location = New System.Drawing.Point(0, 0)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(1106, 56)
        Me.panelTop.TabIndex = 40
        '
        'lblCuantos
        '
        Me.lblCuantos.AutoSize = True
        Me.lblCuantos.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblCuantos.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCuantos.ForeColor = System.Drawing.Color.Snow
        Me.lblCuantos.Location = New System.Drawing.Point(1066, 0)
        Me.lblCuantos.Name = "lblCuantos"
        Me.lblCuantos.Size = New System.Drawing.Size(40, 42)
        Me.lblCuantos.TabIndex = 97
        Me.lblCuantos.Text = "0"
        '
        'strLinea
        '
        Me.strLinea.AutoSize = True
        Me.strLinea.Font = New System.Drawing.Font("Arial", 27.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.strLinea.ForeColor = System.Drawing.Color.White
        Me.strLinea.Location = New System.Drawing.Point(409, 7)
        Me.strLinea.Name = "strLinea"
        Me.strLinea.Size = New System.Drawing.Size(116, 42)
        Me.strLinea.TabIndex = 87
        Me.strLinea.Text = "Linea"
        Me.strLinea.Visible = False
        '
        'btnMuestra
        '
        Me.btnMuestra.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMuestra.Location = New System.Drawing.Point(2, 0)
        Me.btnMuestra.Name = "btnMuestra"
        Me.btnMuestra.Size = New System.Drawing.Size(111, 56)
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
        'PanelAbajo
        '
        Me.PanelAbajo.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.PanelAbajo.Controls.Add(Me.txtCliente)
        Me.PanelAbajo.Controls.Add(Me.txtFecha)
        Me.PanelAbajo.Controls.Add(Me.lblFecha)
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
        Me.PanelAbajo.Controls.Add(Me.Button1)
        Me.PanelAbajo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelAbajo.Location = New System.Drawing.Point(0, 752)
        Me.PanelAbajo.Name = "PanelAbajo"
        Me.PanelAbajo.Size = New System.Drawing.Size(1106, 32)
        Me.PanelAbajo.TabIndex = 41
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
        Me.txtCliente.Location = New System.Drawing.Point(647, 3)
        Me.txtCliente.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCliente.MaxCaracteres = 0
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.PoderEscribir = True
        Me.txtCliente.Rojo = False
        Me.txtCliente.Size = New System.Drawing.Size(102, 20)
        Me.txtCliente.TabIndex = 105
        Me.txtCliente.Texto = ""
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtCliente.Valor = 0.0R
        Me.txtCliente.Visible = False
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
        Me.txtFecha.Location = New System.Drawing.Point(834, 3)
        Me.txtFecha.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFecha.MaxCaracteres = 0
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(84, 20)
        Me.txtFecha.TabIndex = 104
        Me.txtFecha.Texto = Nothing
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0.0R
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(793, 6)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(37, 13)
        Me.lblFecha.TabIndex = 103
        Me.lblFecha.Text = "Fecha"
        '
        'lblPago
        '
        Me.lblPago.AutoSize = True
        Me.lblPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPago.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPago.Location = New System.Drawing.Point(428, 1)
        Me.lblPago.Name = "lblPago"
        Me.lblPago.Size = New System.Drawing.Size(49, 24)
        Me.lblPago.TabIndex = 102
        Me.lblPago.Text = "0.00"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(396, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 101
        Me.Label7.Text = "Pago"
        '
        'lblCambio
        '
        Me.lblCambio.AutoSize = True
        Me.lblCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCambio.ForeColor = System.Drawing.Color.Red
        Me.lblCambio.Location = New System.Drawing.Point(561, 1)
        Me.lblCambio.Name = "lblCambio"
        Me.lblCambio.Size = New System.Drawing.Size(49, 24)
        Me.lblCambio.TabIndex = 100
        Me.lblCambio.Text = "0.00"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(519, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 99
        Me.Label4.Text = "Cambio"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(14, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 95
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
        Me.txtFolio.Location = New System.Drawing.Point(324, 6)
        Me.txtFolio.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFolio.MaxCaracteres = 0
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(48, 20)
        Me.txtFolio.TabIndex = 98
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtFolio.Valor = 0.0R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(292, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 97
        Me.Label1.Text = "Folio"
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
        Me.txtUsuario.Location = New System.Drawing.Point(225, 6)
        Me.txtUsuario.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUsuario.MaxCaracteres = 0
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Oracion = False
        Me.txtUsuario.Password = False
        Me.txtUsuario.PoderEscribir = True
        Me.txtUsuario.Rojo = False
        Me.txtUsuario.Size = New System.Drawing.Size(58, 20)
        Me.txtUsuario.TabIndex = 96
        Me.txtUsuario.Texto = ""
        Me.txtUsuario.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtUsuario.Valor = 0.0R
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.ForeColor = System.Drawing.Color.White
        Me.lblUsuario.Location = New System.Drawing.Point(178, 9)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(43, 13)
        Me.lblUsuario.TabIndex = 94
        Me.lblUsuario.Text = "Usuario"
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
        Me.txtCodigo.Location = New System.Drawing.Point(56, 6)
        Me.txtCodigo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCodigo.MaxCaracteres = 0
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Oracion = False
        Me.txtCodigo.Password = False
        Me.txtCodigo.PoderEscribir = True
        Me.txtCodigo.Rojo = False
        Me.txtCodigo.Size = New System.Drawing.Size(116, 20)
        Me.txtCodigo.TabIndex = 93
        Me.txtCodigo.Texto = ""
        Me.txtCodigo.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Cadena
        Me.txtCodigo.Valor = 0.0R
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = My.Resources.Resources._1358294016_close
        Me.Button1.Location = New System.Drawing.Point(1018, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 32)
        Me.Button1.TabIndex = 1
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnPagar)
        Me.Panel1.Controls.Add(Me.btnDelPartida)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(1047, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(59, 696)
        Me.Panel1.TabIndex = 42
        '
        'btnPagar
        '
        Me.btnPagar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnPagar.Image = My.Resources.Resources.check_mark
        Me.btnPagar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPagar.Location = New System.Drawing.Point(0, 634)
        Me.btnPagar.Name = "btnPagar"
        Me.btnPagar.Size = New System.Drawing.Size(59, 62)
        Me.btnPagar.TabIndex = 118
        Me.btnPagar.Text = "Entregar"
        Me.btnPagar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPagar.UseVisualStyleBackColor = True
        '
        'btnDelPartida
        '
        Me.btnDelPartida.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnDelPartida.Image = My.Resources.Resources.delete1
        Me.btnDelPartida.Location = New System.Drawing.Point(0, 0)
        Me.btnDelPartida.Name = "btnDelPartida"
        Me.btnDelPartida.Size = New System.Drawing.Size(59, 56)
        Me.btnDelPartida.TabIndex = 117
        Me.btnDelPartida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDelPartida.UseVisualStyleBackColor = True
        '
        'panelLateral
        '
        Me.panelLateral.Controls.Add(Me.pbCodigos)
        Me.panelLateral.Controls.Add(Me.grid)
        Me.panelLateral.Controls.Add(Me.txtTotal)
        Me.panelLateral.Dock = System.Windows.Forms.DockStyle.Right
        Me.panelLateral.Location = New System.Drawing.Point(757, 56)
        Me.panelLateral.Name = "panelLateral"
        Me.panelLateral.Size = New System.Drawing.Size(290, 696)
        Me.panelLateral.TabIndex = 43
        '
        'pbCodigos
        '
        Me.pbCodigos.Location = New System.Drawing.Point(25, 823)
        Me.pbCodigos.Name = "pbCodigos"
        Me.pbCodigos.Size = New System.Drawing.Size(110, 44)
        Me.pbCodigos.TabIndex = 152
        Me.pbCodigos.TabStop = False
        Me.pbCodigos.Visible = False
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
        Me.grid.Size = New System.Drawing.Size(290, 646)
        Me.grid.TabIndex = 88
        '
        'txtTotal
        '
        Me.txtTotal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtTotal.Font = New System.Drawing.Font("Arial", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.ForeColor = System.Drawing.Color.Red
        Me.txtTotal.Location = New System.Drawing.Point(0, 646)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(290, 50)
        Me.txtTotal.TabIndex = 76
        Me.txtTotal.Text = "0.00"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.DimGray
        Me.Panel2.Controls.Add(Me.lblEvento)
        Me.Panel2.Controls.Add(Me.picEmpresa)
        Me.Panel2.Controls.Add(Me.btnSig)
        Me.Panel2.Controls.Add(Me.btnAnt)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 685)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(757, 67)
        Me.Panel2.TabIndex = 44
        '
        'lblEvento
        '
        Me.lblEvento.Font = New System.Drawing.Font("Arial", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEvento.ForeColor = System.Drawing.Color.White
        Me.lblEvento.Location = New System.Drawing.Point(198, 3)
        Me.lblEvento.Name = "lblEvento"
        Me.lblEvento.Size = New System.Drawing.Size(433, 61)
        Me.lblEvento.TabIndex = 7
        Me.lblEvento.Text = "Evento"
        '
        'picEmpresa
        '
        Me.picEmpresa.Image = My.Resources.Resources.portalapiz
        Me.picEmpresa.Location = New System.Drawing.Point(128, 2)
        Me.picEmpresa.Name = "picEmpresa"
        Me.picEmpresa.Size = New System.Drawing.Size(64, 64)
        Me.picEmpresa.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picEmpresa.TabIndex = 3
        Me.picEmpresa.TabStop = False
        '
        'btnSig
        '
        Me.btnSig.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSig.Enabled = False
        Me.btnSig.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSig.Image = My.Resources.Resources.forward1
        Me.btnSig.Location = New System.Drawing.Point(637, 0)
        Me.btnSig.Name = "btnSig"
        Me.btnSig.Size = New System.Drawing.Size(120, 67)
        Me.btnSig.TabIndex = 2
        Me.btnSig.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSig.UseVisualStyleBackColor = True
        '
        'btnAnt
        '
        Me.btnAnt.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAnt.Enabled = False
        Me.btnAnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnt.Image = My.Resources.Resources.back1
        Me.btnAnt.Location = New System.Drawing.Point(0, 0)
        Me.btnAnt.Name = "btnAnt"
        Me.btnAnt.Size = New System.Drawing.Size(120, 67)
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
        Me.PanelTodos.Size = New System.Drawing.Size(757, 629)
        Me.PanelTodos.TabIndex = 45
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'tmrIniciar
        '
        '
        'frmAlmacenTouch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1106, 784)
        Me.Controls.Add(Me.PanelTodos)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.panelLateral)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelAbajo)
        Me.Controls.Add(Me.panelTop)
        Me.Name = "frmAlmacenTouch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Asignación de material a usuarios"
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        Me.PanelAbajo.ResumeLayout(False)
        Me.PanelAbajo.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.panelLateral.ResumeLayout(False)
        Me.panelLateral.PerformLayout()
        CType(Me.pbCodigos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.picEmpresa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelTop As System.Windows.Forms.Panel
    Friend WithEvents lblCuantos As System.Windows.Forms.Label
    Friend WithEvents strLinea As System.Windows.Forms.Label
    Friend WithEvents btnMuestra As System.Windows.Forms.Button
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents PanelAbajo As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnPagar As System.Windows.Forms.Button
    Friend WithEvents btnDelPartida As System.Windows.Forms.Button
    Friend WithEvents panelLateral As System.Windows.Forms.Panel
    Friend WithEvents pbCodigos As System.Windows.Forms.PictureBox
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnSig As System.Windows.Forms.Button
    Friend WithEvents btnAnt As System.Windows.Forms.Button
    Friend WithEvents PanelTodos As System.Windows.Forms.Panel
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents lblPago As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblCambio As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As ClassLibrary1.UserControl1
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As ClassLibrary1.UserControl1
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents tmrIniciar As System.Windows.Forms.Timer
    Friend WithEvents lblEvento As System.Windows.Forms.Label
    Friend WithEvents picEmpresa As System.Windows.Forms.PictureBox
End Class
