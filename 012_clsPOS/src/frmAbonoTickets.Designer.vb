<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbonoTickets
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbonoTickets))
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gridDetalle = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnImprimeComprobante = New System.Windows.Forms.Button()
        Me.btnCliente = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.radASaldo = New System.Windows.Forms.RadioButton()
        Me.radATicket = New System.Windows.Forms.RadioButton()
        Me.btnSaldados = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtMontoDevolucion = New ClassLibrary1.UserControl1()
        Me.lblDevolucion = New System.Windows.Forms.Label()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAceptadevolucion = New System.Windows.Forms.Button()
        Me.btnDevolucion = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.gridAbonos = New System.Windows.Forms.DataGridView()
        Me.cboConcepto = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btnAplicar = New System.Windows.Forms.Button()
        Me.txtFecha = New ClassLibrary1.UserControl1()
        Me.txtSaldoTotal = New ClassLibrary1.UserControl1()
        Me.txtAbono = New ClassLibrary1.UserControl1()
        Me.txtSaldoPendiente = New ClassLibrary1.UserControl1()
        Me.txtObservaciones = New ClassLibrary1.UserControl1()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btnImpEdo = New System.Windows.Forms.Button()
        Me.gridA = New System.Windows.Forms.DataGridView()
        Me.btnMostrar = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFechaF = New ClassLibrary1.UserControl1()
        Me.txtFechaI = New ClassLibrary1.UserControl1()
        Me.txtFolio = New ClassLibrary1.UserControl1()
        Me.txtNombreCliente = New ClassLibrary1.UserControl1()
        Me.txtCliente = New ClassLibrary1.UserControl1()
        Me.Label8 = New System.Windows.Forms.Label()
        CType(Me.gridDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.gridAbonos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.gridA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(154, 447)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Realizar abono de"
        '
        'btnAceptar
        '
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptar.Image = My.Resources.Resources._1358293822_accept
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(630, 0)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptar.TabIndex = 19
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(489, 142)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Salto Total"
        '
        'gridDetalle
        '
        Me.gridDetalle.AllowUserToAddRows = False
        Me.gridDetalle.AllowUserToDeleteRows = False
        Me.gridDetalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDetalle.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridDetalle.Location = New System.Drawing.Point(6, 9)
        Me.gridDetalle.Name = "gridDetalle"
        Me.gridDetalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridDetalle.Size = New System.Drawing.Size(746, 175)
        Me.gridDetalle.TabIndex = 12
        Me.gridDetalle.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(17, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(166, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Tickets a crédito del cliente"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(180, 474)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Saldo pendiente"
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(14, 32)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(760, 98)
        Me.Grid.TabIndex = 7
        Me.Grid.TabStop = False
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCerrar.Image = My.Resources.Resources._1358294016_close
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(727, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 24)
        Me.btnCerrar.TabIndex = 20
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.btnImprimeComprobante)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 571)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(824, 24)
        Me.Panel1.TabIndex = 152
        '
        'btnImprimeComprobante
        '
        Me.btnImprimeComprobante.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImprimeComprobante.Enabled = False
        Me.btnImprimeComprobante.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimeComprobante.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimeComprobante.Location = New System.Drawing.Point(533, 0)
        Me.btnImprimeComprobante.Name = "btnImprimeComprobante"
        Me.btnImprimeComprobante.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimeComprobante.TabIndex = 21
        Me.btnImprimeComprobante.TabStop = False
        Me.btnImprimeComprobante.Text = "&Imprimir"
        Me.btnImprimeComprobante.UseVisualStyleBackColor = True
        '
        'btnCliente
        '
        Me.btnCliente.Enabled = False
        Me.btnCliente.Image = My.Resources.Resources._1368223923_User_Card
        Me.btnCliente.Location = New System.Drawing.Point(442, 11)
        Me.btnCliente.Name = "btnCliente"
        Me.btnCliente.Size = New System.Drawing.Size(29, 23)
        Me.btnCliente.TabIndex = 3
        Me.btnCliente.TabStop = False
        Me.btnCliente.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(18, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(39, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Cliente"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(396, 447)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Observaciones"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(33, 416)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Fecha"
        Me.Label13.Visible = False
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(677, 136)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(97, 24)
        Me.btnImprimir.TabIndex = 10
        Me.btnImprimir.TabStop = False
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'radASaldo
        '
        Me.radASaldo.AutoSize = True
        Me.radASaldo.Checked = True
        Me.radASaldo.Location = New System.Drawing.Point(39, 447)
        Me.radASaldo.Name = "radASaldo"
        Me.radASaldo.Size = New System.Drawing.Size(95, 17)
        Me.radASaldo.TabIndex = 154
        Me.radASaldo.TabStop = True
        Me.radASaldo.Text = "Abono a Saldo"
        Me.radASaldo.UseVisualStyleBackColor = True
        Me.radASaldo.Visible = False
        '
        'radATicket
        '
        Me.radATicket.AutoSize = True
        Me.radATicket.Location = New System.Drawing.Point(39, 470)
        Me.radATicket.Name = "radATicket"
        Me.radATicket.Size = New System.Drawing.Size(98, 17)
        Me.radATicket.TabIndex = 155
        Me.radATicket.Text = "Abono a Ticket"
        Me.radATicket.UseVisualStyleBackColor = True
        Me.radATicket.Visible = False
        '
        'btnSaldados
        '
        Me.btnSaldados.Image = My.Resources.Resources._1358285155_arrow_refresh
        Me.btnSaldados.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaldados.Location = New System.Drawing.Point(697, 4)
        Me.btnSaldados.Name = "btnSaldados"
        Me.btnSaldados.Size = New System.Drawing.Size(77, 24)
        Me.btnSaldados.TabIndex = 156
        Me.btnSaldados.TabStop = False
        Me.btnSaldados.Text = " &Saldados"
        Me.btnSaldados.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSaldados.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(14, 163)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(766, 243)
        Me.TabControl1.TabIndex = 157
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel5)
        Me.TabPage1.Controls.Add(Me.gridDetalle)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(758, 217)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Detalle del ticket"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtMontoDevolucion)
        Me.Panel5.Controls.Add(Me.lblDevolucion)
        Me.Panel5.Controls.Add(Me.btnCancelar)
        Me.Panel5.Controls.Add(Me.btnAceptadevolucion)
        Me.Panel5.Controls.Add(Me.btnDevolucion)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(3, 190)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(752, 24)
        Me.Panel5.TabIndex = 36
        '
        'txtMontoDevolucion
        '
        Me.txtMontoDevolucion.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtMontoDevolucion.Azul = False
        Me.txtMontoDevolucion.BackColor = System.Drawing.SystemColors.Control
        Me.txtMontoDevolucion.Bloqueado = False
        Me.txtMontoDevolucion.ButtonVisible = False
        Me.txtMontoDevolucion.Enabled = False
        Me.txtMontoDevolucion.Fecha = New Date(CType(0, Long))
        Me.txtMontoDevolucion.Hora = Nothing
        Me.txtMontoDevolucion.Location = New System.Drawing.Point(100, 2)
        Me.txtMontoDevolucion.MaxCaracteres = 16
        Me.txtMontoDevolucion.Name = "txtMontoDevolucion"
        Me.txtMontoDevolucion.Oracion = False
        Me.txtMontoDevolucion.Password = False
        Me.txtMontoDevolucion.PoderEscribir = True
        Me.txtMontoDevolucion.Rojo = False
        Me.txtMontoDevolucion.Size = New System.Drawing.Size(79, 20)
        Me.txtMontoDevolucion.TabIndex = 33
        Me.txtMontoDevolucion.Texto = Nothing
        Me.txtMontoDevolucion.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Importe
        Me.txtMontoDevolucion.Valor = 0.0R
        Me.txtMontoDevolucion.Visible = False
        '
        'lblDevolucion
        '
        Me.lblDevolucion.AutoSize = True
        Me.lblDevolucion.Location = New System.Drawing.Point(4, 5)
        Me.lblDevolucion.Name = "lblDevolucion"
        Me.lblDevolucion.Size = New System.Drawing.Size(92, 13)
        Me.lblDevolucion.TabIndex = 32
        Me.lblDevolucion.Text = "Monto devolución"
        Me.lblDevolucion.Visible = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(461, 0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(97, 24)
        Me.btnCancelar.TabIndex = 30
        Me.btnCancelar.Text = "&Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnAceptadevolucion
        '
        Me.btnAceptadevolucion.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAceptadevolucion.Image = CType(resources.GetObject("btnAceptadevolucion.Image"), System.Drawing.Image)
        Me.btnAceptadevolucion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptadevolucion.Location = New System.Drawing.Point(558, 0)
        Me.btnAceptadevolucion.Name = "btnAceptadevolucion"
        Me.btnAceptadevolucion.Size = New System.Drawing.Size(97, 24)
        Me.btnAceptadevolucion.TabIndex = 34
        Me.btnAceptadevolucion.Text = "&Aceptar Dev"
        Me.btnAceptadevolucion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAceptadevolucion.UseVisualStyleBackColor = True
        '
        'btnDevolucion
        '
        Me.btnDevolucion.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDevolucion.Image = CType(resources.GetObject("btnDevolucion.Image"), System.Drawing.Image)
        Me.btnDevolucion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDevolucion.Location = New System.Drawing.Point(655, 0)
        Me.btnDevolucion.Name = "btnDevolucion"
        Me.btnDevolucion.Size = New System.Drawing.Size(97, 24)
        Me.btnDevolucion.TabIndex = 31
        Me.btnDevolucion.Text = "&Devoluciónes"
        Me.btnDevolucion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDevolucion.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.gridAbonos)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(758, 217)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Detalle de abonos"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'gridAbonos
        '
        Me.gridAbonos.AllowUserToAddRows = False
        Me.gridAbonos.AllowUserToDeleteRows = False
        Me.gridAbonos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAbonos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridAbonos.Location = New System.Drawing.Point(6, 9)
        Me.gridAbonos.Name = "gridAbonos"
        Me.gridAbonos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridAbonos.Size = New System.Drawing.Size(746, 202)
        Me.gridAbonos.TabIndex = 13
        Me.gridAbonos.TabStop = False
        '
        'cboConcepto
        '
        Me.cboConcepto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConcepto.FormattingEnabled = True
        Me.cboConcepto.Location = New System.Drawing.Point(271, 413)
        Me.cboConcepto.Name = "cboConcepto"
        Me.cboConcepto.Size = New System.Drawing.Size(135, 21)
        Me.cboConcepto.TabIndex = 159
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(189, 416)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 158
        Me.Label1.Text = "Forma de pago"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Location = New System.Drawing.Point(10, 41)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(808, 524)
        Me.TabControl2.TabIndex = 160
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnAplicar)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.txtFecha)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.cboConcepto)
        Me.TabPage3.Controls.Add(Me.Grid)
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.TabControl1)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.btnSaldados)
        Me.TabPage3.Controls.Add(Me.txtSaldoTotal)
        Me.TabPage3.Controls.Add(Me.radATicket)
        Me.TabPage3.Controls.Add(Me.txtAbono)
        Me.TabPage3.Controls.Add(Me.radASaldo)
        Me.TabPage3.Controls.Add(Me.txtSaldoPendiente)
        Me.TabPage3.Controls.Add(Me.btnImprimir)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.txtObservaciones)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(800, 498)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Registro de abonos"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnAplicar
        '
        Me.btnAplicar.Image = My.Resources.Resources._1369507967_info_rhombus
        Me.btnAplicar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAplicar.Location = New System.Drawing.Point(603, 4)
        Me.btnAplicar.Name = "btnAplicar"
        Me.btnAplicar.Size = New System.Drawing.Size(90, 24)
        Me.btnAplicar.TabIndex = 160
        Me.btnAplicar.TabStop = False
        Me.btnAplicar.Text = "A&plicar saldo"
        Me.btnAplicar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAplicar.UseVisualStyleBackColor = True
        Me.btnAplicar.Visible = False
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
        Me.txtFecha.Location = New System.Drawing.Point(74, 413)
        Me.txtFecha.MaxCaracteres = 0
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Oracion = False
        Me.txtFecha.Password = False
        Me.txtFecha.PoderEscribir = True
        Me.txtFecha.Rojo = False
        Me.txtFecha.Size = New System.Drawing.Size(109, 20)
        Me.txtFecha.TabIndex = 5
        Me.txtFecha.Texto = "2/Dic/2020"
        Me.txtFecha.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFecha.Valor = 0.0R
        Me.txtFecha.Visible = False
        '
        'txtSaldoTotal
        '
        Me.txtSaldoTotal.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSaldoTotal.Azul = False
        Me.txtSaldoTotal.BackColor = System.Drawing.Color.DarkGray
        Me.txtSaldoTotal.Bloqueado = False
        Me.txtSaldoTotal.ButtonVisible = False
        Me.txtSaldoTotal.Enabled = False
        Me.txtSaldoTotal.Fecha = New Date(CType(0, Long))
        Me.txtSaldoTotal.Hora = Nothing
        Me.txtSaldoTotal.Location = New System.Drawing.Point(564, 139)
        Me.txtSaldoTotal.MaxCaracteres = 0
        Me.txtSaldoTotal.Name = "txtSaldoTotal"
        Me.txtSaldoTotal.Oracion = False
        Me.txtSaldoTotal.Password = False
        Me.txtSaldoTotal.PoderEscribir = True
        Me.txtSaldoTotal.Rojo = False
        Me.txtSaldoTotal.Size = New System.Drawing.Size(101, 20)
        Me.txtSaldoTotal.TabIndex = 9
        Me.txtSaldoTotal.TabStop = False
        Me.txtSaldoTotal.Texto = ""
        Me.txtSaldoTotal.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Importe
        Me.txtSaldoTotal.Valor = 0.0R
        '
        'txtAbono
        '
        Me.txtAbono.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtAbono.Azul = False
        Me.txtAbono.BackColor = System.Drawing.Color.DarkGray
        Me.txtAbono.Bloqueado = False
        Me.txtAbono.ButtonVisible = True
        Me.txtAbono.Fecha = New Date(CType(0, Long))
        Me.txtAbono.Hora = Nothing
        Me.txtAbono.Location = New System.Drawing.Point(271, 444)
        Me.txtAbono.MaxCaracteres = 0
        Me.txtAbono.Name = "txtAbono"
        Me.txtAbono.Oracion = False
        Me.txtAbono.Password = False
        Me.txtAbono.PoderEscribir = True
        Me.txtAbono.Rojo = False
        Me.txtAbono.Size = New System.Drawing.Size(101, 20)
        Me.txtAbono.TabIndex = 14
        Me.txtAbono.Texto = ""
        Me.txtAbono.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Importe
        Me.txtAbono.Valor = 0.0R
        '
        'txtSaldoPendiente
        '
        Me.txtSaldoPendiente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtSaldoPendiente.Azul = False
        Me.txtSaldoPendiente.BackColor = System.Drawing.Color.DarkGray
        Me.txtSaldoPendiente.Bloqueado = False
        Me.txtSaldoPendiente.ButtonVisible = False
        Me.txtSaldoPendiente.Enabled = False
        Me.txtSaldoPendiente.Fecha = New Date(CType(0, Long))
        Me.txtSaldoPendiente.Hora = Nothing
        Me.txtSaldoPendiente.Location = New System.Drawing.Point(271, 470)
        Me.txtSaldoPendiente.MaxCaracteres = 0
        Me.txtSaldoPendiente.Name = "txtSaldoPendiente"
        Me.txtSaldoPendiente.Oracion = False
        Me.txtSaldoPendiente.Password = False
        Me.txtSaldoPendiente.PoderEscribir = True
        Me.txtSaldoPendiente.Rojo = False
        Me.txtSaldoPendiente.Size = New System.Drawing.Size(101, 20)
        Me.txtSaldoPendiente.TabIndex = 16
        Me.txtSaldoPendiente.Texto = ""
        Me.txtSaldoPendiente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Importe
        Me.txtSaldoPendiente.Valor = 0.0R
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
        Me.txtObservaciones.Location = New System.Drawing.Point(479, 444)
        Me.txtObservaciones.MaxCaracteres = 50
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Oracion = False
        Me.txtObservaciones.Password = False
        Me.txtObservaciones.PoderEscribir = True
        Me.txtObservaciones.Rojo = False
        Me.txtObservaciones.Size = New System.Drawing.Size(295, 20)
        Me.txtObservaciones.TabIndex = 18
        Me.txtObservaciones.Texto = ""
        Me.txtObservaciones.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Normal
        Me.txtObservaciones.Valor = 0.0R
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnImpEdo)
        Me.TabPage4.Controls.Add(Me.gridA)
        Me.TabPage4.Controls.Add(Me.btnMostrar)
        Me.TabPage4.Controls.Add(Me.Label7)
        Me.TabPage4.Controls.Add(Me.txtFechaF)
        Me.TabPage4.Controls.Add(Me.txtFechaI)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(800, 498)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Estado de cuenta"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'btnImpEdo
        '
        Me.btnImpEdo.Enabled = False
        Me.btnImpEdo.Image = My.Resources.Resources._1359792774_printer_basic_blue_mini
        Me.btnImpEdo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImpEdo.Location = New System.Drawing.Point(685, 447)
        Me.btnImpEdo.Name = "btnImpEdo"
        Me.btnImpEdo.Size = New System.Drawing.Size(97, 24)
        Me.btnImpEdo.TabIndex = 22
        Me.btnImpEdo.TabStop = False
        Me.btnImpEdo.Text = "&Imprimir"
        Me.btnImpEdo.UseVisualStyleBackColor = True
        '
        'gridA
        '
        Me.gridA.AllowUserToAddRows = False
        Me.gridA.AllowUserToDeleteRows = False
        Me.gridA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridA.Location = New System.Drawing.Point(22, 64)
        Me.gridA.Name = "gridA"
        Me.gridA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridA.Size = New System.Drawing.Size(760, 377)
        Me.gridA.TabIndex = 13
        Me.gridA.TabStop = False
        '
        'btnMostrar
        '
        Me.btnMostrar.Image = CType(resources.GetObject("btnMostrar.Image"), System.Drawing.Image)
        Me.btnMostrar.Location = New System.Drawing.Point(270, 22)
        Me.btnMostrar.Name = "btnMostrar"
        Me.btnMostrar.Size = New System.Drawing.Size(40, 23)
        Me.btnMostrar.TabIndex = 12
        Me.btnMostrar.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(28, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Periodo"
        Me.Label7.Visible = False
        '
        'txtFechaF
        '
        Me.txtFechaF.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaF.Azul = False
        Me.txtFechaF.BackColor = System.Drawing.Color.DarkGray
        Me.txtFechaF.Bloqueado = False
        Me.txtFechaF.ButtonVisible = True
        Me.txtFechaF.Fecha = New Date(CType(0, Long))
        Me.txtFechaF.Hora = Nothing
        Me.txtFechaF.Location = New System.Drawing.Point(167, 23)
        Me.txtFechaF.MaxCaracteres = 0
        Me.txtFechaF.Name = "txtFechaF"
        Me.txtFechaF.Oracion = False
        Me.txtFechaF.Password = False
        Me.txtFechaF.PoderEscribir = True
        Me.txtFechaF.Rojo = False
        Me.txtFechaF.Size = New System.Drawing.Size(86, 20)
        Me.txtFechaF.TabIndex = 8
        Me.txtFechaF.Texto = ""
        Me.txtFechaF.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaF.Valor = 0.0R
        '
        'txtFechaI
        '
        Me.txtFechaI.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtFechaI.Azul = False
        Me.txtFechaI.BackColor = System.Drawing.Color.DarkGray
        Me.txtFechaI.Bloqueado = False
        Me.txtFechaI.ButtonVisible = True
        Me.txtFechaI.Fecha = New Date(CType(0, Long))
        Me.txtFechaI.Hora = Nothing
        Me.txtFechaI.Location = New System.Drawing.Point(75, 23)
        Me.txtFechaI.MaxCaracteres = 0
        Me.txtFechaI.Name = "txtFechaI"
        Me.txtFechaI.Oracion = False
        Me.txtFechaI.Password = False
        Me.txtFechaI.PoderEscribir = True
        Me.txtFechaI.Rojo = False
        Me.txtFechaI.Size = New System.Drawing.Size(86, 20)
        Me.txtFechaI.TabIndex = 7
        Me.txtFechaI.Texto = "1/Ene/1"
        Me.txtFechaI.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Fecha
        Me.txtFechaI.Valor = 0.0R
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
        Me.txtFolio.Location = New System.Drawing.Point(744, 11)
        Me.txtFolio.MaxCaracteres = 16
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Oracion = False
        Me.txtFolio.Password = False
        Me.txtFolio.PoderEscribir = True
        Me.txtFolio.Rojo = False
        Me.txtFolio.Size = New System.Drawing.Size(46, 20)
        Me.txtFolio.TabIndex = 161
        Me.txtFolio.Texto = ""
        Me.txtFolio.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Normal
        Me.txtFolio.Valor = 0.0R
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
        Me.txtNombreCliente.Location = New System.Drawing.Point(159, 12)
        Me.txtNombreCliente.MaxCaracteres = 16
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Oracion = False
        Me.txtNombreCliente.Password = False
        Me.txtNombreCliente.PoderEscribir = True
        Me.txtNombreCliente.Rojo = False
        Me.txtNombreCliente.Size = New System.Drawing.Size(277, 20)
        Me.txtNombreCliente.TabIndex = 2
        Me.txtNombreCliente.Texto = ""
        Me.txtNombreCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Normal
        Me.txtNombreCliente.Valor = 0.0R
        '
        'txtCliente
        '
        Me.txtCliente.AccessibleDescription = "Caja de Texto Personalizada"
        Me.txtCliente.Azul = False
        Me.txtCliente.BackColor = System.Drawing.Color.DarkGray
        Me.txtCliente.Bloqueado = False
        Me.txtCliente.ButtonVisible = True
        Me.txtCliente.Fecha = New Date(CType(0, Long))
        Me.txtCliente.Hora = Nothing
        Me.txtCliente.Location = New System.Drawing.Point(63, 11)
        Me.txtCliente.MaxCaracteres = 0
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Oracion = False
        Me.txtCliente.Password = False
        Me.txtCliente.PoderEscribir = True
        Me.txtCliente.Rojo = False
        Me.txtCliente.Size = New System.Drawing.Size(90, 20)
        Me.txtCliente.TabIndex = 1
        Me.txtCliente.Texto = ""
        Me.txtCliente.TipoCaja = ClassLibrary1.UserControl1.TipoDato.Normal
        Me.txtCliente.Valor = 0.0R
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(651, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 162
        Me.Label8.Text = "Cliente"
        '
        'frmAbonoTickets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(824, 595)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.TabControl2)
        Me.Controls.Add(Me.txtNombreCliente)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnCliente)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.Label15)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmAbonoTickets"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registro de abono a tickets a crédito"
        CType(Me.gridDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.gridAbonos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.gridA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents txtSaldoPendiente As ClassLibrary1.UserControl1
    Friend WithEvents txtAbono As ClassLibrary1.UserControl1
    Friend WithEvents txtSaldoTotal As ClassLibrary1.UserControl1
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gridDetalle As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents txtNombreCliente As ClassLibrary1.UserControl1
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCliente As System.Windows.Forms.Button
    Friend WithEvents txtCliente As ClassLibrary1.UserControl1
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As ClassLibrary1.UserControl1
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As ClassLibrary1.UserControl1
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnImprimeComprobante As System.Windows.Forms.Button
    Friend WithEvents radASaldo As System.Windows.Forms.RadioButton
    Friend WithEvents radATicket As System.Windows.Forms.RadioButton
    Friend WithEvents btnSaldados As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents gridAbonos As System.Windows.Forms.DataGridView
    Friend WithEvents cboConcepto As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents txtFechaF As ClassLibrary1.UserControl1
    Friend WithEvents txtFechaI As ClassLibrary1.UserControl1
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnImpEdo As System.Windows.Forms.Button
    Friend WithEvents gridA As System.Windows.Forms.DataGridView
    Friend WithEvents btnMostrar As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtMontoDevolucion As ClassLibrary1.UserControl1
    Friend WithEvents lblDevolucion As System.Windows.Forms.Label
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnAceptadevolucion As System.Windows.Forms.Button
    Friend WithEvents btnDevolucion As System.Windows.Forms.Button
    Friend WithEvents txtFolio As ClassLibrary1.UserControl1
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnAplicar As System.Windows.Forms.Button
End Class
